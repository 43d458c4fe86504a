// Part of the SQL Server stand-in: one client connection speaking TDS 7.4 without encryption
// (pre-login, login, SQL batches, RPC sp_executesql, transaction manager requests, attention).
using System.Globalization;
using System.Net.Sockets;
using System.Numerics;
using System.Text;

namespace SqlServerStandIn
{
    public sealed class TdsSession
    {
        static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
        static readonly DateTime Epoch = new DateTime(1900, 1, 1);
        readonly TcpClient client;
        readonly NetworkStream stream;
        readonly CatalogStore catalogs;
        Catalog catalog;
        int packetSize = 4096;
        long transactionId;

        public TdsSession(TcpClient client, CatalogStore catalogs)
        {
            this.client = client;
            this.catalogs = catalogs;
            stream = client.GetStream();
        }

        public void Run()
        {
            try
            {
                while (true)
                {
                    var (type, payload) = ReadMessage();
                    if (payload == null) break;
                    switch (type)
                    {
                        case 0x12: PreLogin(); break;
                        case 0x10: Login(payload); break;
                        case 0x01: Send(Batch(Encoding.Unicode.GetString(payload, SkipHeaders(payload), payload.Length - SkipHeaders(payload)))); break;
                        case 0x03: Send(Rpc(payload)); break;
                        case 0x0E: Send(TransactionRequest(payload)); break;
                        case 0x06: Send(Done(0xFD, 0x0020, 0, 0)); break;
                    }
                }
            }
            catch (IOException) { }
            catch (Exception e) { Console.Error.WriteLine(e); }
            finally
            {
                catalog?.Dispose();
                client.Close();
            }
        }

        (byte, byte[]) ReadMessage()
        {
            var body = new MemoryStream();
            byte type = 0;
            var header = new byte[8];
            while (true)
            {
                if (!ReadExactly(header, 8)) return (0, null);
                type = header[0];
                int length = (header[2] << 8) | header[3];
                var part = new byte[length - 8];
                if (!ReadExactly(part, part.Length)) return (0, null);
                body.Write(part);
                if ((header[1] & 0x01) != 0) return (type, body.ToArray());
            }
        }

        bool ReadExactly(byte[] buffer, int count)
        {
            int read = 0;
            while (read < count)
            {
                int n = stream.Read(buffer, read, count - read);
                if (n <= 0) return false;
                read += n;
            }
            return true;
        }

        void Send(byte[] body, byte type = 0x04)
        {
            int max = packetSize - 8, offset = 0;
            do
            {
                int n = Math.Min(max, body.Length - offset);
                var packet = new byte[n + 8];
                packet[0] = type;
                packet[1] = (byte)(offset + n >= body.Length ? 0x01 : 0x00);
                packet[2] = (byte)((n + 8) >> 8);
                packet[3] = (byte)(n + 8);
                packet[6] = 1;
                Array.Copy(body, offset, packet, 8, n);
                stream.Write(packet);
                offset += n;
            } while (offset < body.Length);
        }

        static int SkipHeaders(byte[] p) => p.Length >= 4 ? BitConverter.ToInt32(p, 0) : 0;

        void PreLogin()
        {
            // VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS, terminator.
            var w = new MemoryStream();
            byte[][] values = { new byte[] { 10, 50, 0x06, 0x40, 0, 0 }, new byte[] { 0x02 }, new byte[] { 0 }, new byte[4], new byte[] { 0 } };
            int offset = values.Length * 5 + 1;
            for (int i = 0; i < values.Length; i++)
            {
                w.WriteByte((byte)i);
                w.WriteByte((byte)(offset >> 8)); w.WriteByte((byte)offset);
                w.WriteByte(0); w.WriteByte((byte)values[i].Length);
                offset += values[i].Length;
            }
            w.WriteByte(0xFF);
            foreach (var v in values) w.Write(v);
            Send(w.ToArray());
        }

