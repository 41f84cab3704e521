// Stand-in for Visual Studio: the solution model (EnvDTE Solution, Project, ProjectItem; VSLangProj references) on .sln and VS 2003 project files.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using System.Text;
using System.Xml;
using System.Xml.Linq;
using EnvDTE;
using VSLangProj;
using static VSHost.Util;

namespace VSHost
{
    static class Util
    {
        public static NotSupportedException NS() => new NotSupportedException();
        public const string KindVB = "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", KindCS = "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}",
            KindCpp = "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}", KindDeviceCS = "{20D4826A-C6FA-45db-90F4-C717570B9F32}",
            KindDeviceVB = "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}";
        /// <summary>A path as the add-in or a project file writes it (with '\'), made a full path of this system.</summary>
        public static string FullPath(string path) => Path.GetFullPath(path.Replace('\\', Path.DirectorySeparatorChar));
        public static string Relative(string dir, string path)
        {
            var rel = new Uri(dir.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar).MakeRelativeUri(new Uri(path));
            return Uri.UnescapeDataString(rel.ToString()).Replace('/', '\\');
        }
        /// <summary>Adds the element after the parent's last child element, indented like that one.</summary>
        public static void Append(XElement parent, XElement el)
        {
            var last = parent.Elements().LastOrDefault();
            if (last == null) parent.Add(el);
            else last.AddAfterSelf(new XText((last.PreviousNode as XText)?.Value ?? ""), el);
        }
        public static bool SamePath(string a, string b) => string.Equals(a, b, StringComparison.OrdinalIgnoreCase);
        /// <summary>The class that carries this ProgId among the assemblies' types, or null.</summary>
        public static Type FindProgId(IEnumerable<Assembly> assemblies, string progId) => assemblies.SelectMany(a =>
        {
            try { return a.GetTypes(); }
            catch (ReflectionTypeLoadException e) { return e.Types.Where(t => t != null).ToArray(); }
        }).FirstOrDefault(t => { try { return t.GetCustomAttributes(typeof(ProgIdAttribute), false).Cast<ProgIdAttribute>().Any(a => a.Value == progId); } catch { return false; } });
    }

    public sealed class SolutionImpl : Solution
    {
        readonly DteImpl dte;
        readonly List<string> lines = new List<string>();
        public readonly List<ProjectImpl> List = new List<ProjectImpl>();
        readonly ProjectsImpl projects;
        public SolutionImpl(DteImpl dte) { this.dte = dte; projects = new ProjectsImpl(this); }

        public string FullName { get; private set; } = "";
        public bool IsOpen => FullName != "";
        public Projects Projects => projects;
        public int Count => List.Count;
        public DTE DTE => dte;
        public DTE Parent => dte;
        public IEnumerator GetEnumerator() => List.GetEnumerator();
        public Project Item(object index) => projects.Item(index);

        public void Open(string FileName)
        {
            Close(false);
            TextBuffer.DropAll();
            FullName = FullPath(FileName);
            lines.AddRange(File.ReadAllLines(FullName));
            foreach (var l in lines)
            {
                var m = Regex.Match(l, "^Project\\(\"[^\"]*\"\\)\\s*=\\s*\"([^\"]*)\",\\s*\"([^\"]*)\"");
                var path = m.Success ? FullPath(Path.Combine(Path.GetDirectoryName(FullName), m.Groups[2].Value.Replace('\\', '/'))) : null;
                if (path != null && File.Exists(path)) List.Add(new ProjectImpl(this, path, m.Groups[1].Value));
            }
            dte.SolutionEvents.RaiseOpened();
            dte.Changed();
        }

        public void Close(bool SaveFirst)
        {
            if (!IsOpen) return;
            if (SaveFirst) dte.ExecuteCommand("File.SaveAll", "");
            foreach (var w in Shell.DocumentWindows.ToList()) w.Close(vsSaveChanges.vsSaveChangesNo);
            TextBuffer.DropAll();
            List.Clear(); lines.Clear(); FullName = "";
            dte.SolutionEvents.RaiseAfterClosing();
            dte.Changed();
        }

