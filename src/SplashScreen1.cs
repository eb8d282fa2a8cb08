using System;
using System.Drawing;
using System.Windows.Forms;

namespace metaIPod
{
    /// <summary>
    /// The splash that MyApplication shows while MainWindow loads. updateStatusText may be called
    /// from any thread, and does nothing once the splash has closed.
    /// </summary>
    public class SplashScreen1 : Form
    {
        private static SplashScreen1 current;

        public SplashScreen1()
        {
            InitializeComponent();
            current = this;
        }

        public static void updateStatusText(string statusText)
        {
            SplashScreen1 splash = current;
            if (splash == null || splash.IsDisposed || !splash.IsHandleCreated)
            {
                return;
            }
            try
            {
                if (splash.InvokeRequired)
                {
                    splash.BeginInvoke(new Action<string>(splash.setStatusText), statusText);
                }
                else
                {
                    splash.setStatusText(statusText);
                }
            }
            catch (InvalidOperationException ex)
            {
                //The splash closed meanwhile
            }
        }

        private void setStatusText(string statusText)
        {
            if (!IsDisposed)
            {
                lbl_Status.Text = statusText;
                lbl_Status.Refresh();
            }
        }

        private void InitializeComponent()
        {
            this.lbl_Title = new System.Windows.Forms.Label();
            this.lbl_Status = new System.Windows.Forms.Label();
            this.SuspendLayout();
            //
            //lbl_Title
            //
            this.lbl_Title.Font = new System.Drawing.Font("Microsoft Sans Serif", 18f, System.Drawing.FontStyle.Bold);
            this.lbl_Title.Location = new System.Drawing.Point(12, 30);
            this.lbl_Title.Name = "lbl_Title";
            this.lbl_Title.Size = new System.Drawing.Size(376, 40);
            this.lbl_Title.Text = "meta-iPod";
            this.lbl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lbl_Status
            //
            this.lbl_Status.Location = new System.Drawing.Point(12, 110);
            this.lbl_Status.Name = "lbl_Status";
            this.lbl_Status.Size = new System.Drawing.Size(376, 20);
            this.lbl_Status.Text = "";
            this.lbl_Status.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //SplashScreen1
            //
            this.ClientSize = new System.Drawing.Size(400, 150);
            this.Controls.Add(this.lbl_Title);
            this.Controls.Add(this.lbl_Status);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Name = "SplashScreen1";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "meta-iPod";
            this.ResumeLayout(false);
        }

        internal Label lbl_Title;
        internal Label lbl_Status;
    }
}
