// Part of the SQL Server stand-in: one client connection. It checks the login, runs SQL batches and
// stored procedure calls on the SQLite file of the connection's database and sends back the results.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace SqlServer
{
    class Param
    {
        public string Name;
        public bool Output;
        public TypeInfo Type;
        public object Value;
    }

    partial class Session
    {
        // A string literal (N'...' loses its N), a three-part name's database and schema (db.dbo. or db..),
        // or a two-part name's dbo schema.
        static readonly Regex Dialect = new Regex(@"(?<![\w\]])N?'(?:[^']|'')*'|(\[[^\]]+\]|\b\w+)\s*\.\s*(?:\[dbo\]|dbo)?\s*\.\s*(?=[\[\w])|(?:\[dbo\]|\bdbo)\s*\.", RegexOptions.IgnoreCase);
        readonly string folder;
        readonly HashSet<string> attached = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        SqliteConnection db;
        string database;
        byte done = 0xFD;
        long mark;
        string[] lastNames;
        object[] lastRow;

        public Session(NetworkStream net, string folder)
        {
            this.net = net;
            this.folder = folder;
        }

        public void Run()
        {
            try
            {
                for (bool open = true; open;)
                {
                    byte type = Receive();
                    mark = 0;
                    try
                    {
                        if (type == 0x12) WritePreLoginReply();
                        else if (type == 0x10) Login();
                        else if (type == 1) Batch();
                        else if (type == 3) Rpc();
                        else if (type == 6) WriteDone(0xFD, 0x20, 0, 0);   // attention: the request has ended already
                    }
                    catch (Exception ex)
                    {
                        string message = ex.Message.Split('\n').Last();   // SQLite's own messages begin "SQLite error\n"
                        Console.WriteLine("  error: " + message);
                        outp.SetLength(mark);
                        var error = ex as SqlError;
                        WriteError(error != null ? error.Number : 50000, message);
                        WriteDone(done, 2, 0, 0);
                        open = db != null;
                    }
                    Send();
                }
            }
            catch (EndOfStreamException) { }
            catch (IOException) { }
            finally
            {
                net.Close();
                if (db != null) db.Dispose();
            }
        }

        byte[] Field(int at)
        {
            pos = BitConverter.ToUInt16(inp, at);
            return RBytes(2 * BitConverter.ToUInt16(inp, at + 2));
        }

        // LOGIN7: a SQL login must be a row of master.db's table logins(name, password); an
        // integrated one is taken as it is.
        void Login()
        {
            bool integrated = (inp[25] & 0x80) != 0;
            string user = Encoding.Unicode.GetString(Field(40));
            byte[] password = Field(44).Select(b => (byte)((b ^ 0xA5) >> 4 | (b ^ 0xA5) << 4)).ToArray();
            database = Encoding.Unicode.GetString(Field(68));
            if (database == "") database = "master";
            Console.WriteLine("login " + (integrated ? "(integrated security)" : user) + " to " + database);
            if (!integrated && !KnownLogin(user, Encoding.Unicode.GetString(password)))
                throw new SqlError(18456, "Login failed for user '" + user + "'.");
            if (!File.Exists(DbPath(database)))
                throw new SqlError(4060, "Cannot open database \"" + database + "\" requested by the login. The login failed.");
            db = Open(DbPath(database));
            WriteLoginAck(database);
        }

        bool KnownLogin(string user, string password)
        {
            if (!File.Exists(DbPath("master"))) return false;
            using (SqliteConnection master = Open(DbPath("master")))
            using (var cmd = new SqliteCommand("SELECT COUNT(*) FROM logins WHERE name = @name COLLATE NOCASE AND password = @password", master))
            {
                cmd.Parameters.AddWithValue("@name", user);
                cmd.Parameters.AddWithValue("@password", password);
                return Convert.ToInt32(cmd.ExecuteScalar()) > 0;
            }
        }

        string DbPath(string name) { return Path.Combine(folder, name + ".db"); }

        static SqliteConnection Open(string path)
        {
            var connection = new SqliteConnection("Data Source=" + path);
            connection.Open();
            return connection;
        }

        void Batch()
        {
            done = 0xFD;
            pos = BitConverter.ToInt32(inp, 0);   // past the headers
            string sql = Encoding.Unicode.GetString(inp, pos, inp.Length - pos);
            Console.WriteLine(database + ": " + sql);
            long affected = Execute(sql, new List<Param>());
            WriteDone(0xFD, affected >= 0 ? 0x10 : 0, 0, affected);
        }

        // An RPC: a stored procedure, which is the SQL file <datafolder>/<name>.sql.
        // A table-valued parameter @T is the temporary table T with columns c1, c2, ... in its order;
        // output parameters take the values of the columns of their names (or else of their order)
        // in the last row that the procedure returns.
        void Rpc()
        {
            done = 0xFE;
            pos = BitConverter.ToInt32(inp, 0);
            int nameLength = R16();
            string proc = nameLength == 0xFFFF ? "#" + R16() : RStr(nameLength);
            R16();
            var prms = new List<Param>();
            while (pos < inp.Length && inp[pos] != 0x80 && inp[pos] != 0xFF)
            {
                var p = new Param { Name = RStr(R8()), Output = (R8() & 1) != 0, Type = ReadType() };
                p.Value = ReadValue(p.Type);
                prms.Add(p);
            }
            Console.WriteLine(database + ": exec " + proc + " " + string.Join(", ", prms.Select(p => p.Name + (p.Output ? " output" : ""))));
            string file = Path.Combine(folder, proc.Split('.').Last().Trim('[', ']') + ".sql");
            if (!File.Exists(file)) throw new SqlError(2812, "Could not find stored procedure '" + proc + "'.");
            string sql = File.ReadAllText(file);
            var tables = prms.Where(p => p.Type.T == 0xF3).ToList();
            lastNames = null;
            lastRow = null;
            long affected;
            try
            {
                foreach (Param p in tables)
                {
                    string table = "temp.[" + p.Name.TrimStart('@') + "]";
                    var columns = p.Type.Cols.Select((c, i) => "c" + (i + 1)).ToList();
                    Execute("DROP TABLE IF EXISTS " + table + "; CREATE TABLE " + table + " (" + string.Join(", ", columns) + ")", new List<Param>());
                    foreach (object[] row in (List<object[]>)p.Value)
                        Execute("INSERT INTO " + table + " VALUES (" + string.Join(", ", columns.Select(c => "@" + c)) + ")",
                            columns.Select((c, i) => new Param { Name = "@" + c, Type = p.Type.Cols[i], Value = row[i] }).ToList());
                }
                affected = Execute(sql, prms);
            }
            finally
            {
                foreach (Param p in tables) Execute("DROP TABLE IF EXISTS temp.[" + p.Name.TrimStart('@') + "]", new List<Param>());
            }
            W(0x79);
            W32(0);   // return status
            var outputs = prms.Where(p => p.Output).ToList();
            for (int i = 0; i < outputs.Count; i++)
            {
                int column = lastNames == null ? -1 : Array.FindIndex(lastNames, n => string.Equals(n, outputs[i].Name.TrimStart('@'), StringComparison.OrdinalIgnoreCase));
                if (column < 0) column = i;
                object value = lastRow != null && column < lastRow.Length ? lastRow[column] : null;
                WriteReturnValue(prms.IndexOf(outputs[i]), outputs[i].Name, Kind(outputs[i].Type), value);
            }
            WriteDone(0xFE, affected >= 0 ? 0x10 : 0, 0, affected);
        }

        // Runs SQL on SQLite and writes each result set; returns the count of rows changed, or -1.
        long Execute(string sql, List<Param> prms)
        {
            using (SqliteCommand cmd = db.CreateCommand())
            {
                cmd.CommandText = Dialect.Replace(sql, Translate);
                foreach (Param p in prms.Where(p => p.Type.T != 0xF3)) cmd.Parameters.AddWithValue(p.Name, p.Value ?? DBNull.Value);
                using (SqliteDataReader reader = cmd.ExecuteReader())
                {
                    do
                    {
                        if (reader.FieldCount > 0) Result(reader);
                    } while (reader.NextResult());
                    return reader.RecordsAffected;
                }
            }
        }

        // Column types come from the declared types, or else from the first value that is not NULL.
        void Result(SqliteDataReader reader)
        {
            mark = outp.Length;
            int n = reader.FieldCount;
            var types = Enumerable.Range(0, n).Select(i => reader.GetFieldType(i)).ToArray();
            var names = Enumerable.Range(0, n).Select(i => reader.GetName(i)).ToArray();
            var rows = new List<object[]>();
            while (reader.Read())
            {
                var row = new object[n];
                for (int i = 0; i < n; i++)
                {
                    row[i] = reader.IsDBNull(i) ? null : reader.GetValue(i);
                    if (types[i] == typeof(object) && row[i] != null) types[i] = row[i].GetType();
                }
                rows.Add(row);
            }
            WriteResult(names, types.Select(Kind).ToArray(), rows);
            WriteDone(done == 0xFD ? (byte)0xFD : (byte)0xFF, 0x11, 0xC1, rows.Count);
            mark = outp.Length;
            lastNames = names;
            if (rows.Count > 0) lastRow = rows.Last();
        }

        string Translate(Match m)
        {
            if (!m.Groups[1].Success) return m.Value.EndsWith("'") ? m.Value.TrimStart('N', 'n') : "";
            string name = m.Groups[1].Value.Trim('[', ']');
            if (string.Equals(name, database, StringComparison.OrdinalIgnoreCase)) return "main.";
            if (!File.Exists(DbPath(name))) throw new SqlError(911, "Database '" + name + "' does not exist.");
            if (attached.Add(name))
                using (var cmd = new SqliteCommand("ATTACH DATABASE @file AS [" + name + "]", db))
                {
                    cmd.Parameters.AddWithValue("@file", DbPath(name));
                    cmd.ExecuteNonQuery();
                }
            return "[" + name + "].";
        }
    }
}
