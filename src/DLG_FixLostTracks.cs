/*
 * Shows the tracks held in GlobalVars.globalFolderTracks, found in folder data sources but not in
 * iTunes, and lets the user import them into iTunes or delete them. On Load, update_ListView1
 * builds one row per track that is not queued in tracksToDelete, reading tags from disk with
 * TagLib. A row gets icon 1 when has_TL_A_match finds an iTunes library track with the same title,
 * artist, album and file extension, and icon 0 otherwise. The delete buttons only queue tracks and
 * rebuild the list; files are removed from disk and from globalFolderTracks when OK is pressed.
 * Importing adds each checked file through the iTunes COM object and drops it from
 * globalFolderTracks at once, so Cancel does not undo imports. The property setters attach the
 * Click handlers when InitializeComponent assigns each control.
 */
using System;
using System.IO;
using System.Collections;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
using TagLib;

using iTunesLib;

namespace metaIPod
{

    /// <summary>
    /// Its only per-dialog state is the tracksToDelete queue; the track data itself lives in
    /// GlobalVars and is shared with the rest of the program.
    /// </summary>
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public class DLG_FixLostTracks : System.Windows.Forms.Form
    {

        //Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                // components owns ImageList1 and ContextMenuStrip1, both created with
                // this.components, so they are disposed here along with the form.
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        //Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.
        //Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DLG_FixLostTracks));
            this.OK_Button = new System.Windows.Forms.Button();
            this.Cancel_Button = new System.Windows.Forms.Button();
            this.Label1 = new System.Windows.Forms.Label();
            this.ListView1 = new System.Windows.Forms.ListView();
            this.ColumnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.ColumnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.ColumnHeader3 = new System.Windows.Forms.ColumnHeader();
            this.ColumnHeader4 = new System.Windows.Forms.ColumnHeader();
            this.ImageList1 = new System.Windows.Forms.ImageList(this.components);
            this.btn_ImportCheckTracks = new System.Windows.Forms.Button();
            this.btn_deleteCheckedTracks = new System.Windows.Forms.Button();
            this.btn_deleteDuplicateTracks = new System.Windows.Forms.Button();
            this.ContextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.CheckAllSelectedTracksToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.UncheckAllSelectedTracksToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.ToolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.ToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.ToolStripMenuItem2 = new System.Windows.Forms.ToolStripMenuItem();
            this.ContextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            //
            //OK_Button
            //
            this.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.OK_Button.Location = new System.Drawing.Point(420, 326);
            this.OK_Button.Name = "OK_Button";
            this.OK_Button.Size = new System.Drawing.Size(67, 23);
            this.OK_Button.TabIndex = 0;
            this.OK_Button.Text = "OK";
            //
            //Cancel_Button
            //
            this.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.Cancel_Button.Location = new System.Drawing.Point(493, 326);
            this.Cancel_Button.Name = "Cancel_Button";
            this.Cancel_Button.Size = new System.Drawing.Size(67, 23);
            this.Cancel_Button.TabIndex = 1;
            this.Cancel_Button.Text = "Cancel";
            //
            //Label1
            //
            this.Label1.Location = new System.Drawing.Point(12, 9);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(548, 16);
            this.Label1.TabIndex = 1;
            this.Label1.Text = "These tracks were found in your non-iPod data sources and are not in iTunes.  Rig" + "ht-click a track for options.";
            //
            //ListView1
            //
            this.ListView1.CheckBoxes = true;
            this.ListView1.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
				this.ColumnHeader1,
			    this.ColumnHeader2,
			    this.ColumnHeader3,
			    this.ColumnHeader4
			});
            this.ListView1.ContextMenuStrip = this.ContextMenuStrip1;
            this.ListView1.FullRowSelect = true;
            this.ListView1.Location = new System.Drawing.Point(12, 28);
            this.ListView1.Name = "ListView1";
            this.ListView1.Size = new System.Drawing.Size(548, 263);
            this.ListView1.SmallImageList = this.ImageList1;
            this.ListView1.TabIndex = 2;
            this.ListView1.UseCompatibleStateImageBehavior = false;
            this.ListView1.View = System.Windows.Forms.View.Details;
            //
            //ColumnHeader1
            //
            this.ColumnHeader1.Text = "Title";
            this.ColumnHeader1.Width = 157;
            //
            //ColumnHeader2
            //
            this.ColumnHeader2.Text = "Artist";
            this.ColumnHeader2.Width = 112;
            //
            //ColumnHeader3
            //
            this.ColumnHeader3.Text = "Location";
            this.ColumnHeader3.Width = 194;
            //
            //ColumnHeader4
            //
            this.ColumnHeader4.Text = "Size (MB)";
            //
            //ImageList1
            //
            this.ImageList1.ImageStream = (System.Windows.Forms.ImageListStreamer)resources.GetObject("ImageList1.ImageStream");
            this.ImageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.ImageList1.Images.SetKeyName(0, "16x16-star.ico");
            this.ImageList1.Images.SetKeyName(1, "16x16-2x.png");
            this.ImageList1.Images.SetKeyName(2, "16x16-check.ico");
            //
            //btn_ImportCheckTracks
            //
            this.btn_ImportCheckTracks.Location = new System.Drawing.Point(15, 297);
            this.btn_ImportCheckTracks.Name = "btn_ImportCheckTracks";
            this.btn_ImportCheckTracks.Size = new System.Drawing.Size(181, 23);
            this.btn_ImportCheckTracks.TabIndex = 3;
            this.btn_ImportCheckTracks.Text = "Import checked track(s) to iTunes";
            this.btn_ImportCheckTracks.UseVisualStyleBackColor = true;
            //
            //btn_deleteCheckedTracks
            //
            this.btn_deleteCheckedTracks.Location = new System.Drawing.Point(15, 326);
            this.btn_deleteCheckedTracks.Name = "btn_deleteCheckedTracks";
            this.btn_deleteCheckedTracks.Size = new System.Drawing.Size(140, 23);
            this.btn_deleteCheckedTracks.TabIndex = 4;
            this.btn_deleteCheckedTracks.Text = "Delete checked track(s)";
            this.btn_deleteCheckedTracks.UseVisualStyleBackColor = true;
            //
            //btn_deleteDuplicateTracks
            //
            this.btn_deleteDuplicateTracks.Location = new System.Drawing.Point(202, 297);
            this.btn_deleteDuplicateTracks.Name = "btn_deleteDuplicateTracks";
            this.btn_deleteDuplicateTracks.Size = new System.Drawing.Size(131, 23);
            this.btn_deleteDuplicateTracks.TabIndex = 5;
            this.btn_deleteDuplicateTracks.Text = "Delete duplicate track(s)";
            this.btn_deleteDuplicateTracks.UseVisualStyleBackColor = true;
            //
            //ContextMenuStrip1
            //
            this.ContextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
				this.CheckAllSelectedTracksToolStripMenuItem,
			    this.UncheckAllSelectedTracksToolStripMenuItem,
			    this.ToolStripSeparator1,
			    this.ToolStripMenuItem1,
			    this.ToolStripMenuItem2
			});
            this.ContextMenuStrip1.Name = "ContextMenuStrip1";
            this.ContextMenuStrip1.ShowImageMargin = false;
            this.ContextMenuStrip1.Size = new System.Drawing.Size(159, 98);
            //
            //CheckAllSelectedTracksToolStripMenuItem
            //
            this.CheckAllSelectedTracksToolStripMenuItem.Name = "CheckAllSelectedTracksToolStripMenuItem";
            this.CheckAllSelectedTracksToolStripMenuItem.Size = new System.Drawing.Size(158, 22);
            this.CheckAllSelectedTracksToolStripMenuItem.Text = "Check All Selected";
            //
            //UncheckAllSelectedTracksToolStripMenuItem
            //
            this.UncheckAllSelectedTracksToolStripMenuItem.Name = "UncheckAllSelectedTracksToolStripMenuItem";
            this.UncheckAllSelectedTracksToolStripMenuItem.Size = new System.Drawing.Size(158, 22);
            this.UncheckAllSelectedTracksToolStripMenuItem.Text = "Uncheck All Selected";
            //
            //ToolStripSeparator1
            //
            this.ToolStripSeparator1.Name = "ToolStripSeparator1";
            this.ToolStripSeparator1.Size = new System.Drawing.Size(155, 6);
            //
            //ToolStripMenuItem1
            //
            this.ToolStripMenuItem1.Name = "ToolStripMenuItem1";
            this.ToolStripMenuItem1.Size = new System.Drawing.Size(158, 22);
            this.ToolStripMenuItem1.Text = "Check All";
            //
            //ToolStripMenuItem2
            //
            this.ToolStripMenuItem2.Name = "ToolStripMenuItem2";
            this.ToolStripMenuItem2.Size = new System.Drawing.Size(158, 22);
            this.ToolStripMenuItem2.Text = "Uncheck All";
            //
            //DLG_FixLostTracks
            //
            this.AcceptButton = this.OK_Button;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6.0f, 13.0f);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.Cancel_Button;
            this.ClientSize = new System.Drawing.Size(572, 361);
            this.Controls.Add(this.Cancel_Button);
            this.Controls.Add(this.btn_deleteDuplicateTracks);
            this.Controls.Add(this.btn_deleteCheckedTracks);
            this.Controls.Add(this.OK_Button);
            this.Controls.Add(this.ListView1);
            this.Controls.Add(this.btn_ImportCheckTracks);
            this.Controls.Add(this.Label1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "DLG_FixLostTracks";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Fix Lost Tracks";
            this.ContextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        internal virtual Button OK_Button
        {
            get { return _OK_Button; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                // The handler is detached from the old button before the field changes and
                // attached to the new one after, so a replaced button stops raising
                // OK_Button_Click and the handler is never attached twice to one button. The other
                // event-bearing properties below follow the same pattern.
                EventHandler value2 = OK_Button_Click;
                var _oldOK_Button = _OK_Button;
                if (_oldOK_Button != null)
                {
                    _oldOK_Button.Click -= value2;
                }
                _OK_Button = value;
                var _newOK_Button = _OK_Button;
                if (_newOK_Button != null)
                {
                    _newOK_Button.Click += value2;
                }
            }
        }
        internal virtual Button Cancel_Button
        {
            get { return _Cancel_Button; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                // Cancel_Button is also the form's CancelButton, so pressing Escape runs this
                // handler as well.
                EventHandler value2 = Cancel_Button_Click;
                var _oldCancel_Button = _Cancel_Button;
                if (_oldCancel_Button != null)
                {
                    _oldCancel_Button.Click -= value2;
                }
                _Cancel_Button = value;
                var _newCancel_Button = _Cancel_Button;
                if (_newCancel_Button != null)
                {
                    _newCancel_Button.Click += value2;
                }
            }
        }
        internal virtual Label Label1
        {
            get { return _Label1; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label1 = value;
            }
        }
        internal virtual ListView ListView1
        {
            get { return _ListView1; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ListView1 = value;
            }
        }
        internal virtual ColumnHeader ColumnHeader1
        {
            get { return _ColumnHeader1; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ColumnHeader1 = value;
            }
        }
        /// <summary>
        /// Load fires only when the form is first shown, so update_ListView1 runs after
        /// InitializeComponent has created ListView1.
        /// </summary>
        public DLG_FixLostTracks()
        {
            Load += DLG_FixLostTracks_Load;
            //This call is required by the Windows Form Designer.
            InitializeComponent();
        }
        internal virtual ColumnHeader ColumnHeader2
        {
            get { return _ColumnHeader2; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ColumnHeader2 = value;
            }
        }
        internal virtual ColumnHeader ColumnHeader3
        {
            get { return _ColumnHeader3; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ColumnHeader3 = value;
            }
        }
        internal virtual Button btn_ImportCheckTracks
        {
            get { return _btn_ImportCheckTracks; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                // This setter connects the import button; without it the button would do nothing.
                EventHandler value2 = btn_ImportCheckTracks_Click;
                var _oldbtn_ImportCheckTracks = _btn_ImportCheckTracks;
                if (_oldbtn_ImportCheckTracks != null)
                {
                    _oldbtn_ImportCheckTracks.Click -= value2;
                }
                _btn_ImportCheckTracks = value;
                var _newbtn_ImportCheckTracks = _btn_ImportCheckTracks;
                if (_newbtn_ImportCheckTracks != null)
                {
                    _newbtn_ImportCheckTracks.Click += value2;
                }
            }
        }
        internal virtual ColumnHeader ColumnHeader4
        {
            get { return _ColumnHeader4; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ColumnHeader4 = value;
            }
        }
        internal virtual Button btn_deleteCheckedTracks
        {
            get { return _btn_deleteCheckedTracks; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value2 = btn_deleteCheckedTracks_Click;
                var _oldbtn_deleteCheckedTracks = _btn_deleteCheckedTracks;
                if (_oldbtn_deleteCheckedTracks != null)
                {
                    _oldbtn_deleteCheckedTracks.Click -= value2;
                }
                _btn_deleteCheckedTracks = value;
                var _newbtn_deleteCheckedTracks = _btn_deleteCheckedTracks;
                if (_newbtn_deleteCheckedTracks != null)
                {
                    _newbtn_deleteCheckedTracks.Click += value2;
                }
            }
        }
        internal virtual Button btn_deleteDuplicateTracks
        {
            get { return _btn_deleteDuplicateTracks; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value2 = btn_deleteDuplicateTracks_Click;
                var _oldbtn_deleteDuplicateTracks = _btn_deleteDuplicateTracks;
                if (_oldbtn_deleteDuplicateTracks != null)
                {
                    _oldbtn_deleteDuplicateTracks.Click -= value2;
                }
                _btn_deleteDuplicateTracks = value;
                var _newbtn_deleteDuplicateTracks = _btn_deleteDuplicateTracks;
                if (_newbtn_deleteDuplicateTracks != null)
                {
                    _newbtn_deleteDuplicateTracks.Click += value2;
                }
            }
        }
        internal virtual ImageList ImageList1
        {
            get { return _ImageList1; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ImageList1 = value;
            }
        }
        internal virtual ContextMenuStrip ContextMenuStrip1
        {
            get { return _ContextMenuStrip1; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ContextMenuStrip1 = value;
            }
        }
        internal virtual ToolStripMenuItem CheckAllSelectedTracksToolStripMenuItem
        {
            get { return _CheckAllSelectedTracksToolStripMenuItem; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                // This item and the one below act only on selected rows, while ToolStripMenuItem1
                // and ToolStripMenuItem2 act on every row.
                EventHandler value2 = cms_CheckAllSelected;
                var _oldCheckAllSelectedTracksToolStripMenuItem = _CheckAllSelectedTracksToolStripMenuItem;
                if (_oldCheckAllSelectedTracksToolStripMenuItem != null)
                {
                    _oldCheckAllSelectedTracksToolStripMenuItem.Click -= value2;
                }
                _CheckAllSelectedTracksToolStripMenuItem = value;
                var _newCheckAllSelectedTracksToolStripMenuItem = _CheckAllSelectedTracksToolStripMenuItem;
                if (_newCheckAllSelectedTracksToolStripMenuItem != null)
                {
                    _newCheckAllSelectedTracksToolStripMenuItem.Click += value2;
                }
            }
        }
        internal virtual ToolStripMenuItem UncheckAllSelectedTracksToolStripMenuItem
        {
            get { return _UncheckAllSelectedTracksToolStripMenuItem; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value2 = cms_UncheckAllSelected;
                var _oldUncheckAllSelectedTracksToolStripMenuItem = _UncheckAllSelectedTracksToolStripMenuItem;
                if (_oldUncheckAllSelectedTracksToolStripMenuItem != null)
                {
                    _oldUncheckAllSelectedTracksToolStripMenuItem.Click -= value2;
                }
                _UncheckAllSelectedTracksToolStripMenuItem = value;
                var _newUncheckAllSelectedTracksToolStripMenuItem = _UncheckAllSelectedTracksToolStripMenuItem;
                if (_newUncheckAllSelectedTracksToolStripMenuItem != null)
                {
                    _newUncheckAllSelectedTracksToolStripMenuItem.Click += value2;
                }
            }
        }
        internal virtual ToolStripSeparator ToolStripSeparator1
        {
            get {return _ToolStripSeparator1;}

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ToolStripSeparator1 = value;
            }
        }
        internal virtual ToolStripMenuItem ToolStripMenuItem1
        {
            get { return _ToolStripMenuItem1; }
            
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value2 = cms_CheckAll;
                var _oldToolStripMenuItem1 = _ToolStripMenuItem1;
                if (_oldToolStripMenuItem1 != null)
                {
                    _oldToolStripMenuItem1.Click -= value2;
                }
                _ToolStripMenuItem1 = value;
                var _newToolStripMenuItem1 = _ToolStripMenuItem1;
                if (_newToolStripMenuItem1 != null)
                {
                    _newToolStripMenuItem1.Click += value2;
                }
            }
        }
        internal virtual ToolStripMenuItem ToolStripMenuItem2
        {
            get { return _ToolStripMenuItem2; }
            
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value2 = cms_UncheckAll;
                var _oldToolStripMenuItem2 = _ToolStripMenuItem2;
                if (_oldToolStripMenuItem2 != null)
                {
                    _oldToolStripMenuItem2.Click -= value2;
                }
                _ToolStripMenuItem2 = value;
                var _newToolStripMenuItem2 = _ToolStripMenuItem2;
                if (_newToolStripMenuItem2 != null)
                {
                    _newToolStripMenuItem2.Click += value2;
                }
            }
        }
        private Button _OK_Button;
        private Button _Cancel_Button;
        private Label _Label1;
        private ListView _ListView1;
        private ColumnHeader _ColumnHeader1;
        private ColumnHeader _ColumnHeader2;
        private ColumnHeader _ColumnHeader3;
        private Button _btn_ImportCheckTracks;
        private ColumnHeader _ColumnHeader4;
        private Button _btn_deleteCheckedTracks;
        private Button _btn_deleteDuplicateTracks;
        private ImageList _ImageList1;
        private ContextMenuStrip _ContextMenuStrip1;
        private ToolStripMenuItem _CheckAllSelectedTracksToolStripMenuItem;
        private ToolStripMenuItem _UncheckAllSelectedTracksToolStripMenuItem;
        private ToolStripSeparator _ToolStripSeparator1;
        private ToolStripMenuItem _ToolStripMenuItem1;
        private ToolStripMenuItem _ToolStripMenuItem2;

        /// <summary>
        /// A snapshot that changes only when updateLostTracksCount is called; deletions and imports
        /// made in this dialog do not refresh it.
        /// </summary>
        public static int LostTracksCount = 0;

        public static void updateLostTracksCount()
        {
            // Counts every track in globalFolderTracks, including any whose tags cannot be read
            // and which the dialog therefore does not list.
            LostTracksCount = GlobalVars.globalFolderTracks.Count;
        }

        /// <summary>
        /// Holds the folderTrack objects taken from ListViewItem.Tag. It is filled by both delete
        /// buttons, read by update_ListView1 to hide queued rows, and emptied of meaning only when
        /// the dialog closes.
        /// </summary>
        private ArrayList tracksToDelete = new ArrayList();

        private void deleteActualTracks()
        {
            // Walks the queue in insertion order and, for each track, deletes its file and then
            // drops it from globalFolderTracks.
            var last = tracksToDelete.Count - 1;
            for (int i = 0; i <= last; i++)
            {
                folderTrack folderTrack = (folderTrack) tracksToDelete[i];
                try
                {
                    System.IO.File.Delete(folderTrack.location);
                }
                catch (Exception)
                {
                    // The failure is ignored: one locked or missing file does not stop the
                    // remaining deletions.
                }

                // The track leaves globalFolderTracks even when File.Delete threw, so a file that
                // could not be deleted stops being listed as lost.
                GlobalVars.globalFolderTracks.Remove(folderTrack);
            }
        }

        /// <summary>
        /// OK_Button is the form's AcceptButton and has no DialogResult of its own, so pressing
        /// Enter also runs this handler, which sets the result itself after performing the queued
        /// deletions.
        /// </summary>
        private void OK_Button_Click(object sender, EventArgs e)
        {

            // Deletion is deferred to this point, so tracks queued by either delete button stay on
            // disk if the dialog is cancelled instead.
            deleteActualTracks();

            DialogResult = DialogResult.OK;
            Close();
        }

        private void Cancel_Button_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        private bool has_TL_A_match(ref TagLib.File file, string track_location)
        {
            // Scans every iTunes library track and stops at the first match.
            // Operators.CompareString with false compares binary, so case matters, and it treats
            // null as an empty string, so a null artist matches an empty FirstPerformer.
            var last = GlobalVars.iTunesLibraryTracks.Length - 1;
            for (int i = 0; i <= last; i++)
            {
                // The single & operators evaluate every tag test, but the final && reads
                // itTrackLocation only when b_hasLocation and all tag tests hold. Each extension
                // is the text from the last dot onward: "D:\Music\Song.m4a" gives ".m4a", so the
                // same song as "Song.mp3" does not match. A path with no dot makes Remove throw,
                // and update_ListView1 then drops the row.
                if (GlobalVars.iTunesLibraryTracks[i].b_hasLocation
                    & !(Operators.CompareString(GlobalVars.iTunesLibraryTracks[i].metaTitle, "", false) == 0)
                    & !(GlobalVars.iTunesLibraryTracks[i].metaTitle == null)
                    & !(Operators.CompareString(file.Tag.Title, "", false) == 0)
                    & Operators.CompareString(GlobalVars.iTunesLibraryTracks[i].metaTitle, file.Tag.Title, false) == 0
                    & Operators.CompareString(GlobalVars.iTunesLibraryTracks[i].metaArtist, file.Tag.FirstPerformer, false) == 0
                    & Operators.CompareString(GlobalVars.iTunesLibraryTracks[i].metaAlbum, file.Tag.Album, false) == 0
                    && Operators.CompareString(GlobalVars.iTunesLibraryTracks[i].itTrackLocation.Remove(0, GlobalVars.iTunesLibraryTracks[i].itTrackLocation.LastIndexOf(".")), track_location.Remove(0, track_location.LastIndexOf(".")), false) == 0)
                {
                    return true;
                }
            }
     
            return false;
        }

        /// <summary>
        /// Builds the four columns of a row and picks its icon: 1 when a likely iTunes copy exists,
        /// 0 otherwise. Icon 2 is set only by the import button.
        /// </summary>
        private ListViewItem new_listViewItem_from_folderTrack(ref folderTrack track)
        {
            // Every rebuild of the list re-reads tags from disk for each remaining track. A file
            // that has vanished or cannot be parsed throws here, and update_ListView1 leaves it
            // out.
            var tagFile = TagLib.File.Create(track.location);

            string title = tagFile.Tag.Title;
            var artist = tagFile.Tag.FirstPerformer;
            var location = track.location;
            // Rounds mebibytes with Math.Round's default to-even rule: 3,670,016 bytes is 3.5 and
            // shows 4, 2,621,440 bytes is 2.5 and shows 2, and files under half a mebibyte show 0.
            var sizeInMegabytes = (int) Math.Round(new FileInfo(track.location).Length / 1024.0 / 1024.0);
            
            ListViewItem listViewItem = new ListViewItem(title);
            listViewItem.SubItems.Add(artist);
            listViewItem.SubItems.Add(location);
            listViewItem.SubItems.Add(Conversions.ToString(sizeInMegabytes));
            if(has_TL_A_match(ref tagFile, track.location))
            {
                listViewItem.ImageIndex = 1;
            }
            else
            {
                listViewItem.ImageIndex = 0;
            }
            // The buttons recover the folderTrack from Tag, so every row must carry it.
            listViewItem.Tag = track;
            return listViewItem;
        }

        /// <summary>
        /// A linear scan of the queue using Equals, run once for each track during every rebuild.
        /// </summary>
        private bool folderTrack_is_in_tracksToDelete (ref folderTrack track)
        {
            var last = tracksToDelete.Count - 1;
            for (int i = 0; i <= last; i++)
            {
                if (track.Equals(tracksToDelete[i]))
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Each rebuild creates fresh rows, so check marks and import icons are lost. Imported
        /// tracks are gone from globalFolderTracks and drop out, and queued tracks are skipped, so
        /// only pending tracks remain.
        /// </summary>
        private void update_ListView1()
        {
            ListView1.Items.Clear();
            var last = GlobalVars.globalFolderTracks.Count - 1;
            for (int i = 0; i <= last; i++)
            {
                folderTrack track = (folderTrack)GlobalVars.globalFolderTracks[i];
                // Skipping queued tracks is what makes the delete buttons appear to remove rows
                // before OK is pressed.
                if (!folderTrack_is_in_tracksToDelete(ref track))
                {
                    try
                    {
                        ListViewItem listViewItem = new_listViewItem_from_folderTrack(ref track);
                        this.ListView1.Items.Add(listViewItem);
                    }
                    catch (Exception)
                    {
                    }
                }
            }
        }

		private void DLG_FixLostTracks_Load(object sender, EventArgs e)
		{
            // The only initial fill; after this the list changes only through the buttons.
            update_ListView1();
		}

		private void btn_deleteCheckedTracks_Click(object sender, EventArgs e)
		{
            // Only queues tracks; the list is rebuilt after the loop, so CheckedItems is not
            // changed while it is being walked.
            var last = this.ListView1.CheckedItems.Count - 1;
            for (int i = 0; i <= last; i++)
            {
                var item = this.ListView1.CheckedItems[i];
                // The same track can be queued more than once if it is checked again after a
                // duplicate pass. deleteActualTracks then tries to delete it twice, and the second
                // attempt's failure is swallowed. Imported rows (icon 2) stay checked but are not
                // queued, as their files now belong to iTunes.
                if (item.ImageIndex != 2)
                {
                    tracksToDelete.Add(item.Tag);
                }
            }
            this.update_ListView1();
        }

        /// <summary>
        /// Ignores check marks and queues every row currently showing icon 1. Rows with icon 2 were
        /// imported and are not touched.
        /// </summary>
        private void btn_deleteDuplicateTracks_Click(object sender, EventArgs e)
        {
            var last = this.ListView1.Items.Count - 1;
            for (int i = 0; i <= last; i++)
            {
                // Icon 1 is set only when has_TL_A_match succeeded while the row was built, so
                // this reflects the iTunes library as it was at that rebuild.
                if (this.ListView1.Items[i].ImageIndex == 1)
                {
                    tracksToDelete.Add(this.ListView1.Items[i].Tag);
                }
            }
            this.update_ListView1();
        }

        private void btn_ImportCheckTracks_Click(object sender, EventArgs e)
        {
            // Each checked track is added to the iTunes library in turn. If AddFile throws, the
            // exception leaves the handler and later checked tracks are not processed.
            var last = this.ListView1.CheckedItems.Count - 1;
            for (int i = 0; i <= last; i++)
            {
                var lvi = this.ListView1.CheckedItems[i];
                var folderTrack = (folderTrack) lvi.Tag;

                ((IiTunes)ITunesLibInterface.itApp).LibraryPlaylist.AddFile(folderTrack.location);
               
                // The row stays listed with icon 2 until the next rebuild, and Refresh repaints it
                // inside the loop.
                lvi.ImageIndex = 2;
                this.ListView1.Refresh();
                
                // Removing the track from globalFolderTracks means a later rebuild will no longer
                // list it, and deleting checked rows skips it.
                GlobalVars.globalFolderTracks.Remove(folderTrack);
            }
        }

        private void cms_CheckAll(object sender, EventArgs e)
        {
            // Checks every row, including imported rows, which the delete-checked button then
            // skips.
            var last = this.ListView1.Items.Count - 1;
            for (int i = 0; i <= last; i++)
            {
                this.ListView1.Items[i].Checked = true;
            }
        }

        private void cms_UncheckAll(object sender, EventArgs e)
        {
            // Clears every check mark; nothing is dequeued, since queued tracks are no longer
            // shown.
            var last = this.ListView1.Items.Count - 1;
            for (int i = 0; i <= last; i++)
            {
                this.ListView1.Items[i].Checked = false;
            }
        }

        private void cms_CheckAllSelected(object sender, EventArgs e)
        {
            // Acts only on highlighted rows; FullRowSelect lets a click anywhere on a row select
            // it.
            var last = this.ListView1.SelectedItems.Count - 1;
            for (int i = 0; i <= last; i++)
            {
                this.ListView1.SelectedItems[i].Checked = true;
            }
        }

        private void cms_UncheckAllSelected(object sender, EventArgs e)
        {
            // The reverse of cms_CheckAllSelected, leaving unselected rows as they were.
            var last = this.ListView1.SelectedItems.Count - 1;
            for (int i = 0; i <= last; i++)
            {
                this.ListView1.SelectedItems[i].Checked = false;
            }
        }

    }

}
