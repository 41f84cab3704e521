// Stand-in for Visual Studio: the main window (menus, Solution Explorer, tool windows, editor and designer tabs, output pane).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using EnvDTE;

namespace VSHost
{
    public sealed class MainForm : Form
    {
        readonly DteImpl dte;
        readonly TreeView explorer = new TreeView { Dock = DockStyle.Fill, LabelEdit = true, HideSelection = false };
        readonly TabControl tools = new TabControl { Dock = DockStyle.Fill };
        readonly TabControl explorerTabs = new TabControl { Dock = DockStyle.Fill };
        readonly TabControl docs = new TabControl { Dock = DockStyle.Fill };
        readonly TextBox output = new TextBox { Dock = DockStyle.Fill, Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, WordWrap = false, Font = new Font(FontFamily.GenericMonospace, 9) };
        readonly ComboBox panes = new ComboBox { Dock = DockStyle.Top, DropDownStyle = ComboBoxStyle.DropDownList };
        readonly ToolStripMenuItem toolsMenu = new ToolStripMenuItem("&Tools");
        readonly Dictionary<Window, TabPage> pages = new Dictionary<Window, TabPage>();
        bool closing;

        public MainForm(DteImpl dte)
        {
            this.dte = dte;
            Text = "Visual Studio stand-in";
            Size = new Size(1100, 760);
            var menu = new MenuStrip();
            var file = new ToolStripMenuItem("&File");
            file.DropDownItems.Add("&Open Solution...", null, (s, e) => Ask("Solutions (*.sln)|*.sln", dte.Solution.Open));
            file.DropDownItems.Add("&Close Solution", null, (s, e) => Try(() => dte.Solution.Close(true)));
            file.DropDownItems.Add("Add &Existing Project...", null, (s, e) => Ask("Projects (*.vbproj;*.csproj;*.vcproj)|*.vbproj;*.csproj;*.vcproj", f => dte.Solution.AddFromFile(f, false)));
            file.DropDownItems.Add("Save A&ll", null, (s, e) => Try(() => dte.ExecuteCommand("File.SaveAll")));
            file.DropDownItems.Add("E&xit", null, (s, e) => Close());
            var build = new ToolStripMenuItem("&Build");
            build.DropDownItems.Add("&Build Solution", null, (s, e) => Try(() => dte.Build()));
            toolsMenu.DropDownItems.Add("(none)");
            toolsMenu.DropDownOpening += (s, e) => FillTools();
            menu.Items.AddRange(new ToolStripItem[] { file, build, toolsMenu });

            var explorerPage = new TabPage("Solution Explorer");
            explorerPage.Controls.Add(explorer);
            explorerTabs.TabPages.Add(explorerPage);
            // Solution Explorer docks above the add-ins' tool windows, so activating it hides none of them.
            var left = new SplitContainer { Dock = DockStyle.Fill, Orientation = Orientation.Horizontal };
            left.Panel1.Controls.Add(explorerTabs);
            left.Panel2.Controls.Add(tools);
            var outputPanel = new Panel { Dock = DockStyle.Fill };
            outputPanel.Controls.Add(output);
            outputPanel.Controls.Add(panes);
            var right = new SplitContainer { Dock = DockStyle.Fill, Orientation = Orientation.Horizontal };
            right.Panel1.Controls.Add(docs);
            right.Panel2.Controls.Add(outputPanel);
            var main = new SplitContainer { Dock = DockStyle.Fill };
            main.Panel1.Controls.Add(left);
            main.Panel2.Controls.Add(right);
            Controls.Add(main);
            Controls.Add(menu);
            MainMenuStrip = menu;
            Load += (s, e) => { main.SplitterDistance = 340; right.SplitterDistance = right.Height - 200; left.SplitterDistance = 220; };

            var explorerMenu = new ContextMenuStrip();
            explorerMenu.Items.Add("&Remove", null, (s, e) => Try(() => dte.Solution.Remove((Project)Selected.Target)));
            explorerMenu.Items.Add("Rena&me", null, (s, e) => explorer.SelectedNode.BeginEdit());
            // The context menu opens only on project nodes and offers just Remove and Rename,
            // whereas Visual Studio's Solution Explorer also has menus on solution and item nodes.
            explorerMenu.Opening += (s, e) => e.Cancel = !(Selected?.Target is ProjectImpl);
            explorer.ContextMenuStrip = explorerMenu;
            explorer.NodeMouseClick += (s, e) => explorer.SelectedNode = e.Node;
            explorer.AfterSelect += (s, e) => Selected?.Select(vsUISelectionType.vsUISelectionTypeSelect);
            explorer.BeforeLabelEdit += (s, e) => e.CancelEdit = !(((UIHierarchyItemImpl)e.Node.Tag).Target is ProjectImpl);
            explorer.AfterLabelEdit += (s, e) =>
            {
                e.CancelEdit = true;
                if (!string.IsNullOrEmpty(e.Label)) Try(() => ((ProjectImpl)((UIHierarchyItemImpl)e.Node.Tag).Target).Name = e.Label);
            };
            explorer.NodeMouseDoubleClick += (s, e) => { if (((UIHierarchyItemImpl)e.Node.Tag).Target is ItemImpl i && i.Kind == ItemImpl.File) Try(() => Open(i)); };
            docs.SelectedIndexChanged += (s, e) => { if (docs.SelectedTab?.Tag is Window w) Shell.ActivateWindow(w); };
            panes.SelectedIndexChanged += (s, e) => (panes.SelectedItem as OutputPane)?.Activate();
            panes.DisplayMember = "Name";

            dte.SolutionChanged += FillExplorer;
            dte.ToolWindowShown += ShowTool;
            dte.WindowsImpl.ToolWindowClosed += w => Drop(w, tools);
            dte.WindowsImpl.Output.PaneChanged += PaneChanged;
            Shell.WindowAdded += DocumentAdded;
            Shell.WindowRemoved += w => Drop(w, docs);
            Shell.WindowActivated += (got, lost) => { if (got != null && pages.TryGetValue(got, out var page)) docs.SelectedTab = page; };
        }

