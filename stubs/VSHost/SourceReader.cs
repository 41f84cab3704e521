// Stand-in for Visual Studio's language services: a line-oriented reading of VB, C# and C++ declarations for the code model.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Kind = EnvDTE.vsCMElement;

namespace VSHost
{
    public enum SourceLanguage { VB, CSharp, Cpp }

    /// <summary>A declaration: its kind, names, bases and the offsets of its whole text and body.</summary>
    public sealed class Declaration
    {
        public Kind Kind;
        public string Name, FullName, Keyword;
        public int Start, End, BodyStart, BodyEnd;
        public readonly List<string> Bases = new List<string>();
        public readonly List<Declaration> Children = new List<Declaration>();
    }

    /// <summary>
    /// Reads namespaces, classes (nested), functions, Imports/using and C++ #include statements from
    /// source text whose line breaks are single '\n' characters. No compiler: declarations are found by
    /// their keywords (VB) or by the text before each brace (C#, C++).
    /// </summary>
    public static class SourceReader
    {
        public static List<Declaration> Read(string text, SourceLanguage lang) =>
            lang == SourceLanguage.VB ? ReadVB(text) : ReadBraces(text, lang);

        static readonly HashSet<string> vbModifiers = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "public", "private", "protected", "friend", "shared", "shadows", "overloads", "overrides", "overridable",
            "notoverridable", "mustoverride", "mustinherit", "notinheritable", "partial", "static", "readonly",
            "writeonly", "default", "widening", "narrowing", "custom", "async", "iterator"
        };
        static readonly Dictionary<string, Kind> vbBlocks = new Dictionary<string, Kind>(StringComparer.OrdinalIgnoreCase)
        {
            ["namespace"] = Kind.vsCMElementNamespace, ["class"] = Kind.vsCMElementClass, ["structure"] = Kind.vsCMElementStruct,
            ["module"] = Kind.vsCMElementModule, ["interface"] = Kind.vsCMElementInterface, ["enum"] = Kind.vsCMElementEnum,
            ["sub"] = Kind.vsCMElementFunction, ["function"] = Kind.vsCMElementFunction, ["operator"] = Kind.vsCMElementFunction,
            ["property"] = Kind.vsCMElementProperty, ["event"] = Kind.vsCMElementEvent
        };

        static Declaration Add(List<Declaration> roots, List<Declaration> open, Kind kind, string name, string keyword, int start, string sep)
        {
            var parent = open.LastOrDefault();
            var d = new Declaration { Kind = kind, Name = name, Keyword = keyword, Start = start, FullName = parent == null ? name : parent.FullName + sep + name };
            (parent == null ? roots : parent.Children).Add(d);
            return d;
        }

