// Stand-in for the db4o object database: the container on one file. Objects are stored field by field
// (reflection over the whole object graph); each object of the program's classes is a record with its own
// identity, while strings, numbers, dates, enums, arrays, lists, dictionaries and structs are stored inside
// the record that holds them. Delegates (events) and controls are not stored.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.Serialization;

namespace com.db4o
{
    /// <summary>
    /// Live objects are tied to record ids through two maps compared by reference, so a container
    /// hands out at most one live object per record. It recognises an object passed back to Set or
    /// Delete only if it stored or loaded that very instance.
    /// </summary>
    public class ObjectContainer
    {
        internal readonly DbFile File;
        private bool _closed;
        private readonly Dictionary<object, long> _ids = new Dictionary<object, long>(SameObject.Instance);
        private readonly Dictionary<long, object> _objects = new Dictionary<long, object>();
        private static readonly Dictionary<string, Type> _types = new Dictionary<string, Type>();
        private static readonly Dictionary<Type, List<KeyValuePair<string, FieldInfo>>> _fields = new Dictionary<Type, List<KeyValuePair<string, FieldInfo>>>();
        private static readonly config.TSerializable Serializer = new config.TSerializable();

        internal ObjectContainer(DbFile file) { File = file; }

        #region Public calls
        /// <summary>Stores a new object or updates a stored one, with every object it reaches.</summary>
        public void Set(object obj)
        {
            Check();
            // Unlike db4o, where Set on an already stored object by default writes only that
            // object's own fields, Store here re-encodes every object it can reach from this one.
            if (obj != null && IsEntity(obj.GetType())) Store(obj, new HashSet<object>(SameObject.Instance));
        }

        /// <summary>A Type gives every stored object of that class or a subclass; an object is a template
        /// whose fields that differ from their defaults must match.</summary>
        public ObjectSet Get(object template)
        {
            Check();
            var type = template as Type;
            if (template == null) return Select(r => true);
            if (type != null) return Select(r => IsOf(r, type));
            return Select(r => IsOf(r, template.GetType()) && Matches(template, r, 0));
        }

        /// <summary>Removes the object; for classes configured to cascade, also the objects it holds.</summary>
        public void Delete(object obj)
        {
            Check();
            long id;
            if (obj != null && _ids.TryGetValue(obj, out id)) DeleteRecord(id, Db4o.Configure().CascadesOnDelete(obj.GetType()));
        }

        public query.Query Query() { Check(); return new query.Query(this); }

        /// <summary>Writes the file.</summary>
        public void Commit()
        {
            Check();
            if (File.Dirty) File.Write(File.Path);
        }

        /// <summary>Commits and closes; False when already closed.</summary>
        public bool Close()
        {
            if (_closed) return false;
            Commit();
            _closed = true;
            return true;
        }

        public ext.ExtObjectContainer Ext() { return new ext.ExtObjectContainer(this); }
        #endregion

        #region Identity
        internal bool Has(object obj) { return obj != null && _ids.ContainsKey(obj); }
        internal long IdOf(object obj) { return _ids[obj]; }

        private void Check() { if (_closed) throw new j4o.lang.RuntimeException("The database is closed."); }

        private sealed class SameObject : IEqualityComparer<object>
        {
            public static readonly SameObject Instance = new SameObject();
            public new bool Equals(object a, object b) { return ReferenceEquals(a, b); }
            public int GetHashCode(object o) { return RuntimeHelpers.GetHashCode(o); }
        }
        #endregion

        #region Storing
        private long Store(object obj, HashSet<object> visited)
        {
            long id;
            if (!_ids.TryGetValue(obj, out id))
            {
                id = File.NextId++;
                _ids[obj] = id;
                _objects[id] = obj;
            }
            if (!visited.Add(obj)) return id;
            var rec = File.Find(id);
            if (rec == null)
            {
                // Every new record gets a UUID here, and every Store gets a version number,
                // whereas db4o assigns them only once GenerateUUIDs and GenerateVersionNumbers are
                // configured.
                rec = new Record { Id = id, UuidSig = File.Signature, UuidId = NextUuid(), Class = Name(obj.GetType()) };
                File.Add(rec);
            }
            var meta = new List<string[]>();
            rec.Fields = EncodeFields(obj, visited, meta);
            rec.Version = ++File.Version;
            File.NoteClass(rec.Class, meta);
            File.Dirty = true;
            return id;
        }

        private static long _lastUuid;

        /// <summary>UUID numbers come from the clock, so objects made in two copies of one file stay apart.</summary>
        private static long NextUuid()
        {
            lock (typeof(ObjectContainer)) return _lastUuid = Math.Max(DateTime.UtcNow.Ticks, _lastUuid + 1);
        }

