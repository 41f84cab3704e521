// Stand-in for Visual Studio: the designer's loader, a plain reading of InitializeComponent (VB, C#, C++) and the form's resx files.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Resources;
using System.Text;
using System.Text.RegularExpressions;

namespace VSHost
{
    /// <summary>
    /// Reads the designed class from source: the root is an instance of its base class, named as the class;
    /// every component made in InitializeComponent is sited under its field name, and the assignments are
    /// run with the resources of the culture (falling back to the parent cultures and the form's resx).
    /// </summary>
    sealed class FormReader
    {
        sealed class Resources { }
        readonly IDesignerHost host;
        readonly string dir, baseName;
        readonly bool vb;
        readonly Dictionary<string, object> defaults, values = new Dictionary<string, object>();
        readonly Dictionary<string, object> locals = new Dictionary<string, object>();
        readonly HashSet<string> used = new HashSet<string>();
        /// <summary>Default-language value of each "site.Property" ("$this" for the root).</summary>
        public readonly Dictionary<string, object> Base = new Dictionary<string, object>();
        public string ClassName;
        public bool ReadsResources;
        IComponent root;
        List<string> tok;
        int pos, lookups;
        object lastDefault;

        public FormReader(IDesignerHost host, string path, CultureInfo culture)
        {
            this.host = host;
            dir = Path.GetDirectoryName(path);
            baseName = Path.GetFileNameWithoutExtension(path);
            vb = Path.GetExtension(path).Equals(".vb", StringComparison.OrdinalIgnoreCase);
            defaults = ReadResx(ResxPath(CultureInfo.InvariantCulture));
            var chain = new List<CultureInfo>();
            for (var c = culture; !c.Equals(CultureInfo.InvariantCulture); c = c.Parent) chain.Insert(0, c);
            foreach (var kv in defaults) values[kv.Key] = kv.Value;
            foreach (var c in chain)
                foreach (var kv in ReadResx(ResxPath(c))) values[kv.Key] = kv.Value;
            Read(FindCode(path));
        }

        public string ResxPath(CultureInfo c) =>
            Path.Combine(dir, baseName + (c.Name.Length == 0 ? "" : "." + c.Name) + ".resx");

        Dictionary<string, object> ReadResx(string file)
        {
            var d = new Dictionary<string, object>();
            if (!File.Exists(file)) return d;
            using (var r = new System.Resources.ResXResourceReader(file) { BasePath = dir })
                foreach (DictionaryEntry e in r) d[(string)e.Key] = e.Value;
            return d;
        }

        const string Init = @"\b(Sub|void)\s+InitializeComponent\s*\(\s*(void\s*)?\)\s*(\{|\r?\n)";

        string FindCode(string path)
        {
            string ext = Path.GetExtension(path);
            foreach (var f in new[] { path, Path.Combine(dir, baseName + ".Designer" + ext), Path.ChangeExtension(path, ".h") })
                if (File.Exists(f) && Regex.IsMatch(File.ReadAllText(f), Init)) return File.ReadAllText(f);
            throw new InvalidOperationException(path + " has no InitializeComponent");
        }

