// Stand-in for Microsoft SQL Server, which cannot be had here: a small TDS 7.4 server on 127.0.0.1
// for SqlClient (PRELOGIN, LOGIN7 without encryption, SQL batches, RPC calls with parameters:
// sp_executesql and stored procedures). It accepts any SQL login and password. Each request runs on
// one in-memory SQLite database (Database.cs), filled at start by the schema script; errors go back
// as TDS ERROR tokens, so the client raises SqlException.
// Usage: dotnet SqlServer.dll <port> <schema.sql>
using System.Net;
using System.Net.Sockets;
using System.Text;

var db = new Database();
db.LoadScript(File.ReadAllText(args[1]));
var listener = new TcpListener(IPAddress.Loopback, int.Parse(args[0]));
listener.Start();
Console.WriteLine($"SQL Server stand-in: listening on 127.0.0.1:{args[0]}");
while (true)
{
    var client = listener.AcceptTcpClient();
    new Thread(() => new Session(client, db).Run()) { IsBackground = true }.Start();
}

/// <summary>One client connection: reads TDS messages and answers each with a token stream.</summary>
class Session(TcpClient client, Database db)
{
    const int PacketSize = 4096;
    readonly Stream stream = client.GetStream();
    string database = "RPS";

    public void Run()
    {
        using (client)
        {
            try
            {
                for (var (type, data) = Read(); data != null; (type, data) = Read())
                {
                    var o = new Tokens();
                    switch (type)
                    {
                        case 0x12: PreLogin(o); break;
                        case 0x10: Login(data, o); break;
                        case 0x01: Batch(data, o); break;
                        case 0x03: Rpc(data, o); break;
                        case 0x06: o.Done(0xFD, 0x20, 0); break; // attention: the request is already answered
                        default: throw new InvalidDataException($"TDS message type 0x{type:X2} not handled");
                    }
                    Send(o.ToArray());
                }
            }
            catch (Exception e)
            {
                Console.Error.WriteLine($"SQL Server stand-in: {e.Message}");
            }
        }
    }

    (byte, byte[]) Read()
    {
        var message = new MemoryStream();
        while (true)
        {
            var header = new byte[8];
            if (stream.ReadAtLeast(header, 8, false) < 8) return (0, null);
            var body = new byte[(header[2] << 8 | header[3]) - 8];
            stream.ReadExactly(body);
            message.Write(body);
            if ((header[1] & 1) != 0) return (header[0], message.ToArray());
        }
    }

    void Send(byte[] data)
    {
        byte id = 1;
        for (int at = 0; at < data.Length || at == 0; at += PacketSize - 8, id++)
        {
            int n = Math.Min(PacketSize - 8, data.Length - at);
            bool last = at + n >= data.Length;
            stream.Write([0x04, (byte)(last ? 1 : 0), (byte)((n + 8) >> 8), (byte)(n + 8), 0, 0, id, 0]);
            stream.Write(data, at, n);
            if (last) break;
        }
    }

    static void PreLogin(Tokens o)
    {
        // Options VERSION, ENCRYPTION (not supported: no TLS at all), INSTOPT, MARS (off).
        o.Bytes(0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, 0xFF);
        o.Bytes(15, 0, 0x07, 0xD0, 0, 0, 2, 0, 0);
    }

    void Login(byte[] data, Tokens o)
    {
        // Any login is accepted; only the database asked for is kept.
        int at = BitConverter.ToUInt16(data, 68), chars = BitConverter.ToUInt16(data, 70);
        if (chars > 0) database = Encoding.Unicode.GetString(data, at, chars * 2);
        o.EnvChange(1, database, "master");
        o.Byte(0xE3); o.UShort(8); o.Byte(7); o.Byte(5); o.Bytes(Tokens.Collation); o.Byte(0);
        o.Byte(0xAD); o.UShort(10 + 2 * "SQL Server".Length);
        o.Byte(1); o.Bytes(0x74, 0, 0, 4); o.BVarChar("SQL Server"); o.Bytes(15, 0, 0x07, 0xD0);
        o.EnvChange(4, PacketSize.ToString(), PacketSize.ToString());
        o.Done(0xFD, 0, 0);
    }

