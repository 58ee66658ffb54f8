// Stand-in for SQL Server's network layer: TDS packets, the tokens a server writes and the
// parameter values System.Data.SqlClient sends (TDS 7.4, no encryption).
using System.Numerics;
using System.Text;

namespace SqlServer;

/// <summary>Reads and writes whole TDS messages, split into packets of the negotiated size.</summary>
static class Packets
{
    public const byte Batch = 1, Rpc = 3, Reply = 4, Attention = 6, Tm = 14, Login7 = 16, PreLogin = 18;

    /// <summary>The next message: type, status of its first packet and the joined payload; null at end of stream.</summary>
    public static (byte Type, byte Status, byte[] Data)? Read(Stream s)
    {
        var data = new MemoryStream();
        var head = new byte[8];
        byte type = 0, status = 0;
        for (bool first = true; ; first = false)
        {
            if (!Fill(s, head)) return null;
            if (first) { type = head[0]; status = head[1]; }
            var body = new byte[(head[2] << 8 | head[3]) - 8];
            if (!Fill(s, body)) return null;
            data.Write(body);
            if ((head[1] & 1) != 0) return (type, status, data.ToArray());
        }
    }

    static bool Fill(Stream s, byte[] b)
    {
        for (int n = 0, r; n < b.Length; n += r)
            if ((r = s.Read(b, n, b.Length - n)) == 0) return false;
        return true;
    }

    public static void Write(Stream s, byte type, byte[] payload, int packetSize)
    {
        int max = packetSize - 8, off = 0;
        byte id = 1;
        do
        {
            int n = Math.Min(max, payload.Length - off), len = n + 8;
            bool last = off + n >= payload.Length;
            var packet = new byte[len];
            // Bytes 4 and 5, the SPID, stay zero, whereas SQL Server puts the session's process id
            // there.
            packet[0] = type; packet[1] = (byte)(last ? 1 : 0); packet[2] = (byte)(len >> 8); packet[3] = (byte)len; packet[6] = id++;
            Array.Copy(payload, off, packet, 8, n);
            s.Write(packet);
            off += n;
        } while (off < payload.Length);
        s.Flush();
    }
}

/// <summary>Little-endian reader over one request payload.</summary>
sealed class TdsReader(byte[] b, int pos = 0)
{
    public int Pos = pos;
    public bool End => Pos >= b.Length;
    public byte U8() => b[Pos++];
    public ushort U16() { Pos += 2; return BitConverter.ToUInt16(b, Pos - 2); }
    public int I32() { Pos += 4; return BitConverter.ToInt32(b, Pos - 4); }
    public uint U32() => (uint)I32();
    public long I64() { Pos += 8; return BitConverter.ToInt64(b, Pos - 8); }
    public byte[] Bytes(int n) { Pos += n; return b[(Pos - n)..Pos]; }
    public string Chars(int n) => Encoding.Unicode.GetString(Bytes(2 * n));
    public string BVarChar() => Chars(U8());
    public ushort U16At(int at) => BitConverter.ToUInt16(b, at);
    public string CharsAt(int at, int n) => Encoding.Unicode.GetString(b, at, 2 * n);

    /// <summary>Skips the ALL_HEADERS block (transaction descriptor and the like) that starts each request.</summary>
    public void SkipHeaders() => Pos += BitConverter.ToInt32(b, Pos);