        /// <summary>
        /// Exclusive is ignored here and the project always joins the open solution; Visual Studio,
        /// given true, closes the current solution and opens the project in a new one.
        /// </summary>
        public Project AddFromFile(string FileName, bool Exclusive)
        {
            var p = new ProjectImpl(this, FullPath(FileName), null);
            List.Add(p);
            int at = lines.FindIndex(l => l.Trim() == "Global");
            lines.InsertRange(at < 0 ? lines.Count : at, new[] {
                $"Project(\"{p.Kind}\") = \"{p.Name}\", \"{Relative(Path.GetDirectoryName(FullName), p.FullName)}\", \"{p.Guid}\"", "EndProject" });
            Save();
            dte.SolutionEvents.RaiseProjectAdded(p);
            dte.Changed();
            return p;
        }

        public void Remove(Project proj)
        {
            var p = (ProjectImpl)proj;
            int i = FindLine(p);
            if (i >= 0) lines.RemoveRange(i, i + 1 < lines.Count && lines[i + 1].Trim() == "EndProject" ? 2 : 1);
            List.Remove(p);
            Save();
            dte.SolutionEvents.RaiseProjectRemoved(p);
            dte.Changed();
        }

        internal void Renamed(ProjectImpl p, string oldName)
        {
            int i = FindLine(p);
            if (i >= 0) lines[i] = Regex.Replace(lines[i], "=\\s*\"[^\"]*\"", "= \"" + p.Name.Replace("$", "$$") + "\"");
            Save();
            dte.SolutionEvents.RaiseProjectRenamed(p, oldName);
            dte.Changed();
        }

        int FindLine(ProjectImpl p) => lines.FindIndex(l => l.StartsWith("Project(") && l.Split('"').Length > 5
            && SamePath(FullPath(Path.Combine(Path.GetDirectoryName(FullName), l.Split('"')[5].Replace('\\', '/'))), p.FullName));

        void Save() { if (IsOpen) File.WriteAllLines(FullName, lines); }

        internal DteImpl Dte => dte;

        public string FileName => FullName;
        /// <summary>
        /// The Solution members below either give fixed values (IsDirty false, Saved true) or throw
        /// NotSupportedException, where Visual Studio tracks unsaved changes and carries out
        /// SaveAs, Create, FindProjectItem and the rest.
        /// </summary>
        public Properties Properties => throw NS();
        public bool IsDirty { get => false; set => throw NS(); }
        public bool Saved { get => true; set => throw NS(); }
        public Globals Globals => throw NS();
        public AddIns AddIns => throw NS();
        public object ExtenderNames => throw NS();
        public string ExtenderCATID => throw NS();
        public SolutionBuild SolutionBuild => throw NS();
        public void SaveAs(string FileName) => throw NS();
        public Project AddFromTemplate(string FileName, string Destination, string ProjectName, bool Exclusive) => throw NS();
        public string get_TemplatePath(string ProjectType) => throw NS();
        public object get_Extender(string ExtenderName) => throw NS();
        public void Create(string Destination, string Name) => throw NS();
        public ProjectItem FindProjectItem(string FileName) => throw NS();
        public string ProjectItemsTemplatePath(string ProjectKind) => throw NS();
    }

    public sealed class ProjectsImpl : Projects
    {
        readonly SolutionImpl sln;
        public ProjectsImpl(SolutionImpl sln) { this.sln = sln; }
        public int Count => sln.List.Count;
        public IEnumerator GetEnumerator() => sln.List.ToList().GetEnumerator();
        public Project Item(object index) => index is string s
            ? sln.List.FirstOrDefault(p => string.Equals(p.Name, s, StringComparison.OrdinalIgnoreCase) || p.UniqueName == s) ?? throw new ArgumentException(s)
            : sln.List[Convert.ToInt32(index) - 1];
        public DTE Parent => sln.DTE;
        public DTE DTE => sln.DTE;
        public Properties Properties => throw NS();
        public string Kind => throw NS();
    }