        void Login(byte[] p)
        {
            // Only the packet size and the database name are read from the login record. The user
            // name and password are never checked, so every login succeeds, unlike SQL Server,
            // which authenticates it.
            int requested = BitConverter.ToInt32(p, 8);
            if (requested >= 512 && requested <= 32767) packetSize = requested;
            int dbOffset = BitConverter.ToUInt16(p, 68), dbLength = BitConverter.ToUInt16(p, 70);
            string database = Encoding.Unicode.GetString(p, dbOffset, dbLength * 2);
            catalog = catalogs.Open(database);
            var w = new BinaryWriter(new MemoryStream());
            EnvChange(w, 1, Utf16(catalog.Name), Utf16(""));
            w.Write((byte)0xE3); w.Write((ushort)(1 + 1 + Collation.Length + 1)); w.Write((byte)7);
            w.Write((byte)Collation.Length); w.Write(Collation); w.Write((byte)0);
            EnvChange(w, 4, Utf16(packetSize.ToString()), Utf16("4096"));
            var prog = Utf16("Microsoft SQL Server");
            w.Write((byte)0xAD); w.Write((ushort)(1 + 4 + 1 + prog.Length + 4));
            w.Write((byte)1); w.Write(new byte[] { 0x74, 0x00, 0x00, 0x04 });
            w.Write((byte)(prog.Length / 2)); w.Write(prog);
            w.Write(new byte[] { 10, 50, 0x06, 0x40 });
            w.Write(Done(0xFD, 0, 0, 0));
            Send(((MemoryStream)w.BaseStream).ToArray());
        }

        static byte[] Utf16(string s) => Encoding.Unicode.GetBytes(s);

        static void EnvChange(BinaryWriter w, byte type, byte[] now, byte[] old)
        {
            w.Write((byte)0xE3);
            w.Write((ushort)(1 + 1 + now.Length + 1 + old.Length));
            w.Write(type);
            w.Write((byte)(now.Length / 2)); w.Write(now);
            w.Write((byte)(old.Length / 2)); w.Write(old);
        }

        static byte[] Done(byte token, ushort status, ushort curCmd, long count)
        {
            var b = new byte[13];
            b[0] = token;
            BitConverter.GetBytes(status).CopyTo(b, 1);
            BitConverter.GetBytes(curCmd).CopyTo(b, 3);
            BitConverter.GetBytes(count).CopyTo(b, 5);
            return b;
        }

        byte[] TransactionRequest(byte[] p)
        {
            int pos = SkipHeaders(p);
            int request = BitConverter.ToUInt16(p, pos);
            var w = new BinaryWriter(new MemoryStream());
            byte[] id = BitConverter.GetBytes(transactionId);
            // Only begin (5), commit (7) and rollback (8) transaction manager requests act.
            // Others, such as a savepoint, get a bare DONE here, and any isolation level sent with
            // begin is ignored.
            if (request == 5)
            {
                catalog.Transaction("BEGIN");
                id = BitConverter.GetBytes(++transactionId);
                w.Write((byte)0xE3); w.Write((ushort)(1 + 1 + 8 + 1)); w.Write((byte)8);
                w.Write((byte)8); w.Write(id); w.Write((byte)0);
            }
            else if (request == 7 || request == 8)
            {
                catalog.Transaction(request == 7 ? "COMMIT" : "ROLLBACK");
                w.Write((byte)0xE3); w.Write((ushort)(1 + 1 + 1 + 8)); w.Write((byte)(request == 7 ? 9 : 10));
                w.Write((byte)0); w.Write((byte)8); w.Write(id);
            }
            w.Write(Done(0xFD, 0, 0, 0));
            return ((MemoryStream)w.BaseStream).ToArray();
        }

        byte[] Batch(string sql) => Respond(catalog.Execute(sql, null), false);

        byte[] Rpc(byte[] p)
        {
            int pos = SkipHeaders(p);
            int nameLength = BitConverter.ToUInt16(p, pos); pos += 2;
            string proc;
            if (nameLength == 0xFFFF) { proc = BitConverter.ToUInt16(p, pos) == 10 ? "sp_executesql" : "#" + BitConverter.ToUInt16(p, pos); pos += 2; }
            else { proc = Encoding.Unicode.GetString(p, pos, nameLength * 2); pos += nameLength * 2; }
            pos += 2; // option flags
            var values = new List<(string Name, Param Value)>();
            while (pos < p.Length && p[pos] != 0x80 && p[pos] != 0xFF)
            {
                int len = p[pos++];
                string name = Encoding.Unicode.GetString(p, pos, len * 2);
                pos += len * 2 + 1;
                values.Add((name, ReadParam(p, ref pos)));
            }
            // Only sp_executesql runs here; any other procedure, including ones SQL Server
            // provides itself, gets error 2812. The statement text is the first parameter, and the
            // second, the parameter declarations, is skipped, so parameter types come from the TDS
            // types of the values as sent.
            if (!proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) || values.Count == 0)
                return Respond(new[] { new Result { Kind = "ERROR", Error = new SqlError { Number = 2812, Message = $"Could not find stored procedure '{proc}'." } } }, true);
            var parameters = new Dictionary<string, Param>(StringComparer.OrdinalIgnoreCase);
            foreach (var v in values.Skip(2)) parameters[v.Name] = v.Value;
            return Respond(catalog.Execute((string)values[0].Value.Value, parameters), true);
        }

