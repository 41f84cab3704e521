// Stand-in for Visual Studio: the DTE object with its commands, command bars, events, documents and add-in objects.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using EnvDTE;
using Microsoft.Office.Core;
using static VSHost.Util;

namespace VSHost
{
    public sealed class DteImpl : DTE
    {
        internal readonly SolutionEventsImpl SolutionEvents = new SolutionEventsImpl();
        internal readonly WindowEventsImpl WindowEvents = new WindowEventsImpl();
        internal readonly BuildEventsImpl BuildEvents = new BuildEventsImpl();
        internal readonly SolutionImpl SolutionImpl;
        internal readonly CommandsImpl CommandsImpl;
        internal readonly CommandBarsImpl CommandBarsImpl = new CommandBarsImpl();
        internal readonly WindowsImpl WindowsImpl;
        internal readonly EventsImpl EventsImpl;
        Window active;
        bool building, buildCancelled;

        /// <summary>Raised when the solution, its projects or their items change (the main window redraws Solution Explorer).</summary>
        public event Action SolutionChanged;
        /// <summary>Raised when a tool window is to be shown (made visible or activated).</summary>
        public event Action<ToolWindow> ToolWindowShown;

        public DteImpl()
        {
            SolutionImpl = new SolutionImpl(this);
            CommandsImpl = new CommandsImpl(this);
            WindowsImpl = new WindowsImpl(this);
            EventsImpl = new EventsImpl(this);
            Shell.WindowActivated += (got, lost) => { active = got; WindowEvents.Raise(got, lost); };
        }

        internal void Changed() => SolutionChanged?.Invoke();

        internal void ShowToolWindow(ToolWindow w, bool activate)
        {
            ToolWindowShown?.Invoke(w);
            if (!activate) return;
            var lost = ActiveWindow;
            active = w;
            if (lost != w) WindowEvents.Raise(w, lost);
        }

        /// <summary>Writes a line to the output pane of that name, made if missing.</summary>
        public void Output(string pane, string text)
        {
            var panes = WindowsImpl.Output.OutputWindowPanes;
            OutputWindowPane p;
            try { p = panes.Item(pane); } catch (ArgumentException) { p = panes.Add(pane); }
            p.OutputString(text + "\r\n");
        }

        public Solution Solution => SolutionImpl;
        public Commands Commands => CommandsImpl;
        public object CommandBars => CommandBarsImpl;
        public Windows Windows => WindowsImpl;
        public Events Events => EventsImpl;
        public Documents Documents => new DocumentsImpl(this);
        public Document ActiveDocument => Shell.ActiveDocumentWindow?.Document;
        public Window ActiveWindow => active ?? WindowsImpl.SolutionExplorer;
        /// <summary>
        /// The version is a fixed string here, while the real DTE.Version reports the version of
        /// the running Visual Studio.
        /// </summary>
        public string Version => "7.10";
        public ItemOperations ItemOperations => new ItemOperationsImpl(this);
        public DTE DTE => this;
        public DTE Application => this;
        public string Name => "Visual Studio stand-in";

        /// <summary>Runs a shell command; the argument may follow the name in CommandName, as in File.OpenFile "path".</summary>
        public void ExecuteCommand(string CommandName, string CommandArgs = "")
        {
            var m = Regex.Match(CommandName.Trim(), "^(\\S+)\\s*(.*)$");
            var arg = (m.Groups[2].Value + " " + CommandArgs).Trim().Trim('"');
            switch (m.Groups[1].Value)
            {
                case "File.OpenFile": OpenFile(arg); break;
                case "File.SaveAll":
                    foreach (var d in Shell.DocumentWindows.Select(w => w.Document).Where(d => d != null && !d.Saved).Distinct().ToList()) d.Save("");
                    TextBuffer.SaveAll();
                    break;
                case "Build.Cancel":
                    if (!building) throw new COMException("Command \"Build.Cancel\" is not available.");
                    buildCancelled = true;
                    break;
                case "Project.ShowAllFiles": WindowsImpl.Hierarchy.ShowAllFiles = !WindowsImpl.Hierarchy.ShowAllFiles; Changed(); break;
                case "Edit.Delete": WindowsImpl.Hierarchy.DeleteSelected(); break;
                default: throw new ArgumentException("Command not found: " + CommandName);
            }
        }