        private Dictionary<string, object> EncodeFields(object obj, HashSet<object> visited, List<string[]> meta)
        {
            var values = new Dictionary<string, object>();
            foreach (var f in FieldsOf(obj.GetType()))
            {
                values[f.Key] = Encode(f.Value.GetValue(obj), visited);
                if (meta != null) meta.Add(new[] { f.Key, Name(f.Value.FieldType) });
            }
            return values;
        }

        private object Encode(object v, HashSet<object> visited)
        {
            if (v == null || v is Delegate) return null;
            var t = v.GetType();
            if (v is string || v is decimal || v is DateTime) return v;
            if (t.IsPrimitive) return t == typeof(IntPtr) || t == typeof(UIntPtr) ? null : v;
            if (t.IsEnum) return new EnumValue { Type = Name(t), Value = Convert.ToInt64(v) };
            if (v is byte[]) return ((byte[])v).Clone();
            var translator = Db4o.Configure().TranslatorFor(t);
            if (translator != null) return Translated(t, translator, v, visited);
            if (t.IsArray)
            {
                if (t.GetArrayRank() != 1) return null;
                var a = new ListValue { Kind = 'A', Type = Name(t.GetElementType()) };
                foreach (var item in (Array)v) a.Items.Add(Encode(item, visited));
                return a;
            }
            if (t.IsValueType) return new StructValue { Type = Name(t), Fields = EncodeFields(v, visited, null) };
            if (IsEntity(t)) return new RefValue { Id = Store(v, visited) };
            if (!IsSystem(t)) return null;
            bool creatable = t.GetConstructor(Type.EmptyTypes) != null;
            if (creatable && v is IDictionary)
            {
                var d = new ListValue { Kind = 'D', Type = Name(t) };
                foreach (DictionaryEntry e in (IDictionary)v) { d.Items.Add(Encode(e.Key, visited)); d.Items.Add(Encode(e.Value, visited)); }
                return d;
            }
            if (creatable && v is IList)
            {
                var l = new ListValue { Kind = 'L', Type = Name(t) };
                foreach (var item in (IList)v) l.Items.Add(Encode(item, visited));
                return l;
            }
            return t.IsSerializable ? Translated(t, Serializer, v, visited) : null;
        }

        private object Translated(Type t, config.ObjectTranslator translator, object v, HashSet<object> visited)
        {
            object stored;
            try { stored = translator.OnStore(v); } catch (Exception) { return null; }
            return stored == null ? null : new TranslatedValue { Type = Name(t), Data = Encode(stored, visited) };
        }

        private void DeleteRecord(long id, bool cascade)
        {
            var rec = File.Find(id);
            if (rec == null) return;
            File.Remove(rec);
            object obj;
            if (_objects.TryGetValue(id, out obj)) { _objects.Remove(id); _ids.Remove(obj); }
            if (!cascade) return;
            var held = new List<long>();
            foreach (var v in rec.Fields.Values) CollectRefs(v, held);
            foreach (var child in held)
            {
                var c = File.Find(child);
                var t = c == null ? null : Resolve(c.Class);
                DeleteRecord(child, t != null && Db4o.Configure().CascadesOnDelete(t));
            }
        }

        internal static void CollectRefs(object v, List<long> ids)
        {
            if (v is RefValue) ids.Add(((RefValue)v).Id);
            else if (v is ListValue) foreach (var item in ((ListValue)v).Items) CollectRefs(item, ids);
            else if (v is StructValue) foreach (var item in ((StructValue)v).Fields.Values) CollectRefs(item, ids);
            else if (v is TranslatedValue) CollectRefs(((TranslatedValue)v).Data, ids);
        }
        #endregion

        #region Loading
        /// <summary>The live object of a record: the one already handed out, or a new one filled from the file.</summary>
        internal object Load(long id)
        {
            object obj;
            if (_objects.TryGetValue(id, out obj)) return obj;
            var rec = File.Find(id);
            var t = rec == null ? null : Resolve(rec.Class);
            if (t == null) return null;
            obj = FormatterServices.GetUninitializedObject(t);
            _objects[id] = obj;
            _ids[obj] = id;
            Fill(obj, rec.Fields);
            return obj;
        }

        /// <summary>Writes the stored values into the object's fields; fields the file lacks keep their value.</summary>
        internal void Fill(object obj, Dictionary<string, object> values)
        {
            foreach (var f in FieldsOf(obj.GetType()))
            {
                object stored;
                if (!values.TryGetValue(f.Key, out stored)) continue;
                var v = Fit(Decode(stored), f.Value.FieldType);
                if (v != null || !f.Value.FieldType.IsValueType) f.Value.SetValue(obj, v);
            }
        }

