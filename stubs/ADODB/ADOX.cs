// Stands in for ADOX (ADO Extensions for DDL) on the Jet provider: tables, columns and keys of the SQLite file behind an ADODB.Connection.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Text;

namespace ADOX
{
    public enum DataTypeEnum { adInteger = 3, adBoolean = 11, adVarWChar = 202, adLongVarWChar = 203, adLongVarBinary = 205 }
    public enum KeyTypeEnum { adKeyPrimary = 1, adKeyForeign = 2, adKeyUnique = 3 }

    public class Catalog
    {
        internal ADODB.Connection Cn;
        public object ActiveConnection { get { return Cn; } set { Cn = (ADODB.Connection)value; } }
        public Tables Tables { get { return new Tables(this); } }

        internal List<object[]> Query(string sql, params object[] args)
        {
            return Cn.Query(sql, new List<object>(args), out _);
        }
    }

    public class Tables
    {
        readonly Catalog cat;
        internal Tables(Catalog cat) { this.cat = cat; }

        // Names match without regard to case; an absent table throws.
        public Table this[object Item]
        {
            get
            {
                // Item is matched only as a name, so an ordinal finds no table and throws, whereas
                // ADOX also accepts a position.
                List<object[]> rows = cat.Query("SELECT name FROM sqlite_master WHERE type = 'table' AND name = ? COLLATE NOCASE", Item);
                if (rows.Count == 0) throw new ArgumentException("Item cannot be found in the collection corresponding to the requested name or ordinal.");
                return new Table(cat, (string)rows[0][0]);
            }
        }

        // Creates the table with its columns and keys.
        public void Append(object Item)
        {
            var t = (Table)Item;
            cat.Query(t.CreateSql());
            t.Cat = cat;
        }
    }

    public class Table
    {
        internal Catalog Cat;   // set once the table exists in the database
        public string Name { get; set; }
        public Columns Columns { get; private set; }
        public Keys Keys { get; private set; }

        public Table() { Columns = new Columns(this); Keys = new Keys(this); }

        // An existing table: its columns and keys as SQLite reports them.
        internal Table(Catalog cat, string name) : this()
        {
            Name = name;
            var pk = new Key { Name = "PrimaryKey" };
            foreach (object[] c in cat.Query("SELECT name, pk FROM pragma_table_info(?)", name))
            {
                // Only the name is read. Type stays adVarWChar and no properties such as Nullable
                // or AutoIncrement are filled in, whereas ADOX reports each column's real type and
                // properties.
                Columns.Append(new Column { Name = (string)c[0] });
                if (Convert.ToInt32(c[1]) > 0) pk.Columns.Append(c[0]);
            }
            if (pk.Columns.Count > 0) Keys.Append(pk);
            foreach (object[] ix in cat.Query("SELECT name FROM pragma_index_list(?) WHERE \"unique\" = 1 AND origin <> 'pk'", name))
            {
                var k = new Key { Name = (string)ix[0], Type = KeyTypeEnum.adKeyUnique };
                foreach (object[] c in cat.Query("SELECT name FROM pragma_index_info(?)", ix[0])) k.Columns.Append(c[0]);
                Keys.Append(k);
            }
            foreach (object[] fk in cat.Query("SELECT \"from\", \"table\", \"to\" FROM pragma_foreign_key_list(?)", name))
                Keys.Append("FK_" + fk[0], KeyTypeEnum.adKeyForeign, fk[0], (string)fk[1], (string)fk[2]);
            Cat = cat;
        }

        internal string CreateSql()
        {
            var parts = new List<string>();
            Key pk = Keys.List.Find(k => k.Type == KeyTypeEnum.adKeyPrimary);
            Column auto = Columns.List.Find(c => Equals(c.Prop("AutoIncrement"), true));
            foreach (Column c in Columns.List) parts.Add(c.Sql(c == auto, pk != null && pk.Columns.Find(c.Name) != null));
            foreach (Key k in Keys.List)
            {
                string cols = "[" + string.Join("], [", k.Columns.List.ConvertAll(c => c.Name)) + "]";
                if (k.Type == KeyTypeEnum.adKeyPrimary && !(auto != null && k.Columns.Count == 1 && k.Columns.Find(auto.Name) != null))
                    parts.Add("CONSTRAINT [" + k.Name + "] PRIMARY KEY (" + cols + ")");
                else if (k.Type == KeyTypeEnum.adKeyForeign)
                    parts.Add("CONSTRAINT [" + k.Name + "] FOREIGN KEY (" + cols + ") REFERENCES [" + k.RelatedTable + "] ([" + k.RelatedColumn + "])");
                else if (k.Type == KeyTypeEnum.adKeyUnique)
                    parts.Add("CONSTRAINT [" + k.Name + "] UNIQUE (" + cols + ")");
            }
            return "CREATE TABLE [" + Name + "] (" + string.Join(", ", parts) + ")";
        }
    }

    public class Columns
    {
        readonly Table table;   // Nothing for the columns of a key
        internal readonly List<Column> List = new List<Column>();
        internal Columns(Table table) { this.table = table; }

        public int Count { get { return List.Count; } }

        // Names match without regard to case; an absent column throws.
        public Column this[object Item]
        {
            get
            {
                // The cast takes a name only, so an ordinal throws InvalidCastException, whereas
                // ADOX also accepts a position.
                Column c = Find((string)Item);
                if (c == null) throw new ArgumentException("Item cannot be found in the collection corresponding to the requested name or ordinal.");
                return c;
            }
        }