    /// <summary>A project read from a VS 2003 .vbproj/.csproj (element VisualBasic or CSHARP) or .vcproj file.</summary>
    public sealed class ProjectImpl : Project, VSProject
    {
        internal readonly SolutionImpl Sln;
        internal readonly XDocument Xml;
        /// <summary>The VisualBasic/CSHARP element of a .vbproj/.csproj; null for a .vcproj.</summary>
        internal readonly XElement Lang;
        readonly ItemsImpl items;
        readonly Dictionary<string, PropertyImpl> props = new Dictionary<string, PropertyImpl>();
        string name;

        public ProjectImpl(SolutionImpl sln, string path, string slnName)
        {
            Sln = sln; FullName = path;
            Xml = XDocument.Load(path, LoadOptions.PreserveWhitespace);
            var root = Xml.Root;
            Lang = (string)root.Attribute("ProjectType") == "Visual C++" ? null : root.Elements().First();
            var settings = Lang?.Element("Build")?.Element("Settings");
            bool device = settings?.Attribute("PlatformFamilyName") != null;
            Kind = Lang == null ? KindCpp : Lang.Name.LocalName == "VisualBasic" ? (device ? KindDeviceVB : KindVB) : (device ? KindDeviceCS : KindCS);
            Guid = (string)(Lang ?? root).Attribute(Lang == null ? "ProjectGUID" : "ProjectGuid") ?? "{" + System.Guid.NewGuid().ToString().ToUpper() + "}";
            name = slnName ?? (string)root.Attribute("Name") ?? Path.GetFileNameWithoutExtension(path);
            if (settings != null)
                props["OutputType"] = new PropertyImpl("OutputType", () => (prjOutputType)Array.IndexOf(new[] { "winexe", "exe", "library" }, ((string)settings.Attribute("OutputType") ?? "").ToLower()), null);
            items = new ItemsImpl(this, this);
            if (Lang != null)
            {
                var files = Lang.Element("Files")?.Element("Include")?.Elements("File").ToList() ?? new List<XElement>();
                // Dependent files (DependentUpon) go under their parent, so those come second.
                foreach (var f in files.OrderBy(f => f.Attribute("DependentUpon") != null))
                {
                    var rel = ((string)f.Attribute("RelPath")).Split('\\');
                    var coll = items;
                    for (int i = 0; i < rel.Length - 1; i++)
                        coll = (coll.List.FirstOrDefault(x => SamePath(x.Name, rel[i])) ?? coll.Add(new ItemImpl(this, coll, null,
                            Path.Combine(coll.Dir, rel[i]), ItemImpl.Folder))).Items;
                    var dep = (string)f.Attribute("DependentUpon");
                    var parent = dep == null ? null : coll.List.FirstOrDefault(x => SamePath(x.Name, dep));
                    (parent?.Items ?? coll).Add(new ItemImpl(this, parent?.Items ?? coll, f, Path.Combine(coll.Dir, rel.Last()), ItemImpl.File));
                }
            }
            else LoadFilter(root.Element("Files"), items);
        }

        void LoadFilter(XElement el, ItemsImpl coll)
        {
            if (el == null) return;
            foreach (var f in el.Elements())
                if (f.Name == "Filter") LoadFilter(f, coll.Add(new ItemImpl(this, coll, f, (string)f.Attribute("Name"), ItemImpl.Filter)).Items);
                // Dependent files (a form's .resx) are File elements inside their parent's.
                else if (f.Name == "File") LoadFilter(f, coll.Add(new ItemImpl(this, coll, f, FullPath(Path.Combine(Dir, ((string)f.Attribute("RelativePath")).Replace('\\', '/'))), ItemImpl.File)).Items);
        }

        internal string Dir => Path.GetDirectoryName(FullName);
        internal string Guid { get; }
        internal void Save()
        {
            using (var w = XmlWriter.Create(FullName, new XmlWriterSettings { OmitXmlDeclaration = Xml.Declaration == null, Encoding = new UTF8Encoding(false) }))
                Xml.Save(w);
        }

