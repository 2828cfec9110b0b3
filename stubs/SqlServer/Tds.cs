// Stand-in for Microsoft SQL Server: TDS encoding and decoding of the types the stand-in uses.
using System;
using System.Data.SqlTypes;
using System.IO;
using System.Text;

namespace SqlServerStandIn
{
    /// <summary>
    /// Encodes query results as TDS tokens and decodes parameter values sent by the client.
    /// TokenWriter appends DONE tokens, column type info and row values to a growing buffer.
    /// TdsReader walks a received byte array through a shared position, Pos, and returns each
    /// parameter's value together with the ColumnKind it maps to.
    /// </summary>
    public enum ColumnKind { Int, Long, Bool, Double, Decimal, DateTime, Guid, String, Binary }

    internal class TokenWriter
    {
        private readonly MemoryStream _ms = new MemoryStream();
        static readonly DateTime Base1900 = new DateTime(1900, 1, 1);
        public int Length { get { return (int)_ms.Length; } }
        public byte[] ToArray() { return _ms.ToArray(); }
        public void Byte(byte b) { _ms.WriteByte(b); }
        public void Bytes(byte[] b) { _ms.Write(b, 0, b.Length); }
        public void UShort(ushort v) { Bytes(BitConverter.GetBytes(v)); }
        public void Int(int v) { Bytes(BitConverter.GetBytes(v)); }
        public void Long(long v) { Bytes(BitConverter.GetBytes(v)); }
        public void BVarChar(string s) { Byte((byte)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
        public void UsVarChar(string s) { UShort((ushort)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }

        public void Done(byte token, ushort status, ushort cmd, long count)
        {
            Byte(token); UShort(status); UShort(cmd); Long(count);
        }

        public void TypeInfo(ColumnKind k)
        {
            switch (k)
            {
                case ColumnKind.Int: Byte(0x26); Byte(4); break;
                case ColumnKind.Long: Byte(0x26); Byte(8); break;
                case ColumnKind.Bool: Byte(0x68); Byte(1); break;
                case ColumnKind.Double: Byte(0x6D); Byte(8); break;
                // Decimals always go out with precision 38 and scale DecimalScale, and values are
                // rounded to that scale, whereas SQL Server sends each column's declared precision
                // and scale.
                case ColumnKind.Decimal: Byte(0x6A); Byte(17); Byte(38); Byte(DecimalScale); break;
                case ColumnKind.DateTime: Byte(0x6F); Byte(8); break;
                case ColumnKind.Guid: Byte(0x24); Byte(16); break;
                // Every string column is declared as NVARCHAR(MAX) and sent in PLP chunks whatever
                // its declared length, whereas SQL Server announces the column's actual declared
                // type and length.
                case ColumnKind.String: Byte(0xE7); UShort(0xFFFF); Bytes(new byte[] { 0x09, 0x04, 0xD0, 0x00, 0x34 }); break;
                case ColumnKind.Binary: Byte(0xA5); UShort(0xFFFF); break;
            }
        }

        public const byte DecimalScale = 6;

        public void Value(ColumnKind k, object v)
        {
            if (v == null || v is DBNull)
            {
                if (k == ColumnKind.String || k == ColumnKind.Binary) Long(-1); else Byte(0);
                return;
            }
            switch (k)
            {
                case ColumnKind.Int: Byte(4); Int(Convert.ToInt32(v)); break;
                case ColumnKind.Long: Byte(8); Long(Convert.ToInt64(v)); break;
                case ColumnKind.Bool: Byte(1); Byte((byte)(ToBool(v) ? 1 : 0)); break;
                case ColumnKind.Double: Byte(8); Bytes(BitConverter.GetBytes(Convert.ToDouble(v))); break;
                case ColumnKind.Decimal:
                    {
                        decimal d = Math.Round(Convert.ToDecimal(v), DecimalScale);
                        int[] bits = decimal.GetBits(decimal.Truncate(Math.Abs(d) * 1000000m));
                        Byte(17); Byte((byte)(d < 0 ? 0 : 1)); Int(bits[0]); Int(bits[1]); Int(bits[2]); Int(0);
                        break;
                    }
                case ColumnKind.DateTime:
                    {
                        DateTime t = v is DateTime ? (DateTime)v : DateTime.Parse(v.ToString(), System.Globalization.CultureInfo.InvariantCulture);
                        Byte(8); Int((t.Date - Base1900).Days);
                        Int((int)Math.Min(25919999, Math.Round(t.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond)));
                        break;
                    }
                case ColumnKind.Guid: Byte(16); Bytes(v is Guid ? ((Guid)v).ToByteArray() : v is byte[] ? (byte[])v : new Guid(v.ToString()).ToByteArray()); break;
                case ColumnKind.String: Plp(Encoding.Unicode.GetBytes(v is DateTime ? ((DateTime)v).ToString("yyyy-MM-dd HH:mm:ss.fff") : Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture))); break;
                case ColumnKind.Binary: Plp(v as byte[] ?? Encoding.UTF8.GetBytes(v.ToString())); break;
            }
        }

        private void Plp(byte[] b)
        {
            Long(b.Length);
            if (b.Length > 0) { Int(b.Length); Bytes(b); }
            Int(0);
        }

        internal static bool ToBool(object v)
        {
            if (v is string) { string s = ((string)v).Trim(); return s == "1" || s.Equals("true", StringComparison.OrdinalIgnoreCase); }
            return Convert.ToBoolean(v);
        }
    }

    internal class TdsReader
    {
        private readonly byte[] _b;
        public int Pos;
        public TdsReader(byte[] b) { _b = b; }
        public int Remaining { get { return _b.Length - Pos; } }
        public byte Byte() { return _b[Pos++]; }
        public ushort UShort() { Pos += 2; return BitConverter.ToUInt16(_b, Pos - 2); }
        public int Int() { Pos += 4; return BitConverter.ToInt32(_b, Pos - 4); }
        public long Long() { Pos += 8; return BitConverter.ToInt64(_b, Pos - 8); }
        public byte[] Bytes(int n) { var r = new byte[n]; Buffer.BlockCopy(_b, Pos, r, 0, n); Pos += n; return r; }
        public string Ucs2(int chars) { Pos += chars * 2; return Encoding.Unicode.GetString(_b, Pos - chars * 2, chars * 2); }
        public void SkipAllHeaders() { Pos += BitConverter.ToInt32(_b, Pos); }

        /// <summary>Reads a parameter's TYPE_INFO and value.</summary>
        public object TypedValue(out ColumnKind kind)
        {
            byte t = Byte();
            int len;
            kind = ColumnKind.String;
            switch (t)
            {
                case 0x30: kind = ColumnKind.Int; return (int)Byte();
                case 0x32: kind = ColumnKind.Bool; return Byte() != 0;
                case 0x34: kind = ColumnKind.Int; Pos += 2; return (int)BitConverter.ToInt16(_b, Pos - 2);
                case 0x38: kind = ColumnKind.Int; return Int();
                case 0x7F: kind = ColumnKind.Long; return Long();
                case 0x3E: kind = ColumnKind.Double; Pos += 8; return BitConverter.ToDouble(_b, Pos - 8);
                case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24:
                    {
                        byte max = Byte();
                        kind = t == 0x26 ? (max == 8 ? ColumnKind.Long : ColumnKind.Int) : t == 0x68 ? ColumnKind.Bool : t == 0x6D ? ColumnKind.Double
                            : t == 0x6E ? ColumnKind.Decimal : t == 0x6F ? ColumnKind.DateTime : ColumnKind.Guid;
                        len = Byte();
                        if (len == 0) return DBNull.Value;
                        int p = Pos; Pos += len;
                        switch (t)
                        {
                            case 0x26: return len == 1 ? _b[p] : len == 2 ? BitConverter.ToInt16(_b, p) : len == 4 ? BitConverter.ToInt32(_b, p) : (object)BitConverter.ToInt64(_b, p);
                            case 0x68: return _b[p] != 0;
                            case 0x6D: return len == 4 ? BitConverter.ToSingle(_b, p) : BitConverter.ToDouble(_b, p);
                            case 0x6E: return (len == 4 ? BitConverter.ToInt32(_b, p) : ((long)BitConverter.ToInt32(_b, p) << 32) | BitConverter.ToUInt32(_b, p + 4)) / 10000m;
                            case 0x6F:
                                return len == 4 ? new DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(_b, p)).AddMinutes(BitConverter.ToUInt16(_b, p + 2))
                                    : new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(_b, p)).AddTicks((long)Math.Round(BitConverter.ToUInt32(_b, p + 4) * (TimeSpan.TicksPerSecond / 300.0)));
                            default: var g = new byte[16]; Buffer.BlockCopy(_b, p, g, 0, 16); return new Guid(g);
                        }
                    }
                case 0x6A: case 0x6C:
                    {
                        kind = ColumnKind.Decimal;
                        Byte(); Byte(); byte scale = Byte();
                        len = Byte();
                        if (len == 0) return DBNull.Value;
                        bool pos = Byte() == 1;
                        var m = new int[4];
                        for (int i = 0; i < (len - 1) / 4; i++) m[i] = Int();
                        return new SqlDecimal(38, scale, pos, m).Value;
                    }
                case 0x28: kind = ColumnKind.DateTime; len = Byte(); return len == 0 ? (object)DBNull.Value : DateFrom(Date3());
                case 0x29: case 0x2A: case 0x2B:
                    {
                        kind = t == 0x29 ? ColumnKind.String : ColumnKind.DateTime;
                        byte scale = Byte();
                        len = Byte();
                        if (len == 0) return DBNull.Value;
                        int tl = scale <= 2 ? 3 : scale <= 4 ? 4 : 5;
                        long ticks = 0;
                        for (int i = 0; i < tl; i++) ticks |= (long)Byte() << (8 * i);
                        for (int i = scale; i < 7; i++) ticks *= 10;
                        if (t == 0x29) return new TimeSpan(ticks).ToString();
                        DateTime d = DateFrom(Date3()).AddTicks(ticks);
                        if (t == 0x2B) { d = d.AddMinutes(BitConverter.ToInt16(_b, Pos)); Pos += 2; }
                        return d;
                    }
                case 0xA5: case 0xAD: case 0xA7: case 0xAF: case 0xE7: case 0xEF:
                    {
                        ushort max = UShort();
                        bool bin = t == 0xA5 || t == 0xAD;
                        // The five collation bytes are skipped, so non-Unicode strings are always
                        // decoded as code page 1252 instead of by their collation as SQL Server
                        // does.
                        if (!bin) Pos += 5;
                        kind = bin ? ColumnKind.Binary : ColumnKind.String;
                        byte[] data;
                        if (max == 0xFFFF) data = Plp();
                        else { len = UShort(); data = len == 0xFFFF ? null : Bytes(len); }
                        if (data == null) return DBNull.Value;
                        return bin ? data : (object)(t == 0xE7 || t == 0xEF ? Encoding.Unicode : Encoding.GetEncoding(1252)).GetString(data);
                    }
                case 0xF1:
                    {
                        if (Byte() != 0) { Ucs2(Byte()); Ucs2(Byte()); Ucs2(UShort()); }
                        var data = Plp();
                        return data == null ? (object)DBNull.Value : Encoding.Unicode.GetString(data);
                    }
                // Parameter types not handled above throw here, although SQL Server accepts more
                // of them, such as sql_variant.
                default: throw new NotSupportedException("Parameter type 0x" + t.ToString("X2") + " is not supported by the stand-in");
            }
        }

        private int Date3() { int d = _b[Pos] | (_b[Pos + 1] << 8) | (_b[Pos + 2] << 16); Pos += 3; return d; }
        private static DateTime DateFrom(int days) { return new DateTime(1, 1, 1).AddDays(days); }

        private byte[] Plp()
        {
            long total = Long();
            if (total == -1) return null;
            var ms = new MemoryStream();
            for (int n; (n = Int()) != 0;) ms.Write(Bytes(n), 0, n);
            return ms.ToArray();
        }
    }
}