        byte[] Respond(IEnumerable<Result> results, bool rpc)
        {
            var w = new BinaryWriter(new MemoryStream());
            byte done = rpc ? (byte)0xFF : (byte)0xFD;
            bool error = false, any = false;
            var list = results.ToList();
            for (int i = 0; i < list.Count; i++)
            {
                var r = list[i];
                any = true;
                bool last = i == list.Count - 1 && !rpc;
                ushort more = last ? (ushort)0 : (ushort)0x0001;
                if (r.Error != null)
                {
                    error = true;
                    WriteError(w, r.Error);
                    w.Write(Done(done, (ushort)(more | 0x0002), 0, 0));
                    continue;
                }
                ushort cmd = r.Kind switch { "SELECT" => 0xC1, "INSERT" => 0xC3, "DELETE" => 0xC4, "UPDATE" => 0xC5, _ => 0 };
                if (r.Columns != null) WriteRows(w, r);
                w.Write(Done(done, (ushort)(more | (r.RowsAffected >= 0 ? 0x0010 : 0)), cmd, Math.Max(r.RowsAffected, 0)));
            }
            if (rpc)
            {
                // The reply ends with a return status but carries no RETURNVALUE tokens, so unlike
                // SQL Server, output parameters are never sent back.
                w.Write((byte)0x79); w.Write(error ? -6 : 0);
                w.Write(Done(0xFE, (ushort)(error ? 0x0002 : 0), 0, 0));
            }
            else if (!any) w.Write(Done(0xFD, 0, 0, 0));
            return ((MemoryStream)w.BaseStream).ToArray();
        }

        static void WriteError(BinaryWriter w, SqlError e)
        {
            var msg = Utf16(e.Message);
            var server = Utf16("localhost");
            w.Write((byte)0xAA);
            w.Write((ushort)(4 + 1 + 1 + 2 + msg.Length + 1 + server.Length + 1 + 4));
            // Every error is sent with state 1 and severity 16, where SQL Server sends the
            // severity and state that belong to each error.
            w.Write(e.Number); w.Write((byte)1); w.Write((byte)16);
            w.Write((ushort)(msg.Length / 2)); w.Write(msg);
            w.Write((byte)(server.Length / 2)); w.Write(server);
            w.Write((byte)0); w.Write(1);
        }

        // ---- result sets -------------------------------------------------------------------

        static (string Base, int Length, int Precision, int Scale) Describe(string type)
        {
            string b = TSql.BaseType(type).ToLowerInvariant();
            int open = type.IndexOf('(');
            string[] args = open < 0 ? new string[0] : type.Substring(open + 1).TrimEnd(')').Split(',');
            int Arg(int i, int dflt) => i < args.Length && int.TryParse(args[i].Trim(), out var v) ? v : dflt;
            switch (b)
            {
                case "int": case "integer": return ("int", 4, 0, 0);
                case "bigint": return ("int", 8, 0, 0);
                case "smallint": return ("int", 2, 0, 0);
                case "tinyint": return ("int", 1, 0, 0);
                case "bit": return ("bit", 1, 0, 0);
                case "float": return ("float", 8, 0, 0);
                case "real": return ("float", 4, 0, 0);
                case "money": case "smallmoney": return ("money", 8, 0, 0);
                case "decimal": case "numeric": return ("decimal", 0, Arg(0, 18), Arg(1, 0));
                // All date and time types are sent as the 8-byte DATETIME type, so values are
                // rounded to its 1/300-second ticks; SQL Server sends date and datetime2 as their
                // own types.
                case "datetime": case "smalldatetime": case "date": case "datetime2": return ("datetime", 8, 0, 0);
                case "uniqueidentifier": return ("guid", 16, 0, 0);
                case "varbinary": case "binary": case "image": case "timestamp": case "rowversion": return ("binary", -1, 0, 0);
                default:
                    int n = Arg(0, -1);
                    // Every other type name, including varchar, char and xml, is described as
                    // nvarchar. Its length is twice the declared size in bytes when that size is 1
                    // to 4000, and nvarchar(max) otherwise; SQL Server keeps varchar and xml as
                    // their own types.
                    return ("text", n > 0 && n <= 4000 ? n * 2 : -1, 0, 0);
            }
        }