    void Batch(byte[] data, Tokens o)
    {
        int at = BitConverter.ToInt32(data, 0); // ALL_HEADERS
        string sql = Encoding.Unicode.GetString(data, at, data.Length - at);
        Answer(o, false, () => db.Execute(sql, Database.Args()));
    }

    void Rpc(byte[] data, Tokens o)
    {
        Answer(o, true, () =>
        {
            int at = BitConverter.ToInt32(data, 0); // ALL_HEADERS
            int length = U16(data, ref at);
            string name = length == 0xFFFF ? "#" + U16(data, ref at) : Text(data, ref at, length);
            at += 2; // option flags
            var values = new List<(string Name, object Value)>();
            while (at < data.Length && data[at] != 0xFF)
            {
                string param = Text(data, ref at, data[at++]);
                at++; // status flags
                values.Add((param, Value(data, ref at)));
            }
            if (name is "#10" || name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
                return db.Execute((string)values[0].Value, Database.Args(values.Skip(2)));
            return db.Call(name, Database.Args(values));
        });
    }

    static void Answer(Tokens o, bool proc, Func<List<Result>> run)
    {
        byte done = proc ? (byte)0xFF : (byte)0xFD;
        try
        {
            foreach (var result in run())
            {
                if (result.Names.Length > 0) o.Rows(result);
                o.Done(done, 0x11, result.Count); // more, count
            }
            if (proc) { o.Byte(0x79); o.Int(0); }
            o.Done(proc ? (byte)0xFE : (byte)0xFD, 0, 0);
        }
        catch (Exception e)
        {
            var error = e as SqlError ?? new SqlError(50000, e.Message);
            Console.Error.WriteLine($"SQL Server stand-in: error {error.Number}: {error.Message}");
            o.Error(error.Number, error.Message);
            o.Done(proc ? (byte)0xFE : (byte)0xFD, 0x02, 0);
        }
    }

    static int U16(byte[] d, ref int at) { at += 2; return BitConverter.ToUInt16(d, at - 2); }

    static string Text(byte[] d, ref int at, int chars) { at += chars * 2; return Encoding.Unicode.GetString(d, at - chars * 2, chars * 2); }

    /// <summary>A parameter's TYPE_INFO and value, for the types SqlClient sends.</summary>
    static object Value(byte[] d, ref int at)
    {
        byte type = d[at++];
        if (type is 0x24 or 0x26 or 0x68 or 0x6D or 0x6F) // GUID, INTN, BITN, FLTN, DATETIMN
        {
            at++;
            int n = d[at++];
            var b = d[at..(at += n)];
            if (n == 0) return DBNull.Value;
            return type switch
            {
                0x24 => new Guid(b),
                0x26 => n switch { 1 => b[0], 2 => BitConverter.ToInt16(b), 4 => BitConverter.ToInt32(b), _ => (object)BitConverter.ToInt64(b) },
                0x68 => b[0] != 0,
                0x6D => n == 4 ? BitConverter.ToSingle(b) : BitConverter.ToDouble(b),
                _ => new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3)),
            };
        }
        if (type is not (0xA5 or 0xAD or 0xA7 or 0xAF or 0xE7 or 0xEF or 0x22 or 0x23 or 0x63))
            throw new SqlError(8016, $"Parameter type 0x{type:X2} is not handled by the stand-in.");
        bool large = type is 0x22 or 0x23 or 0x63; // image, text, ntext: four-byte lengths
        int max = large ? (at += 4) - 4 : U16(d, ref at);
        if (type is 0xA7 or 0xAF or 0xE7 or 0xEF or 0x23 or 0x63) at += 5; // collation
        var data = new MemoryStream();
        if (large)
        {
            int n = BitConverter.ToInt32(d, at);
            at += 4;
            if (n == -1) return DBNull.Value;
            data.Write(d, at, n);
            at += n;
        }
        else if (max == 0xFFFF) // varchar(max) and the like: partially length-prefixed chunks
        {
            at += 8;
            if (BitConverter.ToUInt64(d, at - 8) == ulong.MaxValue) return DBNull.Value;
            for (int n; (n = BitConverter.ToInt32(d, at)) != 0; at += 4 + n) data.Write(d, at + 4, n);
            at += 4;
        }
        else
        {
            int n = U16(d, ref at);
            if (n == 0xFFFF) return DBNull.Value;
            data.Write(d, at, n);
            at += n;
        }
        return type switch
        {
            0xE7 or 0xEF or 0x63 => Encoding.Unicode.GetString(data.ToArray()),
            0xA7 or 0xAF or 0x23 => Encoding.Latin1.GetString(data.ToArray()),
            _ => data.ToArray(),
        };
    }
}

