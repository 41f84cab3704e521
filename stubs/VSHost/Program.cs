// Stand-in for Visual Studio: the start program (see README).
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Extensibility;

namespace VSHost
{
    static class Program
    {
        const string AddInProgId = "MultiLangVS2002.Connect";
        /// <summary>Visual Studio keeps an add-in's named commands and their Tools-menu entries from one start to the next: here one line per command, name and button text.</summary>
        static readonly string CommandTable = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "VSHost", "commands.txt");

        /// <summary>Opens the solution named on the command line, connects the add-in found beside the host, shows the main window.</summary>
        [STAThread]
        static void Main(string[] args)
        {
            Application.EnableVisualStyles();
            var dte = new DteImpl();
            Shell.Dte = dte;
            var form = new MainForm(dte);
            IDTExtensibility2 addIn = null;
            Array custom = new object[0];
            form.Shown += (s, e) =>
            {
                if (args.Length > 0) dte.Solution.Open(args[0]);
                var beside = Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll").Select(f =>
                {
                    try { return Assembly.LoadFrom(f); } catch (BadImageFormatException) { return null; }
                }).Where(a => a != null);
                var type = Util.FindProgId(beside, AddInProgId);
                if (type == null)
                {
                    dte.Output("Host", "No class with ProgId " + AddInProgId + " among the assemblies beside the host: running without the add-in.");
                    return;
                }
                addIn = (IDTExtensibility2)Activator.CreateInstance(type);
                var inst = new AddInImpl(dte, AddInProgId, addIn);
                var tools = dte.CommandBarsImpl.List.First(b => b.Name == "Tools");
                object[] none = null;
                foreach (var line in File.Exists(CommandTable) ? File.ReadAllLines(CommandTable) : new string[0])
                    ((CommandImpl)dte.Commands.AddNamedCommand(inst, line.Split('\t')[0].Substring(AddInProgId.Length + 1), line.Split('\t')[1], null, false, 0, ref none, 0)).AddControl(tools);
                // Visual Studio connects an add-in loaded at startup with ext_cm_Startup and calls
                // OnStartupComplete only for such add-ins, while this stub passes
                // ext_cm_AfterStartup and still calls OnStartupComplete.
                addIn.OnConnection(dte, ext_ConnectMode.ext_cm_AfterStartup, inst, ref custom);
                addIn.OnStartupComplete(ref custom);
            };
            form.FormClosing += (s, e) =>
            {
                if (addIn == null) return;
                addIn.OnBeginShutdown(ref custom);
                addIn.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, ref custom);
                addIn = null;
                Directory.CreateDirectory(Path.GetDirectoryName(CommandTable));
                File.WriteAllLines(CommandTable, dte.CommandBarsImpl.List.First(b => b.Name == "Tools").Controls.Where(c => c.Command.AddIn != null).Select(c => c.Command.Name + "\t" + c.Caption));
            };
            Application.Run(form);
        }
    }
}
