// frmSelectLanguage: lists the program's languages (the neutral one and each satellite folder beside
// the program); OK makes the selected one the UI culture and tells the forms through MLRuntime.
using System;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;

namespace MultiLang
{
    public class frmSelectLanguage : Form
    {
        private ListBox lstLanguages = new ListBox();
        private Button btOk = new Button();
        private Button btCancel = new Button();

        public frmSelectLanguage()
        {
            string sat = Assembly.GetExecutingAssembly().GetName().Name + ".resources.dll";
            Text = "Select Language";
            ClientSize = new System.Drawing.Size(260, 240);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            lstLanguages.SetBounds(10, 10, 240, 185);
            lstLanguages.DisplayMember = "NativeName";
            lstLanguages.Items.Add(CultureInfo.InvariantCulture);
            foreach (string d in Directory.GetDirectories(Application.StartupPath))
                if (File.Exists(Path.Combine(d, sat))) lstLanguages.Items.Add(new CultureInfo(Path.GetFileName(d)));
            lstLanguages.SelectedItem = Thread.CurrentThread.CurrentUICulture;
            btOk.Text = "OK";
            btOk.SetBounds(94, 205, 75, 23);
            btOk.DialogResult = DialogResult.OK;
            btOk.Click += new EventHandler(btOk_Click);
            btCancel.Text = "Cancel";
            btCancel.SetBounds(175, 205, 75, 23);
            btCancel.DialogResult = DialogResult.Cancel;
            Controls.AddRange(new Control[] { lstLanguages, btOk, btCancel });
            AcceptButton = btOk;
            CancelButton = btCancel;
        }

        private void btOk_Click(object sender, EventArgs e)
        {
            if (lstLanguages.SelectedItem != null)
            {
                Thread.CurrentThread.CurrentUICulture = (CultureInfo)lstLanguages.SelectedItem;
                MLRuntime.MLRuntime.BroadcastLanguageChanged();
            }
        }
    }
}