        void Read(string code)
        {
            var m = Regex.Match(code, Init);
            var cls = Regex.Matches(code.Substring(0, m.Index), @"(?<!End\s+)\b[Cc]lass\s+(\w+)").Cast<Match>().Last();
            ClassName = cls.Groups[1].Value;
            var bm = Regex.Match(code.Substring(cls.Index + cls.Length), @"^\s*(?:Inherits\s+|:\s*(?:public\s+)?)([\w.:]+)");
            string baseType = bm.Groups[1].Value.Replace("::", ".");
            Type rootType = FindType(baseType);
            // A base type that is not found, or is not a component, falls back to Form, or to
            // UserControl when its name ends that way. The Visual Studio designer instead shows an
            // error page when it cannot load the base class.
            if (rootType == null || !typeof(IComponent).IsAssignableFrom(rootType))
                rootType = baseType.EndsWith("UserControl") ? typeof(System.Windows.Forms.UserControl) : typeof(System.Windows.Forms.Form);
            root = (IComponent)Activator.CreateInstance(rootType);
            host.Container.Add(root, ClassName);

            int start = m.Index + m.Length, end;
            if (vb) end = Regex.Match(code.Substring(start), @"^\s*End\s+Sub\b", RegexOptions.Multiline | RegexOptions.IgnoreCase).Index + start;
            else
            {
                int depth = 1; end = start;
                for (bool str = false; depth > 0 && end < code.Length; end++)
                {
                    char ch = code[end];
                    if (ch == '"' && code[end - 1] != '\\') str = !str;
                    else if (!str && ch == '{') depth++;
                    else if (!str && ch == '}') depth--;
                }
                end--;
            }
            var all = Tokenize(code.Substring(start, end - start));
            var stmt = new List<string>();
            foreach (var t in all.Append(vb ? "\n" : ";"))
            {
                if (t == (vb ? "\n" : ";")) { if (stmt.Count > 0) Exec(stmt); stmt = new List<string>(); }
                else stmt.Add(t);
            }
            foreach (IComponent c in host.Container.Components)
                foreach (PropertyDescriptor pd in TypeDescriptor.GetProperties(c))
                    if (pd.IsLocalizable && !Base.ContainsKey(Key(c, pd.Name)))
                        try { Base[Key(c, pd.Name)] = pd.GetValue(c); } catch (Exception) { }
            // What no resources call read (forms that assign plain values) comes from the culture's own files.
            foreach (var kv in values.Where(kv => !used.Contains(kv.Key) && !defaults.ContainsKey(kv.Key)))
            {
                int dot = kv.Key.IndexOf('.');
                var c = dot < 0 ? null : kv.Key.StartsWith("$this.") ? root : host.Container.Components[kv.Key.Substring(0, dot)];
                if (c != null) try { Set(c, kv.Key.Substring(dot + 1), kv.Value); } catch (Exception) { }
            }
        }

        public string Key(IComponent c, string prop) => (c == root ? "$this" : c.Site.Name) + "." + prop;

        // ---- tokens -------------------------------------------------------------------------

        List<string> Tokenize(string s)
        {
            var t = new List<string>();
            for (int i = 0; i < s.Length;)
            {
                char c = s[i];
                if (c == '\n' && vb) { if (t.Count > 0 && t[t.Count - 1] == "_") t.RemoveAt(t.Count - 1); else t.Add("\n"); i++; }
                else if (char.IsWhiteSpace(c)) i++;
                else if (vb && c == '\'' || !vb && c == '/' && i + 1 < s.Length && s[i + 1] == '/') { while (i < s.Length && s[i] != '\n') i++; }
                else if (!vb && c == '/' && i + 1 < s.Length && s[i + 1] == '*') { i = s.IndexOf("*/", i + 2) + 2; if (i < 2) i = s.Length; }
                else if (c == '"' || c == '@' && i + 1 < s.Length && s[i + 1] == '"')
                {
                    bool verbatim = vb || c == '@';
                    if (c == '@') i++;
                    var sb = new StringBuilder("\"");
                    for (i++; i < s.Length; i++)
                    {
                        if (s[i] == '"') { if (verbatim && i + 1 < s.Length && s[i + 1] == '"') { sb.Append('"'); i++; } else break; }
                        else if (!verbatim && s[i] == '\\') sb.Append(Unescape(s, ref i));
                        else sb.Append(s[i]);
                    }
                    i++;
                    if (vb && i < s.Length && (s[i] == 'c' || s[i] == 'C')) i++;
                    if (t.Count > 0 && (t[t.Count - 1] == "S" || t[t.Count - 1] == "L")) t.RemoveAt(t.Count - 1);
                    t.Add(sb.ToString());
                }
                else if (char.IsDigit(c) || c == '&' && i + 1 < s.Length && (s[i + 1] == 'H' || s[i + 1] == 'h'))
                {
                    int j = i + 1;
                    while (j < s.Length && (char.IsLetterOrDigit(s[j]) || s[j] == '.' || s[j] == '!' || s[j] == '#')) j++;
                    t.Add(s.Substring(i, j - i)); i = j;
                }
                else if (char.IsLetter(c) || c == '_')
                {
                    int j = i + 1;
                    while (j < s.Length && (char.IsLetterOrDigit(s[j]) || s[j] == '_')) j++;
                    t.Add(s.Substring(i, j - i)); i = j;
                }
                else if (c == '-' && i + 1 < s.Length && s[i + 1] == '>' || c == ':' && i + 1 < s.Length && s[i + 1] == ':') { t.Add("."); i += 2; }
                else { t.Add(c.ToString()); i++; }
            }
            return t;
        }

