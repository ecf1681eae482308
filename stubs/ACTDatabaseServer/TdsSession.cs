// Stands in for the TDS side of ACT!'s SQL Server instance ACT7: one client connection as System.Data.SqlClient
// (TDS 7.2-7.4) drives it. PRELOGIN (no encryption), LOGIN7 (SQL login; any name and password unless the server
// was given --user/--password), SQL batches and sp_executesql calls (parameters bound to SQLite), result sets,
// row counts, and SQLite errors as TDS ERROR tokens, which SqlClient raises as SqlException.
using System.Globalization;
using System.Net.Sockets;
using System.Numerics;
using System.Text;
using Microsoft.Data.Sqlite;

namespace ACTDatabaseServer;

/// <summary>
/// Serves one client connection. Run reads a whole TDS message at a time (Read joins packets until
/// one carries the end-of-message bit) and dispatches on the packet type. The handler writes its
/// reply tokens into the in-memory writer w, and Send cuts that reply into response packets of the
/// size agreed at login. Login must succeed before batches, RPC calls or transaction requests,
/// since it opens the SQLite connection db that they all use; before that they end in an error
/// token. Execute runs translated SQL with bound parameters and passes each result to ResultSet,
/// which picks a column kind through KindOf and encodes each value through Write. Any failure other
/// than I/O replaces the partial reply with an error and a DONE token, while an I/O failure ends
/// the session and closes the connection.
/// </summary>
sealed class TdsSession
{
    enum Kind { Int, BigInt, Bit, Float, Money, Decimal, DateTime, Guid, NVarChar, NText, VarBinary }