/// <summary>A TDS token stream being written.</summary>
class Tokens
{
    // LCID 1033, case-insensitive, sort id 52: SQL_Latin1_General_CP1_CI_AS.
    public static readonly byte[] Collation = [0x09, 0x04, 0xD0, 0x00, 0x34];
    readonly MemoryStream data = new();
    readonly BinaryWriter w;

    public Tokens() { w = new BinaryWriter(data, Encoding.Unicode); }
    public byte[] ToArray() { w.Flush(); return data.ToArray(); }
    public void Byte(byte b) => w.Write(b);
    public void Bytes(params byte[] b) => w.Write(b);
    public void UShort(int v) => w.Write((ushort)v);
    public void Int(int v) => w.Write(v);
    public void BVarChar(string s) { w.Write((byte)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }

    public void EnvChange(byte type, string value, string old)
    {
        Byte(0xE3); UShort(3 + 2 * (value.Length + old.Length)); Byte(type); BVarChar(value); BVarChar(old);
    }

    public void Done(byte token, int status, long count)
    {
        Byte(token); UShort(status); UShort(0); w.Write(count);
    }

    public void Error(int number, string message)
    {
        string server = "SqlServer stand-in";
        Byte(0xAA); UShort(4 + 1 + 1 + 2 + 2 * message.Length + 1 + 2 * server.Length + 1 + 4);
        Int(number); Byte(1); Byte(16);
        UShort(message.Length); w.Write(Encoding.Unicode.GetBytes(message));
        BVarChar(server); Byte(0); Int(1);
    }

    /// <summary>COLMETADATA and one ROW token a row.</summary>
    public void Rows(Result result)
    {
        Byte(0x81); UShort(result.Names.Length);
        for (int i = 0; i < result.Names.Length; i++)
        {
            Int(0); UShort(1); // user type, flags: nullable
            switch (result.Kinds[i])
            {
                case Kind.Int: Bytes(0x26, 4); break;
                case Kind.BigInt: Bytes(0x26, 8); break;
                case Kind.Bit: Bytes(0x68, 1); break;
                case Kind.Float: Bytes(0x6D, 8); break;
                case Kind.DateTime: Bytes(0x6F, 8); break;
                case Kind.Guid: Bytes(0x24, 16); break;
                case Kind.Text: Byte(0xE7); UShort(0xFFFF); Bytes(Collation); break; // nvarchar(max)
                case Kind.Binary: Byte(0xA5); UShort(0xFFFF); break; // varbinary(max)
            }
            BVarChar(result.Names[i]);
        }
        foreach (var row in result.Rows)
        {
            Byte(0xD1);
            for (int i = 0; i < row.Length; i++) Value(result.Kinds[i], row[i]);
        }
    }

    void Value(Kind kind, object v)
    {
        if (kind is Kind.Text or Kind.Binary)
        {
            if (v is DBNull) { w.Write(ulong.MaxValue); return; }
            var b = v as byte[] ?? Encoding.Unicode.GetBytes((string)v);
            w.Write((ulong)b.Length);
            if (b.Length > 0) { Int(b.Length); w.Write(b); }
            Int(0);
            return;
        }
        if (v is DBNull) { Byte(0); return; }
        byte[] bytes = v switch
        {
            int i => BitConverter.GetBytes(i),
            long l => BitConverter.GetBytes(l),
            bool f => [(byte)(f ? 1 : 0)],
            double d => BitConverter.GetBytes(d),
            Guid g => g.ToByteArray(),
            DateTime t => [.. BitConverter.GetBytes((int)(t.Date - new DateTime(1900, 1, 1)).TotalDays),
                           .. BitConverter.GetBytes((uint)Math.Round(t.TimeOfDay.TotalMilliseconds * 0.3))],
            _ => throw new InvalidOperationException(),
        };
        Byte((byte)bytes.Length);
        Bytes(bytes);
    }
}
