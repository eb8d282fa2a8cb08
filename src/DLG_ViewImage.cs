using System;
using System.Drawing;
using System.Windows.Forms;

namespace metaIPod
{
    /// <summary>
    /// Shows album art at its full size ("enlarge" in the track details window).
    /// </summary>
    public class DLG_ViewImage : Form
    {
        public DLG_ViewImage()
        {
            InitializeComponent();
        }

        public void ShowWithImage(Image image)
        {
            // A copy: the details window disposes its image when it loads the next track.
            picBox_Image.Image = image == null ? null : new Bitmap(image);
            if (image != null)
            {
                this.ClientSize = image.Size;
            }
            this.Show();
        }

        private void InitializeComponent()
        {
            this.picBox_Image = new System.Windows.Forms.PictureBox();
            this.SuspendLayout();
            //
            //picBox_Image
            //
            this.picBox_Image.Dock = System.Windows.Forms.DockStyle.Fill;
            this.picBox_Image.Name = "picBox_Image";
            this.picBox_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            //
            //DLG_ViewImage
            //
            this.ClientSize = new System.Drawing.Size(300, 300);
            this.Controls.Add(this.picBox_Image);
            this.Name = "DLG_ViewImage";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Album Art";
            this.ResumeLayout(false);
        }

        internal PictureBox picBox_Image;
    }
}