        static string Unescape(string s, ref int i)
        {
            char e = s[++i];
            switch (e)
            {
                case 'n': return "\n";
                case 'r': return "\r";
                case 't': return "\t";
                case '0': return "\0";
                case 'u': i += 4; return ((char)Convert.ToInt32(s.Substring(i - 3, 4), 16)).ToString();
                default: return e.ToString();
            }
        }

        // ---- statements ---------------------------------------------------------------------

        void Exec(List<string> stmt)
        {
            // AddHandler and RemoveHandler lines are skipped here, and the check below also skips
            // += and -= hookups, so no event is bound. The Visual Studio designer instead reads
            // these hookups and lists the handlers on the Events tab of the Properties window.
            if (stmt[0] == "AddHandler" || stmt[0] == "RemoveHandler") return;
            int eq = -1, depth = 0;
            for (int i = 0; i < stmt.Count && eq < 0; i++)
            {
                string s = stmt[i];
                if (s == "(" || s == "[" || s == "{" || s == "<") depth++;
                else if (s == ")" || s == "]" || s == "}" || s == ">") depth--;
                else if (s == "=" && depth == 0) eq = i;
            }
            if (eq > 0 && "+-!<>=".Contains(stmt[eq - 1])) return; // events and comparisons
            try
            {
                tok = stmt; pos = eq + 1; lookups = 0;
                object value = Expr();
                if (eq < 0) return;
                var lhs = stmt.Take(eq).Where(s => s != "*" && s != "^" && s != "&").ToList();
                if (lhs[0] == "Me" || lhs[0] == "this") Assign(lhs.Where((s, i) => i > 0 && s != ".").ToList(), value);
                else if (lhs.Count > 1 && lhs[1] == "[" && locals.TryGetValue(lhs[0], out var arr) && arr is Array a)
                {
                    tok = lhs; pos = 2;
                    a.SetValue(To(value, a.GetType().GetElementType()), Convert.ToInt32(Expr()));
                }
                else locals[lhs[0] == "Dim" ? lhs[1] : lhs.Last(s => s != "[" && s != "]")] = value;
            }
            catch (Exception) { }
        }

        void Assign(List<string> path, object value)
        {
            var comp = host.Container.Components[path[0]];
            if (path.Count == 1 && comp == null && value is IComponent c && c.Site == null && GetProperty(root, path[0]) == null)
            {
                string text = (c as System.Windows.Forms.Control)?.Text;
                host.Container.Add(c, path[0]);
                if (c is System.Windows.Forms.Control ctl) ctl.Text = text; // Mono's designer gives a new control its site's name as text
                return;
            }
            object target = comp ?? root;
            int i = comp == null ? 0 : 1;
            for (; i < path.Count - 1; i++) target = Member(target, path[i]);
            string prop = path[path.Count - 1];
            if (prop == "Name" && target is IComponent) return;
            if (target is IComponent tc && tc.Site != null && tc.Site.Container == host.Container && i == (comp == null ? 0 : 1))
                Base[Key(tc, prop)] = lookups == 1 ? lastDefault : value;
            Set(target, prop, value);
        }