    /// <summary>One value as the client typed it (TYPE_INFO then the value); null for NULL.</summary>
    public object Value()
    {
        byte t = U8();
        switch (t)
        {
            case 0x30: return (long)U8();                       // tinyint
            case 0x32: return U8() != 0;                        // bit
            case 0x34: return (long)(short)U16();               // smallint
            case 0x38: return (long)I32();                      // int
            case 0x7F: return I64();                            // bigint
            case 0x3B: return (double)BitConverter.ToSingle(Bytes(4));
            case 0x3E: return BitConverter.ToDouble(Bytes(8));
            case 0x3D: return DateTime8(I32(), U32());
            case 0x3A: return new DateTime(1900, 1, 1).AddDays(U16()).AddMinutes(U16());
            case 0x3C: return Money8();
            case 0x7A: return I32() / 10000m;
            case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24: // INTN BITN FLTN MONEYN DATETIMN GUID
                {
                    U8();
                    int n = U8();
                    if (n == 0) return null;
                    return t switch
                    {
                        0x26 => n switch { 1 => (long)U8(), 2 => (long)(short)U16(), 4 => (long)I32(), _ => I64() },
                        0x68 => U8() != 0,
                        0x6D => n == 4 ? BitConverter.ToSingle(Bytes(4)) : BitConverter.ToDouble(Bytes(8)),
                        0x6E => n == 4 ? I32() / 10000m : Money8(),
                        0x6F => n == 4 ? new DateTime(1900, 1, 1).AddDays(U16()).AddMinutes(U16()) : DateTime8(I32(), U32()),
                        _ => new Guid(Bytes(16)).ToString(),
                    };
                }
            case 0x6A: case 0x6C:                               // DECIMALN NUMERICN
                {
                    U8(); U8();
                    int scale = U8(), n = U8();
                    if (n == 0) return null;
                    bool positive = U8() == 1;
                    var v = (decimal)new BigInteger(Bytes(n - 1), isUnsigned: true) / (decimal)BigInteger.Pow(10, scale);
                    return positive ? v : -v;
                }
            case 0x28:                                          // DATEN
                return U8() == 0 ? null : Date3();
            case 0x29: case 0x2A: case 0x2B:                    // TIMEN DATETIME2N DATETIMEOFFSETN
                {
                    int scale = U8(), n = U8();
                    if (n == 0) return null;
                    int tn = n - (t == 0x29 ? 0 : 3) - (t == 0x2B ? 2 : 0);
                    var time = TimeSpan.FromTicks((long)(new BigInteger(Bytes(tn), isUnsigned: true) * BigInteger.Pow(10, 7 - scale)));
                    if (t == 0x29) return new DateTime(1900, 1, 1) + time;
                    var d = Date3() + time;
                    // The offset is folded into the time and then dropped, so a DATETIMEOFFSET
                    // arrives as a plain DateTime, while SQL Server keeps both the time and its
                    // offset.
                    if (t == 0x2B) d = d.AddMinutes((short)U16());
                    return d;
                }
            case 0xA7: case 0xAF: case 0xE7: case 0xEF:         // varchar char nvarchar nchar
                {
                    int max = U16();
                    // The collation is skipped and non-Unicode text is always read as Latin-1,
                    // while SQL Server decodes it with the code page of the collation the client
                    // sent.
                    Bytes(5);                                   // collation
                    var raw = max == 0xFFFF ? Plp() : Short();
                    return raw == null ? null : t >= 0xE7 ? Encoding.Unicode.GetString(raw) : Encoding.Latin1.GetString(raw);
                }
            case 0xA5: case 0xAD:                               // varbinary binary
                return U16() == 0xFFFF ? Plp() : Short();
            case 0x23: case 0x63: case 0x22:                    // text ntext image
                {
                    U32();
                    if (t != 0x22) Bytes(5);
                    int n = I32();
                    if (n < 0) return null;
                    var raw = Bytes(n);
                    return t == 0x22 ? raw : t == 0x63 ? Encoding.Unicode.GetString(raw) : Encoding.Latin1.GetString(raw);
                }
            // Other types, such as xml, sql_variant, user-defined types and table-valued
            // parameters, are refused here, though SQL Server accepts them.
            default: throw new NotSupportedException($"parameter type 0x{t:X2} is not supported");
        }
    }

    byte[] Short() { int n = U16(); return n == 0xFFFF ? null : Bytes(n); }

    byte[] Plp()
    {
        if (I64() == -1) return null;
        var ms = new MemoryStream();
        for (int n; (n = I32()) != 0;) ms.Write(Bytes(n));
        return ms.ToArray();
    }

    decimal Money8() { long hi = I32(); return (hi << 32 | U32()) / 10000m; }
    DateTime Date3() { var d = Bytes(3); return new DateTime(1, 1, 1).AddDays(d[0] | d[1] << 8 | d[2] << 16); }
    static DateTime DateTime8(int days, uint ticks) =>
        new DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks * 10 / 3.0));
}

/// <summary>Builds a reply: the token stream that SqlClient parses.</summary>
sealed class TokenWriter
{
    public const ushort More = 1, Error = 2, Count = 0x10, Attn = 0x20;
    public const byte Done = 0xFD, DoneProc = 0xFE, DoneInProc = 0xFF;
    static readonly byte[] Collation = [0x09, 0x04, 0xD0, 0x00, 0x34]; // SQL_Latin1_General_CP1_CI_AS
    static readonly DateTime Epoch = new(1900, 1, 1), MinDate = new(1753, 1, 1);
    readonly MemoryStream ms = new();
    readonly BinaryWriter w;

    public TokenWriter() => w = new BinaryWriter(ms, Encoding.Unicode);
    public byte[] ToArray() => ms.ToArray();
    void Str(string s) => w.Write(Encoding.Unicode.GetBytes(s));
    void BVarChar(string s) { w.Write((byte)s.Length); Str(s); }

    /// <summary>Writes a token with a 2-byte length that is filled in afterwards.</summary>
    void Sized(byte token, Action body)
    {
        w.Write(token);
        long at = ms.Position;
        w.Write((ushort)0);
        body();
        long end = ms.Position;
        ms.Position = at;
        w.Write((ushort)(end - at - 2));
        ms.Position = end;
    }