        public string Name
        {
            get => name;
            set { var old = name; name = value; Sln.Renamed(this, old); }
        }
        public string FullName { get; }
        public string FileName => FullName;
        public string UniqueName => Relative(Path.GetDirectoryName(Sln.FullName), FullName);
        public string Kind { get; }
        public ProjectItems ProjectItems => items;
        public Properties Properties => new PropertiesImpl(props);
        public object Object => this;
        public DTE DTE => Sln.DTE;
        public Projects Collection => Sln.Projects;
        public CodeModel CodeModel => new ProjectCodeModelImpl(this);

        // VSLangProj.VSProject: the project's references.
        public References References => new ReferencesImpl(this);
        public Project Project => this;

        /// <summary>
        /// IsDirty is always false and Saved always true here, and setting either throws, while
        /// Visual Studio reports and accepts the project's actual saved state.
        /// </summary>
        public bool IsDirty { get => false; set => throw NS(); }
        public object ExtenderNames => throw NS();
        public string ExtenderCATID => throw NS();
        public bool Saved { get => true; set => throw NS(); }
        public ConfigurationManager ConfigurationManager => throw NS();
        public Globals Globals => throw NS();
        public ProjectItem ParentProjectItem => null;
        public void SaveAs(string NewFileName) => throw NS();
        public object get_Extender(string ExtenderName) => throw NS();
        /// <summary>
        /// The file name is ignored here and the project is written back to its own file; Visual
        /// Studio saves under the given name when one is passed.
        /// </summary>
        public void Save(string FileName) => Save();
        public void Delete() => throw NS();
        public BuildManager BuildManager => throw NS();
        public ProjectItem WebReferencesFolder => throw NS();
        public string TemplatePath => throw NS();
        public bool WorkOffline { get => throw NS(); set => throw NS(); }
        public Imports Imports => throw NS();
        public VSProjectEvents Events => throw NS();
        public ProjectItem CreateWebReferencesFolder() => throw NS();
        public ProjectItem AddWebReference(string bstrUrl) => throw NS();
        public void Refresh() => throw NS();
        public void CopyProject(string bstrDestFolder, string bstrDestUNCPath, prjCopyProjectOption copyProjectOption, string bstrUsername, string bstrPassword) => throw NS();
        public void Exec(prjExecCommand command, int bSuppressUI, object varIn, out object pVarOut) => throw NS();
        public void GenerateKeyPairFiles(string strPublicPrivateFile, string strPublicOnlyFile) => throw NS();
        public string GetUniqueFilename(object pDispatch, string bstrRoot, string bstrDesiredExt) => throw NS();
    }

    public sealed class ItemsImpl : ProjectItems
    {
        internal readonly ProjectImpl Proj;
        internal readonly object Owner;
        internal readonly List<ItemImpl> List = new List<ItemImpl>();
        public ItemsImpl(ProjectImpl proj, object owner) { Proj = proj; Owner = owner; }

        /// <summary>The folder new files of this collection belong in.</summary>
        internal string Dir => !(Owner is ItemImpl i) ? Proj.Dir : i.Kind == ItemImpl.Folder ? i.Path
            : i.Kind == ItemImpl.File ? System.IO.Path.GetDirectoryName(i.Path) : i.Collection.Dir;

        internal ItemImpl Add(ItemImpl item) { List.Add(item); return item; }

        public int Count => List.Count;
        public IEnumerator GetEnumerator() => List.ToList().GetEnumerator();
        public ProjectItem Item(object index) => index is string s
            ? List.FirstOrDefault(x => string.Equals(x.Name, s, StringComparison.OrdinalIgnoreCase)) ?? throw new ArgumentException(s)
            : List[Convert.ToInt32(index) - 1];