        void Set(object target, string prop, object value)
        {
            var pd = TypeDescriptor.GetProperties(target)[prop];
            if (pd != null) pd.SetValue(target, To(value, pd.PropertyType));
            else
            {
                var pi = GetProperty(target, prop);
                pi.SetValue(target, To(value, pi.PropertyType), null);
            }
        }

        static PropertyInfo GetProperty(object o, string name) =>
            o.GetType().GetProperties().FirstOrDefault(p => p.Name == name && p.GetIndexParameters().Length == 0);

        // ---- expressions --------------------------------------------------------------------

        string Peek => pos < tok.Count ? tok[pos] : "";
        string Next() => tok[pos++];
        void Expect(string s) { if (Next() != s) throw new FormatException(s); }

        object Expr()
        {
            object v = Unary();
            while (Peek == "|" || Peek == "Or")
            {
                Next();
                object w = Unary();
                v = Enum.ToObject(v.GetType(), Convert.ToInt64(v) | Convert.ToInt64(w));
            }
            return v;
        }

        object Unary()
        {
            if (Peek == "-") { Next(); object v = Unary(); return v is double d ? -d : v is float f ? -f : v is decimal m ? -m : (object)(-Convert.ToInt64(v)); }
            if (Peek == "*") { Next(); return Unary(); }
            return Postfix(Primary());
        }

        List<object> Args(string close)
        {
            var l = new List<object>();
            while (Peek != close) { l.Add(Expr()); if (Peek == ",") Next(); }
            Next();
            return l;
        }

        object Primary()
        {
            string t = Next();
            if (t.StartsWith("\"")) return t.Substring(1);
            if (char.IsDigit(t[0]) || t[0] == '&') return Number(t);
            switch (t)
            {
                case "True": case "true": return true;
                case "False": case "false": return false;
                case "Nothing": case "null": case "nullptr": return null;
                case "Me": case "this": return root;
                case "GetType": case "typeof": case "__typeof": Expect("("); TypeName(); Expect(")"); return null;
                case "CType": case "DirectCast": case "TryCast":
                    {
                        Expect("("); object v = Expr(); Expect(","); Type ty = TypeName(); Expect(")");
                        return ty == null ? v : To(v, ty);
                    }
                case "__try_cast": case "static_cast": case "safe_cast": case "dynamic_cast":
                    {
                        Expect("<"); Type ty = TypeName(); while (Next() != ">") { }
                        Expect("("); object v = Expr(); Expect(")");
                        return ty == null ? v : To(v, ty);
                    }
                case "New": case "new": case "gcnew": return New();
                case "(":
                    {
                        int save = pos;
                        Type ty = TypeName();
                        if (ty != null && Peek == ")" && pos + 1 < tok.Count && (tok[pos + 1] == "(" || char.IsLetterOrDigit(tok[pos + 1][0]) || tok[pos + 1][0] == '"'))
                        {
                            Next(); return To(Unary(), ty);
                        }
                        pos = save;
                        object v = Expr(); Expect(")"); return v;
                    }
            }
            if (locals.TryGetValue(t, out var local)) return local;
            // A dotted name: the longest type prefix, then its static members.
            var parts = new List<string> { t };
            while (Peek == "." && pos + 1 < tok.Count) { Next(); parts.Add(Next()); }
            for (int n = parts.Count; n > 0; n--)
            {
                Type ty = FindType(string.Join(".", parts.Take(n)));
                if (ty == null) continue;
                if (n == parts.Count) { if (Peek != "(") return ty; Next(); return Invoke(ty.GetConstructors(), null, Args(")")); }
                object v = StaticMember(ty, parts[n], n == parts.Count - 1);
                for (int i = n + 1; i < parts.Count; i++) v = i == parts.Count - 1 && Peek == "(" ? Call(v, parts[i]) : Member(v, parts[i]);
                return v;
            }
            throw new FormatException(t);
        }

