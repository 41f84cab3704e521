// Stand-in for Visual Studio: windows (tool windows, output window, Solution Explorer's UIHierarchy) and the tool-window host control.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;
using EnvDTE;
using static VSHost.Util;

namespace VSHost
{
    public sealed class WindowsImpl : Windows
    {
        readonly DteImpl dte;
        internal readonly List<ToolWindow> Tools = new List<ToolWindow>();
        internal readonly OutputWindowImpl Output;
        internal readonly UIHierarchyImpl Hierarchy;
        internal readonly ToolWindow SolutionExplorer;
        /// <summary>Raised when a tool window is closed.</summary>
        public event Action<ToolWindow> ToolWindowClosed;

        public WindowsImpl(DteImpl dte)
        {
            this.dte = dte;
            Output = new OutputWindowImpl(dte);
            Tools.Add(Output.Window = new ToolWindow(dte, "Output", Constants.vsWindowKindOutput, Output, null));
            Hierarchy = new UIHierarchyImpl(dte);
            Tools.Add(SolutionExplorer = Hierarchy.Window = new ToolWindow(dte, "Solution Explorer", Constants.vsWindowKindSolutionExplorer, Hierarchy, null));
        }

        IEnumerable<Window> All => Tools.Concat(Shell.DocumentWindows);
        public int Count => All.Count();
        public IEnumerator GetEnumerator() => All.ToList().GetEnumerator();
        /// <summary>A window by its kind GUID or caption, or by 1-based index.</summary>
        public Window Item(object index) => index is string s
            ? All.FirstOrDefault(w => string.Equals(w.ObjectKind, s, StringComparison.OrdinalIgnoreCase) || w.Caption == s) ?? throw new ArgumentException(s)
            : All.ElementAt(Convert.ToInt32(index) - 1);

        /// <summary>Makes the control registered under ProgID, shows it in a new tool window and hands it back in DocObj.</summary>
        public Window CreateToolWindow(AddIn AddInInst, string ProgID, string Caption, string GuidPosition, ref object DocObj)
        {
            var type = FindProgId(AppDomain.CurrentDomain.GetAssemblies(), ProgID) ?? throw new COMException("Class not registered: " + ProgID);
            var control = (Control)Activator.CreateInstance(type);
            var w = new ToolWindow(dte, Caption, GuidPosition, control, control);
            Tools.Add(w);
            DocObj = control;
            return w;
        }

        internal void Close(ToolWindow w)
        {
            if (Tools.Remove(w)) ToolWindowClosed?.Invoke(w);
        }

        public DTE DTE => dte;
        public DTE Parent => dte;
        public Window CreateLinkedWindowFrame(Window Window1, Window Window2, vsLinkedWindowType Link) => throw NS();
    }

    /// <summary>A tool window: the output window, Solution Explorer or one that an add-in created.</summary>
    public sealed class ToolWindow : Window
    {
        readonly DteImpl dte;
        bool visible;
        public ToolWindow(DteImpl dte, string caption, string kind, object obj, Control view)
        {
            this.dte = dte; Caption = caption; ObjectKind = kind; Object = obj; View = view;
        }

        /// <summary>The control shown in the tool window's tab; null for the output window and Solution Explorer, which the main window draws itself.</summary>
        public Control View { get; }
        public string Caption { get; set; }
        public string ObjectKind { get; }
        public object Object { get; }
        public bool Visible
        {
            get => visible;
            set { visible = value; if (value) dte.ShowToolWindow(this, false); }
        }
        public void Activate() { visible = true; dte.ShowToolWindow(this, true); }
        public void Close(vsSaveChanges SaveChanges = vsSaveChanges.vsSaveChangesNo) => dte.WindowsImpl.Close(this);
        /// <summary>
        /// The picture is ignored here; in Visual Studio this sets the image on the tool window's
        /// tab.
        /// </summary>
        public void SetTabPicture(object Picture) { }
        public Project Project => null;
        public ProjectItem ProjectItem => null;
        public Document Document => null;
        public string Kind => "Tool";
        public vsWindowType Type => vsWindowType.vsWindowTypeToolWindow;
        public DTE DTE => dte;
        public Windows Collection => dte.Windows;