    static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 }; // SQL_Latin1_General_CP1_CI_AS
    static readonly DateTime BaseDate = new DateTime(1900, 1, 1);
    const ushort DoneMore = 0x01, DoneError = 0x02, DoneCount = 0x10, DoneAttn = 0x20;

    readonly TcpClient client;
    readonly Stream net;
    readonly Settings settings;
    SqliteConnection db;
    int packetSize = 4096;
    long transaction;
    BinaryWriter w;

    public TdsSession(TcpClient client, Settings settings)
    {
        this.client = client;
        client.NoDelay = true;
        net = client.GetStream();
        this.settings = settings;
    }

    public void Run()
    {
        try
        {
            while (true)
            {
                var (type, data) = Read();
                if (data == null) break;
                w = new BinaryWriter(new MemoryStream(), Encoding.Unicode);
                try
                {
                    switch (type)
                    {
                        case 0x12: PreLogin(); break;
                        case 0x10: Login(data); break;
                        case 0x01: Execute(Encoding.Unicode.GetString(data, BitConverter.ToInt32(data, 0), data.Length - BitConverter.ToInt32(data, 0)), null, false); break;
                        case 0x03: Rpc(data); break;
                        case 0x06: Done(0xFD, DoneAttn, 0, 0); break;
                        case 0x0E: Transaction(BitConverter.ToUInt16(data, BitConverter.ToInt32(data, 0))); break;
                        default: throw new NotSupportedException($"TDS request type 0x{type:X2} is not supported by the ACT7 stand-in.");
                    }
                }
                catch (Exception e) when (e is not IOException)
                {
                    Console.Error.WriteLine(e.Message);
                    w = new BinaryWriter(new MemoryStream(), Encoding.Unicode);
                    // Every failure that reaches this point is reported as number 50000 with
                    // severity 16, whatever its cause, where SQL Server gives each failure its own
                    // number.
                    Error(50000, 16, e.Message);
                    Done(0xFD, DoneError, 0, 0);
                }
                Send(((MemoryStream)w.BaseStream).ToArray());
            }
        }
        catch (IOException) { }
        catch (Exception e) { Console.Error.WriteLine(e); }
        finally
        {
            db?.Dispose();
            client.Close();
        }
    }

    (byte, byte[]) Read()
    {
        var message = new MemoryStream();
        var header = new byte[8];
        byte type;
        do
        {
            if (!Fill(header)) return (0, null);
            type = header[0];
            var body = new byte[(header[2] << 8 | header[3]) - 8];
            if (!Fill(body)) return (0, null);
            message.Write(body);
        } while ((header[1] & 1) == 0);
        return (type, message.ToArray());
    }

    bool Fill(byte[] buffer)
    {
        for (int n = 0, r; n < buffer.Length; n += r)
            if ((r = net.Read(buffer, n, buffer.Length - n)) == 0) return false;
        return true;
    }

    void Send(byte[] data)
    {
        byte id = 1;
        for (int offset = 0; offset < data.Length || offset == 0; offset += packetSize - 8, id++)
        {
            int length = Math.Min(packetSize - 8, data.Length - offset);
            bool last = offset + length >= data.Length;
            var packet = new byte[length + 8];
            packet[0] = 0x04; packet[1] = (byte)(last ? 1 : 0); packet[2] = (byte)((length + 8) >> 8); packet[3] = (byte)(length + 8); packet[6] = id;
            Array.Copy(data, offset, packet, 8, length);
            net.Write(packet);
            if (last) break;
        }
    }

    void PreLogin()
    {
        // VERSION 11.0.3128, ENCRYPTION = not supported, INSTOPT = instance matches, MARS off
        w.Write(new byte[] { 0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, 0xFF, 11, 0, 0x0C, 0x38, 0, 0, 2, 0, 0 });
    }

    void Login(byte[] d)
    {
        string Text(int at) => Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, at), BitConverter.ToUInt16(d, at + 2) * 2);
        var pw = d.AsSpan(BitConverter.ToUInt16(d, 44), BitConverter.ToUInt16(d, 46) * 2).ToArray();
        for (int i = 0; i < pw.Length; i++) { int b = pw[i] ^ 0xA5; pw[i] = (byte)((b << 4 | b >> 4) & 0xFF); }
        string user = Text(40), password = Encoding.Unicode.GetString(pw), database = Text(68);
        packetSize = Math.Clamp(BitConverter.ToInt32(d, 8), 512, 32767);
        // Bit 0x80 of OptionFlags2 asks for Windows authentication, which is always refused here,
        // where SQL Server would accept it for a permitted account.
        if ((d[25] & 0x80) != 0 || (settings.User != null && (user != settings.User || password != settings.Password)))
        {
            Error(18456, 14, $"Login failed for user '{user}'.");
            Done(0xFD, DoneError, 0, 0);
            return;
        }
        // Only the one database named in the settings can be opened, and an empty name falls back
        // to it, where SQL Server opens any database the login may use.
        if (database.Length > 0 && !database.Equals(settings.Database, StringComparison.OrdinalIgnoreCase))
        {
            Error(4060, 11, $"Cannot open database \"{database}\" requested by the login. The login failed.");
            Done(0xFD, DoneError, 0, 0);
            return;
        }
        db = new SqliteConnection("Data Source=:memory:;Pooling=False");
        db.Open();
        using (var attach = db.CreateCommand())
        {
            attach.CommandText = "ATTACH DATABASE @file AS dbo";
            attach.Parameters.AddWithValue("@file", settings.DataFile);
            attach.ExecuteNonQuery();
        }
        EnvChange(1, settings.Database, "master");
        w.Write((byte)0xE3); w.Write((ushort)8); w.Write((byte)7); w.Write((byte)5); w.Write(Collation); w.Write((byte)0);
        const string server = "Microsoft SQL Server";
        w.Write((byte)0xAD); w.Write((ushort)(10 + server.Length * 2)); w.Write((byte)1);
        w.Write(BitConverter.GetBytes(BitConverter.ToUInt32(d, 4)).Reverse().ToArray()); // the client's TDS version, high byte first
        BVarChar(server); w.Write(new byte[] { 11, 0, 0x0C, 0x38 });
        EnvChange(4, packetSize.ToString(CultureInfo.InvariantCulture), "4096");
        Done(0xFD, 0, 0, 0);
    }

    // Transaction manager requests of SqlConnection.BeginTransaction / Commit / Rollback: 5 begin, 7 commit, 8 rollback.
    void Transaction(ushort request)
    {
        if (request is not (5 or 7 or 8)) throw new NotSupportedException($"Transaction request {request} is not supported by the ACT7 stand-in.");
        using (var cmd = db.CreateCommand()) { cmd.CommandText = request == 5 ? "BEGIN" : request == 7 ? "COMMIT" : "ROLLBACK"; cmd.ExecuteNonQuery(); }
        if (request == 5) transaction++;
        // The transaction descriptor is a counter kept per session, not a value shared by the
        // server. A second BEGIN before COMMIT or ROLLBACK fails in SQLite and comes back as error
        // 50000, where SQL Server would nest it.
        w.Write((byte)0xE3); w.Write((ushort)11); w.Write((byte)(request == 5 ? 8 : request == 7 ? 9 : 10));
        if (request != 5) w.Write((byte)0);
        w.Write((byte)8); w.Write(transaction);
        if (request == 5) w.Write((byte)0);
        Done(0xFD, 0, 0, 0);
    }

    void EnvChange(byte type, string value, string old)
    {
        w.Write((byte)0xE3); w.Write((ushort)(3 + 2 * (value.Length + old.Length))); w.Write(type);
        BVarChar(value); BVarChar(old);
    }

    void BVarChar(string s) { w.Write((byte)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }

    void Error(int number, byte severity, string message)
    {
        string server = Environment.MachineName;
        w.Write((byte)0xAA); w.Write((ushort)(14 + 2 * (message.Length + server.Length)));
        w.Write(number); w.Write((byte)1); w.Write(severity);
        w.Write((ushort)message.Length); w.Write(Encoding.Unicode.GetBytes(message));
        BVarChar(server); BVarChar(""); w.Write(1);
    }

    void Done(byte token, ushort status, ushort command, long count)
    {
        w.Write(token); w.Write(status); w.Write(command); w.Write(count);
    }

    // sp_executesql (procedure id 10 or by name): parameter 0 is the statement, 1 the declarations, the rest the values.
    void Rpc(byte[] d)
    {
        int p = BitConverter.ToInt32(d, 0);
        int nameLength = BitConverter.ToUInt16(d, p);
        string procedure = nameLength == 0xFFFF ? (BitConverter.ToUInt16(d, p + 2) == 10 ? "sp_executesql" : "#" + BitConverter.ToUInt16(d, p + 2))
            : Encoding.Unicode.GetString(d, p + 2, nameLength * 2);
        p += (nameLength == 0xFFFF ? 4 : 2 + nameLength * 2) + 2;
        var values = new List<(string Name, object Value)>();
        while (p < d.Length && d[p] != 0x80 && d[p] != 0xFF)
        {
            string name = Encoding.Unicode.GetString(d, p + 1, d[p] * 2);
            p += 2 + d[p] * 2;
            values.Add((name, Value(d, ref p)));
        }
        // Any procedure other than sp_executesql gets SQL Server's not-found error 2812 instead of
        // being run.
        if (!procedure.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) || values.Count == 0)
        {
            Error(2812, 16, $"Could not find stored procedure '{procedure}'.");
            Done(0xFE, DoneError, 0xE0, 0);
            return;
        }
        Execute((string)values[0].Value, values.Skip(2).ToList(), true);
    }

    static object Value(byte[] d, ref int p)
    {
        byte type = d[p++];
        switch (type)
        {
            case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24:
                {
                    int length = d[p + 1];
                    int at = p + 2;
                    p = at + length;
                    if (length == 0) return null;
                    return type switch
                    {
                        0x26 => length switch { 1 => d[at], 2 => BitConverter.ToInt16(d, at), 4 => BitConverter.ToInt32(d, at), _ => BitConverter.ToInt64(d, at) },
                        0x68 => d[at] != 0,
                        0x6D => length == 4 ? BitConverter.ToSingle(d, at) : BitConverter.ToDouble(d, at),
                        0x6E => (object)((length == 4 ? BitConverter.ToInt32(d, at) : (long)BitConverter.ToInt32(d, at) << 32 | BitConverter.ToUInt32(d, at + 4)) / 10000m),
                        0x6F => (object)(length == 4 ? BaseDate.AddDays(BitConverter.ToUInt16(d, at)).AddMinutes(BitConverter.ToUInt16(d, at + 2))
                                            : BaseDate.AddDays(BitConverter.ToInt32(d, at)).AddMilliseconds(BitConverter.ToUInt32(d, at + 4) / 0.3)),
                        _ => new Guid(d.AsSpan(at, 16)),
                    };
                }
            case 0x6A: case 0x6C:
                {
                    int scale = d[p + 2], length = d[p + 3];
                    int at = p + 4;
                    p = at + length;
                    if (length == 0) return null;
                    var magnitude = (decimal)new BigInteger(d.AsSpan(at + 1, length - 1), isUnsigned: true);
                    return (d[at] == 1 ? magnitude : -magnitude) / (decimal)Math.Pow(10, scale);
                }
            case 0xE7: case 0xEF: case 0xA7: case 0xAF: case 0xA5: case 0xAD:
                {
                    bool chars = type != 0xA5 && type != 0xAD;
                    int max = BitConverter.ToUInt16(d, p);
                    p += chars ? 7 : 2;
                    byte[] bytes;
                    if (max != 0xFFFF)
                    {
                        int length = BitConverter.ToUInt16(d, p);
                        bytes = length == 0xFFFF ? null : d.AsSpan(p + 2, length).ToArray();
                        p += 2 + (length == 0xFFFF ? 0 : length);
                    }
                    else
                    {
                        bool isNull = BitConverter.ToUInt64(d, p) == ulong.MaxValue;
                        var plp = new MemoryStream();
                        p += 8;
                        for (int chunk; !isNull && (chunk = BitConverter.ToInt32(d, p)) != 0; p += chunk) { p += 4; plp.Write(d, p, chunk); }
                        p += isNull ? 0 : 4;
                        bytes = isNull ? null : plp.ToArray();
                    }
                    return bytes == null ? null : type is 0xE7 or 0xEF ? Encoding.Unicode.GetString(bytes) : chars ? Encoding.Latin1.GetString(bytes) : bytes;
                }
            case 0x63: case 0x23: case 0x22:
                {
                    p += type == 0x22 ? 4 : 9;
                    int length = BitConverter.ToInt32(d, p);
                    p += 4 + Math.Max(length, 0);
                    if (length < 0) return null;
                    return type == 0x63 ? Encoding.Unicode.GetString(d, p - length, length) : type == 0x23 ? Encoding.Latin1.GetString(d, p - length, length) : d.AsSpan(p - length, length).ToArray();
                }
            default:
                throw new NotSupportedException($"Parameter type 0x{type:X2} is not supported by the ACT7 stand-in.");
        }
    }

    void Execute(string sql, List<(string Name, object Value)> parameters, bool rpc)
    {
        byte done = rpc ? (byte)0xFF : (byte)0xFD;
        long lastDone = -1, mark = w.BaseStream.Position;
        int affected = -1;
        try
        {
            using var cmd = db.CreateCommand();
            cmd.CommandText = SqlTranslator.Translate(sql);
            if (settings.Trace) Console.WriteLine(cmd.CommandText);
            foreach (var (name, value) in parameters ?? new())
                cmd.Parameters.AddWithValue(name, value switch
                {
                    null => DBNull.Value,
                    Guid g => g.ToString("D").ToUpperInvariant(),
                    DateTime t => t.ToString(t.Millisecond == 0 ? "yyyy-MM-dd HH:mm:ss" : "yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture),
                    decimal m => (double)m,
                    bool b => b ? 1 : 0,
                    _ => value,
                });
            using var reader = cmd.ExecuteReader();
            do
            {
                if (reader.FieldCount == 0) continue;
                var rows = new List<object[]>();
                while (reader.Read())
                {
                    var row = new object[reader.FieldCount];
                    for (int i = 0; i < row.Length; i++) row[i] = reader.IsDBNull(i) ? null : reader.GetValue(i);
                    rows.Add(row);
                }
                ResultSet(reader, rows);
                lastDone = w.BaseStream.Position;
                Done(done, DoneMore | DoneCount, 0xC1, rows.Count);
                mark = w.BaseStream.Position;
            } while (reader.NextResult());
            affected = reader.RecordsAffected;
        }
        catch (Exception e)
        {
            string m = e.Message;
            Console.Error.WriteLine("SQL error " + m + Environment.NewLine + sql);
            w.BaseStream.SetLength(mark); // drop a result set that failed half-way
            Error(m.Contains("no such table") ? 208 : m.Contains("no such column") ? 207 : m.Contains("syntax error") ? 102 : 50000, 16, e.Message);
            Done(done, (ushort)(DoneError | (rpc ? DoneMore : 0)), 0, 0);
            if (!rpc) return;
            affected = -2;
        }
        if (rpc)
        {
            if (affected >= 0) Done(0xFF, DoneMore | DoneCount, 0xC3, affected);
            w.Write((byte)0x79); w.Write(affected == -2 ? 1 : 0);
            Done(0xFE, affected == -2 ? DoneError : (ushort)0, 0xE0, 0);
        }
        else if (affected >= 0) Done(0xFD, DoneCount, 0xC3, affected);
        else if (lastDone >= 0) { w.BaseStream.Position = lastDone + 1; w.Write(DoneCount); w.BaseStream.Position = w.BaseStream.Length; }
        else Done(0xFD, 0, 0, 0);
    }

    void ResultSet(SqliteDataReader reader, List<object[]> rows)
    {
        int n = reader.FieldCount;
        var kinds = new Kind[n];
        var scales = new int[n];
        w.Write((byte)0x81); w.Write((ushort)n);
        for (int i = 0; i < n; i++)
        {
            string declared;
            try { declared = reader.GetDataTypeName(i).ToUpperInvariant(); } catch (InvalidOperationException) { declared = ""; }
            var values = rows.Select(r => r[i]).Where(v => v != null).ToList();
            // The column type is guessed from SQLite's declared type and from the values in these
            // rows, so the same query can give int in one result and bigint in another, where SQL
            // Server sends the column's declared type.
            kinds[i] = KindOf(declared, values);
            if (kinds[i] == Kind.Decimal) scales[i] = values.Select(v => (decimal.GetBits(Convert.ToDecimal(v, CultureInfo.InvariantCulture))[3] >> 16) & 0xFF).DefaultIfEmpty(0).Max();
            w.Write(0); w.Write((ushort)1); // user type, flags: nullable
            switch (kinds[i])
            {
                case Kind.Int: w.Write(new byte[] { 0x26, 4 }); break;
                case Kind.BigInt: w.Write(new byte[] { 0x26, 8 }); break;
                case Kind.Bit: w.Write(new byte[] { 0x68, 1 }); break;
                case Kind.Float: w.Write(new byte[] { 0x6D, 8 }); break;
                case Kind.Money: w.Write(new byte[] { 0x6E, 8 }); break;
                case Kind.Decimal: w.Write(new byte[] { 0x6A, 17, 38, (byte)scales[i] }); break;
                case Kind.DateTime: w.Write(new byte[] { 0x6F, 8 }); break;
                case Kind.Guid: w.Write(new byte[] { 0x24, 16 }); break;
                case Kind.NVarChar: w.Write((byte)0xE7); w.Write((ushort)8000); w.Write(Collation); break;
                case Kind.NText: w.Write((byte)0x63); w.Write(int.MaxValue); w.Write(Collation); w.Write((byte)1); w.Write((ushort)1); w.Write(Encoding.Unicode.GetBytes("T")); break;
                case Kind.VarBinary: w.Write((byte)0xA5); w.Write((ushort)8000); break;
            }
            BVarChar(reader.GetName(i));
        }
        foreach (var row in rows)
        {
            w.Write((byte)0xD1);
            for (int i = 0; i < n; i++) Write(kinds[i], scales[i], row[i]);
        }
    }

    static Kind KindOf(string declared, List<object> values)
    {
        int paren = declared.IndexOf('(');
        switch (paren < 0 ? declared : declared[..paren].Trim())
        {
            case "INT": case "SMALLINT": case "TINYINT":
                return values.All(v => Convert.ToInt64(v, CultureInfo.InvariantCulture) is >= int.MinValue and <= int.MaxValue) ? Kind.Int : Kind.BigInt;
            case "BIGINT": return Kind.BigInt;
            case "BIT": return Kind.Bit;
            case "FLOAT": case "DOUBLE": return Kind.Float;
            case "MONEY": case "SMALLMONEY": return Kind.Money;
            case "DECIMAL": case "NUMERIC": return Kind.Decimal;
            case "DATETIME": case "SMALLDATETIME": case "DATE": case "DATETIME2": return Kind.DateTime;
            case "UNIQUEIDENTIFIER": return Kind.Guid;
            case "NTEXT": return Kind.NText;
            case "VARBINARY": case "BINARY": case "IMAGE": return Kind.VarBinary;
            case "NVARCHAR": case "VARCHAR": case "NCHAR": case "CHAR":
                // Varchar and char columns are sent as nvarchar too, and one value over 4000
                // characters turns the whole column into ntext, where SQL Server keeps the
                // declared type.
                return values.Any(v => Convert.ToString(v, CultureInfo.InvariantCulture).Length > 4000) ? Kind.NText : Kind.NVarChar;
        }
        // No SQL Server type declared (expressions, SQLite's own names): take the kind of the values.
        object first = values.FirstOrDefault();
        return first switch
        {
            long => values.All(v => v is long l && l >= int.MinValue && l <= int.MaxValue) ? Kind.Int : values.All(v => v is long) ? Kind.BigInt : Kind.Float,
            double => values.All(v => v is long || v is double) ? Kind.Float : Kind.NVarChar,
            byte[] => Kind.VarBinary,
            _ => KindOf("NVARCHAR", values),
        };
    }

    void Write(Kind kind, int scale, object v)
    {
        var inv = CultureInfo.InvariantCulture;
        if (v == null)
        {
            if (kind is Kind.NVarChar or Kind.VarBinary) w.Write((ushort)0xFFFF); else w.Write((byte)0);
            return;
        }
        switch (kind)
        {
            case Kind.Int: w.Write((byte)4); w.Write(Convert.ToInt32(v, inv)); break;
            case Kind.BigInt: w.Write((byte)8); w.Write(Convert.ToInt64(v, inv)); break;
            case Kind.Bit: w.Write((byte)1); w.Write((byte)(v is string s ? (s == "1" || s.Equals("true", StringComparison.OrdinalIgnoreCase) ? 1 : 0) : Convert.ToDouble(v, inv) != 0 ? 1 : 0)); break;
            case Kind.Float: w.Write((byte)8); w.Write(Convert.ToDouble(v, inv)); break;
            case Kind.Money:
                long money = (long)decimal.Round(Convert.ToDecimal(v, inv) * 10000m);
                w.Write((byte)8); w.Write((int)(money >> 32)); w.Write((uint)money);
                break;
            case Kind.Decimal:
                decimal value = decimal.Round(Convert.ToDecimal(v, inv), scale);
                var bytes = new byte[16];
                new BigInteger(Math.Abs(value) * (decimal)Math.Pow(10, scale)).TryWriteBytes(bytes, out _, isUnsigned: true);
                w.Write((byte)17); w.Write((byte)(value < 0 ? 0 : 1)); w.Write(bytes);
                break;
            case Kind.DateTime:
                var t = v is string text ? DateTime.Parse(text, inv) : Convert.ToDateTime(v, inv);
                int days = (t.Date - BaseDate).Days;
                uint ticks = (uint)Math.Round(t.TimeOfDay.TotalMilliseconds * 0.3);
                if (ticks >= 25920000) { days++; ticks = 0; }
                w.Write((byte)8); w.Write(days); w.Write(ticks);
                break;
            case Kind.Guid: w.Write((byte)16); w.Write((v is byte[] raw ? new Guid(raw) : Guid.Parse(Convert.ToString(v, inv))).ToByteArray()); break;
            case Kind.NVarChar:
                var chars = Encoding.Unicode.GetBytes(Convert.ToString(v, inv));
                w.Write((ushort)chars.Length); w.Write(chars);
                break;
            case Kind.NText:
                var longText = Encoding.Unicode.GetBytes(Convert.ToString(v, inv));
                w.Write((byte)16); w.Write(new byte[24]); w.Write(longText.Length); w.Write(longText);
                break;
            case Kind.VarBinary:
                var blob = v as byte[] ?? Encoding.UTF8.GetBytes(Convert.ToString(v, inv));
                w.Write((ushort)blob.Length); w.Write(blob);
                break;
        }
    }
}
