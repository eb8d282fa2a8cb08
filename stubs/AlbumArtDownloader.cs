// Stand-in for the outside album-art search program (AlbumArtDownloader.MainForm): a plain dialog
// where the user picks an image file; OK saves it as "folder.jpg" (JPEG) in the transfer location.
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;

namespace AlbumArtDownloader
{
    public class MainForm : Form
    {
        readonly TextBox artistBox = new TextBox { Width = 250 };
        readonly TextBox albumBox = new TextBox { Width = 250 };
        readonly Label imageLabel = new Label { AutoSize = true, Text = "(no image)" };
        readonly Button okButton = new Button { Text = "OK", DialogResult = DialogResult.OK, Enabled = false };
        string imagePath;
        string transferLocation = "";

        public MainForm(string[] args)
        {
            Text = "Album Art";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            AutoSize = true;
            AutoSizeMode = AutoSizeMode.GrowAndShrink;
            var chooseButton = new Button { Text = "Choose image...", AutoSize = true };
            var cancelButton = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel };
            chooseButton.Click += (s, e) =>
            {
                using (var dialog = new OpenFileDialog { Filter = "Images|*.jpg;*.jpeg;*.png;*.bmp;*.gif|All files|*.*" })
                    if (dialog.ShowDialog(this) == DialogResult.OK)
                        ImagePath = dialog.FileName;
            };
            okButton.Click += (s, e) => SaveArt();
            AcceptButton = okButton;
            CancelButton = cancelButton;

            var layout = new TableLayoutPanel { ColumnCount = 2, AutoSize = true, Padding = new Padding(8) };
            layout.Controls.Add(new Label { Text = "Artist:", AutoSize = true });
            layout.Controls.Add(artistBox);
            layout.Controls.Add(new Label { Text = "Album:", AutoSize = true });
            layout.Controls.Add(albumBox);
            layout.Controls.Add(chooseButton);
            layout.Controls.Add(imageLabel);
            layout.Controls.Add(okButton);
            layout.Controls.Add(cancelButton);
            Controls.Add(layout);
        }

        // The picked image file; OK is enabled once there is one.
        public string ImagePath
        {
            get => imagePath;
            set
            {
                imagePath = value;
                imageLabel.Text = Path.GetFileName(value);
                okButton.Enabled = value != null;
            }
        }

        public void setArtistTextBox(string artist) => artistBox.Text = artist;
        public void setAlbumTextBox(string album) => albumBox.Text = album;
        public void setTransferLocation(string folder) => transferLocation = folder;

        // Saves the picked image as folder.jpg in the transfer location (what OK does).
        public void SaveArt()
        {
            // Written through a FileStream so the path goes through .NET's file layer (MONO_IOMAP
            // maps the caller's backslashes there), not straight to GDI+.
            using (Image image = Image.FromFile(ImagePath))
            using (FileStream file = File.Create(Path.Combine(transferLocation, "folder.jpg")))
                image.Save(file, ImageFormat.Jpeg);
        }
    }
}
