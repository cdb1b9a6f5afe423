// Stand-in for the db4o object database: replication between two open files. Objects are matched by UUID;
// one changed since the last replication of the two files is copied across with the objects it holds,
// and one changed on both sides goes to the conflict handler.
using System.Collections.Generic;

namespace com.db4o.replication
{
    public interface ReplicationConflictHandler
    {
        object ResolveConflict(ReplicationProcess replicationProcess, object a, object b);
    }

    public class ReplicationProcess
    {
        private readonly ObjectContainer _a, _b;
        private readonly ReplicationConflictHandler _handler;
        private readonly HashSet<string> _done = new HashSet<string>();

        internal ReplicationProcess(ObjectContainer a, ObjectContainer b, ReplicationConflictHandler handler) { _a = a; _b = b; _handler = handler; }

        /// <summary>Limits the query to objects changed since the last replication with the other file.</summary>
        public void WhereModified(query.Query q)
        {
            var own = q.Container.File;
            long since = own.LastSync((q.Container == _a ? _b : _a).File.Signature);
            q.Add(new query.RecordTest(q, r => r.Version > since));
        }

        /// <summary>Brings the object (of either file) and its counterpart in the other file to the same state.</summary>
        public void Replicate(object obj)
        {
            var src = _a.Has(obj) ? _a : _b.Has(obj) ? _b : null;
            if (src != null) Replicate(src, src == _a ? _b : _a, src.IdOf(obj));
        }

        /// <summary>Commits both files and notes in each how far they are now replicated.</summary>
        public void Commit()
        {
            _a.File.Peers[_b.File.Signature] = _a.File.Version;
            _b.File.Peers[_a.File.Signature] = _b.File.Version;
            _a.File.Dirty = _b.File.Dirty = true;
            _a.Commit();
            _b.Commit();
        }

        private void Replicate(ObjectContainer src, ObjectContainer dst, long id)
        {
            var from = src.File.Find(id);
            if (from == null || !_done.Add(from.Uuid)) return;
            var to = dst.File.FindUuid(from.Uuid);
            if (to != null)
            {
                bool srcChanged = from.Version > src.File.LastSync(dst.File.Signature);
                bool dstChanged = to.Version > dst.File.LastSync(src.File.Signature);
                if (!srcChanged && !dstChanged) return;
                bool swap = !srcChanged;
                if (srcChanged && dstChanged)
                {
                    object objA = _a.Load(src == _a ? from.Id : to.Id), objB = _b.Load(src == _b ? from.Id : to.Id);
                    var winner = _handler.ResolveConflict(this, objA, objB);
                    if (winner == null) return;
                    swap = ReferenceEquals(winner, src == _a ? objB : objA);
                }
                if (swap) { var c = src; src = dst; dst = c; var r = from; from = to; to = r; }
            }
            Copy(src, dst, from, to);
        }

        private void Copy(ObjectContainer src, ObjectContainer dst, Record from, Record to)
        {
            if (to == null)
            {
                to = new Record { Id = dst.File.NextId++, UuidSig = from.UuidSig, UuidId = from.UuidId, Class = from.Class };
                dst.File.Add(to);
            }
            var fields = new Dictionary<string, object>();
            foreach (var f in from.Fields) fields[f.Key] = Map(src, dst, f.Value);
            to.Class = from.Class;
            to.Fields = fields;
            to.Version = ++dst.File.Version;
            List<string[]> meta;
            if (src.File.Classes.TryGetValue(from.Class, out meta)) dst.File.NoteClass(from.Class, meta);
            dst.File.Dirty = true;
            dst.Refresh(to);
        }

        /// <summary>The value with its references turned into the other file's objects, which are replicated first.</summary>
        private object Map(ObjectContainer src, ObjectContainer dst, object v)
        {
            var r = v as RefValue;
            if (r != null)
            {
                Replicate(src, dst, r.Id);
                var held = src.File.Find(r.Id);
                var there = held == null ? null : dst.File.FindUuid(held.Uuid);
                return there == null ? null : new RefValue { Id = there.Id };
            }
            var l = v as ListValue;
            if (l != null)
            {
                var copy = new ListValue { Kind = l.Kind, Type = l.Type };
                foreach (var item in l.Items) copy.Items.Add(Map(src, dst, item));
                return copy;
            }
            var s = v as StructValue;
            if (s != null)
            {
                var copy = new StructValue { Type = s.Type };
                foreach (var f in s.Fields) copy.Fields[f.Key] = Map(src, dst, f.Value);
                return copy;
            }
            var t = v as TranslatedValue;
            return t != null ? new TranslatedValue { Type = t.Type, Data = Map(src, dst, t.Data) } : v;
        }
    }
}