        /// <summary>
        /// Position, size and window state throw here, rather than reporting or moving the frame as
        /// Visual Studio does.
        /// </summary>
        public int Left { get => throw NS(); set => throw NS(); }
        public int Top { get => throw NS(); set => throw NS(); }
        public int Width { get => throw NS(); set => throw NS(); }
        public int Height { get => throw NS(); set => throw NS(); }
        public vsWindowState WindowState { get => throw NS(); set => throw NS(); }
        public LinkedWindows LinkedWindows => throw NS();
        public Window LinkedWindowFrame => throw NS();
        public IntPtr HWnd => throw NS();
        public object Selection => throw NS();
        public bool Linkable { get => throw NS(); set => throw NS(); }
        public bool IsFloating { get => throw NS(); set => throw NS(); }
        public bool AutoHides { get => throw NS(); set => throw NS(); }
        public ContextAttributes ContextAttributes => throw NS();
        public void SetFocus() => Activate();
        public void SetKind(vsWindowType eKind) => throw NS();
        public void Detach() => throw NS();
        public void Attach(IntPtr lWindowHandle) => throw NS();
        public object get_DocumentData(string bstrWhichData) => throw NS();
        public void SetSelectionContainer(ref object[] Objects) => throw NS();
    }

    public sealed class OutputWindowImpl : OutputWindow, OutputWindowPanes
    {
        readonly DteImpl dte;
        internal readonly List<OutputPane> Panes = new List<OutputPane>();
        internal ToolWindow Window;
        internal OutputPane Active;
        /// <summary>Raised with the pane that got text or was activated.</summary>
        public event Action<OutputPane> PaneChanged;
        public OutputWindowImpl(DteImpl dte) { this.dte = dte; }

        internal void Raise(OutputPane p) => PaneChanged?.Invoke(p);
        internal void Activate(OutputPane p) { Active = p; Raise(p); }

        public OutputWindowPanes OutputWindowPanes => this;
        public OutputWindowPane ActivePane => Active;
        /// <summary>The pane of that name (throws when there is none) or by 1-based index.</summary>
        public OutputWindowPane Item(object index) => index is string s
            ? Panes.FirstOrDefault(p => p.Name == s) ?? throw new ArgumentException("No output pane " + s)
            : Panes[Convert.ToInt32(index) - 1];
        public OutputWindowPane Add(string Name)
        {
            var p = new OutputPane(this, Name);
            Panes.Add(p);
            if (Active == null) Activate(p);
            return p;
        }
        public int Count => Panes.Count;
        public IEnumerator GetEnumerator() => Panes.ToList().GetEnumerator();
        public DTE DTE => dte;
        public Window Parent => Window;
        OutputWindow OutputWindowPanes.Parent => this;
    }

    public sealed class OutputPane : OutputWindowPane
    {
        readonly OutputWindowImpl window;
        internal readonly StringBuilder Text = new StringBuilder();
        public OutputPane(OutputWindowImpl window, string name) { this.window = window; Name = name; }
        public string Name { get; }
        public void OutputString(string Text) { this.Text.Append(Text); window.Raise(this); }
        public void Activate() => window.Activate(this);
        public void Clear() { Text.Clear(); window.Raise(this); }
        public DTE DTE => window.DTE;
        public OutputWindowPanes Collection => window;
        /// <summary>
        /// Guid and TextDocument throw here, while Visual Studio gives the pane's GUID and its text
        /// as a TextDocument.
        /// </summary>
        public string Guid => throw NS();
        public TextDocument TextDocument => throw NS();
        public void ForceItemsToTaskList() => throw NS();
        public void OutputTaskItemString(string Text, vsTaskPriority Priority, string SubCategory, vsTaskIcon Icon, string FileName, int Line, string Description, bool Force) => throw NS();
    }

