// Stand-in for Visual Studio: the Windows Forms designer window that localizes (its Object is the IDesignerHost).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Resources;
using System.Windows.Forms;
using System.Xml.Linq;

namespace VSHost
{
    /// <summary>
    /// A designer on Mono's DesignSurface. Setting the root's Language saves the current culture's
    /// localizable values to its resx and reloads the components for the new culture in the same host.
    /// </summary>
    public sealed class DesignerWindow : EnvDTE.Window
    {
        // Like the designer, a reopened form shows the language it was left in.
        static readonly Dictionary<string, CultureInfo> LastLanguage = new Dictionary<string, CultureInfo>(StringComparer.OrdinalIgnoreCase);
        readonly EnvDTE.ProjectItem item;
        readonly string path;
        readonly DesignSurface surface = new DesignSurface();
        readonly IDesignerLoaderHost host;
        readonly Panel view = new Panel { Dock = DockStyle.Fill };
        readonly DesignerDocument document;
        FormReader reader;
        CultureInfo language;
        bool loading, closed, localizable;
        /// <summary>The properties changed through the change service since the last save.</summary>
        internal readonly HashSet<Tuple<IComponent, string>> Changes = new HashSet<Tuple<IComponent, string>>();

        public DesignerWindow(EnvDTE.ProjectItem item)
        {
            this.item = item;
            path = item.get_FileNames(0);
            host = (IDesignerLoaderHost)surface.GetService(typeof(IDesignerHost));
            ((IExtenderProviderService)host.GetService(typeof(IExtenderProviderService))).AddExtenderProvider(new LanguageExtender(this));
            host.AddService(typeof(IResourceService), new ResxService(this));
            ((IComponentChangeService)host).ComponentChanged += (s, e) =>
            {
                if (!loading && e.Member != null && e.Member.Name != "Language" && e.Component is IComponent c) Changes.Add(Tuple.Create(c, e.Member.Name));
            };
            if (!LastLanguage.TryGetValue(path, out language)) language = CultureInfo.InvariantCulture;
            surface.Loaded += (s, e) => ShowView();
            try { surface.BeginLoad(new Loader(this)); }
            catch (Exception) { surface.Dispose(); throw; }
            document = new DesignerDocument(this);
            Shell.AddWindow(this, view, Caption);
        }

        sealed class Loader : DesignerLoader
        {
            readonly DesignerWindow w;
            public Loader(DesignerWindow w) { this.w = w; }
            public override void BeginLoad(IDesignerLoaderHost h) => w.Load();
            public override void Dispose() { }
        }

        void Load()
        {
            loading = true;
            try
            {
                reader = new FormReader(host, path, language);
                localizable = reader.ReadsResources;
            }
            finally { loading = false; }
            host.EndLoad(reader.ClassName, true, null);
        }

        void ShowView()
        {
            view.Controls.Clear();
            var v = (Control)surface.View;
            v.Dock = DockStyle.Fill;
            view.Controls.Add(v);
        }

        internal CultureInfo Language
        {
            get => language;
            set
            {
                value = value ?? CultureInfo.InvariantCulture;
                if (value.Equals(language)) return;
                Save();
                LastLanguage[path] = language = value;
                var t = new Timer { Interval = 1 };
                t.Tick += (s, e) => { t.Dispose(); Reload(); };
                t.Start();
            }
        }

        void Reload()
        {
            if (closed) return;
            var old = host.Container.Components.Cast<IComponent>().ToArray();
            loading = true;
            host.Reload();
            foreach (var c in old) c.Dispose();
            Load();
        }

        internal string ResxPath(CultureInfo c) => reader.ResxPath(c);

        internal void Added(string file, bool existed)
        {
            if (!existed) item.ProjectItems.AddFromFile(file);
        }