        UIHierarchyItemImpl Selected => explorer.SelectedNode?.Tag as UIHierarchyItemImpl;

        /// <summary>Opens a file: a designable SubType in the designer, anything else in the text editor.</summary>
        void Open(ItemImpl item)
        {
            var sub = item.Properties.Item("SubType").Value as string;
            // Only a Form or UserControl SubType opens in the designer here, whereas Visual Studio
            // also opens a Component SubType on its component design surface.
            var w = sub == "Form" || sub == "UserControl" ? item.Open(Constants.vsViewKindDesigner) : dte.OpenFile(item.Path);
            w.Activate();
        }

        void Try(Action action)
        {
            try { action(); }
            catch (Exception ex) { dte.Output("Host", ex.GetType().Name + ": " + ex.Message); }
        }

        void Ask(string filter, Action<string> action)
        {
            using (var dlg = new OpenFileDialog { Filter = filter })
                if (dlg.ShowDialog(this) == DialogResult.OK) Try(() => action(dlg.FileName));
        }

        /// <summary>The Tools menu: the visible controls of the Tools command bar, enabled by their command's QueryStatus.</summary>
        void FillTools()
        {
            toolsMenu.DropDownItems.Clear();
            // Only the add-ins' commands on the Tools command bar are listed, whereas Visual
            // Studio's own Tools menu also carries its built-in commands.
            foreach (var c in dte.CommandBarsImpl.List.First(b => b.Name == "Tools").Controls.Where(c => c.Visible))
            {
                var command = c.Command;
                toolsMenu.DropDownItems.Add(new ToolStripMenuItem(c.Caption, null, (s, e) => Try(() => command.Exec())) { Enabled = command.IsAvailable });
            }
            if (toolsMenu.DropDownItems.Count == 0) toolsMenu.DropDownItems.Add(new ToolStripMenuItem("(no add-in commands)") { Enabled = false });
        }

        void FillExplorer()
        {
            explorer.BeginUpdate();
            explorer.Nodes.Clear();
            void Add(TreeNodeCollection nodes, UIHierarchyItemImpl item, int depth)
            {
                var node = nodes.Add(item.Name);
                node.Tag = item;
                foreach (UIHierarchyItemImpl child in item.UIHierarchyItems) Add(node.Nodes, child, depth + 1);
                if (depth < 2) node.Expand();
            }
            foreach (UIHierarchyItemImpl root in dte.WindowsImpl.Hierarchy.UIHierarchyItems) Add(explorer.Nodes, root, 0);
            explorer.EndUpdate();
        }

        void ShowTool(ToolWindow w)
        {
            if (w.View == null)
            {
                if (w == dte.WindowsImpl.SolutionExplorer) explorerTabs.SelectedIndex = 0;
                return;
            }
            if (!pages.TryGetValue(w, out var page))
            {
                page = pages[w] = new TabPage(w.Caption) { Tag = w };
                w.View.Dock = DockStyle.Fill;
                page.Controls.Add(w.View);
                tools.TabPages.Add(page);
            }
            tools.SelectedTab = page;
        }

        void DocumentAdded(Window w, Control view, string caption)
        {
            var page = pages[w] = new TabPage(caption) { Tag = w };
            view.Dock = DockStyle.Fill;
            page.Controls.Add(view);
            docs.TabPages.Add(page);
            docs.SelectedTab = page;
        }

        /// <summary>Marked before the add-in disconnects: the windows it closes then go with the form, whose emptied tab controls Mono can't paint.</summary>
        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            closing = true;
            base.OnFormClosing(e);
        }

        void Drop(Window w, TabControl tabs)
        {
            if (closing || !pages.TryGetValue(w, out var page)) return;
            pages.Remove(w);
            tabs.TabPages.Remove(page);
        }

        void PaneChanged(OutputPane pane)
        {
            if (!panes.Items.Contains(pane)) panes.Items.Add(pane);
            if (pane != dte.WindowsImpl.Output.Active) return;
            if (panes.SelectedItem != pane) panes.SelectedItem = pane;
            output.Text = pane.Text.ToString();
            output.SelectionStart = output.TextLength;
            output.ScrollToCaret();
        }
    }
}