        public ProjectItem AddFromFile(string FileName)
        {
            var path = FullPath(FileName);
            var existing = List.FirstOrDefault(x => SamePath(x.Path, path));
            if (existing != null) return existing;
            XElement el;
            if (Proj.Lang != null)
            {
                var ext = System.IO.Path.GetExtension(path).ToLower();
                el = new XElement("File", new XAttribute("RelPath", Relative(Proj.Dir, path)),
                    new XAttribute("BuildAction", ext == ".vb" || ext == ".cs" ? "Compile" : ext == ".resx" ? "EmbeddedResource" : "Content"));
                if (ext == ".vb" || ext == ".cs") el.SetAttributeValue("SubType", Regex.IsMatch(File.ReadAllText(path), @"(Inherits|:)\s*(System\.Windows\.Forms\.)?Form\b") ? "Form" : "Code");
                if (Owner is ItemImpl p && p.Kind == ItemImpl.File) el.SetAttributeValue("DependentUpon", p.Name);
                var include = Proj.Lang.Element("Files")?.Element("Include");
                if (include == null) Proj.Lang.Add(new XElement("Files", include = new XElement("Include")));
                Append(include, el);
            }
            else
            {
                el = new XElement("File", new XAttribute("RelativePath", ".\\" + Relative(Proj.Dir, path)));
                var filter = Owner as ItemImpl;
                Append((filter?.Kind == ItemImpl.Filter ? filter.El : null) ?? Proj.Xml.Root.Element("Files") ?? Proj.Xml.Root, el);
            }
            Proj.Save();
            var item = Add(new ItemImpl(Proj, this, el, path, ItemImpl.File));
            Proj.Sln.Dte.Changed();
            return item;
        }

        /// <summary>Copies the template into this collection's folder under Name and adds the copy.</summary>
        public ProjectItem AddFromTemplate(string FileName, string Name)
        {
            var target = System.IO.Path.Combine(Dir, Name);
            File.Copy(FullPath(FileName), target, true);
            return AddFromFile(target);
        }

        public object Parent => Owner;
        public DTE DTE => Proj.DTE;
        public Project ContainingProject => Proj;
        /// <summary>
        /// Kind, AddFromDirectory, AddFolder and AddFromFileCopy throw NotSupportedException here;
        /// in Visual Studio they return the collection's kind and add folders or copied files.
        /// </summary>
        public string Kind => throw NS();
        public ProjectItem AddFromDirectory(string Directory) => throw NS();
        public ProjectItem AddFolder(string Name, string Kind) => throw NS();
        public ProjectItem AddFromFileCopy(string FilePath) => throw NS();
    }

    public sealed class ItemImpl : ProjectItem
    {
        public const string File = "{6BB5F8EE-4483-11D3-8BCF-00C04F8EC28C}", Folder = "{6BB5F8EF-4483-11D3-8BCF-00C04F8EC28C}",
            Filter = "{6BB5F8F0-4483-11D3-8BCF-00C04F8EC28C}";
        static readonly string[] BuildActions = { "None", "Compile", "Content", "EmbeddedResource" };
        internal readonly ProjectImpl Proj;
        internal readonly ItemsImpl Collection;
        internal readonly XElement El;
        /// <summary>Full path of a file or folder; the name of a C++ filter.</summary>
        internal readonly string Path;
        readonly ItemsImpl items;
        readonly Dictionary<string, PropertyImpl> props = new Dictionary<string, PropertyImpl>();

        public ItemImpl(ProjectImpl proj, ItemsImpl collection, XElement el, string path, string kind)
        {
            Proj = proj; Collection = collection; El = el; Path = path; Kind = kind;
            items = new ItemsImpl(proj, this);
            if (kind != File) return;
            // Only SubType and BuildAction exist in this stub, and only for files; Visual Studio
            // also gives items further properties such as FullPath.
            props["SubType"] = new PropertyImpl("SubType", () => (string)el.Attribute("SubType") ?? "", v => Set("SubType", v.ToString()));
            props["BuildAction"] = new PropertyImpl("BuildAction", () => (prjBuildAction)Math.Max(0, Array.IndexOf(BuildActions, (string)el.Attribute("BuildAction"))),
                v => Set("BuildAction", BuildActions[Convert.ToInt32(v)]));
        }

        void Set(string attr, string value) { El.SetAttributeValue(attr, value); Proj.Save(); }

        internal ItemsImpl Items => items;
        internal bool IsCode => Kind == File && new[] { ".vb", ".cs", ".cpp", ".h" }.Contains(System.IO.Path.GetExtension(Path).ToLower());