    /// <summary>Solution Explorer's hierarchy: solution, projects, items; with Show All Files also the files on disk outside the project.</summary>
    public sealed class UIHierarchyImpl : UIHierarchy
    {
        readonly DteImpl dte;
        internal ToolWindow Window;
        internal bool ShowAllFiles;
        internal UIHierarchyItemImpl Selected;
        public UIHierarchyImpl(DteImpl dte) { this.dte = dte; }

        internal IEnumerable<UIHierarchyItemImpl> Roots => dte.SolutionImpl.IsOpen
            ? new[] { new UIHierarchyItemImpl(this, Path.GetFileNameWithoutExtension(dte.SolutionImpl.FullName), dte.SolutionImpl) }
            : new UIHierarchyItemImpl[0];

        internal IEnumerable<UIHierarchyItemImpl> Children(object target)
        {
            switch (target)
            {
                case SolutionImpl s: return s.List.Select(p => new UIHierarchyItemImpl(this, p.Name, p));
                case ProjectImpl p: return Items((ItemsImpl)p.ProjectItems, p.Dir);
                case ItemImpl i: return Items(i.Items, i.Kind == ItemImpl.Folder ? i.Path : null);
                case string dir when ShowAllFiles && Directory.Exists(dir): return OnDisk(dir, null);
                default: return new UIHierarchyItemImpl[0];
            }
        }

        IEnumerable<UIHierarchyItemImpl> Items(ItemsImpl items, string dir)
        {
            var nodes = items.List.Select(i => new UIHierarchyItemImpl(this, i.Name, i));
            return ShowAllFiles && dir != null ? nodes.Concat(OnDisk(dir, items.Proj)) : nodes;
        }

        /// <summary>Folders and files in dir that are not items of the project.</summary>
        IEnumerable<UIHierarchyItemImpl> OnDisk(string dir, ProjectImpl proj)
        {
            IEnumerable<ItemImpl> All(ItemsImpl items) => items.List.SelectMany(i => new[] { i }.Concat(All(i.Items)));
            var known = proj == null ? new HashSet<string>() : new HashSet<string>(All((ItemsImpl)proj.ProjectItems).Select(i => i.Path).Append(proj.FullName), StringComparer.OrdinalIgnoreCase);
            return Directory.GetFileSystemEntries(dir).Where(e => !known.Contains(e)).OrderBy(e => e)
                .Select(e => new UIHierarchyItemImpl(this, Path.GetFileName(e), e));
        }

        /// <summary>The node at a backslash path from the solution node; throws when there is none.</summary>
        public UIHierarchyItem GetItem(string Names)
        {
            var nodes = Roots;
            UIHierarchyItemImpl node = null;
            foreach (var name in Names.Split(new[] { '\\' }, StringSplitOptions.RemoveEmptyEntries))
            {
                node = nodes.FirstOrDefault(n => string.Equals(n.Name, name, StringComparison.OrdinalIgnoreCase)) ?? throw new ArgumentException("No item " + Names);
                nodes = Children(node.Target);
            }
            return node ?? throw new ArgumentException("No item " + Names);
        }

        /// <summary>Edit.Delete: removes the selected item from its project and deletes it from disk.</summary>
        internal void DeleteSelected()
        {
            switch (Selected?.Target)
            {
                case ItemImpl i: i.Delete(); break;
                case string path when Directory.Exists(path): Directory.Delete(path, true); break;
                case string path: File.Delete(path); break;
                default: throw new COMException("Command \"Edit.Delete\" is not available.");
            }
            Selected = null;
            dte.Changed();
        }

