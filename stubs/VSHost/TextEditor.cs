// Stand-in for Visual Studio's code editor: its window, document, text document, selection and text window.
using System;
using System.Collections;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace VSHost
{
    /// <summary>
    /// A code editor window: shows the file's shared buffer in a text box that follows every edit,
    /// and passes the user's typing back into the buffer.
    /// </summary>
    public sealed class TextEditorWindow : EnvDTE.Window
    {
        static Exception NS() => new NotSupportedException();
        internal readonly TextBuffer Buffer;
        internal readonly TextBox View;
        readonly DocumentImpl document;
        readonly TextWindowImpl textWindow;
        bool closed, updating;

        public TextEditorWindow(EnvDTE.ProjectItem item, string path)
        {
            Buffer = TextBuffer.For(path ?? item.get_FileNames(1));
            ProjectItem = item;
            Caption = Path.GetFileName(Buffer.FullName);
            document = new DocumentImpl(this);
            textWindow = new TextWindowImpl();
            View = new TextBox
            {
                Multiline = true, WordWrap = false, ScrollBars = ScrollBars.Both, AcceptsTab = true, HideSelection = false,
                Font = new Font(FontFamily.GenericMonospace, 9f), Dock = DockStyle.Fill
            };
            ShowText();
            Buffer.Changed += ShowText;
            View.TextChanged += (s, e) => { if (!updating) TakeTyping(); };
            Shell.AddWindow(this, View, Caption);
        }

        void ShowText()
        {
            updating = true;
            View.Text = Buffer.Plain.Replace("\n", "\r\n");
            updating = false;
            document.Selection.Show();
        }

        /// <summary>Puts the part of the view's text that differs from the buffer into the buffer.</summary>
        void TakeTyping()
        {
            string typed = View.Text.Replace("\r\n", "\n").Replace('\r', '\n'), had = Buffer.Plain;
            int head = 0, tail = 0;
            while (head < typed.Length && head < had.Length && typed[head] == had[head]) head++;
            while (tail < typed.Length - head && tail < had.Length - head && typed[typed.Length - 1 - tail] == had[had.Length - 1 - tail]) tail++;
            Buffer.Changed -= ShowText;
            Buffer.Replace(head, had.Length - tail, typed.Substring(head, typed.Length - head - tail).Replace("\n", "\r\n"), null);
            Buffer.Changed += ShowText;
        }

        public EnvDTE.ProjectItem ProjectItem { get; }
        public EnvDTE.Project Project => ProjectItem?.ContainingProject;
        public EnvDTE.Document Document => document;
        internal TextSelectionImpl TextSelection => document.Selection;
        public object Object => textWindow;
        public string Caption { get; set; }
        public string ObjectKind => EnvDTE.Constants.vsViewKindTextView;
        public bool Visible { get => !closed; set { if (value && !closed) Activate(); } }
        public void Activate() { if (!closed) Shell.ActivateWindow(this); }

        /// <summary>Closes the window (again is harmless); saves with Yes, otherwise drops unsaved changes.</summary>
        public void Close(EnvDTE.vsSaveChanges SaveChanges = EnvDTE.vsSaveChanges.vsSaveChangesNo)
        {
            if (closed) return;
            closed = true;
            Buffer.Changed -= ShowText;
            if (SaveChanges == EnvDTE.vsSaveChanges.vsSaveChangesYes) Buffer.Save();
            else if (Buffer.Dirty) Buffer.Load();
            Shell.RemoveWindow(this);
        }

        /// <summary>
        /// For a code editor, Visual Studio's Selection gives the window's TextSelection and Kind
        /// gives "Document". Here both throw NotSupportedException, as do the other members that
        /// follow.
        /// </summary>
        public object Selection => throw NS();
        public string Kind => throw NS();
        public EnvDTE.vsWindowType Type => throw NS();
        public EnvDTE.DTE DTE => throw NS();
        public void SetFocus() => throw NS();
        public EnvDTE.Windows Collection => throw NS();
        public int Left { get => throw NS(); set => throw NS(); }
        public int Top { get => throw NS(); set => throw NS(); }
        public int Width { get => throw NS(); set => throw NS(); }
        public int Height { get => throw NS(); set => throw NS(); }
        public EnvDTE.vsWindowState WindowState { get => throw NS(); set => throw NS(); }
        public EnvDTE.LinkedWindows LinkedWindows => throw NS();
        public EnvDTE.Window LinkedWindowFrame => throw NS();
        public IntPtr HWnd => throw NS();
        public object get_DocumentData(string bstrWhichData) => throw NS();
        public bool Linkable { get => throw NS(); set => throw NS(); }
        public bool IsFloating { get => throw NS(); set => throw NS(); }
        public bool AutoHides { get => throw NS(); set => throw NS(); }
        public EnvDTE.ContextAttributes ContextAttributes => throw NS();
        public void SetKind(EnvDTE.vsWindowType eKind) => throw NS();
        public void Detach() => throw NS();
        public void Attach(IntPtr lWindowHandle) => throw NS();
        public void SetSelectionContainer(ref object[] Objects) => throw NS();
        public void SetTabPicture(object Picture) => throw NS();
    }

    /// <summary>The document of an editor window.</summary>
    public sealed class DocumentImpl : EnvDTE.Document
    {
        static Exception NS() => new NotSupportedException();
        readonly TextEditorWindow window;
        internal readonly TextSelectionImpl Selection;
        internal DocumentImpl(TextEditorWindow w) { window = w; Selection = new TextSelectionImpl(w); }

        public string FullName => window.Buffer.FullName;
        public EnvDTE.ProjectItem ProjectItem => window.ProjectItem;
        public EnvDTE.Window ActiveWindow => window;
        public EnvDTE.Windows Windows => new WindowList(window);
        public bool Saved { get => !window.Buffer.Dirty; set => window.Buffer.Dirty = !value; }
        object EnvDTE.Document.Selection => Selection;
        /// <summary>The TextDocument, whatever model kind is asked for ("" or "TextDocument").</summary>
        public object Object(string ModelKind = "") => window.Buffer.TextDocument;
        /// <summary>Writes the file (to FileName when given).</summary>
        public EnvDTE.vsSaveStatus Save(string FileName = "")
        {
            if (string.IsNullOrEmpty(FileName)) window.Buffer.Save();
            else File.WriteAllText(FileName, TextBuffer.ToFile(window.Buffer.Text));
            return EnvDTE.vsSaveStatus.vsSaveSucceeded;
        }
        /// <summary>
        /// The default, vsSaveChangesPrompt, asks nothing here. The window keeps changes only for
        /// vsSaveChangesYes and otherwise reloads the file, whereas Visual Studio would ask the
        /// user whether to save.
        /// </summary>
        public void Close(EnvDTE.vsSaveChanges Save = EnvDTE.vsSaveChanges.vsSaveChangesPrompt) => window.Close(Save);

        /// <summary>
        /// Name and Path throw here, while Visual Studio gives the document's file name and its
        /// folder.
        /// </summary>
        public string Name => throw NS();
        public string Path => throw NS();
        public string Kind => throw NS();
        public EnvDTE.DTE DTE => throw NS();
        public void Activate() => throw NS();
        public EnvDTE.Documents Collection => throw NS();
        public bool ReadOnly { get => throw NS(); set => throw NS(); }
        public object get_Extender(string ExtenderName) => throw NS();
        public object ExtenderNames => throw NS();
        public string ExtenderCATID => throw NS();
        public int IndentSize => throw NS();
        public string Language { get => throw NS(); set => throw NS(); }
        public int TabSize => throw NS();
        public string Type => throw NS();
        public EnvDTE.Window NewWindow() => throw NS();
        /// <summary>
        /// Redo and Undo throw here instead of replaying or reverting edits as Visual Studio does.
        /// </summary>
        public bool Redo() => throw NS();
        public bool Undo() => throw NS();
        public void PrintOut() => throw NS();
        public void ClearBookmarks() => throw NS();
        public bool MarkText(string Pattern, int Flags) => throw NS();
        public bool ReplaceText(string FindText, string ReplaceText, int Flags) => throw NS();
    }

    /// <summary>The text of a buffer as a TextDocument; its Selection is that of the open editor.</summary>
    public sealed class TextDocumentImpl : EnvDTE.TextDocument
    {
        static Exception NS() => new NotSupportedException();
        readonly TextBuffer b;
        internal TextDocumentImpl(TextBuffer buffer) { b = buffer; }
        TextEditorWindow Window
        {
            get
            {
                foreach (var w in Shell.DocumentWindows)
                    if (w is TextEditorWindow t && t.Buffer == b) return t;
                return null;
            }
        }
        public EnvDTE.TextSelection Selection => Window?.TextSelection;
        public EnvDTE.TextPoint StartPoint => b.Point(0);
        public EnvDTE.TextPoint EndPoint => b.Point(b.Length, true);
        public EnvDTE.EditPoint CreateEditPoint(EnvDTE.TextPoint TextPoint = null) => TextPoint == null ? b.Point(0) : TextPoint.CreateEditPoint();
        public EnvDTE.Document Parent => throw NS();
        public EnvDTE.DTE DTE => throw NS();

        public string Language { get => throw NS(); set => throw NS(); }
        public string Type => throw NS();
        public int IndentSize => throw NS();
        public int TabSize => throw NS();
        public void ClearBookmarks() => throw NS();
        public bool MarkText(string Pattern, int vsFindOptionsValue) => throw NS();
        public bool ReplacePattern(string Pattern, string Replace, int vsFindOptionsValue, ref EnvDTE.TextRanges Tags) => throw NS();
        public bool ReplaceText(string FindText, string ReplaceText, int vsFindOptionsValue) => throw NS();
        public void PrintOut() => throw NS();
    }

    /// <summary>The editor's selection: an anchor and an active point, mirrored by the text box.</summary>
    public sealed class TextSelectionImpl : EnvDTE.TextSelection
    {
        static Exception NS() => new NotSupportedException();
        readonly TextEditorWindow w;
        readonly EditPointImpl anchor, active;
        internal TextSelectionImpl(TextEditorWindow window) { w = window; anchor = w.Buffer.Point(0); active = w.Buffer.Point(0); }

        /// <summary>Shows the selection in the view.</summary>
        internal void Show()
        {
            int a = Index(anchor), c = Index(active);
            w.View.Select(Math.Min(a, c), Math.Abs(c - a));
        }
        /// <summary>Index in the view's text of a point (the view shows each line break as CR LF).</summary>
        int Index(EditPointImpl p)
        {
            string t = w.View.Text;
            int i = 0;
            for (int o = 0; o < p.Offset && i < t.Length; o++) i += Step(t, i);
            return i;
        }
        static int Step(string t, int i) => t[i] == '\r' && i + 1 < t.Length && t[i + 1] == '\n' ? 2 : 1;

        /// <summary>Takes the caret and selection the user set in the view (if it changed there).</summary>
        void Take()
        {
            int s = w.View.SelectionStart, e = s + w.View.SelectionLength, a = Index(anchor), c = Index(active);
            if (Math.Min(a, c) == s && Math.Max(a, c) == e) return;
            Set(anchor, s);
            Set(active, e);
        }
        void Set(EditPointImpl p, int index)
        {
            string t = w.View.Text;
            int o = 0;
            for (int i = 0; i < index && i < t.Length; i += Step(t, i)) o++;
            p.Offset = Math.Min(o, w.Buffer.Length);
        }
        void Moved(bool extend)
        {
            if (!extend) anchor.MoveToPoint(active);
            Show();
        }

        public EnvDTE.VirtualPoint ActivePoint { get { Take(); return active; } }
        /// <summary>Offset 0 is taken as the first column.</summary>
        public void MoveToLineAndOffset(int Line, int Offset, bool Extend = false)
        {
            Take();
            active.MoveToLineAndOffset(Line, Math.Max(1, Offset));
            Moved(Extend);
        }
        public void EndOfLine(bool Extend = false) { Take(); active.EndOfLine(); Moved(Extend); }
        public void StartOfLine(EnvDTE.vsStartOfLineOptions Where = EnvDTE.vsStartOfLineOptions.vsStartOfLineOptionsFirstText, bool Extend = false)
        {
            Take();
            active.StartOfLine();
            if (Where == EnvDTE.vsStartOfLineOptions.vsStartOfLineOptionsFirstText)
                while (!active.AtEndOfLine && char.IsWhiteSpace(active.GetText(1)[0])) active.CharRight();
            Moved(Extend);
        }

        /// <summary>
        /// AnchorPoint, CurrentLine, CurrentColumn and the other members that throw here all give
        /// answers or move the caret in Visual Studio.
        /// </summary>
        public EnvDTE.VirtualPoint AnchorPoint => throw NS();
        public int CurrentLine => throw NS();
        public int CurrentColumn => throw NS();
        /// <summary>
        /// The Text setter throws here; in Visual Studio it replaces the selected text.
        /// </summary>
        public string Text { get { Take(); return anchor.GetText(active); } set => throw NS(); }
        public EnvDTE.TextDocument Parent => throw NS();
        public EnvDTE.DTE DTE => throw NS();
        public void MoveToPoint(EnvDTE.TextPoint Point, bool Extend) => throw NS();
        public void GotoLine(int Line, bool Select) => throw NS();
        public int AnchorColumn => throw NS();
        public int BottomLine => throw NS();
        public EnvDTE.VirtualPoint BottomPoint => throw NS();
        public bool IsEmpty => throw NS();
        public bool IsActiveEndGreater => throw NS();
        public int TopLine => throw NS();
        public EnvDTE.VirtualPoint TopPoint => throw NS();
        public EnvDTE.TextPane TextPane => throw NS();
        public EnvDTE.vsSelectionMode Mode { get => throw NS(); set => throw NS(); }
        public EnvDTE.TextRanges TextRanges => throw NS();
        public void ChangeCase(EnvDTE.vsCaseOptions How) => throw NS();
        public void CharLeft(bool Extend, int Count) => throw NS();
        public void CharRight(bool Extend, int Count) => throw NS();
        public void ClearBookmark() => throw NS();
        public void Collapse() => throw NS();
        public void OutlineSection() => throw NS();
        public void Copy() => throw NS();
        public void Cut() => throw NS();
        public void Paste() => throw NS();
        public void Delete(int Count) => throw NS();
        public void DeleteLeft(int Count) => throw NS();
        public void DeleteWhitespace(EnvDTE.vsWhitespaceOptions Direction) => throw NS();
        public void EndOfDocument(bool Extend) => throw NS();
        public void StartOfDocument(bool Extend) => throw NS();
        public bool FindPattern(string Pattern, int vsFindOptionsValue, ref EnvDTE.TextRanges Tags) => throw NS();
        public bool ReplacePattern(string Pattern, string Replace, int vsFindOptionsValue, ref EnvDTE.TextRanges Tags) => throw NS();
        public bool FindText(string Pattern, int vsFindOptionsValue) => throw NS();
        public bool ReplaceText(string Pattern, string Replace, int vsFindOptionsValue) => throw NS();
        public void Indent(int Count) => throw NS();
        public void Unindent(int Count) => throw NS();
        public void Insert(string Text, int vsInsertFlagsCollapseToEndValue) => throw NS();
        public void InsertFromFile(string File) => throw NS();
        public void LineDown(bool Extend, int Count) => throw NS();
        public void LineUp(bool Extend, int Count) => throw NS();
        public void MoveToAbsoluteOffset(int Offset, bool Extend) => throw NS();
        public void NewLine(int Count) => throw NS();
        public void SetBookmark() => throw NS();
        public bool NextBookmark() => throw NS();
        public bool PreviousBookmark() => throw NS();
        public void PadToColumn(int Column) => throw NS();
        public void SmartFormat() => throw NS();
        public void SelectAll() => throw NS();
        public void SelectLine() => throw NS();
        public void SwapAnchor() => throw NS();
        public void Tabify() => throw NS();
        public void Untabify() => throw NS();
        public void WordLeft(bool Extend, int Count) => throw NS();
        public void WordRight(bool Extend, int Count) => throw NS();
        public void Backspace(int Count) => throw NS();
        public void Cancel() => throw NS();
        public void DestructiveInsert(string Text) => throw NS();
        public void MoveTo(int Line, int Column, bool Extend) => throw NS();
        public void MoveToDisplayColumn(int Line, int Column, bool Extend) => throw NS();
        public void PageUp(bool Extend, int Count) => throw NS();
        public void PageDown(bool Extend, int Count) => throw NS();
    }

    /// <summary>The Object of a code editor window.</summary>
    public sealed class TextWindowImpl : EnvDTE.TextWindow
    {
        /// <summary>
        /// Every member of this TextWindow throws, so a window's Object gives no way to reach the
        /// Parent, Selection or panes that Visual Studio supplies.
        /// </summary>
        public EnvDTE.Window Parent => throw new NotSupportedException();
        public EnvDTE.TextSelection Selection => throw new NotSupportedException();
        public EnvDTE.DTE DTE => throw new NotSupportedException();
        public EnvDTE.TextPane ActivePane => throw new NotSupportedException();
        public EnvDTE.TextPanes Panes => throw new NotSupportedException();
    }

    /// <summary>The windows of a document.</summary>
    sealed class WindowList : EnvDTE.Windows
    {
        readonly EnvDTE.Window[] items;
        public WindowList(params EnvDTE.Window[] windows) { items = windows; }
        public int Count => items.Length;
        public EnvDTE.Window Item(object index) => items[Convert.ToInt32(index) - 1];
        public IEnumerator GetEnumerator() => items.GetEnumerator();
        public EnvDTE.DTE DTE => throw new NotSupportedException();
        public EnvDTE.DTE Parent => throw new NotSupportedException();
        public EnvDTE.Window CreateToolWindow(EnvDTE.AddIn AddInInst, string ProgID, string Caption, string GuidPosition, ref object DocObj) => throw new NotSupportedException();
        public EnvDTE.Window CreateLinkedWindowFrame(EnvDTE.Window Window1, EnvDTE.Window Window2, EnvDTE.vsLinkedWindowType Link) => throw new NotSupportedException();
    }
}
