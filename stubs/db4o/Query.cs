// Stand-in for the db4o object database: queries. Constraints on the candidate (a class) or on its fields
// (Descend by field name) are evaluated against the stored values; all constraints of a query must hold,
// except those joined with Or.
using System;
using System.Collections.Generic;

namespace com.db4o.query
{
    public class Query
    {
        internal readonly ObjectContainer Container;
        private readonly Query _root;
        private readonly string[] _path;
        private readonly Dictionary<string, Query> _children = new Dictionary<string, Query>();
        /// <summary>The constraints that must all hold (kept on the root only).</summary>
        internal readonly List<Constraint> Top = new List<Constraint>();

        internal Query(ObjectContainer container) : this(container, null, new string[0]) { }

        private Query(ObjectContainer container, Query root, string[] path)
        {
            Container = container;
            _root = root ?? this;
            _path = path;
        }

        /// <summary>A Type limits the candidates (or the field) to that class; any other value is compared with the field.</summary>
        public Constraint Constrain(object value) { return _root.Add(new Constraint(_root, _path, value)); }

        public Query Descend(string fieldName)
        {
            Query q;
            if (!_children.TryGetValue(fieldName, out q))
            {
                var path = new List<string>(_path) { fieldName };
                _children[fieldName] = q = new Query(Container, _root, path.ToArray());
            }
            return q;
        }

        public Constraints Constraints() { return new Constraints(_root, _root.Top.ToArray()); }

        public ObjectSet Execute() { return Container.Select(r => _root.Top.TrueForAll(c => c.Holds(Container, r))); }

        internal Constraint Add(Constraint c) { _root.Top.Add(c); return c; }

        /// <summary>Two constraints joined become one: they are taken out of the list and their join goes in.</summary>
        internal Constraint Join(Constraint a, Constraint b, bool or)
        {
            foreach (var c in new[] { a, b })
            {
                Top.Remove(c);
                var group = c as Constraints;
                if (group != null) foreach (var m in group.Members) Top.Remove(m);
            }
            return Add(new Join(_root, a, b, or));
        }
    }

    public class Constraint
    {
        internal readonly Query Root;
        private readonly string[] _path;
        private readonly object _value;
        private bool _equal, _greater, _smaller, _like, _not;

        internal Constraint(Query root) { Root = root; }
        internal Constraint(Query root, string[] path, object value) { Root = root; _path = path; _value = value; }

        public Constraint Equal() { _equal = true; return this; }
        public Constraint Greater() { _greater = true; return this; }
        public Constraint Smaller() { _smaller = true; return this; }
        /// <summary>The field's text contains the value, ignoring case.</summary>
        public Constraint Like() { _like = true; return this; }
        public Constraint Not() { _not = !_not; return this; }
        public Constraint And(Constraint with) { return Root.Join(this, with, false); }
        public Constraint Or(Constraint with) { return Root.Join(this, with, true); }

        internal bool Holds(ObjectContainer c, Record r) { return Eval(c, r) != _not; }

        internal virtual bool Eval(ObjectContainer c, Record r)
        {
            var type = _value as Type;
            if (_path.Length == 0)
                return type != null ? c.IsOf(r, type) : _value == null || (c.IsOf(r, _value.GetType()) && c.Matches(_value, r, 0));
            object stored = null;
            var rec = r;
            for (int i = 0; i < _path.Length; i++)
            {
                if (rec == null || !rec.Fields.TryGetValue(_path[i], out stored)) return false;
                var next = stored as RefValue;
                rec = next == null ? null : c.File.Find(next.Id);
            }
            if (type != null) { var o = c.Decode(stored); return o != null && type.IsInstanceOfType(o); }
            if (stored is RefValue) return _value != null && c.Has(_value) ? c.IdOf(_value) == ((RefValue)stored).Id : rec != null && _value != null && c.Matches(_value, rec, 0);
            if (_like) return stored != null && _value != null && stored.ToString().IndexOf(_value.ToString(), StringComparison.OrdinalIgnoreCase) >= 0;
            var cmp = CompareValues(stored, _value);
            if (cmp == null) return false;
            if (!_greater && !_smaller) return cmp == 0;
            return (_greater && cmp > 0) || (_smaller && cmp < 0) || (_equal && cmp == 0);
        }

        /// <summary>Order of a stored value and a given one: numbers (and enums) by value, dates, text, truth values; null when they don't compare.</summary>
        internal static int? CompareValues(object stored, object value)
        {
            object a = Plain(stored), b = Plain(value);
            if (a == null || b == null) return a == null && b == null ? 0 : (int?)null;
            if (IsNumber(a) && IsNumber(b))
            {
                if (a is float || a is double || b is float || b is double) return Convert.ToDouble(a).CompareTo(Convert.ToDouble(b));
                return Convert.ToDecimal(a).CompareTo(Convert.ToDecimal(b));
            }
            if (a is string && b is string) return Math.Sign(string.CompareOrdinal((string)a, (string)b));
            if (a is DateTime && b is DateTime) return ((DateTime)a).CompareTo((DateTime)b);
            if (a is bool && b is bool) return ((bool)a).CompareTo((bool)b);
            if (a is char && b is char) return ((char)a).CompareTo((char)b);
            return a.Equals(b) ? 0 : (int?)null;
        }

        private static object Plain(object v)
        {
            if (v is EnumValue) return ((EnumValue)v).Value;
            if (v is Enum) return Convert.ToInt64(v);
            return v;
        }

        private static bool IsNumber(object v)
        {
            switch (Type.GetTypeCode(v.GetType()))
            {
                case TypeCode.SByte: case TypeCode.Byte: case TypeCode.Int16: case TypeCode.UInt16: case TypeCode.Int32:
                case TypeCode.UInt32: case TypeCode.Int64: case TypeCode.UInt64: case TypeCode.Single: case TypeCode.Double: case TypeCode.Decimal:
                    return true;
            }
            return false;
        }
    }

    /// <summary>All constraints of a query at the time it was asked for.</summary>
    public class Constraints : Constraint
    {
        internal readonly Constraint[] Members;
        internal Constraints(Query root, Constraint[] members) : base(root) { Members = members; }
        internal override bool Eval(ObjectContainer c, Record r) { return Array.TrueForAll(Members, m => m.Holds(c, r)); }
    }

    internal sealed class Join : Constraint
    {
        private readonly Constraint _a, _b;
        private readonly bool _or;
        internal Join(Query root, Constraint a, Constraint b, bool or) : base(root) { _a = a; _b = b; _or = or; }
        internal override bool Eval(ObjectContainer c, Record r) { return _or ? _a.Holds(c, r) || _b.Holds(c, r) : _a.Holds(c, r) && _b.Holds(c, r); }
    }

    /// <summary>A test on the stored record itself (replication's "modified since").</summary>
    internal sealed class RecordTest : Constraint
    {
        private readonly Func<Record, bool> _test;
        internal RecordTest(Query root, Func<Record, bool> test) : base(root) { _test = test; }
        internal override bool Eval(ObjectContainer c, Record r) { return _test(r); }
    }
}