        object StaticMember(Type ty, string name, bool last)
        {
            if (last && Peek == "(" && ty.GetMethods(BindingFlags.Public | BindingFlags.Static).Any(mi => mi.Name == name))
            {
                Next();
                var a = Args(")");
                return Invoke(ty.GetMethods(BindingFlags.Public | BindingFlags.Static).Where(mi => mi.Name == name), null, a);
            }
            var f = ty.GetField(name, BindingFlags.Public | BindingFlags.Static);
            if (f != null) return f.GetValue(null);
            return ty.GetProperty(name, BindingFlags.Public | BindingFlags.Static).GetValue(null, null);
        }

        object Postfix(object v)
        {
            while (Peek == ".")
            {
                Next();
                string name = Next();
                v = Peek == "(" ? Call(v, name) : Member(v, name);
            }
            return v;
        }

        object Member(object o, string name)
        {
            if (o == root && host.Container.Components[name] is IComponent c) return c;
            if (o == root && GetProperty(o, name) == null && o.GetType().GetField(name) == null) return null; // a field not made here
            var pi = GetProperty(o, name);
            if (pi != null) return pi.GetValue(o, null);
            return o.GetType().GetField(name).GetValue(o);
        }

        object Call(object o, string name)
        {
            Expect("(");
            var a = Args(")");
            if (o is Resources)
            {
                if (name == "ApplyResources")
                {
                    var target = (IComponent)a[0];
                    string prefix = (string)a[1] + ".";
                    foreach (var key in values.Keys.Where(k => k.StartsWith(prefix) && k.IndexOf('.', prefix.Length) < 0).ToList())
                    {
                        lookups = 1; Lookup(key);
                        try
                        {
                            Base[Key(target, key.Substring(prefix.Length))] = lastDefault;
                            Set(target, key.Substring(prefix.Length), values[key]);
                        }
                        catch (Exception) { }
                    }
                    return null;
                }
                return Lookup((string)a[0]);
            }
            if (o == null) return null;
            return Invoke(o.GetType().GetMethods().Where(mi => mi.Name == name), o, a);
        }

        object Lookup(string key)
        {
            ReadsResources = true;
            used.Add(key);
            lookups++;
            defaults.TryGetValue(key, out lastDefault);
            values.TryGetValue(key, out var v);
            return v;
        }

        static object Invoke(IEnumerable<MethodBase> methods, object target, List<object> a)
        {
            foreach (var mb in methods)
            {
                var ps = mb.GetParameters();
                if (ps.Length != a.Count) continue;
                object[] args;
                try { args = a.Select((x, i) => To(x, ps[i].ParameterType)).ToArray(); }
                catch (Exception) { continue; }
                return mb is ConstructorInfo ci ? ci.Invoke(args) : mb.Invoke(target, args);
            }
            throw new MissingMethodException();
        }

        object New()
        {
            Type ty = TypeName();
            if (ty == null) throw new TypeLoadException();
            while (Peek == "*" || Peek == "^") Next();
            if (Peek == "[")
            {
                Next();
                int size = Peek == "]" ? 0 : Convert.ToInt32(Expr());
                Expect("]");
                if (Peek != "{") return Array.CreateInstance(ty, size);
            }
            List<object> a = new List<object>();
            if (Peek == "(") { Next(); a = Args(")"); }
            if (Peek == "{")
            {
                Next();
                var items = Args("}");
                var arr = Array.CreateInstance(ty, items.Count);
                for (int i = 0; i < items.Count; i++) arr.SetValue(To(items[i], ty), i);
                return arr;
            }
            if (ty.Name.EndsWith("ResourceManager")) return new Resources();
            try { return Invoke(ty.GetConstructors(), null, a); }
            catch (Exception) when (a.Count > 0) { return Activator.CreateInstance(ty); } // e.g. a Timer made on Me.components
        }

