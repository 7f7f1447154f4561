// Part of the SQL Server stand-in: the TDS wire format (packets, the values of parameters read,
// the tokens written back), after Microsoft's MS-TDS specification, TDS 7.4.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net.Sockets;
using System.Text;

namespace SqlServer
{
    // A parameter's type as the client sent it; Cols holds a table-valued parameter's column types.
    class TypeInfo
    {
        public byte T;
        public int Len;
        public List<TypeInfo> Cols;
    }

    // An error that goes back to the client as an ERROR token with its number.
    class SqlError : Exception
    {
        public int Number;
        public SqlError(int number, string message) : base(message) { Number = number; }
    }

    partial class Session
    {
        // SQL_Latin1_General_CP1_CI_AS
        static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
        readonly NetworkStream net;
        byte[] inp;
        int pos;
        readonly MemoryStream outp = new MemoryStream();

        // Reads one message, joining its packets; returns the packet type.
        byte Receive()
        {
            var message = new MemoryStream();
            var header = new byte[8];
            do
            {
                Read(header, 8);
                var body = new byte[(header[2] << 8 | header[3]) - 8];
                Read(body, body.Length);
                message.Write(body, 0, body.Length);
            } while ((header[1] & 1) == 0);
            inp = message.ToArray();
            pos = 0;
            return header[0];
        }

        void Read(byte[] buffer, int count)
        {
            for (int done = 0, n; done < count; done += n)
                if ((n = net.Read(buffer, done, count - done)) <= 0) throw new EndOfStreamException();
        }

        // Sends what was written as one tabular result message, in packets of at most 4096 bytes.
        void Send()
        {
            byte[] data = outp.ToArray();
            outp.SetLength(0);
            byte id = 1;
            int at = 0;
            do
            {
                int n = Math.Min(4088, data.Length - at);
                bool last = at + n == data.Length;
                net.Write(new byte[] { 4, (byte)(last ? 1 : 0), (byte)((n + 8) >> 8), (byte)(n + 8), 0, 0, id++, 0 }, 0, 8);
                net.Write(data, at, n);
                at += n;
            } while (at < data.Length);
        }

        int R8() { return inp[pos++]; }
        int R16() { pos += 2; return BitConverter.ToUInt16(inp, pos - 2); }
        int R32() { pos += 4; return BitConverter.ToInt32(inp, pos - 4); }
        byte[] RBytes(int n) { var b = new byte[n]; Array.Copy(inp, pos, b, 0, n); pos += n; return b; }
        string RStr(int chars) { return Encoding.Unicode.GetString(RBytes(2 * chars)); }

        TypeInfo ReadType()
        {
            var t = new TypeInfo { T = (byte)R8() };
            switch (t.T)
            {
                case 0x26: case 0x68: case 0x6D: case 0x6F: t.Len = R8(); break;   // intn, bitn, floatn, datetimen
                case 0xE7: case 0xEF: t.Len = R16(); pos += 5; break;             // nvarchar, nchar and their collation
                case 0xA5: case 0xAD: t.Len = R16(); break;                       // varbinary, binary
                case 0xF3:                                                        // table-valued parameter
                    RStr(R8()); RStr(R8()); RStr(R8());   // the table type's database, schema and name
                    int count = R16();
                    t.Cols = new List<TypeInfo>();
                    for (int i = 0; count != 0xFFFF && i < count; i++)
                    {
                        pos += 6;   // user type and flags
                        t.Cols.Add(ReadType());
                        RStr(R8());
                    }
                    pos++;   // end of the metadata
                    break;
                default: throw new SqlError(50000, "The stand-in does not take parameters of TDS type 0x" + t.T.ToString("X2") + ".");
            }
            return t;
        }