        /// <summary>The open text editor window of the file, or a new one.</summary>
        internal Window OpenFile(string path)
        {
            path = FullPath(path);
            var w = Shell.DocumentWindows.FirstOrDefault(x => x.Object is TextWindow && SamePath(x.Document?.FullName, path));
            if (w == null)
                w = new TextEditorWindow(FindItem(path), path);
            w.Activate();
            return w;
        }

        /// <summary>The project item of the file in any project of the solution, or null.</summary>
        internal ProjectItem FindItem(string path)
        {
            IEnumerable<ItemImpl> All(ItemsImpl items) => items.List.SelectMany(i => new[] { i }.Concat(All(i.Items)));
            return SolutionImpl.List.SelectMany(p => All((ItemsImpl)p.ProjectItems)).FirstOrDefault(i => i.Kind == ItemImpl.File && SamePath(i.Path, path));
        }

        /// <summary>Build: raises OnBuildBegin, whose handlers may cancel through Build.Cancel. Returns false when cancelled.</summary>
        public bool Build()
        {
            // Only OnBuildBegin is raised here, and no OnBuildDone follows. Visual Studio raises
            // OnBuildDone when a build ends.
            building = true; buildCancelled = false;
            try { BuildEvents.RaiseBegin(vsBuildScope.vsBuildScopeSolution, vsBuildAction.vsBuildActionBuild); }
            finally { building = false; }
            Output("Build", buildCancelled ? "Build cancelled." : "Build started: the stand-in has no compiler, so nothing was compiled.");
            return !buildCancelled;
        }

        internal bool Building => building;

        /// <summary>
        /// These DTE members throw here instead of returning values as in Visual Studio. This
        /// includes the two-argument OpenFile, which in Visual Studio opens the file in the given
        /// view.
        /// </summary>
        public string FileName => throw NS();
        public AddIns AddIns => throw NS();
        public Window MainWindow => throw NS();
        public vsDisplay DisplayMode { get => throw NS(); set => throw NS(); }
        public SelectedItems SelectedItems => throw NS();
        public string CommandLineArguments => throw NS();
        public int LocaleID => throw NS();
        public WindowConfigurations WindowConfigurations => throw NS();
        public Globals Globals => throw NS();
        public StatusBar StatusBar => throw NS();
        public string FullName => throw NS();
        public bool UserControl { get => throw NS(); set => throw NS(); }
        public ObjectExtenders ObjectExtenders => throw NS();
        public Find Find => throw NS();
        public vsIDEMode Mode => throw NS();
        public UndoContext UndoContext => throw NS();
        public Macros Macros => throw NS();
        public object ActiveSolutionProjects => throw NS();
        public DTE MacrosIDE => throw NS();
        public string RegistryRoot => throw NS();
        public ContextAttributes ContextAttributes => throw NS();
        public SourceControl SourceControl => throw NS();
        public bool SuppressUI { get => throw NS(); set => throw NS(); }
        public Debugger Debugger => throw NS();
        public string Edition => throw NS();
        public void Quit() => throw NS();
        public object GetObject(string Name) => throw NS();
        public Properties get_Properties(string Category, string Page) => throw NS();
        public Window OpenFile(string ViewKind, string FileName) => throw NS();
        public bool get_IsOpenFile(string ViewKind, string FileName) => throw NS();
        public wizardResult LaunchWizard(string VSZFile, ref object[] ContextParams) => throw NS();
        public string SatelliteDllPath(string Path, string Name) => throw NS();
    }

    public sealed class CommandsImpl : Commands
    {
        readonly DteImpl dte;
        internal readonly List<CommandImpl> List = new List<CommandImpl>();