        Type TypeName()
        {
            var parts = new List<string>();
            if (pos >= tok.Count || !(char.IsLetter(Peek[0]) || Peek[0] == '_')) return null;
            parts.Add(Next());
            while (Peek == "." && pos + 1 < tok.Count && char.IsLetter(tok[pos + 1][0])) { Next(); parts.Add(Next()); }
            return FindType(string.Join(".", parts));
        }

        static readonly Dictionary<string, Type> Keywords = new Dictionary<string, Type>
        {
            { "Object", typeof(object) }, { "object", typeof(object) }, { "String", typeof(string) }, { "string", typeof(string) },
            { "Integer", typeof(int) }, { "int", typeof(int) }, { "Byte", typeof(byte) }, { "byte", typeof(byte) },
            { "Single", typeof(float) }, { "float", typeof(float) }, { "Double", typeof(double) }, { "double", typeof(double) },
            { "Boolean", typeof(bool) }, { "bool", typeof(bool) }, { "Char", typeof(char) }, { "char", typeof(char) },
            { "Long", typeof(long) }, { "long", typeof(long) }, { "Short", typeof(short) }, { "short", typeof(short) },
        };

        static Type FindType(string name)
        {
            if (Keywords.TryGetValue(name, out var k)) return k;
            if (name.Length == 0 || !char.IsUpper(name[0])) return null;
            // Only these four framework assemblies are searched, with the System, Windows Forms
            // and Drawing namespaces as prefixes, so types from the project's other references are
            // never found. The Visual Studio designer resolves names through the project's
            // references.
            foreach (var prefix in new[] { "", "System.", "System.Windows.Forms.", "System.Drawing." })
                foreach (var asm in new[] { typeof(object), typeof(Uri), typeof(System.Drawing.Point), typeof(System.Windows.Forms.Form) }.Select(x => x.Assembly))
                {
                    var ty = asm.GetType(prefix + name);
                    if (ty != null) return ty;
                }
            return null;
        }

        object Number(string t)
        {
            var ci = CultureInfo.InvariantCulture;
            if (t.StartsWith("&H", StringComparison.OrdinalIgnoreCase)) return Convert.ToInt32(t.Substring(2).TrimEnd('L', 'S', 'I', 'U'), 16);
            if (t.StartsWith("0x", StringComparison.OrdinalIgnoreCase)) return Convert.ToInt32(t.Substring(2).TrimEnd('L', 'l', 'U', 'u'), 16);
            char last = char.ToUpperInvariant(t[t.Length - 1]);
            string n = t.TrimEnd('!', '#', 'F', 'f', 'R', 'r', 'D', 'd', 'M', 'm', 'L', 'l', 'S', 's', 'U', 'u', 'I', 'i');
            if (last == '!' || last == 'F') return float.Parse(n, ci);
            if (last == '#' || last == 'R' || last == 'D' && !vb) return double.Parse(n, ci);
            if (last == 'M' || last == 'D') return decimal.Parse(n, ci);
            if (n.Contains(".")) return double.Parse(n, ci);
            return long.TryParse(n, NumberStyles.Integer, ci, out var l) && l <= int.MaxValue && l >= int.MinValue ? (object)(int)l : l;
        }

        /// <summary>A value as the given type: as it is, as a number or enum, or through the type's converter.</summary>
        public static object To(object v, Type t)
        {
            if (v == null || t.IsInstanceOfType(v)) return v;
            if (t.IsEnum) return Enum.ToObject(t, Convert.ToInt64(v));
            if (v is IConvertible && typeof(IConvertible).IsAssignableFrom(t)) return Convert.ChangeType(v, t, CultureInfo.InvariantCulture);
            var tc = TypeDescriptor.GetConverter(t);
            if (tc.CanConvertFrom(v.GetType())) return tc.ConvertFrom(null, CultureInfo.InvariantCulture, v);
            throw new InvalidCastException(v.GetType() + " to " + t);
        }
    }
}