        static void WriteRows(BinaryWriter w, Result r)
        {
            var cols = r.Columns.Select(c => Describe(c.Type)).ToArray();
            w.Write((byte)0x81);
            w.Write((ushort)cols.Length);
            for (int i = 0; i < cols.Length; i++)
            {
                var c = cols[i];
                // The low flag bit marks every column as nullable, whatever its definition.
                w.Write(0); w.Write((ushort)0x0009);
                switch (c.Base)
                {
                    case "int": w.Write((byte)0x26); w.Write((byte)c.Length); break;
                    case "bit": w.Write((byte)0x68); w.Write((byte)1); break;
                    case "float": w.Write((byte)0x6D); w.Write((byte)c.Length); break;
                    case "money": w.Write((byte)0x6E); w.Write((byte)8); break;
                    case "decimal": w.Write((byte)0x6A); w.Write((byte)17); w.Write((byte)c.Precision); w.Write((byte)c.Scale); break;
                    case "datetime": w.Write((byte)0x6F); w.Write((byte)8); break;
                    case "guid": w.Write((byte)0x24); w.Write((byte)16); break;
                    case "binary": w.Write((byte)0xA5); w.Write((ushort)0xFFFF); break;
                    default: w.Write((byte)0xE7); w.Write((ushort)(c.Length < 0 ? 0xFFFF : c.Length)); w.Write(Collation); break;
                }
                var name = Utf16(r.Columns[i].Name ?? "");
                w.Write((byte)(name.Length / 2)); w.Write(name);
            }
            foreach (var row in r.Rows)
            {
                w.Write((byte)0xD1);
                for (int i = 0; i < cols.Length; i++) WriteValue(w, cols[i], row[i]);
            }
        }