        // A Column object or a name (with type and size). On an existing table the column is added at once.
        public void Append(object Item, DataTypeEnum Type = DataTypeEnum.adVarWChar, int DefinedSize = 0)
        {
            Column c = Item as Column ?? new Column { Name = (string)Item, Type = Type, DefinedSize = DefinedSize };
            if (table != null && table.Cat != null)
                table.Cat.Query("ALTER TABLE [" + table.Name + "] ADD COLUMN " + c.Sql(false, false));
            c.Table = table;
            List.Add(c);
        }

        internal Column Find(string name)
        {
            return List.Find(c => string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase));
        }
    }

    public class Column
    {
        internal Table Table;
        internal int DefinedSize;
        internal readonly Dictionary<string, Property> Props = new Dictionary<string, Property>(StringComparer.OrdinalIgnoreCase);

        public string Name { get; set; }
        public DataTypeEnum Type { get; set; } = DataTypeEnum.adVarWChar;
        public Catalog ParentCatalog { get; set; }

        public Properties Properties { get { return new Properties(this); } }

        internal object Prop(string name) { Property p; return Props.TryGetValue(name, out p) ? p.Value : null; }

        // The column definition: Jet's types, Nullable, Default ("Yes"/"No"), Allow Zero Length;
        // an AutoIncrement column becomes SQLite's AutoNumber. Yes/No columns default to No as in Jet.
        internal string Sql(bool autoNumber, bool inPrimaryKey)
        {
            var sb = new StringBuilder("[" + Name + "] ");
            if (autoNumber) return sb.Append("INTEGER PRIMARY KEY AUTOINCREMENT").ToString();
            switch (Type)
            {
                case DataTypeEnum.adInteger: sb.Append("INT"); break;
                case DataTypeEnum.adBoolean: sb.Append("BIT"); break;
                case DataTypeEnum.adVarWChar: sb.Append("VARCHAR(" + (DefinedSize > 0 ? DefinedSize : 255) + ") COLLATE NOCASE"); break;
                case DataTypeEnum.adLongVarWChar: sb.Append("TEXT COLLATE NOCASE"); break;
                case DataTypeEnum.adLongVarBinary: sb.Append("BLOB"); break;
                default: throw new NotSupportedException("Column type " + Type);
            }
            if (inPrimaryKey || Equals(Prop("Nullable"), false)) sb.Append(" NOT NULL");
            object d = Prop("Default");
            string ds = Convert.ToString(d, CultureInfo.InvariantCulture);
            if (d != null) sb.Append(" DEFAULT ").Append(ds.Equals("Yes", StringComparison.OrdinalIgnoreCase) ? "1" : ds.Equals("No", StringComparison.OrdinalIgnoreCase) ? "0" : "'" + ds.Replace("'", "''") + "'");
            else if (Type == DataTypeEnum.adBoolean) sb.Append(" DEFAULT 0");
            if (Equals(Prop("Jet OLEDB:Allow Zero Length"), false)) sb.Append(" CHECK ([" + Name + "] <> '')");
            return sb.ToString();
        }

        // Seed on a column of an existing table: the next AutoNumber is the given value.
        internal void Changed(Property p)
        {
            if (Table != null && Table.Cat != null && p.Name.Equals("Seed", StringComparison.OrdinalIgnoreCase))
                Table.Cat.Query("UPDATE sqlite_sequence SET seq = ? WHERE name = ? COLLATE NOCASE", Convert.ToInt64(p.Value) - 1, Table.Name);
        }
    }

    public class Properties
    {
        readonly Column col;
        internal Properties(Column col) { this.col = col; }

        public Property this[object Item]
        {
            get
            {
                Property p;
                // Any name is accepted and created empty on first use, whereas ADOX's Properties
                // collection raises an error for a name the provider does not define.
                if (!col.Props.TryGetValue((string)Item, out p)) col.Props[(string)Item] = p = new Property(col, (string)Item);
                return p;
            }
        }
    }

    public class Property
    {
        readonly Column col;
        object value;
        internal readonly string Name;
        internal Property(Column col, string name) { this.col = col; Name = name; }

        public object Value { get { return value; } set { this.value = value; col.Changed(this); } }
    }

    public class Keys : IEnumerable
    {
        readonly Table table;
        internal readonly List<Key> List = new List<Key>();
        internal Keys(Table table) { this.table = table; }

        public IEnumerator GetEnumerator() { return List.GetEnumerator(); }

        // A Key object, or name, type, column and for a foreign key the related table and column.
        // On an existing table only a unique key can be added (as a unique index).
        public void Append(object Item, KeyTypeEnum Type = KeyTypeEnum.adKeyPrimary, object Column = null, string RelatedTable = "", string RelatedColumn = "")
        {
            Key k = Item as Key ?? new Key { Name = (string)Item, Type = Type, RelatedTable = RelatedTable, RelatedColumn = RelatedColumn };
            if (Column != null) k.Columns.Append(Column);
            if (table.Cat != null)
            {
                if (k.Type != KeyTypeEnum.adKeyUnique) throw new NotSupportedException("Only a unique key can be added to an existing table.");
                table.Cat.Query("CREATE UNIQUE INDEX [" + k.Name + "] ON [" + table.Name + "] ([" + string.Join("], [", k.Columns.List.ConvertAll(c => c.Name)) + "])");
            }
            List.Add(k);
        }
    }

    public class Key
    {
        internal string RelatedTable, RelatedColumn;
        public string Name { get; set; }
        public KeyTypeEnum Type { get; set; } = KeyTypeEnum.adKeyPrimary;
        public Columns Columns { get; } = new Columns(null);
    }
}
