// Stand-in for SQL Server: one client connection. Reads TDS messages (pre-login, LOGIN7, SQL
// batches, attention), runs the work on a PostgreSQL connection opened with the login's user,
// password and database, and answers with TDS tokens.
using System.Numerics;
using System.Net.Sockets;
using System.Text;
using Npgsql;

namespace SqlServerStandIn;

sealed class TdsSession
{
    const byte PreLogin = 0x12, Login7 = 0x10, SqlBatch = 0x01, Attention = 0x06, Reply = 0x04;
    const ushort DoneMore = 0x01, DoneError = 0x02, DoneCount = 0x10, DoneAttn = 0x20;
    static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
    static readonly Encoding Ucs2 = Encoding.Unicode;
    static readonly object CatalogLock = new object();

    readonly TcpClient _client;
    readonly NetworkStream _stream;
    readonly string _pgHost;
    readonly int _pgPort;
    NpgsqlConnection _pg;
    int _packetSize = 4096;
    readonly List<string> _notices = new List<string>();

    public TdsSession(TcpClient client, string pgHost, int pgPort)
    {
        _client = client;
        _stream = client.GetStream();
        _pgHost = pgHost;
        _pgPort = pgPort;
    }

    public void Run()
    {
        try
        {
            while (true)
            {
                byte type = ReadMessage(out byte[] payload);
                switch (type)
                {
                    case PreLogin: AnswerPreLogin(); break;
                    case Login7: if (!AnswerLogin(payload)) return; break;
                    case SqlBatch: AnswerBatch(payload); break;
                    // Batches run on this same thread, so an attention message is only read after
                    // the batch has finished, and nothing is cancelled. SQL Server instead stops
                    // the running request.
                    case Attention: Send(Done(DoneAttn, 0)); break;
                    default:
                        var w = new TokenWriter();
                        w.Error(50000, 16, "Request type " + type + " is not supported by this SQL Server stand-in.");
                        w.Done(DoneError, 0);
                        Send(w.ToArray());
                        break;
                }
            }
        }
        catch (Exception ex) when (ex is IOException || ex is EndOfStreamException || ex is ObjectDisposedException)
        {
        }
        finally
        {
            _pg?.Dispose();
            _client.Dispose();
        }
    }

    // ---- packets ----

    byte ReadMessage(out byte[] payload)
    {
        var body = new MemoryStream();
        byte type;
        byte[] header = new byte[8];
        while (true)
        {
            ReadExactly(header);
            type = header[0];
            int length = (header[2] << 8) | header[3];
            byte[] part = new byte[length - 8];
            ReadExactly(part);
            body.Write(part);
            if ((header[1] & 0x01) != 0) break;
        }
        payload = body.ToArray();
        return type;
    }

    void ReadExactly(byte[] buffer)
    {
        int read = 0;
        while (read < buffer.Length)
        {
            int n = _stream.Read(buffer, read, buffer.Length - read);
            if (n == 0) throw new EndOfStreamException();
            read += n;
        }
    }

    void Send(byte[] data)
    {
        int max = _packetSize - 8, offset = 0;
        byte id = 1;
        do
        {
            int n = Math.Min(max, data.Length - offset);
            bool last = offset + n >= data.Length;
            byte[] packet = new byte[n + 8];
            packet[0] = Reply;
            packet[1] = (byte)(last ? 1 : 0);
            packet[2] = (byte)((n + 8) >> 8);
            packet[3] = (byte)(n + 8);
            packet[6] = id++;
            Array.Copy(data, offset, packet, 8, n);
            _stream.Write(packet);
            offset += n;
        } while (offset < data.Length);
    }

    static byte[] Done(ushort status, long count)
    {
        var w = new TokenWriter();
        w.Done(status, count);
        return w.ToArray();
    }

    // ---- pre-login and login ----

