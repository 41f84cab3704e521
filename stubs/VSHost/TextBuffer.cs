// Stand-in for Visual Studio's text buffers and their TextPoint/EditPoint/VirtualPoint objects.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;

namespace VSHost
{
    /// <summary>
    /// The text of one file, shared by its documents, editor windows and code model. Every line break
    /// is held as one character (a CR LF pair as U+E000), so offsets count a break as one character
    /// as EnvDTE does. Points are kept in place across edits made through any point of the buffer.
    /// </summary>
    public sealed class TextBuffer
    {
        const char CrLf = '\uE000';
        static readonly Dictionary<string, TextBuffer> buffers = new Dictionary<string, TextBuffer>();
        readonly List<WeakReference<EditPointImpl>> points = new List<WeakReference<EditPointImpl>>();
        int[] lineStarts;
        int pruneAt = 4096;
        DateTime stamp;
        internal TextDocumentImpl textDocument;

        public string FullName { get; }
        public string Text { get; private set; }
        public bool Dirty { get; set; }
        public int Version { get; private set; }
        public event Action Changed;

        TextBuffer(string path) { FullName = path; Load(); }

        public static string Normalize(string path) =>
            Path.GetFullPath(Path.DirectorySeparatorChar == '/' ? path.Replace('\\', '/') : path);

        /// <summary>The buffer of a file, read from disk when first asked for and again when the file changed on disk (unless edited here).</summary>
        public static TextBuffer For(string path)
        {
            path = Normalize(path);
            if (!buffers.TryGetValue(path, out var b)) buffers[path] = b = new TextBuffer(path);
            else if (!b.Dirty && b.stamp != File.GetLastWriteTimeUtc(path)) b.Load();
            return b;
        }

        /// <summary>Forgets every buffer, unsaved changes too: the solution was closed or another one replaces it.</summary>
        public static void DropAll() => buffers.Clear();

        /// <summary>Writes every changed buffer to its file (File.SaveAll).</summary>
        public static void SaveAll() { foreach (var b in buffers.Values.Where(b => b.Dirty).ToList()) b.Save(); }

        /// <summary>Reads the file again, dropping unsaved changes.</summary>
        public void Load()
        {
            Set(0, Text?.Length ?? 0, ToLogical(File.Exists(FullName) ? File.ReadAllText(FullName) : ""), null);
            Dirty = false;
            stamp = File.GetLastWriteTimeUtc(FullName);
        }

        public void Save()
        {
            File.WriteAllText(FullName, ToFile(Text));
            Dirty = false;
            stamp = File.GetLastWriteTimeUtc(FullName);
        }

        public TextDocumentImpl TextDocument => textDocument ?? (textDocument = new TextDocumentImpl(this));

        public static string ToLogical(string s) => s.Replace("\r\n", CrLf.ToString());
        public static string ToFile(string s) => s.Replace(CrLf.ToString(), "\r\n");
        public static bool IsBreak(char c) => c == '\n' || c == '\r' || c == CrLf;
        /// <summary>The text with every break as '\n' (same offsets), for regular expressions and views.</summary>
        public string Plain => Text.Replace(CrLf, '\n').Replace('\r', '\n');

        public int Length => Text.Length;
        public int LineCount => lineStarts.Length;
        public int LineOf(int offset)
        {
            int i = Array.BinarySearch(lineStarts, offset);
            return (i >= 0 ? i : ~i - 1) + 1;
        }
        public int LineStart(int line) => lineStarts[Math.Max(1, Math.Min(line, LineCount)) - 1];
        public int LineEnd(int line) => line >= LineCount ? Text.Length : LineStart(line + 1) - 1;

        public EditPointImpl Point(int offset, bool movesWithInsert = false)
        {
            if (points.Count >= pruneAt)
            {
                points.RemoveAll(w => !w.TryGetTarget(out _));
                pruneAt = Math.Max(4096, 2 * points.Count);
            }
            var p = new EditPointImpl(this, offset) { MovesWithInsert = movesWithInsert };
            points.Add(new WeakReference<EditPointImpl>(p));
            return p;
        }

        /// <summary>
        /// Replaces [start, end) with text (line breaks as written). Points after the range move with
        /// the text, points inside it go to its start; at a pure insertion, points at the place stay
        /// before the new text unless they move with inserts. The mover ends after the new text.
        /// </summary>
        public void Replace(int start, int end, string text, EditPointImpl mover)
        {
            Set(start, end, ToLogical(text), mover);
            Dirty = true;
        }