        /// <summary>VB: one statement per line (with "_" continuations), blocks closed by "End &lt;keyword&gt;".</summary>
        static List<Declaration> ReadVB(string text)
        {
            var roots = new List<Declaration>();
            var open = new List<Declaration>();
            var lines = text.Split('\n');
            int pos = 0;
            for (int l = 0; l < lines.Length;)
            {
                int start = -1, codeEnd = pos;
                var stmt = new StringBuilder();
                bool more = true;
                while (more && l < lines.Length)
                {
                    string code = CodeOfVBLine(lines[l]).TrimEnd();
                    more = Regex.IsMatch(code, @"(^|\s)_$");
                    if (more) code = code.Substring(0, code.Length - 1);
                    int lead = code.Length - code.TrimStart().Length;
                    if (start < 0 && code.Trim().Length > 0) start = pos + lead;
                    if (code.Trim().Length > 0) codeEnd = pos + code.Length;
                    stmt.Append(code).Append(' ');
                    pos += lines[l++].Length + 1;
                }
                var words = Regex.Replace(stmt.ToString(), @"^\s*(<[^>]*>\s*)+", "").Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries).ToList();
                if (words.Count == 0 || words[0].StartsWith("#")) continue;
                if (words[0].Equals("end", StringComparison.OrdinalIgnoreCase) && words.Count > 1 && vbBlocks.ContainsKey(words[1]))
                {
                    int i = open.FindLastIndex(d => d.Keyword.Equals(words[1], StringComparison.OrdinalIgnoreCase));
                    if (i < 0) continue;
                    foreach (var d in open.Skip(i)) { d.End = codeEnd; d.BodyEnd = start; }
                    open.RemoveRange(i, open.Count - i);
                    continue;
                }
                var mods = words.TakeWhile(w => vbModifiers.Contains(w)).Select(w => w.ToLowerInvariant()).ToList();
                words = words.Skip(mods.Count).ToList();
                if (words.Count < 2) continue;
                string kw = words[0].ToLowerInvariant(), name = Regex.Match(words[1], @"^[\w\[\]]+").Value.Trim('[', ']');
                var top = open.LastOrDefault();
                if (kw == "imports")
                {
                    var d = Add(roots, open, Kind.vsCMElementImportStmt, string.Join(" ", words.Skip(1)), kw, start, ".");
                    d.End = codeEnd;
                }
                else if (kw == "inherits" && top != null && top.Kind == Kind.vsCMElementClass)
                    top.Bases.AddRange(string.Join(" ", words.Skip(1)).Split(',').Select(b => b.Trim()));
                else if (vbBlocks.TryGetValue(kw, out var kind) && (kw != "event" || mods.Contains("custom")))
                {
                    var d = Add(roots, open, kind, name, kw, start, ".");
                    bool declarationOnly = mods.Contains("mustoverride") || (top != null && top.Kind == Kind.vsCMElementInterface && kind != Kind.vsCMElementClass);
                    if (declarationOnly) d.End = d.BodyStart = d.BodyEnd = codeEnd;
                    else { d.BodyStart = pos; open.Add(d); }
                }
            }
            foreach (var d in open) d.End = d.BodyEnd = text.Length;
            return roots;
        }

        /// <summary>The code of a VB line: the comment (' or Rem) cut off, strings kept.</summary>
        static string CodeOfVBLine(string line)
        {
            bool inString = false;
            for (int i = 0; i < line.Length; i++)
            {
                if (line[i] == '"') inString = !inString;
                else if (!inString && (line[i] == '\'' || line[i] == '\u2018' || line[i] == '\u2019')) return line.Substring(0, i);
                else if (!inString && string.Compare(line, i, "rem", 0, 3, true) == 0 && (i + 3 == line.Length || char.IsWhiteSpace(line[i + 3]))
                    && (i == 0 || char.IsWhiteSpace(line[i - 1]) || line[i - 1] == ':'))
                    return line.Substring(0, i);
            }
            return line;
        }

        sealed class Frame { public Declaration Decl; public bool Members; }
        /// <summary>
        /// Because "operator" is in this set, a C# operator overload gives no element here. Visual
        /// Studio's code model lists it as a function.
        /// </summary>
        static readonly HashSet<string> notFunctions = new HashSet<string>
        {
            "if", "for", "foreach", "while", "switch", "catch", "using", "lock", "fixed", "return", "new", "sizeof",
            "typeof", "checked", "unchecked", "delegate", "else", "do", "try", "finally", "__try", "__except", "operator"
        };

        /// <summary>C# and C++: the text gathered before each "{" decides what the block declares.</summary>
        static List<Declaration> ReadBraces(string s, SourceLanguage lang)
        {
            const string sep = ".";
            var roots = new List<Declaration>();
            var open = new List<Declaration>();
            var frames = new List<Frame> { new Frame { Members = true } };
            var head = new StringBuilder();
            var offs = new List<int>();
            bool lineStart = true;
            Action<string, int> put = (t, at) => { foreach (var ch in t) { head.Append(ch); offs.Add(at); } };
            Action reset = () => { head.Clear(); offs.Clear(); };
            for (int i = 0; i < s.Length; i++)
            {
                char c = s[i], next = i + 1 < s.Length ? s[i + 1] : '\0';
                if (c == '\n') { lineStart = true; if (head.Length > 0) put(" ", i); continue; }
                if (char.IsWhiteSpace(c)) { if (head.Length > 0) put(" ", i); continue; }
                bool wasLineStart = lineStart;
                lineStart = false;
                if ((c == '#' && wasLineStart) || (c == '/' && next == '/'))
                {
                    int eol = s.IndexOf('\n', i);
                    eol = eol < 0 ? s.Length : eol;
                    var inc = Regex.Match(s.Substring(i, eol - i), @"^#\s*include\s*[<""]([^>""]+)");
                    if (c == '#' && lang == SourceLanguage.Cpp && inc.Success)
                        Add(roots, open, Kind.vsCMElementIncludeStmt, inc.Groups[1].Value, "#include", i, sep).End = eol;
                    i = eol - 1;
                    continue;
                }
                if (c == '/' && next == '*') { i = Skip(s, i + 2, "*/") - 1; continue; }
                if (c == '"' || (c == '@' && next == '"' && lang == SourceLanguage.CSharp))
                {
                    bool verbatim = c == '@';
                    int j = i + (verbatim ? 2 : 1);
                    while (j < s.Length && !(s[j] == '"' && !(verbatim && j + 1 < s.Length && s[j + 1] == '"')) && (verbatim || s[j] != '\n'))
                        j += (verbatim ? s[j] == '"' : s[j] == '\\') ? 2 : 1;
                    put("\"\"", i);
                    i = Math.Min(j, s.Length);
                    continue;
                }
                if (c == '\'')
                {
                    int j = i + 1;
                    while (j < s.Length && s[j] != '\'' && s[j] != '\n') j += s[j] == '\\' ? 2 : 1;
                    i = Math.Min(j, s.Length);
                    continue;
                }
                var frame = frames[frames.Count - 1];
                if (c == '{')
                {
                    var d = frame.Members ? Declare(head.ToString(), offs, lang, roots, open, sep) : null;
                    if (d != null) { d.BodyStart = i + 1; open.Add(d); }
                    frames.Add(new Frame { Decl = d, Members = d != null && (d.Kind == Kind.vsCMElementNamespace || d.Kind == Kind.vsCMElementClass || d.Kind == Kind.vsCMElementStruct) });
                    reset();
                }
                else if (c == '}')
                {
                    if (frames.Count > 1)
                    {
                        frames.RemoveAt(frames.Count - 1);
                        if (frame.Decl != null) { frame.Decl.End = i + 1; frame.Decl.BodyEnd = i; open.Remove(frame.Decl); }
                    }
                    reset();
                }
                else if (c == ';')
                {
                    var m = Regex.Match(head.ToString(), @"^using\s+(?:namespace\s+)?([^(]+)$");
                    if (frame.Members && m.Success)
                        Add(roots, open, Kind.vsCMElementImportStmt, m.Groups[1].Value.Replace("::", ".").Trim(), "using", offs[0], sep).End = i + 1;
                    reset();
                }
                else if (c == ':' && next != ':' && frame.Members && Regex.IsMatch(head.ToString(), @"^(public|private|protected)\s*$")) reset();
                else put(c.ToString(), i);
                if (c == ':' && next == ':') put(":", ++i);
            }
            foreach (var d in open) d.End = d.BodyEnd = s.Length;
            return roots;
        }

        static int Skip(string s, int from, string end)
        {
            int j = s.IndexOf(end, from, StringComparison.Ordinal);
            return j < 0 ? s.Length : j + end.Length;
        }

        /// <summary>What a header before "{" declares: a namespace, class, struct, interface or function (or nothing).</summary>
        static Declaration Declare(string h, List<int> offs, SourceLanguage lang, List<Declaration> roots, List<Declaration> open, string sep)
        {
            int at = 0;
            while (at < h.Length && (h[at] == ' ' || h[at] == '['))
            {
                if (h[at] == ' ') { at++; continue; }
                int depth = 0;
                do { depth += h[at] == '[' ? 1 : h[at] == ']' ? -1 : 0; at++; } while (at < h.Length && depth > 0);
            }
            if (at >= h.Length) return null;
            int start = offs[at];
            h = Regex.Replace(h.Substring(at).Trim(), @"^template\s*<[^>]*>\s*", "");
            var m = Regex.Match(h, @"^namespace\s+([\w.:]+)");
            if (m.Success) return Add(roots, open, Kind.vsCMElementNamespace, m.Groups[1].Value, "namespace", start, sep);
            int paren = h.IndexOf('(');
            string before = paren < 0 ? h : h.Substring(0, paren);
            m = Regex.Match(before, @"\b(class|struct|interface|enum)\s+(?:__\w+\s+)*(\w+)");
            if (m.Success)
            {
                // An enum header gives no declaration here, so C# enums are left out of the model,
                // unlike Visual Studio's C# code model, which lists each enum as a CodeEnum
                // element.
                if (m.Groups[1].Value == "enum") return null;
                var kind = m.Groups[1].Value == "interface" ? Kind.vsCMElementInterface : m.Groups[1].Value == "struct" && lang == SourceLanguage.CSharp ? Kind.vsCMElementStruct : Kind.vsCMElementClass;
                var d = Add(roots, open, kind, m.Groups[2].Value, m.Groups[1].Value, start, sep);
                string rest = h.Substring(m.Index + m.Length);
                while (Regex.IsMatch(rest, "<[^<>]*>")) rest = Regex.Replace(rest, "<[^<>]*>", "");
                var bases = Regex.Match(rest, @"^\s*(?:sealed\s+|abstract\s+)?:([^{]*?)(\bwhere\b.*)?$");
                if (bases.Success)
                    foreach (var b in bases.Groups[1].Value.Split(','))
                        d.Bases.Add(Regex.Replace(b, @"\b(public|private|protected|virtual)\b", "").Replace("::", ".").Trim());
                return d;
            }
            // Only a header with a parenthesis before the brace becomes a function, so C#
            // properties and indexers give no element here, and fields ended by ";" are never
            // declared; Visual Studio's C# code model lists these as CodeProperty and CodeVariable
            // elements.
            if (paren > 0 && !before.Contains("=") && !before.Contains("\""))
            {
                var name = Regex.Match(Regex.Replace(before, "<[^<>]*>", ""), @"([~\w]+)\s*$").Groups[1].Value;
                if (name.Length > 0 && !notFunctions.Contains(name))
                    return Add(roots, open, Kind.vsCMElementFunction, name, "", start, sep);
            }
            return null;
        }
    }
}
