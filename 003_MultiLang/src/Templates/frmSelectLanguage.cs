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
    public class frmSelectLanguage : System.Windows.Forms.Form
    {
        private System.Windows.Forms.ListBox lstLanguages;
        private System.Windows.Forms.Button btOk;
        private System.Windows.Forms.Button btCancel;
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components = null;

        public frmSelectLanguage()
        {
            //
            // Required for Windows Form Designer support
            //
            InitializeComponent();

            // A subfolder of the program folder counts as a language only if it holds the
            // satellite assembly named after this one. Its folder name becomes the culture, so a
            // folder that holds such a file but whose name is no culture makes the CultureInfo
            // constructor throw.
            string sat = Assembly.GetExecutingAssembly().GetName().Name + ".resources.dll";
            lstLanguages.Items.Add(CultureInfo.InvariantCulture);
            foreach (string d in Directory.GetDirectories(Application.StartupPath))
                if (File.Exists(Path.Combine(d, sat))) lstLanguages.Items.Add(new CultureInfo(Path.GetFileName(d)));
            // ListBox finds the item by equality, so the exact UI culture must be listed. With
            // de-DE current and only a de folder, nothing is selected, and OK then changes nothing
            // because of the null check in btOk_Click.
            lstLanguages.SelectedItem = Thread.CurrentThread.CurrentUICulture;
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose( bool disposing )
        {
            if( disposing )
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose( disposing );
        }

        #region Windows Form Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.lstLanguages = new System.Windows.Forms.ListBox();
            this.btOk = new System.Windows.Forms.Button();
            this.btCancel = new System.Windows.Forms.Button();
            this.SuspendLayout();
            //
            // lstLanguages
            //
            this.lstLanguages.DisplayMember = "NativeName";
            this.lstLanguages.Location = new System.Drawing.Point(10, 10);
            this.lstLanguages.Name = "lstLanguages";
            this.lstLanguages.Size = new System.Drawing.Size(240, 186);
            this.lstLanguages.TabIndex = 0;
            //
            // btOk
            //
            this.btOk.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btOk.Location = new System.Drawing.Point(94, 205);
            this.btOk.Name = "btOk";
            this.btOk.Size = new System.Drawing.Size(75, 23);
            this.btOk.TabIndex = 1;
            this.btOk.Text = "OK";
            this.btOk.Click += new System.EventHandler(this.btOk_Click);
            //
            // btCancel
            //
            this.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btCancel.Location = new System.Drawing.Point(175, 205);
            this.btCancel.Name = "btCancel";
            this.btCancel.Size = new System.Drawing.Size(75, 23);
            this.btCancel.TabIndex = 2;
            this.btCancel.Text = "Cancel";
            //
            // frmSelectLanguage
            //
            this.AcceptButton = this.btOk;
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.CancelButton = this.btCancel;
            this.ClientSize = new System.Drawing.Size(260, 240);
            this.Controls.Add(this.btCancel);
            this.Controls.Add(this.btOk);
            this.Controls.Add(this.lstLanguages);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Name = "frmSelectLanguage";
            this.Text = "Select Language";
            this.ResumeLayout(false);

        }
        #endregion

        private void btOk_Click(object sender, System.EventArgs e)
        {
            if (lstLanguages.SelectedItem != null)
            {
                // Only this thread's UI culture changes. ml.ResMgr lookups made on this thread now
                // pick the chosen satellite, or the neutral resources for the invariant entry.
                Thread.CurrentThread.CurrentUICulture = (CultureInfo)lstLanguages.SelectedItem;
                MLRuntime.MLRuntime.BroadcastLanguageChanged();
            }
        }
    }
}
