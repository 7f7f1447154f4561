// Stand-in for Microsoft SQL Server, which cannot be had here: a small server speaking TDS (SQL
// Server's wire protocol, without TLS) on 127.0.0.1:<port>, so that System.Data.SqlClient connects
// to it. Each database is a SQLite file <datafolder>/<name>.db. Started: mono SqlServer.exe <port> <datafolder>
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace SqlServer
{
    static class Program
    {
        static void Main(string[] args)
        {
            var listener = new TcpListener(IPAddress.Loopback, int.Parse(args[0]));
            listener.Start();
            Console.WriteLine("listening on 127.0.0.1:" + args[0] + ", databases in " + Path.GetFullPath(args[1]));
            while (true)
            {
                TcpClient client = listener.AcceptTcpClient();
                new Thread(() => new Session(client.GetStream(), args[1]).Run()) { IsBackground = true }.Start();
            }
        }
    }
}
