// Stand-in for the db4o object database: the file. It holds every stored object as a record of named
// field values, the stored classes with their field names and types, UUIDs, version numbers and the
// version of the last replication with each peer file.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace com.db4o
{
    /// <summary>
    /// DbFile keeps the whole database in memory in a layout of this stub's own. Read accepts only
    /// a file that starts with the stub's header bytes and throws InvalidDataException otherwise.
    /// Write replaces the entire file in one call rather than updating it in place as db4o does.
    /// </summary>
    internal sealed class Record
    {
        public long Id, UuidId, Version;
        public string UuidSig, Class;
        public Dictionary<string, object> Fields = new Dictionary<string, object>();
        public string Uuid { get { return UuidSig + ":" + UuidId; } }
    }

    // Stored forms of values that are not plain (string, primitives, decimal, DateTime, byte[]).
    internal sealed class RefValue { public long Id; }
    internal sealed class EnumValue { public string Type; public long Value; }
    /// <summary>Kind 'A' array (Type is the element type), 'L' list, 'D' dictionary (key, value, key, value ...).</summary>
    internal sealed class ListValue { public char Kind; public string Type; public List<object> Items = new List<object>(); }
    internal sealed class StructValue { public string Type; public Dictionary<string, object> Fields = new Dictionary<string, object>(); }
    internal sealed class TranslatedValue { public string Type; public object Data; }

    internal sealed class DbFile
    {
        private static readonly byte[] Magic = Encoding.ASCII.GetBytes("TPDB4SI1");

        public string Path, Signature = Guid.NewGuid().ToString("N");
        public long NextId = 1, Version;
        public bool Dirty;
        public readonly Dictionary<string, long> Peers = new Dictionary<string, long>();
        public readonly Dictionary<string, List<string[]>> Classes = new Dictionary<string, List<string[]>>();
        public readonly SortedDictionary<long, Record> Records = new SortedDictionary<long, Record>();
        private readonly Dictionary<string, Record> _byUuid = new Dictionary<string, Record>();

        public static DbFile Open(string path)
        {
            var info = new FileInfo(path);
            if (info.Exists && info.Length > 0) return Read(path, path);
            var f = new DbFile { Path = path };
            f.Write(path);
            return f;
        }

        public void Add(Record r) { Records[r.Id] = r; _byUuid[r.Uuid] = r; Dirty = true; }
        public void Remove(Record r) { Records.Remove(r.Id); _byUuid.Remove(r.Uuid); Dirty = true; }

        public Record Find(long id) { Record r; return Records.TryGetValue(id, out r) ? r : null; }
        public Record FindUuid(string uuid) { Record r; return _byUuid.TryGetValue(uuid, out r) ? r : null; }
        public long LastSync(string peer) { long v; return Peers.TryGetValue(peer, out v) ? v : 0; }

        /// <summary>Adds the field names and types not yet known for the class; old ones stay.</summary>
        public void NoteClass(string name, IEnumerable<string[]> fields)
        {
            List<string[]> known;
            if (!Classes.TryGetValue(name, out known)) Classes[name] = known = new List<string[]>();
            foreach (var f in fields)
                if (!known.Exists(k => k[0] == f[0] && k[1] == f[1])) { known.Add(f); Dirty = true; }
        }

        #region Reading and writing
        public static DbFile Read(string path, string newPath)
        {
            using (var r = new BinaryReader(File.OpenRead(path), Encoding.UTF8))
            {
                var magic = r.ReadBytes(Magic.Length);
                if (Encoding.ASCII.GetString(magic) != Encoding.ASCII.GetString(Magic))
                    throw new InvalidDataException("Not a database file: " + path);
                var f = new DbFile { Path = newPath, Signature = r.ReadString(), NextId = r.ReadInt64(), Version = r.ReadInt64() };
                for (int i = r.ReadInt32(); i > 0; i--) f.Peers[r.ReadString()] = r.ReadInt64();
                for (int i = r.ReadInt32(); i > 0; i--)
                {
                    var fields = new List<string[]>();
                    f.Classes[r.ReadString()] = fields;
                    for (int j = r.ReadInt32(); j > 0; j--) fields.Add(new[] { r.ReadString(), r.ReadString() });
                }
                for (int i = r.ReadInt32(); i > 0; i--)
                {
                    var rec = new Record { Id = r.ReadInt64(), UuidSig = r.ReadString(), UuidId = r.ReadInt64(), Version = r.ReadInt64(), Class = r.ReadString() };
                    ReadFields(r, rec.Fields);
                    f.Add(rec);
                }
                f.Dirty = false;
                return f;
            }
        }

        public void Write(string path)
        {
            using (var ms = new MemoryStream())
            using (var w = new BinaryWriter(ms, Encoding.UTF8))
            {
                w.Write(Magic);
                w.Write(Signature); w.Write(NextId); w.Write(Version);
                w.Write(Peers.Count);
                foreach (var p in Peers) { w.Write(p.Key); w.Write(p.Value); }
                w.Write(Classes.Count);
                foreach (var c in Classes)
                {
                    w.Write(c.Key); w.Write(c.Value.Count);
                    foreach (var f in c.Value) { w.Write(f[0]); w.Write(f[1]); }
                }
                w.Write(Records.Count);
                foreach (var rec in Records.Values)
                {
                    w.Write(rec.Id); w.Write(rec.UuidSig); w.Write(rec.UuidId); w.Write(rec.Version); w.Write(rec.Class);
                    WriteFields(w, rec.Fields);
                }
                w.Flush();
                File.WriteAllBytes(path, ms.ToArray());
            }
            if (path == Path) Dirty = false;
        }

        private static void WriteFields(BinaryWriter w, Dictionary<string, object> fields)
        {
            w.Write(fields.Count);
            foreach (var f in fields) { w.Write(f.Key); WriteValue(w, f.Value); }
        }

        private static void ReadFields(BinaryReader r, Dictionary<string, object> fields)
        {
            for (int i = r.ReadInt32(); i > 0; i--) fields[r.ReadString()] = ReadValue(r);
        }

        private static void WriteValue(BinaryWriter w, object v)
        {
            if (v == null) { w.Write((byte)0); return; }
            var tc = Type.GetTypeCode(v.GetType());
            if (v is RefValue) { w.Write((byte)1); w.Write(((RefValue)v).Id); }
            else if (v is EnumValue) { var e = (EnumValue)v; w.Write((byte)30); w.Write(e.Type); w.Write(e.Value); }
            else if (v is byte[]) { var b = (byte[])v; w.Write((byte)31); w.Write(b.Length); w.Write(b); }
            else if (v is ListValue)
            {
                var l = (ListValue)v;
                w.Write((byte)32); w.Write(l.Kind); w.Write(l.Type); w.Write(l.Items.Count);
                foreach (var item in l.Items) WriteValue(w, item);
            }
            else if (v is StructValue) { var s = (StructValue)v; w.Write((byte)33); w.Write(s.Type); WriteFields(w, s.Fields); }
            else if (v is TranslatedValue) { var t = (TranslatedValue)v; w.Write((byte)34); w.Write(t.Type); WriteValue(w, t.Data); }
            else
            {
                // Plain values: the type code is the tag.
                w.Write((byte)tc);
                switch (tc)
                {
                    case TypeCode.Boolean: w.Write((bool)v); break;
                    case TypeCode.Char: w.Write((ushort)(char)v); break;
                    case TypeCode.SByte: w.Write((sbyte)v); break;
                    case TypeCode.Byte: w.Write((byte)v); break;
                    case TypeCode.Int16: w.Write((short)v); break;
                    case TypeCode.UInt16: w.Write((ushort)v); break;
                    case TypeCode.Int32: w.Write((int)v); break;
                    case TypeCode.UInt32: w.Write((uint)v); break;
                    case TypeCode.Int64: w.Write((long)v); break;
                    case TypeCode.UInt64: w.Write((ulong)v); break;
                    case TypeCode.Single: w.Write((float)v); break;
                    case TypeCode.Double: w.Write((double)v); break;
                    case TypeCode.Decimal: w.Write((decimal)v); break;
                    case TypeCode.DateTime: var d = (DateTime)v; w.Write(d.Ticks); w.Write((byte)d.Kind); break;
                    case TypeCode.String: w.Write((string)v); break;
                    default: throw new InvalidOperationException("Cannot store " + v.GetType());
                }
            }
        }

        private static object ReadValue(BinaryReader r)
        {
            byte tag = r.ReadByte();
            switch (tag)
            {
                case 0: return null;
                case 1: return new RefValue { Id = r.ReadInt64() };
                case 30: return new EnumValue { Type = r.ReadString(), Value = r.ReadInt64() };
                case 31: return r.ReadBytes(r.ReadInt32());
                case 32:
                    var l = new ListValue { Kind = r.ReadChar(), Type = r.ReadString() };
                    for (int i = r.ReadInt32(); i > 0; i--) l.Items.Add(ReadValue(r));
                    return l;
                case 33:
                    var s = new StructValue { Type = r.ReadString() };
                    ReadFields(r, s.Fields);
                    return s;
                case 34: return new TranslatedValue { Type = r.ReadString(), Data = ReadValue(r) };
            }
            switch ((TypeCode)tag)
            {
                case TypeCode.Boolean: return r.ReadBoolean();
                case TypeCode.Char: return (char)r.ReadUInt16();
                case TypeCode.SByte: return r.ReadSByte();
                case TypeCode.Byte: return r.ReadByte();
                case TypeCode.Int16: return r.ReadInt16();
                case TypeCode.UInt16: return r.ReadUInt16();
                case TypeCode.Int32: return r.ReadInt32();
                case TypeCode.UInt32: return r.ReadUInt32();
                case TypeCode.Int64: return r.ReadInt64();
                case TypeCode.UInt64: return r.ReadUInt64();
                case TypeCode.Single: return r.ReadSingle();
                case TypeCode.Double: return r.ReadDouble();
                case TypeCode.Decimal: return r.ReadDecimal();
                case TypeCode.DateTime: long ticks = r.ReadInt64(); return new DateTime(ticks, (DateTimeKind)r.ReadByte());
                case TypeCode.String: return r.ReadString();
            }
            throw new InvalidDataException("Damaged database file.");
        }
        #endregion
    }
}