        /// <summary>Brings an object already handed out up to its stored state (after replication wrote it).</summary>
        internal void Refresh(Record rec)
        {
            object obj;
            if (_objects.TryGetValue(rec.Id, out obj)) Fill(obj, rec.Fields);
        }

        internal object Decode(object stored)
        {
            if (stored is RefValue) return Load(((RefValue)stored).Id);
            if (stored is byte[]) return ((byte[])stored).Clone();
            var e = stored as EnumValue;
            if (e != null)
            {
                var et = Resolve(e.Type);
                return et != null && et.IsEnum ? Enum.ToObject(et, e.Value) : e.Value;
            }
            var s = stored as StructValue;
            if (s != null)
            {
                var st = Resolve(s.Type);
                if (st == null) return null;
                var boxed = FormatterServices.GetUninitializedObject(st);
                Fill(boxed, s.Fields);
                return boxed;
            }
            var tv = stored as TranslatedValue;
            if (tv != null)
            {
                var tt = Resolve(tv.Type);
                var translator = (tt == null ? null : Db4o.Configure().TranslatorFor(tt)) ?? Serializer;
                try { return translator.OnActivate(Decode(tv.Data)); } catch (Exception) { return null; }
            }
            var l = stored as ListValue;
            if (l == null) return stored;
            var lt = Resolve(l.Type);
            if (lt == null) return null;
            if (l.Kind == 'A')
            {
                var a = Array.CreateInstance(lt, l.Items.Count);
                for (int i = 0; i < a.Length; i++) a.SetValue(Fit(Decode(l.Items[i]), lt), i);
                return a;
            }
            var coll = Activator.CreateInstance(lt);
            for (int i = 0; i < l.Items.Count; i++)
            {
                try
                {
                    if (l.Kind == 'L') ((IList)coll).Add(Decode(l.Items[i]));
                    else { var key = Decode(l.Items[i++]); if (key != null) ((IDictionary)coll)[key] = Decode(l.Items[i]); }
                }
                catch (Exception) { }
            }
            return coll;
        }

        /// <summary>The value made to fit a field of the given type (e.g. a stored enum into an Integer field), or null.</summary>
        private static object Fit(object v, Type type)
        {
            if (v == null || type.IsInstanceOfType(v)) return v;
            var u = Nullable.GetUnderlyingType(type) ?? type;
            try
            {
                if (u.IsEnum) return Enum.ToObject(u, Convert.ToInt64(v));
                if (v is IConvertible && typeof(IConvertible).IsAssignableFrom(u)) return Convert.ChangeType(v, u);
            }
            catch (Exception) { }
            return null;
        }
        #endregion

        #region Queries
        internal ObjectSet Select(Func<Record, bool> test)
        {
            var found = new List<object>();
            foreach (var rec in new List<Record>(File.Records.Values))
            {
                if (!test(rec)) continue;
                var obj = Load(rec.Id);
                if (obj != null) found.Add(obj);
            }
            return new ObjectSet(found);
        }

        internal bool IsOf(Record rec, Type type)
        {
            var t = Resolve(rec.Class);
            return t != null && type.IsAssignableFrom(t);
        }

        /// <summary>Query by example: every field of the template that is not at its default must match.</summary>
        internal bool Matches(object template, Record rec, int depth)
        {
            if (depth > 32) return true;
            foreach (var f in FieldsOf(template.GetType()))
            {
                var v = f.Value.GetValue(template);
                if (v == null || v is Delegate) continue;
                var t = v.GetType();
                if (t.IsValueType && v.Equals(Activator.CreateInstance(t))) continue;
                object stored;
                rec.Fields.TryGetValue(f.Key, out stored);
                if (t.IsEnum || t.IsPrimitive || v is string || v is decimal || v is DateTime)
                {
                    if (query.Constraint.CompareValues(stored, v) != 0) return false;
                }
                else if (IsEntity(t))
                {
                    var r = stored as RefValue;
                    long id;
                    if (r == null) return false;
                    if (_ids.TryGetValue(v, out id)) { if (id != r.Id) return false; }
                    else { var held = File.Find(r.Id); if (held == null || !Matches(v, held, depth + 1)) return false; }
                }
            }
            return true;
        }
        #endregion

        #region Types and fields
        /// <summary>Stored name of a type: "Namespace.Type, Assembly".</summary>
        internal static string Name(Type t) { return (t.FullName ?? t.Name) + ", " + t.Assembly.GetName().Name; }