        public CommandsImpl(DteImpl dte)
        {
            this.dte = dte;
            foreach (var name in new[] { "File.OpenFile", "File.SaveAll", "Project.ShowAllFiles", "Edit.Delete" })
                List.Add(new CommandImpl(this, name, null, () => true));
            List.Add(new CommandImpl(this, "Build.Cancel", null, () => dte.Building));
            List.Add(new CommandImpl(this, "View.ViewDesigner", null, () => dte.WindowsImpl.Hierarchy.SelectedIsDesignable));
        }

        public int Count => List.Count;
        public IEnumerator GetEnumerator() => List.ToList().GetEnumerator();
        /// <summary>
        /// The ID argument is ignored, and a string index is matched only against command names,
        /// never read as a command GUID.
        /// </summary>
        public Command Item(object index, int ID = -1) => index is string s
            ? List.FirstOrDefault(c => c.Name == s) ?? throw new ArgumentException("Command not found: " + s)
            : List[Convert.ToInt32(index) - 1];

        /// <summary>
        /// Tooltip, MSOButton, Bitmap, ContextUIGUIDs and the disabled flags are ignored. A name
        /// that is already registered is added again rather than rejected as Visual Studio does.
        /// </summary>
        public Command AddNamedCommand(AddIn AddInInstance, string Name, string ButtonText, string Tooltip, bool MSOButton, int Bitmap, ref object[] ContextUIGUIDs, int vsCommandDisabledFlagsValue)
        {
            var c = new CommandImpl(this, AddInInstance.ProgID + "." + Name, ButtonText, null) { AddIn = AddInInstance };
            List.Add(c);
            return c;
        }

        public DTE DTE => dte;
        public DTE Parent => dte;
        public void Add(string Guid, int ID, ref object Control) => throw NS();
        public void Raise(string Guid, int ID, ref object CustomIn, ref object CustomOut) => throw NS();
        public void CommandInfo(object CommandBarControl, out string Guid, out int ID) => throw NS();
        public object AddCommandBar(string Name, vsCommandBarType Type, object CommandBarParent, int Position) => throw NS();
        public void RemoveCommandBar(object CommandBar) => throw NS();
    }

    /// <summary>A built-in command, or an add-in's named command answered by the add-in's IDTCommandTarget.</summary>
    public sealed class CommandImpl : Command
    {
        readonly CommandsImpl commands;
        readonly Func<bool> available;
        internal AddIn AddIn;
        public CommandImpl(CommandsImpl commands, string name, string buttonText, Func<bool> available)
        {
            this.commands = commands; Name = name; ButtonText = buttonText; this.available = available;
        }

        public string Name { get; }
        internal string ButtonText { get; }
        IDTCommandTarget Target => AddIn?.Object as IDTCommandTarget;

        public bool IsAvailable
        {
            get
            {
                if (available != null) return available();
                var status = vsCommandStatus.vsCommandStatusUnsupported;
                object text = null;
                Target?.QueryStatus(Name, vsCommandStatusTextWanted.vsCommandStatusTextWantedNone, ref status, ref text);
                return (status & vsCommandStatus.vsCommandStatusEnabled) != 0;
            }
        }

        /// <summary>Runs an add-in command through its Exec; returns whether the add-in handled it.</summary>
        internal bool Exec()
        {
            object vin = null, vout = null;
            bool handled = false;
            Target?.Exec(Name, vsCommandExecOption.vsCommandExecOptionDoDefault, ref vin, ref vout, ref handled);
            return handled;
        }

        public object AddControl(object Owner, int Position = 1)
        {
            var c = new CommandBarControlImpl(this);
            ((CommandBarImpl)Owner).Controls.Insert(Math.Min(Math.Max(Position - 1, 0), ((CommandBarImpl)Owner).Controls.Count), c);
            return c;
        }