        void Set(int start, int end, string text, EditPointImpl mover)
        {
            Text = Text == null ? text : Text.Substring(0, start) + text + Text.Substring(end);
            int delta = text.Length - (end - start);
            points.RemoveAll(w => !w.TryGetTarget(out _));
            foreach (var w in points)
            {
                w.TryGetTarget(out var p);
                if (p.Offset > end || (p.Offset == end && (end > start || p.MovesWithInsert))) p.Offset += delta;
                else if (p.Offset > start) p.Offset = start;
                p.Offset = Math.Min(p.Offset, Text.Length);
            }
            if (mover != null) mover.Offset = start + text.Length;
            var starts = new List<int> { 0 };
            for (int i = 0; i < Text.Length; i++) if (IsBreak(Text[i])) starts.Add(i + 1);
            lineStarts = starts.ToArray();
            Version++;
            Changed?.Invoke();
        }

        /// <summary>The text between two offsets with its line breaks as written.</summary>
        public string Get(int a, int b) => ToFile(Text.Substring(Math.Min(a, b), Math.Abs(b - a)));

        /// <summary>
        /// Forward search from offset: a regular expression (per-line ^ and $) or plain text,
        /// ignoring case unless matchCase. Returns the match start and end, or null.
        /// </summary>
        public Tuple<int, int> Find(int offset, string pattern, bool regex, bool matchCase)
        {
            if (regex)
            {
                var m = new Regex(pattern, RegexOptions.Multiline | (matchCase ? 0 : RegexOptions.IgnoreCase)).Match(Plain, offset);
                return m.Success ? Tuple.Create(m.Index, m.Index + m.Length) : null;
            }
            pattern = ToLogical(pattern);
            int i = Text.IndexOf(pattern, offset, matchCase ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase);
            return i < 0 ? null : Tuple.Create(i, i + pattern.Length);
        }
    }

    /// <summary>A place in a buffer; serves as TextPoint, EditPoint and VirtualPoint.</summary>
    public sealed class EditPointImpl : EnvDTE.EditPoint, EnvDTE.VirtualPoint
    {
        readonly TextBuffer b;
        internal int Offset;
        internal bool MovesWithInsert;
        internal EditPointImpl(TextBuffer buffer, int offset) { b = buffer; Offset = offset; }
        static Exception NS() => new NotSupportedException();

        int Of(EnvDTE.TextPoint p)
        {
            if (p is EditPointImpl e && e.b == b) return e.Offset;
            throw new ArgumentException("The point is not in this document.");
        }
        int Other(object pointOrCount) =>
            pointOrCount is EnvDTE.TextPoint p ? Of(p) : Math.Max(0, Math.Min(b.Length, Offset + Convert.ToInt32(pointOrCount)));

        public int Line => b.LineOf(Offset);
        public int LineCharOffset => Offset - b.LineStart(Line) + 1;
        public bool AtEndOfDocument => Offset == b.Length;
        public bool AtEndOfLine => Offset == b.LineEnd(Line);
        public bool AtStartOfLine => Offset == b.LineStart(Line);
        public int LineLength => b.LineEnd(Line) - b.LineStart(Line);
        public bool EqualTo(EnvDTE.TextPoint Point) => Offset == Of(Point);
        public bool LessThan(EnvDTE.TextPoint Point) => Offset < Of(Point);
        public bool GreaterThan(EnvDTE.TextPoint Point) => Offset > Of(Point);
        public EnvDTE.EditPoint CreateEditPoint() => b.Point(Offset);

        public void CharLeft(int Count = 1) => Offset = Math.Max(0, Math.Min(b.Length, Offset - Count));
        public void CharRight(int Count = 1) => Offset = Math.Max(0, Math.Min(b.Length, Offset + Count));
        public void StartOfLine() => Offset = b.LineStart(Line);
        public void EndOfLine() => Offset = b.LineEnd(Line);
        public void StartOfDocument() => Offset = 0;
        public void EndOfDocument() => Offset = b.Length;
        /// <summary>Keeps the column where the target line is long enough; past the last line goes to the end.</summary>
        public void LineDown(int Count = 1) => ToLine(Line + Count);
        public void LineUp(int Count = 1) => ToLine(Line - Count);
        void ToLine(int line)
        {
            if (line > b.LineCount) { Offset = b.Length; return; }
            int col = LineCharOffset - 1;
            line = Math.Max(1, line);
            Offset = Math.Min(b.LineStart(line) + col, b.LineEnd(line));
        }
        public void MoveToPoint(EnvDTE.TextPoint Point) => Offset = Of(Point);
        public void MoveToLineAndOffset(int Line, int Offset)
        {
            if (Line < 1 || Line > b.LineCount || Offset < 1 || Offset > b.LineEnd(Line) - b.LineStart(Line) + 1)
                throw new ArgumentException("Line or offset out of range.");
            this.Offset = b.LineStart(Line) + Offset - 1;
        }