        /// <summary>The type of a stored name, found among the loaded assemblies or loaded by name.</summary>
        internal static Type Resolve(string name)
        {
            Type t;
            lock (_types)
            {
                if (_types.TryGetValue(name, out t)) return t;
                try { t = Type.GetType(name, FindAssembly, null, false); } catch (Exception) { t = null; }
                if (t != null) _types[name] = t;
                return t;
            }
        }

        private static Assembly FindAssembly(AssemblyName name)
        {
            foreach (var a in AppDomain.CurrentDomain.GetAssemblies())
                if (a.GetName().Name == name.Name) return a;
            try { return Assembly.Load(name); } catch (Exception) { return null; }
        }

        internal static bool IsSystem(Type t)
        {
            var n = t.Assembly.GetName().Name;
            return n == "mscorlib" || n == "netstandard" || n.StartsWith("System") || n.StartsWith("Microsoft");
        }

        /// <summary>Classes of the program (not of the framework) that are stored as objects of their own;
        /// controls and other marshal-by-reference objects are not stored.</summary>
        private static bool IsEntity(Type t)
        {
            return t.IsClass && !t.IsArray && t != typeof(string) && !IsSystem(t)
                && !typeof(Delegate).IsAssignableFrom(t) && !typeof(MarshalByRefObject).IsAssignableFrom(t);
        }

        /// <summary>Instance fields of the class and its bases; a name hidden by a subclass gets its class's name in front.</summary>
        internal static List<KeyValuePair<string, FieldInfo>> FieldsOf(Type type)
        {
            lock (_fields)
            {
                List<KeyValuePair<string, FieldInfo>> list;
                if (_fields.TryGetValue(type, out list)) return list;
                list = new List<KeyValuePair<string, FieldInfo>>();
                var names = new HashSet<string>();
                for (var c = type; c != null && c != typeof(object); c = c.BaseType)
                    foreach (var f in c.GetFields(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.DeclaredOnly))
                    {
                        var ft = f.FieldType;
                        if (f.IsNotSerialized || typeof(Delegate).IsAssignableFrom(ft) || ft.IsPointer || ft == typeof(IntPtr) || ft == typeof(UIntPtr)) continue;
                        list.Add(new KeyValuePair<string, FieldInfo>(names.Add(f.Name) ? f.Name : c.Name + "." + f.Name, f));
                    }
                _fields[type] = list;
                return list;
            }
        }
        #endregion
    }

    /// <summary>The result of a Get or a query.</summary>
    public class ObjectSet
    {
        private readonly List<object> _items;
        private int _next;

        internal ObjectSet(List<object> items) { _items = items; }

        public bool HasNext() { return _next < _items.Count; }
        public object Next() { return _next < _items.Count ? _items[_next++] : null; }
    }
}

namespace com.db4o.ext
{
    public class ExtObjectContainer
    {
        private readonly ObjectContainer _container;

        internal ExtObjectContainer(ObjectContainer container) { _container = container; }

        /// <summary>Writes a copy of the database as it stands to another file.</summary>
        public void Backup(string path) { _container.File.Write(path); }

        /// <summary>The stored class with its field names and types, or null when the file holds no such class.</summary>
        public global::com.db4o.ext.StoredClass StoredClass(Type type)
        {
            List<string[]> fields;
            if (!_container.File.Classes.TryGetValue(ObjectContainer.Name(type), out fields)) return null;
            return new global::com.db4o.ext.StoredClass(fields.ConvertAll(f => new StoredField(_container, f[0], f[1])).ToArray());
        }

        public replication.ReplicationProcess ReplicationBegin(ObjectContainer peer, replication.ReplicationConflictHandler handler)
        {
            return new replication.ReplicationProcess(_container, peer, handler);
        }
    }

    public class StoredClass
    {
        private readonly StoredField[] _fields;
        internal StoredClass(StoredField[] fields) { _fields = fields; }
        public StoredField[] GetStoredFields() { return _fields; }
    }

    public class StoredField
    {
        private readonly ObjectContainer _container;
        private readonly string _name, _type;

        internal StoredField(ObjectContainer container, string name, string type) { _container = container; _name = name; _type = type; }

        public string GetName() { return _name; }
        public reflect.ReflectClass GetStoredType() { return new reflect.ReflectClass(_type); }

        /// <summary>The value of this field as the file holds it for the stored object.</summary>
        public object Get(object obj)
        {
            if (!_container.Has(obj)) return null;
            var rec = _container.File.Find(_container.IdOf(obj));
            object stored;
            return rec != null && rec.Fields.TryGetValue(_name, out stored) ? _container.Decode(stored) : null;
        }
    }
}

namespace com.db4o.reflect
{
    public class ReflectClass
    {
        private readonly string _name;
        internal ReflectClass(string name) { _name = name; }
        public string GetName() { return _name; }
    }
}