        public Commands Collection => commands;
        public DTE DTE => commands.DTE;
        public string Guid => throw NS();
        public int ID => throw NS();
        public object Bindings { get => throw NS(); set => throw NS(); }
        public string LocalizedName => Name;
        public void Delete() => commands.List.Remove(this);
    }

    public sealed class CommandBarsImpl : CommandBars
    {
        /// <summary>
        /// Only a bar named Tools exists here; any other bar name throws ArgumentException.
        /// </summary>
        internal readonly List<CommandBarImpl> List = new List<CommandBarImpl> { new CommandBarImpl("Tools") };
        public CommandBar this[object Index] => List.FirstOrDefault(b => b.Name == Index.ToString()) ?? throw new ArgumentException(Index.ToString());
    }

    public sealed class CommandBarImpl : CommandBar, CommandBarControls
    {
        public CommandBarImpl(string name) { Name = name; }
        public string Name { get; }
        public readonly List<CommandBarControlImpl> Controls = new List<CommandBarControlImpl>();
        CommandBarControls CommandBar.Controls => this;
        IEnumerator IEnumerable.GetEnumerator() => Controls.ToList().GetEnumerator();
    }

    public sealed class CommandBarControlImpl : CommandBarControl
    {
        public CommandBarControlImpl(CommandImpl command) { Command = command; Caption = command.ButtonText ?? command.Name; }
        public CommandImpl Command { get; }
        public string Caption { get; }
        public bool Visible { get; set; } = true;
    }

    public sealed class AddInImpl : AddIn
    {
        public AddInImpl(DTE dte, string progId, object instance) { DTE = dte; ProgID = progId; Object = instance; }
        public string ProgID { get; }
        public object Object { get; set; }
        public DTE DTE { get; }
        public string Name => ProgID;
        public bool Connected { get; set; } = true;
        public string Description { get => throw NS(); set => throw NS(); }
        public AddIns Collection => throw NS();
        public string Guid => throw NS();
        public string SatelliteDllPath => throw NS();
        public void Remove() => throw NS();
    }

    public sealed class EventsImpl : Events
    {
        readonly DteImpl dte;
        public EventsImpl(DteImpl dte) { this.dte = dte; }
        public SolutionEvents SolutionEvents => dte.SolutionEvents;
        public BuildEvents BuildEvents => dte.BuildEvents;
        /// <summary>One source for all windows; the add-in passes no filter.</summary>
        public WindowEvents get_WindowEvents(Window WindowFilter = null) => dte.WindowEvents;

        public SelectionEvents SelectionEvents => throw NS();
        public FindEvents FindEvents => throw NS();
        public DTEEvents DTEEvents => throw NS();
        public ProjectItemsEvents SolutionItemsEvents => throw NS();
        public ProjectItemsEvents MiscFilesEvents => throw NS();
        public DebuggerEvents DebuggerEvents => throw NS();
        public CommandBarEvents get_CommandBarEvents(object CommandBarControl) => throw NS();
        public CommandEvents get_CommandEvents(string Guid, int ID) => throw NS();
        public OutputWindowEvents get_OutputWindowEvents(string Pane) => throw NS();
        public TaskListEvents get_TaskListEvents(string Filter) => throw NS();
        public DocumentEvents get_DocumentEvents(Document Document) => throw NS();
        public TextEditorEvents get_TextEditorEvents(TextDocument TextDocumentFilter) => throw NS();
        public object GetObject(string Name) => throw NS();
    }

#pragma warning disable 67 // events of the interfaces that the stand-in never raises
    public sealed class SolutionEventsImpl : SolutionEvents
    {
        public event _dispSolutionEvents_OpenedEventHandler Opened;
        public event _dispSolutionEvents_BeforeClosingEventHandler BeforeClosing;
        public event _dispSolutionEvents_AfterClosingEventHandler AfterClosing;
        public event _dispSolutionEvents_QueryCloseSolutionEventHandler QueryCloseSolution;
        public event _dispSolutionEvents_RenamedEventHandler Renamed;
        public event _dispSolutionEvents_ProjectAddedEventHandler ProjectAdded;
        public event _dispSolutionEvents_ProjectRemovedEventHandler ProjectRemoved;
        public event _dispSolutionEvents_ProjectRenamedEventHandler ProjectRenamed;
        internal void RaiseOpened() => Opened?.Invoke();
        internal void RaiseAfterClosing() => AfterClosing?.Invoke();
        internal void RaiseProjectAdded(Project p) => ProjectAdded?.Invoke(p);
        internal void RaiseProjectRemoved(Project p) => ProjectRemoved?.Invoke(p);
        internal void RaiseProjectRenamed(Project p, string oldName) => ProjectRenamed?.Invoke(p, oldName);
    }