        /// <summary>
        /// Writes the changed values of the current culture that the filter service still reports
        /// localizable: to the culture's resx those that differ from the default language (dropping those
        /// that don't), to the form's resx the ones read from it.
        /// </summary>
        internal void Save()
        {
            if (Changes.Count == 0) return;
            bool neutral = language.Equals(CultureInfo.InvariantCulture);
            string file = ResxPath(language);
            bool existed = File.Exists(file), changed = false;
            var entries = new List<KeyValuePair<string, object>>();
            var meta = new List<DictionaryEntry>();
            if (existed)
                using (var r = new ResXResourceReader(file) { BasePath = Path.GetDirectoryName(file), UseResXDataNodes = true })
                {
                    foreach (DictionaryEntry e in r) entries.Add(new KeyValuePair<string, object>((string)e.Key, e.Value));
                    var me = r.GetMetadataEnumerator();
                    while (me.MoveNext()) meta.Add(me.Entry);
                }
            foreach (var change in Changes)
            {
                IComponent c = change.Item1;
                var pd = TypeDescriptor.GetProperties(c)[change.Item2];
                string key = c.Site == null ? null : reader.Key(c, change.Item2);
                if (key == null || pd == null || !pd.IsLocalizable || !reader.Base.TryGetValue(key, out var b)) continue;
                if (neutral && !entries.Any(e => e.Key == key)) continue;
                object v = pd.GetValue(c);
                int i = entries.FindIndex(e => e.Key == key);
                if (Same(v, b) && !neutral) { if (i >= 0) { entries.RemoveAt(i); changed = true; } }
                else if (i < 0 || !Same(v, (entries[i].Value as ResXDataNode)?.GetValue((ITypeResolutionService)null)))
                {
                    var e = new KeyValuePair<string, object>(key, v);
                    if (i < 0) entries.Add(e); else entries[i] = e;
                    changed = true;
                }
            }
            Changes.Clear();
            if (!changed) return;
            // Mono's writer fails on a file without entries: that one gets the headers alone.
            if (entries.Count + meta.Count == 0)
                new XElement("root", new[] { ("resmimetype", ResXResourceWriter.ResMimeType), ("version", "2.0"),
                    ("reader", typeof(ResXResourceReader).AssemblyQualifiedName), ("writer", typeof(ResXResourceWriter).AssemblyQualifiedName) }
                    .Select(h => new XElement("resheader", new XAttribute("name", h.Item1), new XElement("value", h.Item2)))).Save(file);
            else using (var w = new ResXResourceWriter(file))
            {
                foreach (var m in meta) w.AddMetadata((string)m.Key, m.Value);
                foreach (var e in entries)
                    if (e.Value is ResXDataNode n) w.AddResource(n); else w.AddResource(e.Key, e.Value);
            }
            Added(file, existed);
        }

        static bool Same(object a, object b) =>
            Equals(a, b) || a is Array x && b is Array y && x.Cast<object>().SequenceEqual(y.Cast<object>());

        // ---- EnvDTE.Window ------------------------------------------------------------------

        public object Object => host;
        public EnvDTE.Document Document => document;
        public EnvDTE.ProjectItem ProjectItem => item;
        public EnvDTE.Project Project => item.ContainingProject;
        public EnvDTE.DTE DTE => Shell.Dte;
        public string Caption { get => Path.GetFileName(path) + " [Design]"; set => throw new NotSupportedException(); }
        public string Kind => "Document";
        public EnvDTE.vsWindowType Type => EnvDTE.vsWindowType.vsWindowTypeDesigner;
        internal string FullName => path;
        public bool Visible { get => !closed; set { if (value) Activate(); } }
        public void Activate() { if (!closed) Shell.ActivateWindow(this); }
        public void SetFocus() => Activate();

        /// <summary>
        /// Saves only for vsSaveChangesYes, and only as Save above does. With vsSaveChangesPrompt
        /// the window closes without asking or saving, where Visual Studio asks the user.
        /// </summary>
        public void Close(EnvDTE.vsSaveChanges SaveChanges = EnvDTE.vsSaveChanges.vsSaveChangesNo)
        {
            if (closed) return;
            if (SaveChanges == EnvDTE.vsSaveChanges.vsSaveChangesYes) Save();
            closed = true;
            Shell.RemoveWindow(this);
            var old = host.Container.Components.Cast<IComponent>().ToArray();
            surface.Dispose();
            foreach (var c in old) c.Dispose();
            view.Dispose();
        }