    void AnswerPreLogin()
    {
        // VERSION, ENCRYPTION (not supported: everything after goes in clear), INSTOPT, THREADID, MARS.
        byte[][] options = { new byte[] { 15, 0, 0x07, 0xD0, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[0], new byte[] { 0 } };
        var data = new MemoryStream();
        int offset = options.Length * 5 + 1;
        for (int i = 0; i < options.Length; i++)
        {
            data.WriteByte((byte)i);
            data.WriteByte((byte)(offset >> 8)); data.WriteByte((byte)offset);
            data.WriteByte((byte)(options[i].Length >> 8)); data.WriteByte((byte)options[i].Length);
            offset += options[i].Length;
        }
        data.WriteByte(0xFF);
        foreach (byte[] o in options) data.Write(o);
        Send(data.ToArray());
    }

    static string LoginString(byte[] p, int at, bool password = false)
    {
        int offset = BitConverter.ToUInt16(p, at), chars = BitConverter.ToUInt16(p, at + 2);
        byte[] raw = new byte[chars * 2];
        Array.Copy(p, offset, raw, 0, raw.Length);
        if (password)
            for (int i = 0; i < raw.Length; i++)
            {
                int b = raw[i] ^ 0xA5;
                raw[i] = (byte)(((b & 0x0F) << 4) | (b >> 4));
            }
        return Ucs2.GetString(raw);
    }

    bool AnswerLogin(byte[] p)
    {
        int requested = BitConverter.ToInt32(p, 8);
        string user = LoginString(p, 40), password = LoginString(p, 44, true), database = LoginString(p, 68);
        // An empty database name falls back to the user name, as PostgreSQL does. SQL Server uses
        // the login's default database instead.
        if (database == "") database = user;
        var w = new TokenWriter();
        try
        {
            var cs = new NpgsqlConnectionStringBuilder
            {
                Host = _pgHost, Port = _pgPort, Username = user, Password = password, Database = database,
                Pooling = false
            };
            _pg = new NpgsqlConnection(cs.ConnectionString);
            _pg.Notice += (s, e) => _notices.Add(e.Notice.MessageText);
            _pg.Open();
            SetUpCatalog();
        }
        catch (Exception ex) when (ex is NpgsqlException || ex is InvalidOperationException)
        {
            // SQL Server keeps the reason for a failed login out of the client message, but here
            // the PostgreSQL reason is appended to it.
            w.Error(18456, 14, "Login failed for user '" + user + "'. " + (ex is PostgresException pe ? pe.MessageText : ex.Message));
            w.Done(DoneError, 0);
            Send(w.ToArray());
            return false;
        }
        if (requested >= 512 && requested <= 32767) _packetSize = requested;
        w.EnvChange(1, database, "master");
        w.EnvChangeBytes(7, Collation);
        w.LoginAck();
        w.EnvChange(4, _packetSize.ToString(), "4096");
        w.Done(0, 0);
        Send(w.ToArray());
        return true;
    }

    /// <summary>Builds SQL Server's catalog views (sys.objects and the rest) in a database once.</summary>
    void SetUpCatalog()
    {
        lock (CatalogLock)
        {
            using (var check = new NpgsqlCommand("select to_regclass('sys.sql_modules') is not null", _pg))
                if ((bool)check.ExecuteScalar()) return;
            string sql;
            using (var reader = new StreamReader(typeof(TdsSession).Assembly.GetManifestResourceStream("Catalog.sql")))
                sql = reader.ReadToEnd();
            using (var cmd = new NpgsqlCommand(sql, _pg)) cmd.ExecuteNonQuery();
        }
    }

    // ---- batches ----

    void AnswerBatch(byte[] p)
    {
        int headers = p.Length >= 4 ? BitConverter.ToInt32(p, 0) : 0;
        if (headers < 4 || headers > p.Length) headers = 0;
        string text = Ucs2.GetString(p, headers, p.Length - headers);
        var w = new TokenWriter();
        _notices.Clear();
        bool failed = false;
        foreach (string statement in TSql.ToPostgres(text))
        {
            try
            {
                using var cmd = new NpgsqlCommand(statement, _pg) { CommandTimeout = 0 };
                using var reader = cmd.ExecuteReader();
                do
                {
                    if (reader.FieldCount > 0) WriteResult(w, reader);
                } while (reader.NextResult());
                if (reader.RecordsAffected >= 0) w.Done(DoneMore | DoneCount, reader.RecordsAffected);
            }
            catch (PostgresException ex)
            {
                WriteNotices(w);
                w.Error(50000, 16, ex.MessageText);
                failed = true;
                // The rest of the batch is skipped after the first error, whereas SQL Server
                // carries on after many statement-level errors, such as a constraint violation.
                break;
            }
            WriteNotices(w);
        }
        w.Done(failed ? DoneError : (ushort)0, 0);
        Send(w.ToArray());
    }

    void WriteNotices(TokenWriter w)
    {
        foreach (string n in _notices) w.Info(n);
        _notices.Clear();
    }

    static void WriteResult(TokenWriter w, NpgsqlDataReader reader)
    {
        int n = reader.FieldCount;
        var rows = new List<object[]>();
        while (reader.Read())
        {
            object[] row = new object[n];
            for (int i = 0; i < n; i++) row[i] = reader.IsDBNull(i) ? null : reader.GetValue(i);
            rows.Add(row);
        }
        var types = new Type[n];
        var scales = new byte[n];
        for (int i = 0; i < n; i++)
        {
            types[i] = reader.GetFieldType(i);
            if (types[i] == typeof(decimal))
                foreach (object[] row in rows)
                    if (row[i] != null) scales[i] = Math.Max(scales[i], (byte)((decimal.GetBits((decimal)row[i])[3] >> 16) & 0xFF));
        }
        w.Byte(0x81);
        w.UShort((ushort)n);
        for (int i = 0; i < n; i++)
        {
            w.UInt(0);
            // Every column is flagged nullable, whatever PostgreSQL knows of it, unlike SQL
            // Server, which reports each column's real nullability.
            w.UShort(0x0001);
            Type t = types[i];
            if (t == typeof(short) || t == typeof(int) || t == typeof(long)) { w.Byte(0x26); w.Byte(SizeOf(t)); }
            else if (t == typeof(bool)) { w.Byte(0x68); w.Byte(1); }
            else if (t == typeof(float) || t == typeof(double)) { w.Byte(0x6D); w.Byte(8); }
            else if (t == typeof(decimal)) { w.Byte(0x6A); w.Byte(17); w.Byte(38); w.Byte(scales[i]); }
            else if (t == typeof(DateTime)) { w.Byte(0x6F); w.Byte(8); }
            else { w.Byte(0xE7); w.UShort(0xFFFF); w.Bytes(Collation); }
            w.BVarChar(reader.GetName(i));
        }
        foreach (object[] row in rows)
        {
            w.Byte(0xD1);
            for (int i = 0; i < n; i++) WriteValue(w, types[i], scales[i], row[i]);
        }
        w.Done(DoneMore | DoneCount, rows.Count);
    }

    /// <summary>Types sent as SQL Server's own; every other type goes as nvarchar(max) text.</summary>
    static readonly HashSet<Type> Fixed = new HashSet<Type>
        { typeof(short), typeof(int), typeof(long), typeof(bool), typeof(float), typeof(double), typeof(decimal), typeof(DateTime) };

    static byte SizeOf(Type t) => t == typeof(short) ? (byte)2 : t == typeof(int) ? (byte)4 : (byte)8;

    static void WriteValue(TokenWriter w, Type t, byte scale, object v)
    {
        if (v == null)
        {
            if (Fixed.Contains(t)) w.Byte(0); else w.ULong(ulong.MaxValue);
            return;
        }
        if (t == typeof(short)) { w.Byte(2); w.Bytes(BitConverter.GetBytes((short)v)); }
        else if (t == typeof(int)) { w.Byte(4); w.Bytes(BitConverter.GetBytes((int)v)); }
        else if (t == typeof(long)) { w.Byte(8); w.Bytes(BitConverter.GetBytes((long)v)); }
        else if (t == typeof(bool)) { w.Byte(1); w.Byte((bool)v ? (byte)1 : (byte)0); }
        else if (t == typeof(float) || t == typeof(double)) { w.Byte(8); w.Bytes(BitConverter.GetBytes(Convert.ToDouble(v))); }
        else if (t == typeof(decimal))
        {
            decimal d = (decimal)v;
            int[] bits = decimal.GetBits(d);
            int own = (bits[3] >> 16) & 0xFF;
            var mantissa = new BigInteger((uint)bits[0]) | (new BigInteger((uint)bits[1]) << 32) | (new BigInteger((uint)bits[2]) << 64);
            mantissa *= BigInteger.Pow(10, scale - own);
            byte[] le = mantissa.ToByteArray(isUnsigned: true);
            w.Byte(17);
            w.Byte(d < 0 ? (byte)0 : (byte)1);
            byte[] sixteen = new byte[16];
            Array.Copy(le, sixteen, Math.Min(16, le.Length));
            w.Bytes(sixteen);
        }
        else if (t == typeof(DateTime))
        {
            DateTime dt = (DateTime)v;
            int days = (dt.Date - new DateTime(1900, 1, 1)).Days;
            long ticks = (long)Math.Round(dt.TimeOfDay.Ticks / (TimeSpan.TicksPerSecond / 300.0));
            if (ticks >= 300L * 86400) { days++; ticks = 0; }
            w.Byte(8);
            w.Bytes(BitConverter.GetBytes(days));
            w.Bytes(BitConverter.GetBytes((uint)ticks));
        }
        else
        {
            // Binary values go out as text, a backslash-x followed by lowercase hex, in an
            // nvarchar column rather than as varbinary as SQL Server sends them.
            string s = v is byte[] b ? "\\x" + Convert.ToHexString(b).ToLowerInvariant()
                     : Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture);
            byte[] data = Ucs2.GetBytes(s);
            w.ULong((ulong)data.Length);
            if (data.Length > 0) { w.UInt((uint)data.Length); w.Bytes(data); }
            w.UInt(0);
        }
    }
}