    public sealed class WindowEventsImpl : WindowEvents
    {
        public event _dispWindowEvents_WindowClosingEventHandler WindowClosing;
        public event _dispWindowEvents_WindowMovedEventHandler WindowMoved;
        public event _dispWindowEvents_WindowActivatedEventHandler WindowActivated;
        public event _dispWindowEvents_WindowCreatedEventHandler WindowCreated;
        internal void Raise(Window got, Window lost) => WindowActivated?.Invoke(got, lost);
    }

    public sealed class BuildEventsImpl : BuildEvents
    {
        public event _dispBuildEvents_OnBuildBeginEventHandler OnBuildBegin;
        public event _dispBuildEvents_OnBuildDoneEventHandler OnBuildDone;
        public event _dispBuildEvents_OnBuildProjConfigBeginEventHandler OnBuildProjConfigBegin;
        public event _dispBuildEvents_OnBuildProjConfigDoneEventHandler OnBuildProjConfigDone;
        internal void RaiseBegin(vsBuildScope scope, vsBuildAction action) => OnBuildBegin?.Invoke(scope, action);
    }
#pragma warning restore 67

    /// <summary>The documents of the open editor and designer windows.</summary>
    public sealed class DocumentsImpl : Documents
    {
        readonly DteImpl dte;
        public DocumentsImpl(DteImpl dte) { this.dte = dte; }
        List<Document> List => Shell.DocumentWindows.Select(w => w.Document).Where(d => d != null).Distinct().ToList();
        public int Count => List.Count;
        public IEnumerator GetEnumerator() => List.GetEnumerator();
        public Document Item(object index) => index is string s
            ? List.FirstOrDefault(d => SamePath(d.FullName, FullPath(s)) || d.Name == s) ?? throw new ArgumentException(s)
            : List[Convert.ToInt32(index) - 1];
        public void SaveAll() => dte.ExecuteCommand("File.SaveAll");
        public DTE DTE => dte;
        public DTE Parent => dte;
        public Document Add(string Kind) => throw NS();
        public void CloseAll(vsSaveChanges Save) => throw NS();
        public Document Open(string PathName, string Kind, bool ReadOnly) => throw NS();
    }

    public sealed class ItemOperationsImpl : ItemOperations
    {
        readonly DteImpl dte;
        public ItemOperationsImpl(DteImpl dte) { this.dte = dte; }
        /// <summary>
        /// ViewKind is ignored here, and the file always opens in a text editor window. Visual
        /// Studio opens the view that is asked for, such as a designer.
        /// </summary>
        public Window OpenFile(string FileName, string ViewKind = Constants.vsViewKindPrimary) => dte.OpenFile(FileName);
        public DTE DTE => dte;
        public DTE Parent => dte;
        public vsPromptResult PromptToSave => throw NS();
        public Window NewFile(string Item, string Name, string ViewKind) => throw NS();
        public bool IsFileOpen(string FileName, string ViewKind) => throw NS();
        public ProjectItem AddExistingItem(string FileName) => throw NS();
        public ProjectItem AddNewItem(string Item, string Name) => throw NS();
        public Window Navigate(string URL, vsNavigateOptions Options) => throw NS();
    }
}