        /// <summary>View.ViewDesigner is available for a selected file of a designable SubType or with a .resx beside it, a C++ source file excepted (its form is designed in the header).</summary>
        internal bool SelectedIsDesignable => Selected?.Target is ItemImpl i && i.Kind == ItemImpl.File
            && (new[] { "Form", "UserControl", "Component", "Designer" }.Contains(i.Properties.Item("SubType").Value as string)
                || !i.Path.EndsWith(".cpp", StringComparison.OrdinalIgnoreCase) && File.Exists(Path.ChangeExtension(i.Path, ".resx")));

        public UIHierarchyItems UIHierarchyItems => new UIHierarchyItemsImpl(this, Roots, this);
        public Window Parent => Window;
        public DTE DTE => dte;
        public object SelectedItems => throw NS();
        /// <summary>
        /// SelectUp, SelectDown and DoDefaultAction throw here. In Visual Studio these move the
        /// selection through the tree and run the selected node's default action, as a double-click
        /// would.
        /// </summary>
        public void SelectUp(vsUISelectionType How, int Count) => throw NS();
        public void SelectDown(vsUISelectionType How, int Count) => throw NS();
        public void DoDefaultAction() => throw NS();
    }

    public sealed class UIHierarchyItemsImpl : UIHierarchyItems
    {
        readonly UIHierarchyImpl hierarchy;
        readonly List<UIHierarchyItemImpl> list;
        public UIHierarchyItemsImpl(UIHierarchyImpl hierarchy, IEnumerable<UIHierarchyItemImpl> items, object parent)
        {
            this.hierarchy = hierarchy; list = items.ToList(); Parent = parent;
        }
        public object Parent { get; }
        public int Count => list.Count;
        public IEnumerator GetEnumerator() => list.GetEnumerator();
        public UIHierarchyItem Item(object index) => index is string s
            ? list.FirstOrDefault(i => i.Name == s) ?? throw new ArgumentException(s)
            : list[Convert.ToInt32(index) - 1];
        /// <summary>
        /// Expanded only stores a flag here; in Visual Studio, setting it expands or collapses the
        /// node in Solution Explorer's tree.
        /// </summary>
        public bool Expanded { get; set; }
        public DTE DTE => hierarchy.DTE;
    }

    /// <summary>A node; Target is the solution, a project, a project item, or the path of a file outside the project.</summary>
    public sealed class UIHierarchyItemImpl : UIHierarchyItem
    {
        readonly UIHierarchyImpl hierarchy;
        public UIHierarchyItemImpl(UIHierarchyImpl hierarchy, string name, object target) { this.hierarchy = hierarchy; Name = name; Target = target; }
        public string Name { get; }
        public object Target { get; }
        public object Object => Target;
        /// <summary>The children as they are now (a deletion shows in the next read).</summary>
        public UIHierarchyItems UIHierarchyItems => new UIHierarchyItemsImpl(hierarchy, hierarchy.Children(Target), this);
        /// <summary>
        /// How is ignored, so every call makes this node the only selected one. Visual Studio
        /// instead selects, toggles, extends or adds to the selection according to How.
        /// </summary>
        public void Select(vsUISelectionType How) => hierarchy.Selected = this;
        public bool IsSelected => hierarchy.Selected != null && Equals(hierarchy.Selected.Target, Target);
        public DTE DTE => hierarchy.DTE;
        public UIHierarchyItems Collection => throw NS();
    }

    /// <summary>The tool-window host control: loads a user control from an assembly file and docks it.</summary>
    [ComVisible(true), ProgId("MultiLang.MLUserControlHostCtl")]
    public class MLUserControlHostCtl : UserControl, MLUserControlHostLib.IMLUserControlHostCtl
    {
        public object HostUserControl(string AssemblyLocation, string ClassName)
        {
            var control = (Control)Activator.CreateInstance(Assembly.LoadFrom(FullPath(AssemblyLocation)).GetType(ClassName, true));
            Controls.Add(control);
            // Like a real frame, a shown host sizes its control once the add-in's connection has returned.
            if (IsHandleCreated) BeginInvoke((Action)(() => control.Dock = DockStyle.Fill)); else control.Dock = DockStyle.Fill;
            return control;
        }
    }
}