/// <summary>Writes TDS tokens into one reply message.</summary>
sealed class TokenWriter
{
    readonly MemoryStream _m = new MemoryStream();

    public byte[] ToArray() => _m.ToArray();
    public void Byte(byte b) => _m.WriteByte(b);
    public void Bytes(byte[] b) => _m.Write(b);
    public void UShort(ushort v) => Bytes(BitConverter.GetBytes(v));
    public void UInt(uint v) => Bytes(BitConverter.GetBytes(v));
    public void ULong(ulong v) => Bytes(BitConverter.GetBytes(v));

    public void BVarChar(string s)
    {
        Byte((byte)s.Length);
        Bytes(Encoding.Unicode.GetBytes(s));
    }

    public void Done(ushort status, long count)
    {
        Byte(0xFD);
        UShort(status);
        UShort(0xC1);
        ULong((ulong)count);
    }

    public void Error(int number, byte severity, string message) => Message(0xAA, number, severity, message);
    public void Info(string message) => Message(0xAB, 0, 0, message);

    void Message(byte token, int number, byte severity, string message)
    {
        if (message.Length > 4000) message = message.Substring(0, 4000);
        byte[] text = Encoding.Unicode.GetBytes(message);
        Byte(token);
        UShort((ushort)(4 + 1 + 1 + 2 + text.Length + 1 + 1 + 4));
        UInt((uint)number);
        Byte(1);
        Byte(severity);
        UShort((ushort)message.Length);
        Bytes(text);
        Byte(0);
        Byte(0);
        UInt(1);
    }

    public void EnvChange(byte type, string newValue, string oldValue)
    {
        Byte(0xE3);
        UShort((ushort)(1 + 1 + newValue.Length * 2 + 1 + oldValue.Length * 2));
        Byte(type);
        BVarChar(newValue);
        BVarChar(oldValue);
    }

    public void EnvChangeBytes(byte type, byte[] newValue)
    {
        Byte(0xE3);
        UShort((ushort)(1 + 1 + newValue.Length + 1));
        Byte(type);
        Byte((byte)newValue.Length);
        Bytes(newValue);
        Byte(0);
    }

    public void LoginAck()
    {
        const string name = "SQL Server stand-in";
        Byte(0xAD);
        UShort((ushort)(1 + 4 + 1 + name.Length * 2 + 4));
        Byte(1);
        Bytes(new byte[] { 0x74, 0x00, 0x00, 0x04 });
        BVarChar(name);
        Bytes(new byte[] { 15, 0, 0x07, 0xD0 });
    }
}