        /// <summary>A count reads that many characters forward (negative: backward); a point, the text between.</summary>
        public string GetText(object PointOrCount) => b.Get(Offset, Other(PointOrCount));
        public string GetLines(int Start, int ExclusiveEnd) =>
            b.Get(b.LineStart(Start), ExclusiveEnd > b.LineCount ? b.Length : b.LineEnd(ExclusiveEnd - 1));
        public void Insert(string Text) => b.Replace(Offset, Offset, Text, this);
        public void Delete(object PointOrCount)
        {
            int o = Other(PointOrCount);
            b.Replace(Math.Min(Offset, o), Math.Max(Offset, o), "", null);
        }
        /// <summary>The earlier point stays before the new text, the later one ends after it.</summary>
        public void ReplaceText(object PointOrCount, string Text, int Flags)
        {
            int o = Other(PointOrCount);
            b.Replace(Math.Min(Offset, o), Math.Max(Offset, o), Text, null);
        }
        /// <summary>Forward search; on a match the point goes to its start and EndPoint marks its end.</summary>
        public bool FindPattern(string Pattern, int vsFindOptionsValue, ref EnvDTE.EditPoint EndPoint, ref EnvDTE.TextRanges Tags)
        {
            Tags = null;
            EndPoint = null;
            var m = b.Find(Offset, Pattern, (vsFindOptionsValue & (int)EnvDTE.vsFindOptions.vsFindOptionsRegularExpression) != 0,
                (vsFindOptionsValue & (int)EnvDTE.vsFindOptions.vsFindOptionsMatchCase) != 0);
            if (m == null) return false;
            Offset = m.Item1;
            EndPoint = b.Point(m.Item2);
            return true;
        }

        public EnvDTE.DTE DTE => throw NS();
        public EnvDTE.TextDocument Parent => throw NS();
        public int AbsoluteCharOffset => throw NS();
        public int DisplayColumn => throw NS();
        public int VirtualCharOffset => throw NS();
        public int VirtualDisplayColumn => throw NS();
        public bool AtStartOfDocument => throw NS();
        public void MoveToAbsoluteOffset(int Offset) => throw NS();
        EnvDTE.CodeElement EnvDTE.TextPoint.get_CodeElement(EnvDTE.vsCMElement Scope) => throw NS();
        EnvDTE.CodeElement EnvDTE.EditPoint.get_CodeElement(EnvDTE.vsCMElement Scope) => throw NS();
        EnvDTE.CodeElement EnvDTE.VirtualPoint.get_CodeElement(EnvDTE.vsCMElement Scope) => throw NS();
        public bool TryToShow(EnvDTE.vsPaneShowHow How, object PointOrCount) => throw NS();
        void EnvDTE.EditPoint.WordLeft(int Count) => throw NS();
        void EnvDTE.EditPoint.WordRight(int Count) => throw NS();
        void EnvDTE.EditPoint.SetBookmark() => throw NS();
        void EnvDTE.EditPoint.ClearBookmark() => throw NS();
        bool EnvDTE.EditPoint.NextBookmark() => throw NS();
        bool EnvDTE.EditPoint.PreviousBookmark() => throw NS();
        void EnvDTE.EditPoint.PadToColumn(int Column) => throw NS();
        void EnvDTE.EditPoint.InsertFromFile(string File) => throw NS();
        void EnvDTE.EditPoint.Copy(object PointOrCount, bool Append) => throw NS();
        void EnvDTE.EditPoint.Cut(object PointOrCount, bool Append) => throw NS();
        void EnvDTE.EditPoint.Paste() => throw NS();
        bool EnvDTE.EditPoint.ReadOnly(object PointOrCount) => throw NS();
        bool EnvDTE.EditPoint.ReplacePattern(EnvDTE.TextPoint Point, string Pattern, string Replace, int vsFindOptionsValue, ref EnvDTE.TextRanges Tags) => throw NS();
        void EnvDTE.EditPoint.Indent(EnvDTE.TextPoint Point, int Count) => throw NS();
        void EnvDTE.EditPoint.Unindent(EnvDTE.TextPoint Point, int Count) => throw NS();
        void EnvDTE.EditPoint.SmartFormat(EnvDTE.TextPoint Point) => throw NS();
        void EnvDTE.EditPoint.OutlineSection(object PointOrCount) => throw NS();
        void EnvDTE.EditPoint.ChangeCase(object PointOrCount, EnvDTE.vsCaseOptions How) => throw NS();
        void EnvDTE.EditPoint.DeleteWhitespace(EnvDTE.vsWhitespaceOptions Direction) => throw NS();
    }
}
