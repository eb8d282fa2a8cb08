/*
 * Lets the user attach album art to iTunes library tracks that lack it, staging each image found
 * as a pending file path on the track before anything is written to iTunes. Art comes from three
 * sources: a downloader dialog opened by double-clicking a listed track, a worker thread that
 * matches tracks by title and artist against connected iPods, and a worker thread that borrows art
 * from tracks with the same artist and album. Both workers read and write the shared
 * GlobalVars.iTunesLibraryTracks array and report progress through UpdatedStatusEvent, which
 * UpdateStatus moves onto the UI thread. OK tries to add each pending file to its iTunes track and
 * then recounts tracks without art; the Cancel button drops all pending paths.
 */
namespace metaIPod
{
    using System;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.IO;
    using System.Runtime.CompilerServices;
    using System.Threading;
    using System.Windows.Forms;
    using iTunesLib;
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;

    [DesignerGenerated]
    public class DLG_FixNoArtTracks : Form
    {
        private IContainer components;
        private TableLayoutPanel _TableLayoutPanel1;
        private Button _OK_Button;
        private Button _Cancel_Button;
        private ListView _ListView1;
        private ColumnHeader _ColumnHeader1;
        private ColumnHeader _ColumnHeader2;
        private ColumnHeader _ColumnHeader3;
        private ColumnHeader _ColumnHeader4;
        private CheckBox _CheckBox1;
        private ImageList _ImageList1;
        private Label _Label1;
        private Button _btn_ScanIPodForArt;
        private ProgressBar _ProgressBar1;
        private Label _lbl_statusTxt;
        private PictureBox _PictureBox1;
        private Button _btn_AutoSpreadArt;
        private ToolTip _ToolTip1;
        private CheckBox _chkbx_hideTracksWithArt;
        /// <summary>
        /// True from a worker's start until its last status event. Both workers share it, so the
        /// buttons start only one worker at a time, and UpdateStatus uses it to choose between
        /// showing progress and resetting the dialog.
        /// </summary>
        private bool isThreadAlive;
        /// <summary>
        /// Index of the last track a worker reached. It is written on the worker thread and copied
        /// into ProgressBar1.Value by UpdateStatus.
        /// </summary>
        private int iPodImageCountStatus;
        /// <summary>
        /// Backing delegate of statusUpdate. The workers call it directly and null-check it before
        /// each call.
        /// </summary>
        private UpdatedStatusHandler UpdatedStatusEvent;
        /// <summary>
        /// Set by a click on the scan button while a worker runs. scanForArt reads it before each
        /// track, and starting a new scan clears it.
        /// </summary>
        private bool scanCancelRequested;
        private string iTunesStatusMessage = "";
        /// <summary>
        /// Holds the result of refreshTracksWithOutAlbumCount. It is public and static, so it can
        /// be read without a dialog instance.
        /// </summary>
        public static int TracksWithoutAlbumArtCount = 0;
        private delegate void UpdatedStatusHandler();
        private delegate void UpdateStatusCallback();

        public DLG_FixNoArtTracks()
        {
            base.Load += new EventHandler(this.DLG_FixNoArtTracks_Load);
            // UpdateStatus is the handler both workers fire. Subscribing it here fills
            // UpdatedStatusEvent before any worker can start.
            this.statusUpdate += new UpdatedStatusHandler(this.UpdateStatus);
            base.Shown += new EventHandler(this.DLG_FixNoArtTracks_Shown);
            this.isThreadAlive = false;
            this.scanCancelRequested = false;
            this.iPodImageCountStatus = 0;
            this.iTunesStatusMessage = "";
            // InitializeComponent assigns the control properties, and their setters attach the
            // Click, DoubleClick, SelectedIndexChanged and CheckedChanged handlers. No other
            // wiring is needed.
            this.InitializeComponent();
        }

