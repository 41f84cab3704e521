// Stand-in for Visual Studio's code model (EnvDTE FileCodeModel, CodeModel, CodeElement, CodeClass, CodeNamespace; VCCodeModel for C++).
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Microsoft.VisualStudio.VCCodeModel;

namespace VSHost
{
    /// <summary>
    /// The code model of one file, read from its shared text buffer; elements are read again after
    /// every edit, and the points of elements already handed out move with the text.
    /// </summary>
    public sealed class FileCodeModelImpl : EnvDTE.FileCodeModel
    {
        static Exception NS() => new NotSupportedException();
        static readonly Dictionary<TextBuffer, Tuple<int, List<Declaration>>> cache = new Dictionary<TextBuffer, Tuple<int, List<Declaration>>>();
        internal readonly TextBuffer Buffer;
        internal readonly SourceLanguage Lang;

        public FileCodeModelImpl(EnvDTE.ProjectItem item)
        {
            Parent = item;
            Buffer = TextBuffer.For(item.get_FileNames(1));
            string ext = Path.GetExtension(Buffer.FullName).ToLowerInvariant();
            Lang = ext == ".vb" ? SourceLanguage.VB : ext == ".cs" ? SourceLanguage.CSharp : SourceLanguage.Cpp;
        }

        /// <summary>The declarations of the buffer's current text.</summary>
        internal List<Declaration> Declarations
        {
            get
            {
                if (!cache.TryGetValue(Buffer, out var c) || c.Item1 != Buffer.Version)
                    cache[Buffer] = c = Tuple.Create(Buffer.Version, SourceReader.Read(Buffer.Plain, Lang));
                return c.Item2;
            }
        }

        internal static IEnumerable<Declaration> All(IEnumerable<Declaration> ds) => ds.SelectMany(d => new[] { d }.Concat(All(d.Children)));

        /// <summary>The current declaration of an element: same kind and full name, nearest to where its start now is.</summary>
        internal Declaration Current(CodeElem e) =>
            All(Declarations).Where(d => d.Kind == e.Kind && d.FullName == e.FullName)
                .OrderBy(d => Math.Abs(d.Start - e.Start.Offset)).FirstOrDefault();

        internal CodeElem Make(Declaration d) =>
            d.Kind == EnvDTE.vsCMElement.vsCMElementClass ? (Lang == SourceLanguage.Cpp ? new CppClass(this, d) : new CodeClassImpl(this, d))
            : d.Kind == EnvDTE.vsCMElement.vsCMElementNamespace ? (Lang == SourceLanguage.Cpp ? new CppNamespace(this, d) : new CodeNamespaceImpl(this, d))
            : new CodeElem(this, d);

        internal CodeElems Elements(IEnumerable<Declaration> ds) => new CodeElems(ds.Select(Make));

        /// <summary>The namespaces the file imports (Imports / using).</summary>
        internal IEnumerable<string> Imports =>
            All(Declarations).Where(d => d.Kind == EnvDTE.vsCMElement.vsCMElementImportStmt).Select(d => d.Name.Split('=').Last().Trim());

        public EnvDTE.ProjectItem Parent { get; }
        public EnvDTE.CodeElements CodeElements => Elements(Declarations);
        /// <summary>
        /// Throws here; Visual Studio's FileCodeModel.Language returns the file's language as one
        /// of the vsCMLanguage identifier strings.
        /// </summary>
        public string Language => throw NS();
        /// <summary>
        /// Throws here; Visual Studio returns the DTE object that owns the file's code model.
        /// </summary>
        public EnvDTE.DTE DTE => throw NS();