        /// <summary>
        /// Ignores the picture; Visual Studio shows it on the window's tab.
        /// </summary>
        public void SetTabPicture(object Picture) { }
        public void Attach(IntPtr lWindowHandle) => throw new NotSupportedException();
        public void Detach() => throw new NotSupportedException();
        public void SetKind(EnvDTE.vsWindowType eKind) => throw new NotSupportedException();
        public void SetSelectionContainer(ref object[] Objects) => throw new NotSupportedException();
        public bool AutoHides { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        /// <summary>
        /// Throws here; Visual Studio returns the Windows collection the window belongs to.
        /// </summary>
        public EnvDTE.Windows Collection => throw new NotSupportedException();
        public EnvDTE.ContextAttributes ContextAttributes => throw new NotSupportedException();
        public object get_DocumentData(string bstrWhichData = "") => throw new NotSupportedException();
        /// <summary>
        /// Height, Left, Top and Width throw here, while Visual Studio reports and sets the
        /// window's size and place.
        /// </summary>
        public int Height { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public IntPtr HWnd => throw new NotSupportedException();
        public bool IsFloating { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public int Left { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public bool Linkable { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public EnvDTE.Window LinkedWindowFrame => throw new NotSupportedException();
        public EnvDTE.LinkedWindows LinkedWindows => throw new NotSupportedException();
        public string ObjectKind => throw new NotSupportedException();
        public object Selection => throw new NotSupportedException();
        public int Top { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public int Width { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        /// <summary>
        /// Throws here; Visual Studio reports and sets whether the window is normal, minimized or
        /// maximized.
        /// </summary>
        public EnvDTE.vsWindowState WindowState { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }

        // ---- the root's extender properties Language and Localizable --------------------------

        [ProvideProperty("Language", typeof(IComponent))]
        [ProvideProperty("Localizable", typeof(IComponent))]
        sealed class LanguageExtender : IExtenderProvider
        {
            readonly DesignerWindow w;
            public LanguageExtender(DesignerWindow w) { this.w = w; }
            public bool CanExtend(object o) => o == w.host.RootComponent;
            public CultureInfo GetLanguage(IComponent c) => w.Language;
            public void SetLanguage(IComponent c, CultureInfo value) => w.Language = value;
            public bool GetLocalizable(IComponent c) => w.localizable;
            public void SetLocalizable(IComponent c, bool value) => w.localizable = value;
        }

        /// <summary>Resources of a culture: a writer makes the culture's resx anew with exactly the entries given.</summary>
        sealed class ResxService : IResourceService
        {
            readonly DesignerWindow w;
            public ResxService(DesignerWindow w) { this.w = w; }
            public IResourceReader GetResourceReader(CultureInfo info) => new ResXResourceReader(w.ResxPath(info));
            public IResourceWriter GetResourceWriter(CultureInfo info) => new Writer(w, w.ResxPath(info));

            sealed class Writer : IResourceWriter
            {
                readonly DesignerWindow w;
                readonly string file;
                readonly bool existed;
                readonly ResXResourceWriter inner;
                public Writer(DesignerWindow w, string file)
                {
                    this.w = w; this.file = file;
                    existed = File.Exists(file);
                    inner = new ResXResourceWriter(file);
                }
                public void AddResource(string name, string value) => inner.AddResource(name, value);
                public void AddResource(string name, object value) => inner.AddResource(name, value);
                public void AddResource(string name, byte[] value) => inner.AddResource(name, value);
                public void Generate() => inner.Generate();
                public void Close() { inner.Close(); w.Added(file, existed); }
                public void Dispose() => Close();
            }
        }
    }

    /// <summary>The designer's document: closing it closes the designer.</summary>
    sealed class DesignerDocument : EnvDTE.Document
    {
        readonly DesignerWindow w;
        public DesignerDocument(DesignerWindow w) { this.w = w; }
        /// <summary>
        /// With the default vsSaveChangesPrompt the designer closes without asking and drops
        /// unsaved changes; Visual Studio asks whether to save them.
        /// </summary>
        public void Close(EnvDTE.vsSaveChanges Save = EnvDTE.vsSaveChanges.vsSaveChangesPrompt) => w.Close(Save);
        public void Activate() => w.Activate();
        public EnvDTE.Window ActiveWindow => w;
        public EnvDTE.ProjectItem ProjectItem => w.ProjectItem;
        public EnvDTE.DTE DTE => Shell.Dte;
        public string FullName => w.FullName;
        public string Name => System.IO.Path.GetFileName(w.FullName);
        public string Path => System.IO.Path.GetDirectoryName(w.FullName) + System.IO.Path.DirectorySeparatorChar;
        /// <summary>
        /// Counts as unsaved only while the change service has recorded property changes. Setting
        /// false does nothing here, where Visual Studio marks the document as changed.
        /// </summary>
        public bool Saved { get => w.Changes.Count == 0; set { if (value) w.Changes.Clear(); } }
        public object Object(string ModelKind = "") => null;

        public void ClearBookmarks() => throw new NotSupportedException();
        public bool MarkText(string Pattern, int Flags = 0) => throw new NotSupportedException();
        public EnvDTE.Window NewWindow() => throw new NotSupportedException();
        public void PrintOut() => throw new NotSupportedException();
        /// <summary>
        /// Undo and Redo throw here; Visual Studio undoes or redoes the last edit in the document.
        /// </summary>
        public bool Redo() => throw new NotSupportedException();
        public bool ReplaceText(string FindText, string ReplaceText, int Flags = 0) => throw new NotSupportedException();
        /// <summary>
        /// Ignores FileName and returns vsSaveSucceeded every time it returns. Only the current
        /// culture's changed localizable values reach its resx, whereas Visual Studio writes the
        /// whole form, code included, and saves under FileName when one is given.
        /// </summary>
        public EnvDTE.vsSaveStatus Save(string FileName = "") { w.Save(); return EnvDTE.vsSaveStatus.vsSaveSucceeded; }
        public bool Undo() => throw new NotSupportedException();
        public EnvDTE.Documents Collection => throw new NotSupportedException();
        public object get_Extender(string ExtenderName) => throw new NotSupportedException();
        public string ExtenderCATID => throw new NotSupportedException();
        public object ExtenderNames => throw new NotSupportedException();
        public int IndentSize => throw new NotSupportedException();
        /// <summary>
        /// Throws here; Visual Studio returns a GUID string for the document's kind.
        /// </summary>
        public string Kind => throw new NotSupportedException();
        public string Language { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public bool ReadOnly { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public object Selection => throw new NotSupportedException();
        public int TabSize => throw new NotSupportedException();
        public string Type => throw new NotSupportedException();
        /// <summary>
        /// Throws here; Visual Studio returns the windows open on the document.
        /// </summary>
        public EnvDTE.Windows Windows => throw new NotSupportedException();
    }
}