        [DebuggerNonUserCode]
        protected override void Dispose(bool disposing)
        {
            try
            {
                // ImageList1 and ToolTip1 are registered in components, so disposing it releases
                // them. The finally still runs base.Dispose if that call throws.
                if (disposing && (this.components != null))
                {
                    this.components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        /// <summary>
        /// Counts only tracks that lack art and also have a file location. Tracks without a
        /// location cannot take artwork from a file, so they are not counted.
        /// </summary>
        public static void refreshTracksWithOutAlbumCount()
        {
            int count = 0;
            // An empty array skips the loop and stores 0. For three tracks (no art, has location),
            // (no art, no location) and (art, has location), the count is 1.
            for (int i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++)
            {
                if (!GlobalVars.iTunesLibraryTracks[i].b_hasAlbumArt & GlobalVars.iTunesLibraryTracks[i].b_hasLocation)
                {
                    count++;
                }
            }
            TracksWithoutAlbumArtCount = count;
        }

        /// <summary>
        /// Runs on the UI thread when OK is clicked and writes each pending file into iTunes. A
        /// file whose path lies inside the temp folder, such as an iPod scan image, is first moved
        /// to an unused name in the artwork directory. A file already outside the temp folder is
        /// added from where it is.
        /// </summary>
        private void FixArtForTracksWithoutArt()
        {
            this.ProgressBar1.Value = 0;
            // Maximum is the track count and Value is set to the loop index, so values run from 0
            // to Length-1 and stay in range. With 3 tracks the bar steps 0, 1, 2.
            this.ProgressBar1.Maximum = GlobalVars.iTunesLibraryTracks.Length;
            this.ProgressBar1.Visible = true;
            this.lbl_statusTxt.Visible = true;
            this.lbl_statusTxt.Text = "Importing to iTunes...";
            this.lbl_statusTxt.Refresh();
            for (int i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++)
            {
                itLibTrack track = GlobalVars.iTunesLibraryTracks[i];
                if (track.tempArtworkLocation != null)
                {
                    try
                    {
                        // Contains is a plain substring test, so any path that includes the temp
                        // folder string counts as a temp file.
                        if (track.tempArtworkLocation.Contains(GlobalVars.tempFileFolderLocation))
                        {
                            try
                            {
                                string target = this.GetArtworkTargetPath(ref track.itTrackData);
                                try
                                {
                                    // If Move throws, Copy tries again and leaves the temp file
                                    // where it is. If Copy also throws, the empty catch keeps the
                                    // temp path and the track is still added from there.
                                    File.Move(track.tempArtworkLocation, target);
                                }
                                catch (Exception)
                                {
                                    File.Copy(track.tempArtworkLocation, target);
                                }
                                track.tempArtworkLocation = target;
                            }
                            catch (Exception)
                            {
                            }
                        }
                        // If iTunes rejects the file, the catch skips the next two lines. The
                        // track then keeps its pending path and stays marked as lacking art.
                        track.itTrackData.AddArtworkFromFile(track.tempArtworkLocation);
                        track.b_hasAlbumArt = true;
                        track.tempArtworkLocation = null;
                    }
                    catch (Exception)
                    {
                    }
                }
                this.ProgressBar1.Value = i;
                this.ProgressBar1.Refresh();
            }
        }

        private void OK_Button_Click(object sender, EventArgs e)
        {
            this.FixArtForTracksWithoutArt();
            // The recount runs after the art is applied, so TracksWithoutAlbumArtCount reflects
            // the tracks just marked as having art.
            refreshTracksWithOutAlbumCount();
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        private void Cancel_Button_Click(object sender, EventArgs e)
        {
            // Clears the pending path on every array element so no staged art reaches a later OK.
            // Files already copied into the artwork or temp folders stay on disk.
            for (int i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++)
            {
                GlobalVars.iTunesLibraryTracks[i].tempArtworkLocation = null;
            }
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        /// <summary>
        /// Lays out the designer controls. Assigning each control to its property runs the property
        /// setter, which also attaches that control's event handlers.
        /// </summary>
        [DebuggerStepThrough]
        private void InitializeComponent()
        {
            this.components = new Container();
            ComponentResourceManager manager = new ComponentResourceManager(typeof(DLG_FixNoArtTracks));
            this.TableLayoutPanel1 = new TableLayoutPanel();
            this.OK_Button = new Button();
            this.Cancel_Button = new Button();
            this.ListView1 = new ListView();
            this.ColumnHeader1 = new ColumnHeader();
            this.ColumnHeader2 = new ColumnHeader();
            this.ColumnHeader3 = new ColumnHeader();
            this.ColumnHeader4 = new ColumnHeader();
            this.ImageList1 = new ImageList(this.components);
            this.CheckBox1 = new CheckBox();
            this.Label1 = new Label();
            this.btn_ScanIPodForArt = new Button();
            this.ProgressBar1 = new ProgressBar();
            this.lbl_statusTxt = new Label();
            this.PictureBox1 = new PictureBox();
            this.btn_AutoSpreadArt = new Button();
            this.ToolTip1 = new ToolTip(this.components);
            this.chkbx_hideTracksWithArt = new CheckBox();
            this.TableLayoutPanel1.SuspendLayout();
            ((ISupportInitialize) this.PictureBox1).BeginInit();
            base.SuspendLayout();
            this.TableLayoutPanel1.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.TableLayoutPanel1.ColumnCount = 2;
            this.TableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50f));
            this.TableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50f));
            this.TableLayoutPanel1.Controls.Add(this.OK_Button, 0, 0);
            this.TableLayoutPanel1.Controls.Add(this.Cancel_Button, 1, 0);
            this.TableLayoutPanel1.Location = new Point(477, 302);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            this.TableLayoutPanel1.RowCount = 1;
            this.TableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 50f));
            this.TableLayoutPanel1.Size = new Size(146, 29);
            this.TableLayoutPanel1.TabIndex = 0;
            this.OK_Button.Anchor = AnchorStyles.None;
            this.OK_Button.Location = new Point(3, 3);
            this.OK_Button.Name = "OK_Button";
            this.OK_Button.Size = new Size(67, 23);
            this.OK_Button.TabIndex = 0;
            this.OK_Button.Text = "OK";
            this.Cancel_Button.Anchor = AnchorStyles.None;
            this.Cancel_Button.DialogResult = DialogResult.Cancel;
            this.Cancel_Button.Location = new Point(76, 3);
            this.Cancel_Button.Name = "Cancel_Button";
            this.Cancel_Button.Size = new Size(67, 23);
            this.Cancel_Button.TabIndex = 1;
            this.Cancel_Button.Text = "Cancel";
            this.ListView1.Columns.AddRange(new ColumnHeader[] { this.ColumnHeader1, this.ColumnHeader2, this.ColumnHeader3, this.ColumnHeader4 });
            this.ListView1.FullRowSelect = true;
            this.ListView1.Location = new Point(12, 34);
            this.ListView1.MultiSelect = false;
            this.ListView1.Name = "ListView1";
            this.ListView1.Size = new Size(375, 243);
            this.ListView1.SmallImageList = this.ImageList1;
            this.ListView1.TabIndex = 5;
            this.ListView1.UseCompatibleStateImageBehavior = false;
            this.ListView1.View = View.Details;
            this.ColumnHeader1.Text = "Title";
            this.ColumnHeader1.Width = 132;
            this.ColumnHeader2.Text = "Artist";
            this.ColumnHeader3.Text = "Album";
            this.ColumnHeader3.Width = 116;
            this.ColumnHeader4.Text = "Rating";
            this.ImageList1.ImageStream = (ImageListStreamer) manager.GetObject("ImageList1.ImageStream");
            this.ImageList1.TransparentColor = Color.Transparent;
            this.ImageList1.Images.SetKeyName(0, "16x16-star.png");
            this.ImageList1.Images.SetKeyName(1, "16x16-painBrush.png");
            this.CheckBox1.AutoSize = true;
            this.CheckBox1.Checked = true;
            this.CheckBox1.CheckState = CheckState.Checked;
            this.CheckBox1.Location = new Point(12, 314);
            this.CheckBox1.Name = "CheckBox1";
            this.CheckBox1.Size = new Size(214, 17);
            this.CheckBox1.TabIndex = 6;
            this.CheckBox1.Text = "Spread art to all tracks with album name";
            this.ToolTip1.SetToolTip(this.CheckBox1, "After finding artwork with Album Artwork Downloader, spread that art to tracks with same album name.");
            this.CheckBox1.UseVisualStyleBackColor = true;
            this.Label1.Location = new Point(9, 280);
            this.Label1.Name = "Label1";
            this.Label1.Size = new Size(374, 31);
            this.Label1.TabIndex = 7;
            this.Label1.Text = "Double-click a track to launch Artwork Downloader.  Once in Artwork Downloader, double-click the image you want to apply.";
            this.btn_ScanIPodForArt.Location = new Point(393, 215);
            this.btn_ScanIPodForArt.Name = "btn_ScanIPodForArt";
            this.btn_ScanIPodForArt.Size = new Size(128, 23);
            this.btn_ScanIPodForArt.TabIndex = 8;
            this.btn_ScanIPodForArt.Text = "Auto-scan iPod(s) for art";
            this.ToolTip1.SetToolTip(this.btn_ScanIPodForArt, "Searches connected iPods for match album art.");
            this.btn_ScanIPodForArt.UseVisualStyleBackColor = true;
            this.ProgressBar1.Location = new Point(393, 262);
            this.ProgressBar1.Name = "ProgressBar1";
            this.ProgressBar1.Size = new Size(227, 20);
            this.ProgressBar1.TabIndex = 9;
            this.ProgressBar1.Visible = false;
            this.lbl_statusTxt.Location = new Point(390, 241);
            this.lbl_statusTxt.Name = "lbl_statusTxt";
            this.lbl_statusTxt.Size = new Size(210, 18);
            this.lbl_statusTxt.TabIndex = 10;
            this.lbl_statusTxt.Text = "statusText";
            this.lbl_statusTxt.Visible = false;
            this.PictureBox1.Location = new Point(394, 12);
            this.PictureBox1.Name = "PictureBox1";
            this.PictureBox1.Size = new Size(226, 197);
            this.PictureBox1.SizeMode = PictureBoxSizeMode.Zoom;
            this.PictureBox1.TabIndex = 11;
            this.PictureBox1.TabStop = false;
            this.btn_AutoSpreadArt.Location = new Point(528, 216);
            this.btn_AutoSpreadArt.Name = "btn_AutoSpreadArt";
            this.btn_AutoSpreadArt.Size = new Size(92, 23);
            this.btn_AutoSpreadArt.TabIndex = 12;
            this.btn_AutoSpreadArt.Text = "Auto-spread art";
            this.ToolTip1.SetToolTip(this.btn_AutoSpreadArt, "Spread the art across albums.  ");
            this.btn_AutoSpreadArt.UseVisualStyleBackColor = true;
            this.chkbx_hideTracksWithArt.AutoSize = true;
            this.chkbx_hideTracksWithArt.Checked = true;
            this.chkbx_hideTracksWithArt.CheckState = CheckState.Checked;
            this.chkbx_hideTracksWithArt.Location = new Point(13, 11);
            this.chkbx_hideTracksWithArt.Name = "chkbx_hideTracksWithArt";
            this.chkbx_hideTracksWithArt.Size = new Size(214, 17);
            this.chkbx_hideTracksWithArt.TabIndex = 13;
            this.chkbx_hideTracksWithArt.Text = "Hide tracks that already have album art.";
            this.chkbx_hideTracksWithArt.UseVisualStyleBackColor = true;
            base.AcceptButton = this.OK_Button;
            this.AutoScaleDimensions = new SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            base.CancelButton = this.Cancel_Button;
            this.ClientSize = new Size(635, 343);
            base.Controls.Add(this.chkbx_hideTracksWithArt);
            base.Controls.Add(this.btn_AutoSpreadArt);
            base.Controls.Add(this.PictureBox1);
            base.Controls.Add(this.lbl_statusTxt);
            base.Controls.Add(this.ProgressBar1);
            base.Controls.Add(this.btn_ScanIPodForArt);
            base.Controls.Add(this.Label1);
            base.Controls.Add(this.CheckBox1);
            base.Controls.Add(this.ListView1);
            base.Controls.Add(this.TableLayoutPanel1);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            base.MaximizeBox = false;
            base.MinimizeBox = false;
            base.Name = "DLG_FixNoArtTracks";
            base.ShowInTaskbar = false;
            base.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Fix No Album Art Tracks";
            this.TableLayoutPanel1.ResumeLayout(false);
            ((ISupportInitialize) this.PictureBox1).EndInit();
            base.ResumeLayout(false);
            base.PerformLayout();
        }

