// Stand-in for the db4o object database: the entry point, its global configuration and the translators.
// Only what TaskPilot (DB4.vb, AppDB4 in Classes.vb) calls.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;

namespace com.db4o
{
    /// <summary>
    /// Configure returns one static Configuration, so every container opened in the process shares
    /// the same settings.
    /// </summary>
    public static class Db4o
    {
        private static readonly config.Configuration _config = new config.Configuration();

        /// <summary>The one global configuration, read by every container.</summary>
        public static config.Configuration Configure() { return _config; }

        /// <summary>Opens the database file, creating it when missing; a foreign or damaged file throws.</summary>
        public static ObjectContainer OpenFile(string path) { return new ObjectContainer(DbFile.Open(path)); }
    }

    /// <summary>Stores the value as null.</summary>
    public class TNull : config.ObjectTranslator
    {
        public object OnStore(object obj) { return null; }
        public object OnActivate(object stored) { return null; }
    }
}

namespace com.db4o.config
{
    /// <summary>Turns a value into what is stored and back.</summary>
    public interface ObjectTranslator
    {
        object OnStore(object obj);
        object OnActivate(object stored);
    }

    /// <summary>Stores the value by .NET serialization.</summary>
    public class TSerializable : ObjectTranslator
    {
        public object OnStore(object obj)
        {
            using (var ms = new MemoryStream()) { new BinaryFormatter().Serialize(ms, obj); return ms.ToArray(); }
        }

        public object OnActivate(object stored)
        {
            var bytes = stored as byte[];
            if (bytes == null) return null;
            using (var ms = new MemoryStream(bytes)) return new BinaryFormatter().Deserialize(ms);
        }
    }

    public class Configuration
    {
        internal int UuidDepth, VersionDepth, ActivationDepthValue, UpdateDepthValue, DiscardFreeSpaceValue;
        internal bool FlushBuffers = true;
        private readonly Dictionary<Type, global::com.db4o.config.ObjectClass> _classes = new Dictionary<Type, global::com.db4o.config.ObjectClass>();

        public void GenerateUUIDs(int depth) { UuidDepth = depth; }
        public void GenerateVersionNumbers(int depth) { VersionDepth = depth; }
        /// <summary>
        /// db4o hands back objects beyond this depth inactive, with their fields unset, until they
        /// are activated; ObjectContainer.Load does not read this value and fills each object's
        /// whole reachable graph at once.
        /// </summary>
        public void ActivationDepth(int depth) { ActivationDepthValue = depth; }
        /// <summary>
        /// db4o's Set writes a stored object's referenced objects only down to this depth;
        /// ObjectContainer.Set rewrites every reachable object whatever the value.
        /// </summary>
        public void UpdateDepth(int depth) { UpdateDepthValue = depth; }
        public void DiscardFreeSpace(int byteCount) { DiscardFreeSpaceValue = byteCount; }
        public void FlushFileBuffers(bool flush) { FlushBuffers = flush; }

        public global::com.db4o.config.ObjectClass ObjectClass(Type type)
        {
            global::com.db4o.config.ObjectClass oc;
            if (!_classes.TryGetValue(type, out oc)) _classes[type] = oc = new global::com.db4o.config.ObjectClass();
            return oc;
        }

        /// <summary>The translator of the nearest configured class, from the value's own class upwards.</summary>
        internal ObjectTranslator TranslatorFor(Type type)
        {
            global::com.db4o.config.ObjectClass oc;
            for (var t = type; t != null; t = t.BaseType)
                if (_classes.TryGetValue(t, out oc) && oc.Translator != null) return oc.Translator;
            return null;
        }

        internal bool CascadesOnDelete(Type type)
        {
            global::com.db4o.config.ObjectClass oc;
            for (var t = type; t != null; t = t.BaseType)
                if (_classes.TryGetValue(t, out oc) && oc.DeleteCascade) return true;
            return false;
        }
    }

    public class ObjectClass
    {
        internal ObjectTranslator Translator;
        internal bool DeleteCascade, UpdateCascade;
        private readonly Dictionary<string, global::com.db4o.config.ObjectField> _fields = new Dictionary<string, global::com.db4o.config.ObjectField>();

        public void Translate(ObjectTranslator translator) { Translator = translator; }
        public void CascadeOnDelete(bool flag) { DeleteCascade = flag; }
        public void CascadeOnUpdate(bool flag) { UpdateCascade = flag; }

        public global::com.db4o.config.ObjectField ObjectField(string name)
        {
            global::com.db4o.config.ObjectField f;
            if (!_fields.TryGetValue(name, out f)) _fields[name] = f = new global::com.db4o.config.ObjectField();
            return f;
        }
    }

    public class ObjectField
    {
        internal bool IsIndexed;
        public void Indexed(bool flag) { IsIndexed = flag; }
    }
}

namespace com.db4o.tools
{
    /// <summary>Rewrites a closed database file compactly, keeping the old one as file.bak.</summary>
    public class Defragment
    {
        public void Main(string[] args)
        {
            string path = args[0], bak = path + ".bak";
            File.Copy(path, bak, true);
            DbFile.Read(bak, path).Write(path);
        }
    }
}

namespace j4o.lang
{
    public class RuntimeException : Exception
    {
        public RuntimeException(string message) : base(message) { }
    }
}