        public string Kind { get; }
        /// <summary>
        /// Setting Name throws here, where Visual Studio renames the item and its file.
        /// </summary>
        public string Name { get => Kind == Filter ? Path : System.IO.Path.GetFileName(Path); set => throw NS(); }
        public short FileCount => (short)(Kind == Filter ? 0 : 1);
        /// <summary>Index 1 as documented; 0 is taken too, as the add-in passes it.</summary>
        public string get_FileNames(short index) => Kind == Filter || index > 1 ? throw new ArgumentException() : Path;
        public ProjectItems ProjectItems => items;
        public Properties Properties => new PropertiesImpl(props);
        ProjectItems ProjectItem.Collection => Collection;
        public Project ContainingProject => Proj;
        public DTE DTE => Proj.DTE;
        public FileCodeModel FileCodeModel => IsCode ? new FileCodeModelImpl(this) : null;

        IEnumerable<Window> Windows => Shell.DocumentWindows.Where(w => w.ProjectItem == this);
        public bool get_IsOpen(string ViewKind) => ViewKind == Constants.vsViewKindDesigner
            ? Windows.Any(w => w.Object is System.ComponentModel.Design.IDesignerHost) : Windows.Any();
        public Document Document => Windows.FirstOrDefault()?.Document;

        /// <summary>The open window of this view kind, or a new designer or text editor window.</summary>
        public Window Open(string ViewKind)
        {
            if (ViewKind == Constants.vsViewKindDesigner)
                return Windows.FirstOrDefault(w => w.Object is System.ComponentModel.Design.IDesignerHost)
                    ?? new DesignerWindow(this);
            return Windows.FirstOrDefault(w => w.Object is TextWindow) ?? new TextEditorWindow(this, Path);
        }

        /// <summary>Removes the item from the project.</summary>
        public void Remove()
        {
            El?.Remove();
            Collection.List.Remove(this);
            Proj.Save();
            Proj.Sln.Dte.Changed();
        }

        /// <summary>Removes the item from the project and deletes its file.</summary>
        public void Delete()
        {
            Remove();
            if (Kind == File) System.IO.File.Delete(Path);
        }

        public bool IsDirty { get => false; set => throw NS(); }
        /// <summary>
        /// Object throws here, where Visual Studio returns the item's language-specific object, a
        /// VSProjectItem for VB and C# files.
        /// </summary>
        public object Object => throw NS();
        public object ExtenderNames => throw NS();
        public string ExtenderCATID => throw NS();
        public bool Saved { get => true; set => throw NS(); }
        public ConfigurationManager ConfigurationManager => throw NS();
        public Project SubProject => null;
        public bool SaveAs(string NewFileName) => throw NS();
        public void ExpandView() => throw NS();
        public object get_Extender(string ExtenderName) => throw NS();
        public void Save(string FileName) => throw NS();
    }

    public sealed class PropertiesImpl : Properties
    {
        readonly Dictionary<string, PropertyImpl> props;
        public PropertiesImpl(Dictionary<string, PropertyImpl> props) { this.props = props; }
        public Property Item(object index) => props.TryGetValue(index.ToString(), out var p) ? p : throw new ArgumentException(index.ToString());
        public int Count => props.Count;
        public IEnumerator GetEnumerator() => props.Values.GetEnumerator();
        public object Application => throw NS();
        public object Parent => throw NS();
        public DTE DTE => throw NS();
    }

    public sealed class PropertyImpl : Property
    {
        readonly Func<object> get;
        readonly Action<object> set;
        public PropertyImpl(string name, Func<object> get, Action<object> set) { Name = name; this.get = get; this.set = set; }
        public string Name { get; }
        public object Value { get => get(); set => (set ?? throw NS())(value); }
        public void let_Value(object lppvReturn) => Value = lppvReturn;
        public short NumIndices => 0;
        public object Application => throw NS();
        public Properties Parent => throw NS();
        public Properties Collection => throw NS();
        public object Object { get => throw NS(); set => throw NS(); }
        public DTE DTE => throw NS();
        public object get_IndexedValue(object Index1, object Index2, object Index3, object Index4) => throw NS();
        public void set_IndexedValue(object Index1, object Index2, object Index3, object Index4, object Val) => throw NS();
    }