        /// <summary>
        /// Builds one row with title, artist, album and a star rating. The iTunes rating runs from
        /// 0 to 100, so 80 / 20.0 shows as 4 and 50 as 2.5. Icon 0 ("16x16-star.png") marks a track
        /// with no pending art and icon 1 ("16x16-painBrush.png") marks one with a pending file.
        /// The track is stored in Tag so selection and double-click can reach it.
        /// </summary>
        private ListViewItem CreateListViewItem(ref itLibTrack track)
        {
            ListViewItem item = new ListViewItem(track.itTrackData.Name) {
                SubItems = { track.itTrackData.Artist, track.itTrackData.Album, Conversions.ToString(track.itTrackData.Rating / 20.0) }
            };
            if (track.tempArtworkLocation == null)
            {
                item.ImageIndex = 0;
            }
            else
            {
                item.ImageIndex = 1;
            }
            item.Tag = track;
            return item;
        }

        /// <summary>
        /// Rebuilds the list from the shared array, so it is called after anything that changes
        /// pending art or the filter. With the hide box checked, only tracks whose b_hasAlbumArt is
        /// false are listed. Tracks with pending art still appear, marked by the brush icon,
        /// because this dialog sets b_hasAlbumArt only when OK applies the art. Unlike the count,
        /// this list includes tracks without a file location.
        /// </summary>
        private void LoadTracks()
        {
            this.ListView1.Items.Clear();
            for (int i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++)
            {
                itLibTrack track = GlobalVars.iTunesLibraryTracks[i];
                if (this.chkbx_hideTracksWithArt.Checked)
                {
                    if (!track.b_hasAlbumArt)
                    {
                        ListViewItem item = this.CreateListViewItem(ref track);
                        this.ListView1.Items.Add(item);
                    }
                }
                else
                {
                    ListViewItem item2 = this.CreateListViewItem(ref track);
                    this.ListView1.Items.Add(item2);
                }
            }
        }