        /// <summary>
        /// Throws here, whereas Visual Studio returns the element of the given kind that contains
        /// the point.
        /// </summary>
        public EnvDTE.CodeElement CodeElementFromPoint(EnvDTE.TextPoint Point, EnvDTE.vsCMElement Scope) => throw NS();
        /// <summary>
        /// This and the other Add methods, and Remove below, throw here; in Visual Studio they
        /// write new code into the file and return its element, or delete an element's code.
        /// </summary>
        public EnvDTE.CodeNamespace AddNamespace(string Name, object Position) => throw NS();
        public EnvDTE.CodeClass AddClass(string Name, object Position, object Bases, object ImplementedInterfaces, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeInterface AddInterface(string Name, object Position, object Bases, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeFunction AddFunction(string Name, EnvDTE.vsCMFunction Kind, object Type, object Position, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeVariable AddVariable(string Name, object Type, object Position, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeAttribute AddAttribute(string Name, string Value, object Position) => throw NS();
        public EnvDTE.CodeStruct AddStruct(string Name, object Position, object Bases, object ImplementedInterfaces, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeEnum AddEnum(string Name, object Position, object Bases, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeDelegate AddDelegate(string Name, object Type, object Position, EnvDTE.vsCMAccess Access) => throw NS();
        public void Remove(object Element) => throw NS();
    }

    /// <summary>The code model of a project: the elements of all its code files.</summary>
    public sealed class ProjectCodeModelImpl : EnvDTE.CodeModel
    {
        static Exception NS() => new NotSupportedException();
        public ProjectCodeModelImpl(EnvDTE.Project project) { Parent = project; }

        /// <summary>The code models of the project's files, through its items and their sub-items.</summary>
        internal static IEnumerable<FileCodeModelImpl> Files(EnvDTE.ProjectItems items)
        {
            if (items == null) yield break;
            foreach (EnvDTE.ProjectItem item in items)
            {
                if (item.FileCodeModel is FileCodeModelImpl f) yield return f;
                foreach (var sub in Files(item.ProjectItems)) yield return sub;
            }
        }

        public EnvDTE.Project Parent { get; }
        /// <summary>
        /// Holds only the elements of the project's own code files, found through its items. Visual
        /// Studio's project code model also holds elements from referenced assemblies, marked with
        /// the external info location.
        /// </summary>
        public EnvDTE.CodeElements CodeElements =>
            new CodeElems(Files(Parent.ProjectItems).SelectMany(f => f.CodeElements.Cast<EnvDTE.CodeElement>()));
        public string Language => throw NS();
        /// <summary>
        /// Throws here; Visual Studio tells whether the language compares names with case, which is
        /// false for Visual Basic.
        /// </summary>
        public bool IsCaseSensitive => throw NS();
        public EnvDTE.DTE DTE => throw NS();

        /// <summary>
        /// Throws here; Visual Studio looks the type up by its full name across the project and its
        /// references.
        /// </summary>
        public EnvDTE.CodeType CodeTypeFromFullName(string Name) => throw NS();
        /// <summary>
        /// These Add methods and Remove throw here; Visual Studio creates or deletes the code in
        /// the file named by Location.
        /// </summary>
        public EnvDTE.CodeNamespace AddNamespace(string Name, object Location, object Position) => throw NS();
        public EnvDTE.CodeClass AddClass(string Name, object Location, object Position, object Bases, object ImplementedInterfaces, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeInterface AddInterface(string Name, object Location, object Position, object Bases, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeFunction AddFunction(string Name, object Location, EnvDTE.vsCMFunction Kind, object Type, object Position, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeVariable AddVariable(string Name, object Location, object Type, object Position, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeStruct AddStruct(string Name, object Location, object Position, object Bases, object ImplementedInterfaces, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeEnum AddEnum(string Name, object Location, object Position, object Bases, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeDelegate AddDelegate(string Name, object Location, object Type, object Position, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeAttribute AddAttribute(string Name, object Location, string Value, object Position) => throw NS();
        public void Remove(object Element) => throw NS();
        /// <summary>
        /// Throws here; Visual Studio reports whether the name is a valid identifier in the
        /// project's language.
        /// </summary>
        public bool IsValidID(string Name) => throw NS();
        public EnvDTE.CodeTypeRef CreateCodeTypeRef(object Type) => throw NS();
    }

    /// <summary>A list of code elements, indexed from 1 or by name.</summary>
    public sealed class CodeElems : EnvDTE.CodeElements
    {
        readonly List<EnvDTE.CodeElement> items;
        internal CodeElems(IEnumerable<EnvDTE.CodeElement> elements) { items = elements.ToList(); }
        public int Count => items.Count;
        public IEnumerator GetEnumerator() => items.GetEnumerator();
        public EnvDTE.CodeElement Item(object index) =>
            index is string name ? items.First(e => e.Name == name) : items[Convert.ToInt32(index) - 1];
        /// <summary>
        /// Throws here; Visual Studio returns the object that holds the collection.
        /// </summary>
        public object Parent => throw new NotSupportedException();
        public EnvDTE.DTE DTE => throw new NotSupportedException();
        public void Reserved1(object Element) => throw new NotSupportedException();
        public bool CreateUniqueID(string Prefix, ref string NewName) => throw new NotSupportedException();
    }

    /// <summary>
    /// A declaration in a file. StartPoint is at its first character (moving with text inserted there),
    /// EndPoint just after its last ("End Sub", "}"); the body runs from after the header to the end line.
    /// </summary>
    public class CodeElem : EnvDTE.CodeElement
    {
        protected static Exception NS() => new NotSupportedException();
        internal readonly FileCodeModelImpl File;
        internal readonly EditPointImpl Start, End, BodyStart, BodyEnd;
        internal CodeElem(FileCodeModelImpl file, Declaration d)
        {
            File = file;
            Name = d.Name;
            FullName = d.FullName;
            Kind = d.Kind;
            Start = file.Buffer.Point(d.Start, true);
            End = file.Buffer.Point(d.End);
            BodyStart = file.Buffer.Point(d.BodyStart);
            BodyEnd = file.Buffer.Point(d.BodyEnd, true);
        }

        public string Name { get; set; }
        public string FullName { get; }
        public EnvDTE.vsCMElement Kind { get; }
        public EnvDTE.TextPoint StartPoint => Start;
        public EnvDTE.TextPoint EndPoint => End;
        public EnvDTE.TextPoint GetStartPoint(EnvDTE.vsCMPart Part = EnvDTE.vsCMPart.vsCMPartWholeWithAttributes) =>
            Part == EnvDTE.vsCMPart.vsCMPartBody ? BodyStart : Start;
        public EnvDTE.TextPoint GetEndPoint(EnvDTE.vsCMPart Part = EnvDTE.vsCMPart.vsCMPartWholeWithAttributes) =>
            Part == EnvDTE.vsCMPart.vsCMPartBody ? BodyEnd : End;
        /// <summary>The elements declared inside, as the text reads now.</summary>
        public EnvDTE.CodeElements Children => File.Elements(File.Current(this)?.Children ?? new List<Declaration>());
        /// <summary>
        /// Throws here; Visual Studio returns the project item of the element's file.
        /// </summary>
        public EnvDTE.ProjectItem ProjectItem => throw NS();
        public string Language => throw NS();
        public bool IsCodeType => throw NS();
        /// <summary>
        /// Throws here; Visual Studio tells whether the element lies in the project's source or
        /// outside it.
        /// </summary>
        public EnvDTE.vsCMInfoLocation InfoLocation => throw NS();
        public EnvDTE.DTE DTE => throw NS();
        public EnvDTE.CodeElements Collection => throw NS();
        public object ExtenderNames => throw NS();
        public object get_Extender(string ExtenderName) => throw NS();
        public string ExtenderCATID => throw NS();
    }

    /// <summary>A namespace; Members are its declarations as the text reads now.</summary>
    public class CodeNamespaceImpl : CodeElem, EnvDTE.CodeNamespace
    {
        internal CodeNamespaceImpl(FileCodeModelImpl file, Declaration d) : base(file, d) { }
        public EnvDTE.CodeElements Members => Children;
        /// <summary>
        /// Throws here; Visual Studio returns the object that contains the namespace.
        /// </summary>
        public object Parent => throw NS();
        public string DocComment { get => throw NS(); set => throw NS(); }
        public string Comment { get => throw NS(); set => throw NS(); }
        public EnvDTE.CodeNamespace AddNamespace(string Name, object Position) => throw NS();
        public EnvDTE.CodeClass AddClass(string Name, object Position, object Bases, object ImplementedInterfaces, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeInterface AddInterface(string Name, object Position, object Bases, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeStruct AddStruct(string Name, object Position, object Bases, object ImplementedInterfaces, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeEnum AddEnum(string Name, object Position, object Bases, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeDelegate AddDelegate(string Name, object Type, object Position, EnvDTE.vsCMAccess Access) => throw NS();
        public void Remove(object Element) => throw NS();
    }

    /// <summary>A class; Members are read from the current text, bases through the project's classes.</summary>
    public class CodeClassImpl : CodeElem, EnvDTE.CodeClass
    {
        internal CodeClassImpl(FileCodeModelImpl file, Declaration d) : base(file, d) { }

        public EnvDTE.CodeElements Members => Children;
        public object Parent => throw NS();
        /// <summary>The base types named in the declaration (and in other parts of a partial class).</summary>
        public EnvDTE.CodeElements Bases => new CodeElems(Parts().SelectMany(p => p.Item1.Bases.Select(b =>
            (EnvDTE.CodeElement)new CodeElem(p.Item2, new Declaration { Kind = EnvDTE.vsCMElement.vsCMElementClass, Name = b.Split('.').Last(), FullName = b }))));

        /// <summary>The declarations of this class in its project's files (or in its own file without a project).</summary>
        IEnumerable<Tuple<Declaration, FileCodeModelImpl>> Parts() =>
            Classes().Where(c => Same(c.Item1.FullName, FullName, c.Item2));

        IEnumerable<Tuple<Declaration, FileCodeModelImpl>> Classes()
        {
            var files = File.Parent?.ContainingProject == null ? new[] { File } : ProjectCodeModelImpl.Files(File.Parent.ContainingProject.ProjectItems);
            return files.SelectMany(f => FileCodeModelImpl.All(f.Declarations).Where(d => d.Kind == EnvDTE.vsCMElement.vsCMElementClass).Select(d => Tuple.Create(d, f)));
        }

        static bool Same(string a, string b, FileCodeModelImpl f) =>
            string.Equals(a, b, f.Lang == SourceLanguage.VB ? StringComparison.OrdinalIgnoreCase : StringComparison.Ordinal);

        /// <summary>
        /// True when a base, read as written or within an imported or enclosing namespace, is the type,
        /// or is a class of the project that derives from it.
        /// </summary>
        public bool get_IsDerivedFrom(string FullName) => Derives(this.FullName, FullName, new HashSet<string>());

        bool Derives(string cls, string target, HashSet<string> seen)
        {
            if (!seen.Add(cls)) return false;
            var classes = Classes().ToList();
            foreach (var part in classes.Where(c => Same(c.Item1.FullName, cls, c.Item2)))
            {
                var scopes = part.Item2.Imports.Concat(Enclosing(part.Item1.FullName)).Select(n => n + ".").Concat(new[] { "" });
                foreach (var b in part.Item1.Bases)
                {
                    var names = scopes.Select(n => n + (b.StartsWith("Global.", StringComparison.OrdinalIgnoreCase) ? b.Substring(7) : b)).ToList();
                    if (names.Any(n => Same(n, target, part.Item2))) return true;
                    foreach (var c in classes.Where(c => names.Any(n => Same(n, c.Item1.FullName, c.Item2))))
                        if (Derives(c.Item1.FullName, target, seen)) return true;
                }
            }
            return false;
        }

        static IEnumerable<string> Enclosing(string fullName)
        {
            var parts = fullName.Split('.');
            for (int i = parts.Length - 1; i > 0; i--) yield return string.Join(".", parts.Take(i));
        }

        /// <summary>
        /// These throw here, unlike Visual Studio, which reports the class's namespace, access,
        /// attributes, comments and implemented interfaces and lets code add or remove members,
        /// bases and interfaces.
        /// </summary>
        public EnvDTE.CodeNamespace Namespace => throw NS();
        public EnvDTE.vsCMAccess Access { get => throw NS(); set => throw NS(); }
        public EnvDTE.CodeElements Attributes => throw NS();
        public string DocComment { get => throw NS(); set => throw NS(); }
        public string Comment { get => throw NS(); set => throw NS(); }
        public EnvDTE.CodeElements DerivedTypes => throw NS();
        public EnvDTE.CodeElements ImplementedInterfaces => throw NS();
        public bool IsAbstract { get => throw NS(); set => throw NS(); }
        public EnvDTE.CodeElement AddBase(object Base, object Position) => throw NS();
        public EnvDTE.CodeAttribute AddAttribute(string Name, string Value, object Position) => throw NS();
        public void RemoveBase(object Element) => throw NS();
        public void RemoveMember(object Element) => throw NS();
        public EnvDTE.CodeInterface AddImplementedInterface(object Base, object Position) => throw NS();
        public EnvDTE.CodeFunction AddFunction(string Name, EnvDTE.vsCMFunction Kind, object Type, object Position, EnvDTE.vsCMAccess Access, object Location) => throw NS();
        public EnvDTE.CodeVariable AddVariable(string Name, object Type, object Position, EnvDTE.vsCMAccess Access, object Location) => throw NS();
        public EnvDTE.CodeProperty AddProperty(string GetterName, string PutterName, object Type, object Position, EnvDTE.vsCMAccess Access, object Location) => throw NS();
        public EnvDTE.CodeClass AddClass(string Name, object Position, object Bases, object ImplementedInterfaces, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeStruct AddStruct(string Name, object Position, object Bases, object ImplementedInterfaces, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeEnum AddEnum(string Name, object Position, object Bases, EnvDTE.vsCMAccess Access) => throw NS();
        public EnvDTE.CodeDelegate AddDelegate(string Name, object Type, object Position, EnvDTE.vsCMAccess Access) => throw NS();
        public void RemoveInterface(object Element) => throw NS();
    }

    /// <summary>A C++ class, also seen as VCCodeClass.</summary>
    public sealed class CppClass : CodeClassImpl, VCCodeClass
    {
        internal CppClass(FileCodeModelImpl file, Declaration d) : base(file, d) { }
        public bool IsDerivedFrom(string FullName) => get_IsDerivedFrom(FullName);
    }

    /// <summary>A C++ namespace, also seen as VCCodeNamespace.</summary>
    public sealed class CppNamespace : CodeNamespaceImpl, VCCodeNamespace
    {
        internal CppNamespace(FileCodeModelImpl file, Declaration d) : base(file, d) { }
    }
}