        object ReadValue(TypeInfo t)
        {
            switch (t.T)
            {
                case 0xF3:
                    var rows = new List<object[]>();
                    while (R8() == 1)
                    {
                        var row = new object[t.Cols.Count];
                        for (int i = 0; i < row.Length; i++) row[i] = ReadValue(t.Cols[i]);
                        rows.Add(row);
                    }
                    return rows;
                case 0xE7: case 0xEF:
                    byte[] text = ReadVar(t.Len);
                    return text == null ? null : Encoding.Unicode.GetString(text);
                case 0xA5: case 0xAD: return ReadVar(t.Len);
            }
            int n = R8();
            if (n == 0) return null;
            pos += n;
            int at = pos - n;
            switch (t.T)
            {
                case 0x68: return inp[at] != 0;
                case 0x6D: return n == 4 ? (object)BitConverter.ToSingle(inp, at) : BitConverter.ToDouble(inp, at);
                case 0x6F:
                    return n == 4 ? new DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(inp, at)).AddMinutes(BitConverter.ToUInt16(inp, at + 2))
                        : new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(inp, at)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(inp, at + 4) / 0.3));
                default: return n == 1 ? inp[at] : n == 2 ? BitConverter.ToInt16(inp, at) : n == 4 ? BitConverter.ToInt32(inp, at) : (object)BitConverter.ToInt64(inp, at);
            }
        }

        // A length-prefixed value, or a partially length-prefixed one for the (max) types.
        byte[] ReadVar(int maxLength)
        {
            if (maxLength != 0xFFFF)
            {
                int n = R16();
                return n == 0xFFFF ? null : RBytes(n);
            }
            pos += 8;
            if (BitConverter.ToInt64(inp, pos - 8) == -1) return null;
            var data = new MemoryStream();
            for (int n; (n = R32()) != 0;) data.Write(RBytes(n), 0, n);
            return data.ToArray();
        }

        void W(params byte[] b) { outp.Write(b, 0, b.Length); }
        void W16(int v) { W((byte)v, (byte)(v >> 8)); }
        void W32(int v) { W(BitConverter.GetBytes(v)); }
        void W64(long v) { W(BitConverter.GetBytes(v)); }
        void WStr(string s) { W((byte)s.Length); W(Encoding.Unicode.GetBytes(s)); }

        // The kind of a column: i int, l bigint, f float, b bit, d datetime, x varbinary(max), s nvarchar(max).
        static char Kind(Type t)
        {
            return t == typeof(long) ? 'l' : t == typeof(int) || t == typeof(short) || t == typeof(byte) ? 'i'
                : t == typeof(double) || t == typeof(float) || t == typeof(decimal) ? 'f' : t == typeof(bool) ? 'b'
                : t == typeof(DateTime) ? 'd' : t == typeof(byte[]) ? 'x' : 's';
        }

        static char Kind(TypeInfo t)
        {
            return t.T == 0x26 ? (t.Len == 8 ? 'l' : 'i') : t.T == 0x6D ? 'f' : t.T == 0x68 ? 'b' : t.T == 0x6F ? 'd'
                : t.T == 0xA5 || t.T == 0xAD ? 'x' : 's';
        }

        void WriteType(char kind)
        {
            if (kind == 's') { W(0xE7, 0xFF, 0xFF); W(Collation); }
            else if (kind == 'x') W(0xA5, 0xFF, 0xFF);
            else W(kind == 'b' ? (byte)0x68 : kind == 'f' ? (byte)0x6D : kind == 'd' ? (byte)0x6F : (byte)0x26, kind == 'b' ? (byte)1 : kind == 'i' ? (byte)4 : (byte)8);
        }

        void WriteValue(char kind, object v)
        {
            if (kind == 's' || kind == 'x')
            {
                if (v == null) { W64(-1); return; }
                byte[] b = kind == 'x' ? (byte[])v : Encoding.Unicode.GetBytes(Convert.ToString(v, CultureInfo.InvariantCulture));
                W64(b.Length);
                if (b.Length > 0) { W32(b.Length); W(b); }
                W32(0);
                return;
            }
            if (v == null) { W(0); return; }
            switch (kind)
            {
                case 'i': W(4); W32(Convert.ToInt32(v)); break;
                case 'l': W(8); W64(Convert.ToInt64(v)); break;
                case 'f': W(8); W(BitConverter.GetBytes(Convert.ToDouble(v))); break;
                case 'b': W(1, (byte)(Convert.ToBoolean(v) ? 1 : 0)); break;
                case 'd':
                    DateTime d = Convert.ToDateTime(v);
                    W(8);
                    W32((d.Date - new DateTime(1900, 1, 1)).Days);
                    W32((int)Math.Round((d - d.Date).TotalMilliseconds * 0.3));
                    break;
            }
        }

        // COLMETADATA and ROW tokens of one result set.
        void WriteResult(string[] names, char[] kinds, List<object[]> rows)
        {
            W(0x81);
            W16(names.Length);
            for (int i = 0; i < names.Length; i++)
            {
                W32(0);
                W16(1);   // nullable
                WriteType(kinds[i]);
                WStr(names[i]);
            }
            foreach (object[] row in rows)
            {
                W(0xD1);
                for (int i = 0; i < row.Length; i++) WriteValue(kinds[i], row[i]);
            }
        }

        void WriteReturnValue(int ordinal, string name, char kind, object v)
        {
            W(0xAC);
            W16(ordinal);
            WStr(name);
            W(1);   // an output parameter
            W32(0);
            W16(1);
            WriteType(kind);
            WriteValue(kind, v);
        }

        void WriteDone(byte token, int status, int command, long count)
        {
            W(token);
            W16(status);
            W16(command);
            W64(count);
        }

        void WriteError(int number, string message)
        {
            byte[] text = Encoding.Unicode.GetBytes(message);
            W(0xAA);
            W16(4 + 1 + 1 + 2 + text.Length + 1 + 2 * "SqlServer".Length + 1 + 4);
            W32(number);
            W(1, 16);   // state, class
            W16(message.Length);
            W(text);
            WStr("SqlServer");
            W(0);
            W32(1);
        }

        void WriteEnvChange(byte type, string newValue, string oldValue)
        {
            W(0xE3);
            W16(3 + 2 * (newValue.Length + oldValue.Length));
            W(type);
            WStr(newValue);
            WStr(oldValue);
        }

        void WritePreLoginReply()
        {
            // Options version, encryption (2: not supported), instance (0: ok) and MARS (0: off).
            W(0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, 0xFF);
            W(13, 0, 0x0F, 0xA1, 0, 0, 2, 0, 0);
        }

        void WriteLoginAck(string database)
        {
            WriteEnvChange(1, database, "master");
            W(0xE3, 8, 0, 7, 5);
            W(Collation);
            W(0);
            const string name = "SqlServer stand-in";
            W(0xAD);
            W16(1 + 4 + 1 + 2 * name.Length + 4);
            W(1, 0x74, 0, 0, 4);   // interface, TDS 7.4
            WStr(name);
            W(13, 0, 0x0F, 0xA1);   // version 13.00.4001, that of SQL Server 2016
            WriteDone(0xFD, 0, 0, 0);
        }
    }
}
