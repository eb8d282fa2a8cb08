using System;
using System.Windows.Forms;

namespace metaIPod
{
    /// <summary>
    /// Edit > Preferences: disk-mode hijacking (My.Settings, read by PodFinder) and the folder scan
    /// for lost tracks (GlobalVars, read by MainWindow). OK saves both; Cancel keeps them.
    /// </summary>
    public class DLG_Preferences : Form
    {
        public DLG_Preferences()
        {
            InitializeComponent();
            Load += new EventHandler(DLG_Preferences_Load);
        }

        private void DLG_Preferences_Load(object sender, EventArgs e)
        {
            chk_enableDiskModeHijacking.Checked = My.MySettings.Default.enableDiskModeHijacking;
            chk_scanForLostTracks.Checked = GlobalVars.scanForLostTracksEnabled;
        }

        private void OK_Button_Click(object sender, EventArgs e)
        {
            My.MySettings.Default.enableDiskModeHijacking = chk_enableDiskModeHijacking.Checked;
            My.MySettings.Default.Save();
            GlobalVars.scanForLostTracksEnabled = chk_scanForLostTracks.Checked;
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        private void Cancel_Button_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        private void InitializeComponent()
        {
            this.chk_enableDiskModeHijacking = new System.Windows.Forms.CheckBox();
            this.chk_scanForLostTracks = new System.Windows.Forms.CheckBox();
            this.OK_Button = new System.Windows.Forms.Button();
            this.Cancel_Button = new System.Windows.Forms.Button();
            this.SuspendLayout();
            //
            //chk_enableDiskModeHijacking
            //
            this.chk_enableDiskModeHijacking.Location = new System.Drawing.Point(12, 12);
            this.chk_enableDiskModeHijacking.Name = "chk_enableDiskModeHijacking";
            this.chk_enableDiskModeHijacking.Size = new System.Drawing.Size(300, 24);
            this.chk_enableDiskModeHijacking.Text = "Enable disk mode hijacking for iPods";
            //
            //chk_scanForLostTracks
            //
            this.chk_scanForLostTracks.Location = new System.Drawing.Point(12, 42);
            this.chk_scanForLostTracks.Name = "chk_scanForLostTracks";
            this.chk_scanForLostTracks.Size = new System.Drawing.Size(300, 24);
            this.chk_scanForLostTracks.Text = "Scan folders for lost tracks when analyzing";
            //
            //OK_Button
            //
            this.OK_Button.Location = new System.Drawing.Point(156, 80);
            this.OK_Button.Name = "OK_Button";
            this.OK_Button.Size = new System.Drawing.Size(75, 23);
            this.OK_Button.Text = "OK";
            this.OK_Button.Click += new System.EventHandler(this.OK_Button_Click);
            //
            //Cancel_Button
            //
            this.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.Cancel_Button.Location = new System.Drawing.Point(237, 80);
            this.Cancel_Button.Name = "Cancel_Button";
            this.Cancel_Button.Size = new System.Drawing.Size(75, 23);
            this.Cancel_Button.Text = "Cancel";
            this.Cancel_Button.Click += new System.EventHandler(this.Cancel_Button_Click);
            //
            //DLG_Preferences
            //
            this.AcceptButton = this.OK_Button;
            this.CancelButton = this.Cancel_Button;
            this.ClientSize = new System.Drawing.Size(324, 115);
            this.Controls.Add(this.chk_enableDiskModeHijacking);
            this.Controls.Add(this.chk_scanForLostTracks);
            this.Controls.Add(this.OK_Button);
            this.Controls.Add(this.Cancel_Button);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "DLG_Preferences";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Preferences";
            this.ResumeLayout(false);
        }

        internal CheckBox chk_enableDiskModeHijacking;
        internal CheckBox chk_scanForLostTracks;
        internal Button OK_Button;
        internal Button Cancel_Button;
    }
}
