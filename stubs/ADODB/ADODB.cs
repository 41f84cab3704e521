// Stands in for ADO (ADODB) on the Jet provider: connections, client-side static recordsets and commands over a SQLite file (Mono.Data.Sqlite).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace ADODB
{
    public enum CursorTypeEnum { adOpenKeyset = 1, adOpenDynamic = 2, adOpenStatic = 3 }
    public enum LockTypeEnum { adLockReadOnly = 1, adLockOptimistic = 3, adLockBatchOptimistic = 4 }
    public enum CursorLocationEnum { adUseClient = 3 }
    public enum DataTypeEnum { adInteger = 3, adVarWChar = 202 }
    public enum ParameterDirectionEnum { adParamInput = 1 }

    // Jet compares text without regard to case, beyond ASCII too; text columns are declared COLLATE NOCASE.
    [SqliteFunction(Name = "NOCASE", FuncType = FunctionType.Collation)]
    internal sealed class JetNoCase : SqliteFunction
    {
        public override int Compare(string a, string b) { return string.Compare(a, b, StringComparison.OrdinalIgnoreCase); }
    }

    public class Connection
    {
        internal SqliteConnection Db;
        static readonly RegexOptions I = RegexOptions.IgnoreCase;

        static Connection() { SqliteFunction.RegisterFunction(typeof(JetNoCase)); }

        public CursorLocationEnum CursorLocation { get; set; }
        public int State { get { return Db == null ? 0 : 1; } }

        // A Jet connect string: the file is taken from Data Source, Mode=Read opens it read-only.
        public void Open(string ConnectionString)
        {
            string file = null; bool readOnly = false;
            foreach (string part in ConnectionString.Split(';'))
            {
                int eq = part.IndexOf('=');
                if (eq < 0) continue;
                string key = part.Substring(0, eq).Trim(), val = part.Substring(eq + 1).Trim();
                if (key.Equals("Data Source", StringComparison.OrdinalIgnoreCase)) file = val;
                else if (key.Equals("Mode", StringComparison.OrdinalIgnoreCase)) readOnly = val.Equals("Read", StringComparison.OrdinalIgnoreCase);
            }
            // The full path: under MONO_IOMAP a Windows-style path maps as in the rest of the runtime.
            var db = new SqliteConnection("Data Source=" + System.IO.Path.GetFullPath(file) + ";FailIfMissing=True" + (readOnly ? ";Read Only=True" : ""));
            db.Open();
            Db = db;
            try
            {
                // Jet enforces the relations; reading the schema makes a file that is no database fail here.
                Query("PRAGMA foreign_keys = ON", null, out _);
                Query("SELECT count(*) FROM sqlite_master", null, out _);
            }
            catch { Close(); throw; }
        }

        public void Close() { Db.Close(); Db = null; }

        public Recordset Execute(string CommandText) { return new Recordset().Load(this, CommandText, null, LockTypeEnum.adLockReadOnly); }

        // Runs one statement and reads its whole result, so no reader stays open.
        internal List<object[]> Query(string sql, List<object> args, out string[] names)
        {
            using (SqliteCommand cmd = Db.CreateCommand())
            {
                cmd.CommandText = sql;
                if (args != null)
                    foreach (object a in args) { var p = cmd.CreateParameter(); p.Value = a ?? DBNull.Value; cmd.Parameters.Add(p); }
                using (SqliteDataReader r = cmd.ExecuteReader())
                {
                    names = new string[r.FieldCount];
                    for (int i = 0; i < names.Length; i++) names[i] = r.GetName(i);
                    var rows = new List<object[]>();
                    while (r.Read())
                    {
                        var v = new object[names.Length];
                        for (int i = 0; i < v.Length; i++)
                        {
                            v[i] = r.GetValue(i);
                            // Jet has no 64-bit integers: counts, maxima and AutoNumbers are Longs (Int32).
                            if (v[i] is long l && l >= int.MinValue && l <= int.MaxValue) v[i] = (int)l;
                        }
                        rows.Add(v);
                    }
                    return rows;
                }
            }
        }

        // Jet SQL to SQLite, outside string literals: @@IDENTITY, Left(x, n), & and Chr() in
        // concatenations, and "= True/False" after WHERE (Jet stores true as -1, SQLite's TRUE is 1).
        internal static string Translate(string sql)
        {
            var sb = new StringBuilder();
            bool where = false;
            int at = 0;
            foreach (Match m in Regex.Matches(sql, "'(?:[^']|'')*'"))
            {
                sb.Append(TranslateCode(sql.Substring(at, m.Index - at), ref where)).Append(m.Value);
                at = m.Index + m.Length;
            }
            return sb.Append(TranslateCode(sql.Substring(at), ref where)).ToString();
        }

        static string TranslateCode(string s, ref bool where)
        {
            s = Regex.Replace(s, @"@@IDENTITY", "last_insert_rowid()", I);
            // Left maps only when its first argument is a plain or dotted name. On any other
            // expression it is passed on unchanged, and SQLite has no Left function, whereas Jet
            // takes any expression there.
            s = Regex.Replace(s, @"\bLeft\s*\(\s*([\w.]+)\s*,", "substr($1, 1,", I);
            s = Regex.Replace(s, @"\bChr\s*\(", "char(", I).Replace("&", "||");
            int w = 0;
            if (!where)
            {
                Match m = Regex.Match(s, @"\bWHERE\b", I);
                if (!m.Success) return s;
                where = true;
                w = m.Index;
            }
            string tail = Regex.Replace(s.Substring(w), @"([\w.]+)\s*=\s*True\b", "$1 <> 0", I);
            return s.Substring(0, w) + Regex.Replace(tail, @"([\w.]+)\s*=\s*False\b", "$1 = 0", I);
        }
    }

    public class Recordset
    {
        internal class Row { public object[] V; public long Id; public bool New; public bool[] Set; }

        Connection cn;
        string table;
        internal string[] Names;
        List<Row> all, view;
        int pos;
        LockTypeEnum lockType;

        public Fields Fields { get; private set; }

        public object ActiveConnection { get { return cn; } set { cn = value as Connection; } }

        /// <summary>
        /// CursorType is accepted but ignored, so even adOpenDynamic or adOpenKeyset gives a static
        /// snapshot that never shows later changes by others, unlike ADO.
        /// </summary>
        public void Open(object Source, object ActiveConnection = null, CursorTypeEnum CursorType = CursorTypeEnum.adOpenStatic, LockTypeEnum LockType = LockTypeEnum.adLockReadOnly)
        {
            var cmd = Source as Command;
            if (cmd != null) Load(cmd.ActiveConnection, cmd.CommandText, cmd.Parameters.Values, LockType);
            else Load((Connection)ActiveConnection, (string)Source, null, LockType);
        }

        // Reads the whole result: every recordset is a client-side static snapshot. A single-table
        // "SELECT *" opened updatable also reads each row's rowid, which Update and Delete use.
        internal Recordset Load(Connection c, string sql, List<object> args, LockTypeEnum lk)
        {
            cn = c; lockType = lk;
            Match m = Regex.Match(sql, @"^\s*SELECT\s+\*\s+FROM\s+(\w+)\s*(?:WHERE\b|ORDER\b|$)", RegexOptions.IgnoreCase);
            table = m.Success && lk != LockTypeEnum.adLockReadOnly ? m.Groups[1].Value : null;
            string q = Connection.Translate(sql);
            if (table != null) q = Regex.Replace(q, @"^\s*SELECT\s+\*", "SELECT rowid, *", RegexOptions.IgnoreCase);
            string[] names;
            List<object[]> rows = cn.Query(q, args, out names);
            if (names.Length == 0) return this;
            int skip = table != null ? 1 : 0;
            Names = new string[names.Length - skip];
            Array.Copy(names, skip, Names, 0, Names.Length);
            all = new List<Row>();
            foreach (object[] v in rows)
            {
                var r = new Row { V = new object[Names.Length], Set = new bool[Names.Length] };
                Array.Copy(v, skip, r.V, 0, r.V.Length);
                if (skip == 1) r.Id = Convert.ToInt64(v[0]);
                all.Add(r);
            }
            view = new List<Row>(all);
            pos = 0;
            Fields = new Fields(this);
            return this;
        }

        internal Row Current
        {
            get
            {
                if (BOF || EOF) throw new InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.");
                return view[pos];
            }
        }

        public bool EOF { get { return view == null || pos >= view.Count; } }
        public bool BOF { get { return view == null || pos < 0 || view.Count == 0; } }
        public int RecordCount { get { return view.Count; } }

        public void MoveFirst() { Flush(); pos = 0; }
        /// <summary>
        /// At EOF this stub leaves the position alone, while ADO raises an error when MoveNext is
        /// called with EOF already True.
        /// </summary>
        public void MoveNext() { Flush(); if (pos < view.Count) pos++; }

        // Criteria: "Field = literal [AND Field = literal ...]"; text compares without regard to case.
        public string Filter
        {
            // Write-only here, whereas ADO's Filter can be read back. An empty string parses to no
            // clauses, so every row shows again, as clearing the filter does in ADO.
            set
            {
                Flush();
                var crit = Parse(value);
                view = all.FindAll(r => Matches(r, crit));
                pos = 0;
            }
        }

        // Searches forward from the current row, inclusive; no match leaves EOF True.
        public void Find(string Criteria)
        {
            Flush();
            // Unlike ADO, whose Find takes a single-column criterion plus options for skipped
            // rows, direction and start, this accepts AND-joined clauses and always searches
            // forward from the current row.
            var crit = Parse(Criteria);
            if (pos < 0) pos = 0;
            while (pos < view.Count && !Matches(view[pos], crit)) pos++;
        }

        public void AddNew()
        {
            Flush();
            var r = new Row { V = new object[Names.Length], Set = new bool[Names.Length], New = true };
            for (int i = 0; i < r.V.Length; i++) r.V[i] = DBNull.Value;
            all.Add(r);
            view.Add(r);
            pos = view.Count - 1;
        }

        // Immediate mode writes the current row; batch mode keeps it for UpdateBatch. A failed
        // write drops the pending change (a new row is removed) before the error is raised.
        public void Update()
        {
            if (lockType == LockTypeEnum.adLockBatchOptimistic) return;
            Row r = Current;
            try { Write(r); }
            catch
            {
                if (r.New) { all.Remove(r); view.Remove(r); }
                else { Array.Clear(r.Set, 0, r.Set.Length); Reload(r); }
                throw;
            }
        }

        public void UpdateBatch() { foreach (Row r in all) Write(r); }

        public void Delete()
        {
            Row r = Current;
            // The row leaves the file at once even under adLockBatchOptimistic, whereas ADO's
            // batch mode holds the deletion until UpdateBatch.
            if (!r.New) cn.Query("DELETE FROM [" + Target() + "] WHERE rowid = ?", new List<object> { r.Id }, out _);
            all.Remove(r);
            view.RemoveAt(pos--);
        }

        public void Close() { all = view = null; Fields = null; }

        void Flush() { if (lockType != LockTypeEnum.adLockBatchOptimistic && !BOF && !EOF) Write(view[pos]); }

        string Target()
        {
            if (table == null) throw new InvalidOperationException("Current Recordset does not support updating.");
            return table;
        }

        // Inserts a new row (only the assigned fields, so column defaults apply) or updates the
        // changed fields of an existing one, then reads the stored row back.
        void Write(Row r)
        {
            var cols = new List<string>();
            var args = new List<object>();
            for (int i = 0; i < Names.Length; i++)
                if (r.Set[i]) { cols.Add("[" + Names[i] + "]"); args.Add(r.V[i]); }
            if (!r.New && cols.Count == 0) return;
            string t = Target();
            if (r.New)
            {
                cn.Query(cols.Count == 0 ? "INSERT INTO [" + t + "] DEFAULT VALUES"
                    : "INSERT INTO [" + t + "] (" + string.Join(", ", cols) + ") VALUES (" + string.Join(", ", cols.ConvertAll(x => "?")) + ")", args, out _);
                r.Id = Convert.ToInt64(cn.Query("SELECT last_insert_rowid()", null, out _)[0][0]);
            }
            else
            {
                args.Add(r.Id);
                cn.Query("UPDATE [" + t + "] SET " + string.Join(" = ?, ", cols) + " = ? WHERE rowid = ?", args, out _);
            }
            r.New = false;
            Array.Clear(r.Set, 0, r.Set.Length);
            Reload(r);
        }

        void Reload(Row r)
        {
            List<object[]> back = cn.Query("SELECT * FROM [" + table + "] WHERE rowid = ?", new List<object> { r.Id }, out _);
            if (back.Count == 1 && back[0].Length == r.V.Length) r.V = back[0];
        }

        List<KeyValuePair<int, object>> Parse(string criteria)
        {
            var crit = new List<KeyValuePair<int, object>>();
            int at = 0;
            var clause = new Regex(@"\G(\s*AND\b)?\s*(\w+)\s*=\s*(?:'((?:[^']|'')*)'|(-?\d+))\s*", RegexOptions.IgnoreCase);
            for (Match m = clause.Match(criteria, 0); m.Success && m.Groups[1].Success == (crit.Count > 0); m = clause.Match(criteria, at))
            {
                object lit = m.Groups[3].Success ? (object)m.Groups[3].Value.Replace("''", "'") : long.Parse(m.Groups[4].Value, CultureInfo.InvariantCulture);
                crit.Add(new KeyValuePair<int, object>(Fields.IndexOf(m.Groups[2].Value), lit));
                at = m.Index + m.Length;
            }
            if (at < criteria.Length) throw new ArgumentException("Arguments are of the wrong type, are out of acceptable range, or are in conflict with one another.");
            return crit;
        }

        static bool Matches(Row r, List<KeyValuePair<int, object>> crit)
        {
            foreach (var c in crit)
            {
                object v = r.V[c.Key];
                if (v is DBNull) return false;
                if (c.Value is string s ? !string.Equals(Convert.ToString(v, CultureInfo.InvariantCulture), s, StringComparison.OrdinalIgnoreCase)
                                        : Convert.ToDouble(v, CultureInfo.InvariantCulture) != (long)c.Value) return false;
            }
            return true;
        }
    }

    public class Fields
    {
        readonly Recordset rs;
        readonly Field[] list;

        internal Fields(Recordset rs)
        {
            this.rs = rs;
            list = new Field[rs.Names.Length];
            for (int i = 0; i < list.Length; i++) list[i] = new Field(rs, i);
        }

        // By position or by name, without regard to case.
        public Field this[object Index]
        {
            get { return Index is string s ? list[IndexOf(s)] : list[Convert.ToInt32(Index)]; }
        }

        internal int IndexOf(string name)
        {
            int i = Array.FindIndex(rs.Names, n => string.Equals(n, name, StringComparison.OrdinalIgnoreCase));
            if (i < 0) throw new ArgumentException("Item cannot be found in the collection corresponding to the requested name or ordinal.");
            return i;
        }
    }

    public class Field
    {
        readonly Recordset rs;
        readonly int i;
        Recordset.Row chunkRow, appendRow;
        int chunkPos;

        internal Field(Recordset rs, int i) { this.rs = rs; this.i = i; }

        public object Value
        {
            get { return rs.Current.V[i]; }
            set { Recordset.Row r = rs.Current; r.V[i] = value ?? DBNull.Value; r.Set[i] = true; }
        }

        public int ActualSize
        {
            get { object v = Value; return v is byte[] b ? b.Length : Convert.ToString(v, CultureInfo.InvariantCulture).Length; }
        }

        // Reads on from where the previous call on the same row stopped.
        public object GetChunk(int Length)
        {
            Recordset.Row r = rs.Current;
            var data = r.V[i] as byte[];
            if (data == null) return DBNull.Value;
            if (chunkRow != r) { chunkRow = r; chunkPos = 0; }
            var part = new byte[Math.Max(0, Math.Min(Length, data.Length - chunkPos))];
            Array.Copy(data, chunkPos, part, 0, part.Length);
            chunkPos += part.Length;
            return part;
        }

        // The first call on a row replaces the value, later calls append to it.
        public void AppendChunk(object Data)
        {
            Recordset.Row r = rs.Current;
            var add = (byte[])Data;
            var old = r.V[i] as byte[];
            if (appendRow == r && old != null)
            {
                var joined = new byte[old.Length + add.Length];
                old.CopyTo(joined, 0);
                add.CopyTo(joined, old.Length);
                add = joined;
            }
            appendRow = r;
            Value = add;
        }
    }

    public class Command
    {
        public Connection ActiveConnection { get; set; }
        public string CommandText { get; set; }
        public Parameters Parameters { get; } = new Parameters();

        public Parameter CreateParameter(string Name, DataTypeEnum Type, ParameterDirectionEnum Direction, int Size, object Value)
        {
            // Only Value is kept. Name, Type, Direction and Size are ignored, whereas ADO binds
            // the parameter with the given type and size.
            return new Parameter { Value = Value };
        }

        // "?" placeholders take the appended parameters in order.
        public Recordset Execute() { return new Recordset().Load(ActiveConnection, CommandText, Parameters.Values, LockTypeEnum.adLockReadOnly); }
    }

    public class Parameters
    {
        readonly List<Parameter> list = new List<Parameter>();
        public void Append(object Object) { list.Add((Parameter)Object); }
        internal List<object> Values { get { return list.ConvertAll(p => p.Value); } }
    }

    public class Parameter
    {
        public object Value { get; set; }
    }
}