    /// <summary>The Reference elements of a .vbproj/.csproj, the ProjectReference elements of a .vcproj.</summary>
    public sealed class ReferencesImpl : References
    {
        readonly ProjectImpl proj;
        public ReferencesImpl(ProjectImpl proj) { this.proj = proj; }

        XElement Parent => proj.Lang != null ? proj.Lang.Element("Build")?.Element("References") : proj.Xml.Root.Element("References");
        List<Reference> List => (Parent?.Elements(proj.Lang != null ? "Reference" : "ProjectReference") ?? Enumerable.Empty<XElement>())
            .Select(e => (Reference)new ReferenceImpl(proj, e)).ToList();

        public int Count => List.Count;
        public IEnumerator GetEnumerator() => List.GetEnumerator();
        public Reference Item(object index) => index is string s
            ? List.FirstOrDefault(r => string.Equals(r.Name, s, StringComparison.OrdinalIgnoreCase)) ?? throw new ArgumentException(s)
            : List[Convert.ToInt32(index) - 1];

        public Reference AddProject(Project pProject)
        {
            var p = (ProjectImpl)pProject;
            var parent = Parent;
            if (parent == null)
            {
                parent = new XElement("References");
                if (proj.Lang == null) proj.Xml.Root.Add(parent);
                else (proj.Lang.Element("Build") ?? Add(proj.Lang, new XElement("Build"))).Add(parent);
            }
            var el = proj.Lang != null
                ? new XElement("Reference", new XAttribute("Name", p.Name), new XAttribute("Project", p.Guid), new XAttribute("Package", p.Kind))
                : new XElement("ProjectReference", new XAttribute("ReferencedProjectIdentifier", p.Guid), new XAttribute("Name", p.Name));
            Append(parent, el);
            proj.Save();
            return new ReferenceImpl(proj, el);
        }

        static XElement Add(XElement parent, XElement child) { parent.Add(child); return child; }

        public DTE DTE => proj.DTE;
        object References.Parent => proj;
        public Project ContainingProject => proj;
        /// <summary>
        /// Only AddProject is carried out; Find, Add and AddActiveX throw here, whereas Visual
        /// Studio looks up references and adds assembly and COM references.
        /// </summary>
        public Reference Find(string bstrIdentity) => throw NS();
        public Reference Add(string bstrPath) => throw NS();
        public Reference AddActiveX(string bstrTypeLibGuid, int lMajorVer, int lMinorVer, int lLocaleId, string bstrWrapperTool) => throw NS();
    }

    public sealed class ReferenceImpl : Reference
    {
        readonly ProjectImpl proj;
        readonly XElement el;
        public ReferenceImpl(ProjectImpl proj, XElement el) { this.proj = proj; this.el = el; }
        public string Name => (string)el.Attribute("Name");
        public void Remove() { el.Remove(); proj.Save(); }
        public Project ContainingProject => proj;
        public Project SourceProject => proj.Sln.List.FirstOrDefault(p => p.Guid == (string)(el.Attribute("Project") ?? el.Attribute("ReferencedProjectIdentifier")));

        public DTE DTE => proj.DTE;
        public References Collection => new ReferencesImpl(proj);
        /// <summary>
        /// Of a reference only Name, Remove, ContainingProject and SourceProject work in this stub;
        /// Type, Path, Version and the other details throw, where Visual Studio reads them from the
        /// referenced component.
        /// </summary>
        public prjReferenceType Type => throw NS();
        public string Identity => throw NS();
        public string Path => throw NS();
        public string Description => throw NS();
        public string Culture => throw NS();
        public int MajorVersion => throw NS();
        public int MinorVersion => throw NS();
        public int RevisionNumber => throw NS();
        public int BuildNumber => throw NS();
        public bool StrongName => throw NS();
        public bool CopyLocal { get => throw NS(); set => throw NS(); }
        public object ExtenderNames => throw NS();
        public string ExtenderCATID => throw NS();
        public string PublicKeyToken => throw NS();
        public string Version => throw NS();
        public object get_Extender(string ExtenderName) => throw NS();
    }
}