        static void WriteValue(BinaryWriter w, (string Base, int Length, int Precision, int Scale) c, object v)
        {
            var inv = CultureInfo.InvariantCulture;
            bool isNull = v == null;
            try
            {
                switch (c.Base)
                {
                    case "int":
                        if (isNull) { w.Write((byte)0); return; }
                        long l = Convert.ToInt64(Catalog.ConvertTo("bigint", v, null), inv);
                        w.Write((byte)c.Length);
                        if (c.Length == 8) w.Write(l); else if (c.Length == 4) w.Write((int)l); else if (c.Length == 2) w.Write((short)l); else w.Write((byte)l);
                        return;
                    case "bit":
                        if (isNull) { w.Write((byte)0); return; }
                        w.Write((byte)1); w.Write((byte)(long)Catalog.ConvertTo("bit", v, null));
                        return;
                    case "float":
                        if (isNull) { w.Write((byte)0); return; }
                        double d = (double)Catalog.ConvertTo("float", v, null);
                        w.Write((byte)c.Length);
                        if (c.Length == 8) w.Write(d); else w.Write((float)d);
                        return;
                    case "money":
                        if (isNull) { w.Write((byte)0); return; }
                        long m = (long)Math.Round((decimal)(double)Catalog.ConvertTo("money", v, null) * 10000m);
                        w.Write((byte)8); w.Write((int)(m >> 32)); w.Write((uint)m);
                        return;
                    case "decimal":
                        if (isNull) { w.Write((byte)0); return; }
                        decimal dec = Math.Round((decimal)(double)Catalog.ConvertTo("decimal", v, null), c.Scale);
                        var mag = new BigInteger(Math.Abs(dec) * (decimal)Math.Pow(10, c.Scale));
                        var bytes = new byte[16];
                        mag.ToByteArray().Take(16).ToArray().CopyTo(bytes, 0);
                        w.Write((byte)17); w.Write((byte)(dec < 0 ? 0 : 1)); w.Write(bytes);
                        return;
                    case "datetime":
                        if (isNull) { w.Write((byte)0); return; }
                        var dt = DateTime.ParseExact((string)Catalog.ConvertTo("datetime", v, null), Catalog.DateFormat, inv);
                        int days = (dt.Date - Epoch).Days;
                        uint ticks = (uint)Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3);
                        if (ticks >= 25920000) { days++; ticks = 0; }
                        w.Write((byte)8); w.Write(days); w.Write(ticks);
                        return;
                    case "guid":
                        if (isNull) { w.Write((byte)0); return; }
                        w.Write((byte)16); w.Write(v is byte[] g && g.Length == 16 ? g : Guid.Parse(Convert.ToString(v, inv)).ToByteArray());
                        return;
                    case "binary":
                        WritePlp(w, isNull ? null : v as byte[] ?? Encoding.Unicode.GetBytes(Convert.ToString(v, inv)));
                        return;
                    default:
                        byte[] text = isNull ? null : Utf16((string)Catalog.ConvertTo("nvarchar", v, null));
                        if (c.Length < 0) { WritePlp(w, text); return; }
                        if (text == null) { w.Write((ushort)0xFFFF); return; }
                        if (text.Length > c.Length) text = text.Take(c.Length).ToArray();
                        w.Write((ushort)text.Length); w.Write(text);
                        return;
                }
            }
            catch (Exception) when (!isNull)
            {
                // A value that fails to convert to the column's type is sent as NULL, where SQL
                // Server would end the request with a conversion error.
                WriteValue(w, c, null);
            }
        }

        static void WritePlp(BinaryWriter w, byte[] data)
        {
            if (data == null) { w.Write(ulong.MaxValue); return; }
            w.Write((ulong)data.Length);
            if (data.Length > 0) { w.Write(data.Length); w.Write(data); }
            w.Write(0);
        }

        // ---- RPC parameters ----------------------------------------------------------------

        static Param ReadParam(byte[] p, ref int pos)
        {
            byte t = p[pos++];
            int fixedLength = t switch { 0x30 => 1, 0x32 => 1, 0x34 => 2, 0x38 => 4, 0x7F => 8, 0x3A => 4, 0x3B => 4, 0x3C => 8, 0x3D => 8, 0x3E => 8, 0x7A => 4, 0x1F => 0, _ => -1 };
            byte[] data;
            int scale = 0;
            if (fixedLength >= 0)
            {
                data = p.Skip(pos).Take(fixedLength).ToArray();
                pos += fixedLength;
            }
            else
            {
                switch (t)
                {
                    case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24:
                        pos++;
                        data = ByteLen(p, ref pos);
                        break;
                    case 0x6A: case 0x6C:
                        scale = p[pos + 2];
                        pos += 3;
                        data = ByteLen(p, ref pos);
                        break;
                    case 0x28:
                        data = ByteLen(p, ref pos);
                        break;
                    case 0x29: case 0x2A: case 0x2B:
                        scale = p[pos++];
                        data = ByteLen(p, ref pos);
                        break;
                    case 0xA5: case 0xAD: case 0xA7: case 0xAF: case 0xE7: case 0xEF:
                    {
                        int max = BitConverter.ToUInt16(p, pos);
                        pos += 2 + (t == 0xA5 || t == 0xAD ? 0 : 5);
                        if (max == 0xFFFF) data = Plp(p, ref pos);
                        else
                        {
                            int len = BitConverter.ToUInt16(p, pos); pos += 2;
                            data = len == 0xFFFF ? null : p.Skip(pos).Take(len).ToArray();
                            if (data != null) pos += len;
                        }
                        break;
                    }
                    case 0x22: case 0x23: case 0x63: case 0x62:
                    {
                        pos += 4 + (t == 0x23 || t == 0x63 ? 5 : 0);
                        int len = BitConverter.ToInt32(p, pos); pos += 4;
                        data = len < 0 ? null : p.Skip(pos).Take(len).ToArray();
                        if (data != null) pos += len;
                        if (t == 0x62 && data != null && data.Length > 0) { t = data[0]; data = data.Skip(2 + data[1]).ToArray(); }
                        break;
                    }
                    case 0xF1:
                        pos++;
                        data = Plp(p, ref pos);
                        break;
                    default:
                        throw new NotSupportedException("TDS type 0x" + t.ToString("X2"));
                }
            }
            return Decode(t, data, scale);
        }

        static byte[] ByteLen(byte[] p, ref int pos)
        {
            int len = p[pos++];
            if (len == 0) return null;
            var d = p.Skip(pos).Take(len).ToArray();
            pos += len;
            return d;
        }

        static byte[] Plp(byte[] p, ref int pos)
        {
            ulong total = BitConverter.ToUInt64(p, pos); pos += 8;
            if (total == ulong.MaxValue) return null;
            var ms = new MemoryStream();
            while (true)
            {
                int chunk = BitConverter.ToInt32(p, pos); pos += 4;
                if (chunk == 0) break;
                ms.Write(p, pos, chunk);
                pos += chunk;
            }
            return ms.ToArray();
        }

        static Param Decode(byte t, byte[] d, int scale)
        {
            string type = t switch
            {
                0x30 or 0x34 or 0x38 or 0x7F or 0x26 => "int",
                0x32 or 0x68 => "bit",
                0x3B or 0x3E or 0x6D => "float",
                0x3C or 0x7A or 0x6E => "money",
                0x6A or 0x6C => "decimal",
                0x3A or 0x3D or 0x6F or 0x28 or 0x2A or 0x2B => "datetime",
                0x29 => "nvarchar",
                0x24 => "uniqueidentifier",
                0xA5 or 0xAD or 0x22 => "varbinary",
                0xA7 or 0xAF or 0x23 => "varchar",
                _ => "nvarchar"
            };
            if (d == null || (t == 0x1F)) return new Param { Type = type, Value = null };
            object v;
            switch (type)
            {
                case "int": v = d.Length switch { 1 => (long)d[0], 2 => BitConverter.ToInt16(d, 0), 4 => BitConverter.ToInt32(d, 0), _ => BitConverter.ToInt64(d, 0) }; break;
                case "bit": v = d[0] != 0; break;
                case "float": v = d.Length == 4 ? BitConverter.ToSingle(d, 0) : BitConverter.ToDouble(d, 0); break;
                case "money": v = d.Length == 4 ? BitConverter.ToInt32(d, 0) / 10000m : (((long)BitConverter.ToInt32(d, 0) << 32) | BitConverter.ToUInt32(d, 4)) / 10000m; break;
                case "decimal":
                {
                    var mag = new BigInteger(d.Skip(1).Concat(new byte[] { 0 }).ToArray());
                    decimal m = (decimal)mag / (decimal)Math.Pow(10, scale);
                    v = d[0] == 1 ? m : -m;
                    break;
                }
                case "datetime":
                    if (t == 0x3A) v = Epoch.AddDays(BitConverter.ToUInt16(d, 0)).AddMinutes(BitConverter.ToUInt16(d, 2));
                    else if (t == 0x3D || t == 0x6F)
                        v = d.Length == 4 ? Epoch.AddDays(BitConverter.ToUInt16(d, 0)).AddMinutes(BitConverter.ToUInt16(d, 2))
                            : Epoch.AddDays(BitConverter.ToInt32(d, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(d, 4) / 0.3));
                    else if (t == 0x28) v = DateTime.MinValue.AddDays(d[0] | d[1] << 8 | d[2] << 16);
                    else
                    {
                        int timeLength = t == 0x2B ? d.Length - 5 : d.Length - 3;
                        long units = 0;
                        for (int i = timeLength - 1; i >= 0; i--) units = units << 8 | d[i];
                        int days = d[timeLength] | d[timeLength + 1] << 8 | d[timeLength + 2] << 16;
                        v = DateTime.MinValue.AddDays(days).AddTicks(units * (long)Math.Pow(10, 7 - scale));
                    }
                    break;
                case "uniqueidentifier": v = new Guid(d); break;
                case "varbinary": v = d; break;
                case "varchar": v = Encoding.Latin1.GetString(d); break;
                default: v = Encoding.Unicode.GetString(d); break;
            }
            return new Param { Type = type, Value = v };
        }
    }
}