        private void DLG_FixNoArtTracks_Load(object sender, EventArgs e)
        {
            this.LoadTracks();
        }

        /// <summary>
        /// Returns a full file path in the artwork directory.
        /// </summary>
        private string GetArtworkTargetPath(ref IITFileOrCDTrack track)
        {
            string targetArtworkDirectory = GlobalVars.targetArtworkDirectory;
            // Builds the name "Album by Artist", replaces bad file name characters and removes any
            // backslash. The directory string is joined without a separator, so it must end with
            // one.
            string baseName = this.ReplaceInvalidPathCharacters(((track.Album + " by ") + track.Artist)).Replace(@"\", "");
            int i = 0;
            string path = targetArtworkDirectory + baseName + ".jpg";
            // Appends a counter until the name is free. If "Blue by Band.jpg" exists, the next
            // tries are "Blue by Band1.jpg", then "Blue by Band2.jpg", and so on. checked makes an
            // int overflow throw instead of wrapping.
            while (System.IO.File.Exists(path))
            {
                i = checked(i + 1);
                path = targetArtworkDirectory + baseName + Conversions.ToString(i) + ".jpg";
            }
            return path;
        }

        private string ReplaceInvalidPathCharacters(string stringForReplacement)
        {
            return TrackTransfer.replaceBadFileNameCharacters(stringForReplacement);
        }

        /// <summary>
        /// Handles a double-click on a track. It opens the art downloader with the track's album
        /// and artist and the temp folder as its save location. A folder.jpg found there afterwards
        /// is copied to a fresh name in the artwork directory and staged on the chosen track.
        /// </summary>
        private void setAlbumArt()
        {
            string[] args = new string[1];
            AlbumArtDownloader.MainForm form1 = new AlbumArtDownloader.MainForm(args);
            // Deleting any old folder.jpg first means a folder.jpg present after the downloader
            // closes comes from this session, not an earlier one.
            if (System.IO.File.Exists(GlobalVars.tempFileFolderLocation + "folder.jpg"))
            {
                System.IO.File.Delete(GlobalVars.tempFileFolderLocation + "folder.jpg");
            }
            // MultiSelect is off, so index 0 is the one selected row. This assumes a row is
            // selected; with none, SelectedItems[0] throws.
            itLibTrack item = (itLibTrack) this.ListView1.SelectedItems[0].Tag;
            IITFileOrCDTrack itTrackData = item.itTrackData;
            System.IO.Directory.CreateDirectory(GlobalVars.tempFileFolderLocation);
            form1.setAlbumTextBox(itTrackData.Album);
            form1.setArtistTextBox(itTrackData.Artist);
            form1.setTransferLocation(GlobalVars.tempFileFolderLocation);
            // ShowDialog blocks until the downloader closes, so the check below sees whatever the
            // downloader saved.
            form1.ShowDialog();
            string artPath = this.GetArtworkTargetPath(ref itTrackData);
            if (System.IO.File.Exists(GlobalVars.tempFileFolderLocation + "folder.jpg"))
            {
                System.IO.Directory.CreateDirectory(GlobalVars.targetArtworkDirectory);
                // Copy without overwrite succeeds here because artPath was chosen as an unused
                // name.
                System.IO.File.Copy(GlobalVars.tempFileFolderLocation + "folder.jpg", artPath);
                item.tempArtworkLocation = artPath;
                // With the spread box checked and a non-empty album, every track with the same
                // album name gets the same file path if it has neither art nor pending art. The
                // album name is compared case-sensitively and the artist is ignored. The
                // empty-album test keeps the art from spreading to every track that has no album.
                if (this.CheckBox1.Checked & (Operators.CompareString(itTrackData.Album, "", false) != 0))
                {
                    for (int i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++)
                    {
                        try
                        {
                            if (((Operators.CompareString(GlobalVars.iTunesLibraryTracks[i].itTrackData.Album, itTrackData.Album, false) == 0) & !GlobalVars.iTunesLibraryTracks[i].b_hasAlbumArt) & (GlobalVars.iTunesLibraryTracks[i].tempArtworkLocation == null))
                            {
                                GlobalVars.iTunesLibraryTracks[i].tempArtworkLocation = artPath;
                            }
                        }
                        catch (Exception)
                        {
                        }
                    }
                }
                // Reloads the list so the brush icon shows on the newly staged tracks. If no
                // folder.jpg appeared, the list is left as it was.
                this.LoadTracks();
            }
        }

        private void ListView1_DoubleClick(object sender, EventArgs e)
        {
            this.setAlbumArt();
        }

        /// <summary>
        /// Searches each connected iPod's track list for an entry whose name and artist equal the
        /// track's meta title and artist, and returns the first image found. A match without art
        /// lets the search go on, and null means no iPod had art for it. An empty title never
        /// matches, so untitled tracks are not paired by artist alone.
        /// </summary>
        private Image getAlbumArtForTrack(ref itLibTrack track)
        {
            int lastPod = GlobalVars.iPodList.Count - 1;
            for (int i = 0; i <= lastPod; i++)
            {
                PodTrack[] trackData = ((PodObject) GlobalVars.iPodList[i]).podDatabase.trackData;
                for (int j = 0; j <= trackData.Length - 1; j++)
                {
                    if (((Operators.CompareString(trackData[j].Name, track.metaTitle, false) == 0) & (Operators.CompareString(trackData[j].Artist, track.metaArtist, false) == 0)) & (Operators.CompareString(track.metaTitle, "", false) != 0))
                    {
                        PodObject podObject = (PodObject) GlobalVars.iPodList[i];
                        Image albumArtImage = ArtworkMethods.getAlbumArtImage(ref trackData[j], ref podObject);
                        // getAlbumArtImage takes the pod by ref. Storing it back into iPodList
                        // keeps any change that call made to it.
                        GlobalVars.iPodList[i] = podObject;
                        if (albumArtImage != null)
                        {
                            return albumArtImage;
                        }
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// Runs on a worker thread. scanCancelRequested is the cancel flag and is checked once per
        /// track. Setting isThreadAlive to false before the final event makes UpdateStatus take its
        /// reset branch.
        /// </summary>
        private void scanForArt()
        {
            int lastIndex = GlobalVars.iTunesLibraryTracks.Length - 1;
            for (int i = 0; i <= lastIndex; i++)
            {
                if (this.scanCancelRequested)
                {
                    break;
                }
                // Tracks that already have art or pending art are skipped, so a rescan does not
                // replace art chosen earlier. The status event fires only for the tracks that are
                // examined.
                if (!GlobalVars.iTunesLibraryTracks[i].b_hasAlbumArt & (GlobalVars.iTunesLibraryTracks[i].tempArtworkLocation == null))
                {
                    Image albumArtForTrack = this.getAlbumArtForTrack(ref GlobalVars.iTunesLibraryTracks[i]);
                    if (albumArtForTrack != null)
                    {
                        try
                        {
                            // Files are named by array index, so track 12 is saved as
                            // iPodImages\12.jpg under the temp folder. Any file of that name from
                            // an earlier scan is deleted first. OK later moves these files out of
                            // the temp folder.
                            string path = GlobalVars.tempFileFolderLocation + @"iPodImages\" + Conversions.ToString(i) + ".jpg";
                            if (System.IO.File.Exists(path))
                            {
                                System.IO.File.Delete(path);
                            }
                            System.IO.Directory.CreateDirectory(GlobalVars.tempFileFolderLocation + "iPodImages");
                            albumArtForTrack.Save(path, ImageFormat.Jpeg);
                            GlobalVars.iTunesLibraryTracks[i].tempArtworkLocation = path;
                        }
                        catch (Exception)
                        {
                        }
                        // Dispose runs whether or not the save worked, so the image is released
                        // either way.
                        albumArtForTrack.Dispose();
                    }
                    if (this.UpdatedStatusEvent != null)
                    {
                        this.UpdatedStatusEvent();
                    }
                }
                // This is set after the event fires, so the bar shows the previous index until the
                // next event.
                this.iPodImageCountStatus = i;
            }
            this.isThreadAlive = false;
            if (this.UpdatedStatusEvent != null)
            {
                this.UpdatedStatusEvent();
            }
        }

        /// <summary>
        /// The same button starts and cancels a scan. While a worker runs, a click only sets the
        /// cancel flag, and scanForArt stops before its next track. spreadArtAcrossAlbums does not
        /// read the flag.
        /// </summary>
        private void btn_ScanIPodForArt_Click(object sender, EventArgs e)
        {
            if (this.isThreadAlive)
            {
                this.scanCancelRequested = true;
                return;
            }
            this.scanCancelRequested = false;
            this.btn_ScanIPodForArt.Text = "Cancel";
            this.iPodImageCountStatus = 0;
            this.ProgressBar1.Maximum = GlobalVars.iTunesLibraryTracks.Length;
            // isThreadAlive is set before Start so the worker's first status event takes the
            // progress branch of UpdateStatus.
            this.isThreadAlive = true;
            Thread thread = new Thread(new ThreadStart(this.scanForArt));
            thread.Start();
        }

        /// <summary>
        /// The custom accessors store handlers in UpdatedStatusEvent under a lock on the form. The
        /// workers invoke that field directly instead of raising the event.
        /// </summary>
        private event UpdatedStatusHandler statusUpdate
        {
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            add
            {
                this.UpdatedStatusEvent = (UpdatedStatusHandler) Delegate.Combine(this.UpdatedStatusEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            remove
            {
                this.UpdatedStatusEvent = (UpdatedStatusHandler) Delegate.Remove(this.UpdatedStatusEvent, value);
            }
        }

        /// <summary>
        /// Called from worker threads. Invoke reruns it on the UI thread and blocks the worker
        /// until it returns, so this method touches controls only on the UI thread. While a worker
        /// runs, it moves the progress bar. After the worker clears isThreadAlive, it restores the
        /// scan button text, hides the status controls and reloads the list so new pending art
        /// shows.
        /// </summary>
        private void UpdateStatus()
        {
            if (this.InvokeRequired)
            {
                this.Invoke(new UpdateStatusCallback(this.UpdateStatus));
            }
            else if (this.isThreadAlive)
            {
                this.ProgressBar1.Visible = true;
                this.ProgressBar1.Value = this.iPodImageCountStatus;
                this.ProgressBar1.Refresh();
                this.lbl_statusTxt.Text = this.iTunesStatusMessage;
                this.lbl_statusTxt.Refresh();
            }
            else
            {
                this.btn_ScanIPodForArt.Text = "Auto-scan iPod(s) for Art";
                this.lbl_statusTxt.Visible = false;
                this.ProgressBar1.Visible = false;
                this.LoadTracks();
            }
        }

        private void DLG_FixNoArtTracks_Shown(object sender, EventArgs e)
        {
            // Shown runs after Load. With no iPods in GlobalVars.iPodList the scan has nothing to
            // search, so its button is disabled.
            if (GlobalVars.iPodList.Count == 0)
            {
                this.btn_ScanIPodForArt.Enabled = false;
            }
        }

        private void ListView1_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Previews the selected track's pending art file. An empty selection clears the
            // preview, and so does a track with no pending file, whose path is null.
            if (this.ListView1.SelectedItems.Count == 0)
            {
                this.PictureBox1.ImageLocation = null;
                return;
            }
            itLibTrack track = (itLibTrack) this.ListView1.SelectedItems[0].Tag;
            try
            {
                this.PictureBox1.ImageLocation = track.tempArtworkLocation;
                if (this.PictureBox1.ImageLocation != null)
                {
                    this.PictureBox1.Refresh();
                }
            }
            catch (Exception)
            {
            }
        }

        private void chkbx_hideTracksWithArt_CheckedChanged(object sender, EventArgs e)
        {
            // Rebuilds the list so the filter takes effect at once.
            this.LoadTracks();
        }

        /// <summary>
        /// Looks for art for one track among tracks with the same artist and album, both compared
        /// case-sensitively. A match with iTunes art is exported to a new file in the artwork
        /// directory, and a match with only pending art shares that path. Each match overwrites the
        /// result, so the last match in array order wins, and each exporting match writes its own
        /// file. The outcome is left in track.tempArtworkLocation; the caller ignores the returned
        /// string.
        /// </summary>
        private string FindArtFromSameAlbum(ref itLibTrack track)
        {
            // A null artist or album, or an empty album, ends the search so tracks lacking those
            // tags are not grouped together.
            if (track.metaAlbum == null | track.metaArtist == null)
            {
                return null;
            }
            if (Operators.CompareString(track.metaAlbum, "", false) == 0)
            {
                return null;
            }
            string metaArtist = track.metaArtist;
            string metaAlbum = track.metaAlbum;
            int lastIndex = GlobalVars.iTunesLibraryTracks.Length - 1;
            for (int i = 0; i <= lastIndex; i++)
            {
                itLibTrack other = GlobalVars.iTunesLibraryTracks[i];
                try
                {
                    if ((Operators.CompareString(other.metaArtist, metaArtist, false) == 0) & (Operators.CompareString(other.metaAlbum, metaAlbum, false) == 0))
                    {
                        if (other.b_hasAlbumArt)
                        {
                            try
                            {
                                string path = this.GetArtworkTargetPath(ref other.itTrackData);
                                System.IO.Directory.CreateDirectory(GlobalVars.targetArtworkDirectory);
                                Image art = ITArtworkDisplayMethods.displayITalbumArt(ref other.itTrackData);
                                // The image is saved in its own RawFormat, so a file with a .jpg
                                // name may hold another format.
                                using (FileStream file = System.IO.File.Create(path)) art.Save(file, art.RawFormat);
                                track.tempArtworkLocation = path;
                            }
                            catch (Exception)
                            {
                            }
                        }
                        else if (other.tempArtworkLocation != null)
                        {
                            track.tempArtworkLocation = other.tempArtworkLocation;
                        }
                    }
                }
                catch (Exception)
                {
                }
            }
            return null;
        }

        /// <summary>
        /// Runs on the worker thread for the spread button. For each track with neither art nor
        /// pending art, it looks for art on tracks with the same artist and album, and it fires a
        /// status event on every track. It has no cancel check, so once started it runs through the
        /// whole array. Clearing isThreadAlive before the last event makes UpdateStatus reset the
        /// dialog and reload the list.
        /// </summary>
        private void spreadArtAcrossAlbums()
        {
            int lastIndex = GlobalVars.iTunesLibraryTracks.Length - 1;
            for (int i = 0; i <= lastIndex; i++)
            {
                itLibTrack track = GlobalVars.iTunesLibraryTracks[i];
                if (!track.b_hasAlbumArt & (track.tempArtworkLocation == null))
                {
                    this.FindArtFromSameAlbum(ref track);
                }
                this.iPodImageCountStatus = i;
                if (this.UpdatedStatusEvent != null)
                {
                    this.UpdatedStatusEvent();
                }
            }
            this.isThreadAlive = false;
            if (this.UpdatedStatusEvent != null)
            {
                this.UpdatedStatusEvent();
            }
        }

        private void btn_AutoSpreadArt_Click(object sender, EventArgs e)
        {
            // One worker at a time: a spread or an iPod scan that is running is left to finish.
            if (this.isThreadAlive)
            {
                return;
            }
            this.isThreadAlive = true;
            // The bar is set up here on the UI thread because the worker reports only through the
            // status event.
            this.ProgressBar1.Maximum = GlobalVars.iTunesLibraryTracks.Length;
            this.ProgressBar1.Visible = true;
            Thread thread = new Thread(new ThreadStart(this.spreadArtAcrossAlbums));
            thread.Start();
        }

        /// <summary>
        /// Plain accessor. Controls without handlers only store the value.
        /// </summary>
        internal virtual TableLayoutPanel TableLayoutPanel1
        {
            [DebuggerNonUserCode]
            get
            {
                return this._TableLayoutPanel1;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._TableLayoutPanel1 = value;
            }
        }

        internal virtual Button OK_Button
        {
            [DebuggerNonUserCode]
            get
            {
                return this._OK_Button;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                // Each control with handlers uses the same setter pattern: detach the handler from
                // the old control, store the new one, then attach the handler to it. Removing with
                // a freshly built delegate works because delegates compare equal by target and
                // method.
                EventHandler handler = new EventHandler(this.OK_Button_Click);
                if (this._OK_Button != null)
                {
                    this._OK_Button.Click -= handler;
                }
                this._OK_Button = value;
                if (this._OK_Button != null)
                {
                    this._OK_Button.Click += handler;
                }
            }
        }

        internal virtual Button Cancel_Button
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Cancel_Button;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                // Same detach-and-attach pattern, wiring Cancel_Button_Click.
                EventHandler handler = new EventHandler(this.Cancel_Button_Click);
                if (this._Cancel_Button != null)
                {
                    this._Cancel_Button.Click -= handler;
                }
                this._Cancel_Button = value;
                if (this._Cancel_Button != null)
                {
                    this._Cancel_Button.Click += handler;
                }
            }
        }

        internal virtual ListView ListView1
        {
            [DebuggerNonUserCode]
            get
            {
                return this._ListView1;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                // Two handlers are wired here: selection drives the preview and double-click opens
                // the downloader.
                EventHandler handler = new EventHandler(this.ListView1_SelectedIndexChanged);
                EventHandler handler2 = new EventHandler(this.ListView1_DoubleClick);
                if (this._ListView1 != null)
                {
                    this._ListView1.SelectedIndexChanged -= handler;
                    this._ListView1.DoubleClick -= handler2;
                }
                this._ListView1 = value;
                if (this._ListView1 != null)
                {
                    this._ListView1.SelectedIndexChanged += handler;
                    this._ListView1.DoubleClick += handler2;
                }
            }
        }

        internal virtual ColumnHeader ColumnHeader1
        {
            [DebuggerNonUserCode]
            get
            {
                return this._ColumnHeader1;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._ColumnHeader1 = value;
            }
        }

        internal virtual ColumnHeader ColumnHeader2
        {
            [DebuggerNonUserCode]
            get
            {
                return this._ColumnHeader2;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._ColumnHeader2 = value;
            }
        }

        internal virtual ColumnHeader ColumnHeader3
        {
            [DebuggerNonUserCode]
            get
            {
                return this._ColumnHeader3;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._ColumnHeader3 = value;
            }
        }

        internal virtual ColumnHeader ColumnHeader4
        {
            [DebuggerNonUserCode]
            get
            {
                return this._ColumnHeader4;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._ColumnHeader4 = value;
            }
        }

        internal virtual CheckBox CheckBox1
        {
            [DebuggerNonUserCode]
            get
            {
                return this._CheckBox1;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._CheckBox1 = value;
            }
        }

        internal virtual ImageList ImageList1
        {
            [DebuggerNonUserCode]
            get
            {
                return this._ImageList1;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._ImageList1 = value;
            }
        }

        internal virtual Label Label1
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Label1;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._Label1 = value;
            }
        }

        internal virtual Button btn_ScanIPodForArt
        {
            [DebuggerNonUserCode]
            get
            {
                return this._btn_ScanIPodForArt;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                // Wires the scan button's start-or-cancel click.
                EventHandler handler = new EventHandler(this.btn_ScanIPodForArt_Click);
                if (this._btn_ScanIPodForArt != null)
                {
                    this._btn_ScanIPodForArt.Click -= handler;
                }
                this._btn_ScanIPodForArt = value;
                if (this._btn_ScanIPodForArt != null)
                {
                    this._btn_ScanIPodForArt.Click += handler;
                }
            }
        }

        internal virtual ProgressBar ProgressBar1
        {
            [DebuggerNonUserCode]
            get
            {
                return this._ProgressBar1;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._ProgressBar1 = value;
            }
        }

        internal virtual Label lbl_statusTxt
        {
            [DebuggerNonUserCode]
            get
            {
                return this._lbl_statusTxt;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._lbl_statusTxt = value;
            }
        }

        internal virtual PictureBox PictureBox1
        {
            [DebuggerNonUserCode]
            get
            {
                return this._PictureBox1;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._PictureBox1 = value;
            }
        }

        internal virtual Button btn_AutoSpreadArt
        {
            [DebuggerNonUserCode]
            get
            {
                return this._btn_AutoSpreadArt;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                // Wires the spread button, which starts the spread worker unless a worker is
                // already running.
                EventHandler handler = new EventHandler(this.btn_AutoSpreadArt_Click);
                if (this._btn_AutoSpreadArt != null)
                {
                    this._btn_AutoSpreadArt.Click -= handler;
                }
                this._btn_AutoSpreadArt = value;
                if (this._btn_AutoSpreadArt != null)
                {
                    this._btn_AutoSpreadArt.Click += handler;
                }
            }
        }

        internal virtual ToolTip ToolTip1
        {
            [DebuggerNonUserCode]
            get
            {
                return this._ToolTip1;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._ToolTip1 = value;
            }
        }

        internal virtual CheckBox chkbx_hideTracksWithArt
        {
            [DebuggerNonUserCode]
            get
            {
                return this._chkbx_hideTracksWithArt;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                // Wires the filter box so that toggling it rebuilds the list.
                EventHandler handler = new EventHandler(this.chkbx_hideTracksWithArt_CheckedChanged);
                if (this._chkbx_hideTracksWithArt != null)
                {
                    this._chkbx_hideTracksWithArt.CheckedChanged -= handler;
                }
                this._chkbx_hideTracksWithArt = value;
                if (this._chkbx_hideTracksWithArt != null)
                {
                    this._chkbx_hideTracksWithArt.CheckedChanged += handler;
                }
            }
        }
    }
}