    public void DoneToken(byte token, ushort status, ushort cmd, long rows)
    {
        w.Write(token); w.Write(status); w.Write(cmd); w.Write(rows);
    }

    public void ErrorToken(int number, byte cls, string msg, byte token = 0xAA) => Sized(token, () =>
    {
        w.Write(number); w.Write((byte)1); w.Write(cls);
        w.Write((ushort)msg.Length); Str(msg);
        // The state, procedure name and line number are fixed at 1, empty and 1, where SQL Server
        // reports the real ones.
        BVarChar(Program.ServerName); BVarChar(""); w.Write(1);
    });

    public void EnvChange(byte type, string now, string before) => Sized(0xE3, () =>
    {
        w.Write(type); BVarChar(now); BVarChar(before);
    });

    public void EnvChange(byte type, byte[] now, byte[] before) => Sized(0xE3, () =>
    {
        w.Write(type); w.Write((byte)now.Length); w.Write(now); w.Write((byte)before.Length); w.Write(before);
    });

    public void Collation7() => EnvChange(7, Collation, []);

    public void LoginAck(uint tdsVersion) => Sized(0xAD, () =>
    {
        w.Write((byte)1);
        w.Write([(byte)(tdsVersion >> 24), (byte)(tdsVersion >> 16), (byte)(tdsVersion >> 8), (byte)tdsVersion]);
        BVarChar("Microsoft SQL Server");
        // The server version is a fixed value, where SQL Server reports its own build.
        w.Write([16, 0, 0x03, 0xE8]);
    });

    public void ReturnStatus(int value) { w.Write((byte)0x79); w.Write(value); }

    public void ColMetadata(IReadOnlyList<Column> cols)
    {
        w.Write((byte)0x81); w.Write((ushort)cols.Count);
        foreach (var c in cols)
        {
            // Every column is reported as nullable and updatable, with no identity or key flags,
            // whereas SQL Server reports each column's declared properties.
            w.Write(0); w.Write((ushort)0x0005);         // user type; nullable, read/write
            // Types are widened: dates always go out as 8-byte datetime, decimals with precision
            // 38, text as nvarchar(max) and binary as varbinary(max), whereas SQL Server describes
            // each column with its declared type and length.
            switch (c.Kind)
            {
                case Kind.Int: w.Write([0x26, 4]); break;
                case Kind.BigInt: w.Write([0x26, 8]); break;
                case Kind.Bit: w.Write([0x68, 1]); break;
                case Kind.Float: w.Write([0x6D, 8]); break;
                case Kind.Date: w.Write([0x6F, 8]); break;
                case Kind.Decimal: w.Write([0x6A, 17, 38, (byte)c.Scale]); break;
                case Kind.Binary: w.Write((byte)0xA5); w.Write((ushort)0xFFFF); break;
                default: w.Write((byte)0xE7); w.Write((ushort)0xFFFF); w.Write(Collation); break;
            }
            BVarChar(c.Name);
        }
    }

    public void Row(IReadOnlyList<Column> cols, object[] row)
    {
        w.Write((byte)0xD1);
        for (int i = 0; i < cols.Count; i++)
        {
            var v = row[i];
            var kind = cols[i].Kind;
            if (kind is Kind.Text or Kind.Binary)
            {
                if (v == null) { w.Write(-1L); continue; }
                var b = v as byte[] ?? Encoding.Unicode.GetBytes((string)v);
                w.Write((long)b.Length);
                if (b.Length > 0) { w.Write(b.Length); w.Write(b); }
                w.Write(0);
                continue;
            }
            if (v == null) { w.Write((byte)0); continue; }
            switch (kind)
            {
                case Kind.Int: w.Write((byte)4); w.Write((int)(long)v); break;
                case Kind.BigInt: w.Write((byte)8); w.Write((long)v); break;
                case Kind.Bit: w.Write((byte)1); w.Write((bool)v); break;
                case Kind.Float: w.Write((byte)8); w.Write((double)v); break;
                case Kind.Date:
                    {
                        var d = (DateTime)v < MinDate ? MinDate : (DateTime)v;
                        uint ticks = (uint)Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3);
                        int days = (d.Date - Epoch).Days;
                        if (ticks >= 25920000) { days++; ticks = 0; }
                        w.Write((byte)8); w.Write(days); w.Write(ticks);
                        break;
                    }
                case Kind.Decimal:
                    {
                        var m = Math.Round((decimal)v, cols[i].Scale);
                        var bits = decimal.GetBits(decimal.Truncate(Math.Abs(m) * Pow10(cols[i].Scale)));
                        w.Write((byte)17); w.Write((byte)(m < 0 ? 0 : 1));
                        w.Write(bits[0]); w.Write(bits[1]); w.Write(bits[2]); w.Write(0);
                        break;
                    }
            }
        }
    }

    static decimal Pow10(int n) { decimal p = 1; while (n-- > 0) p *= 10; return p; }
}
