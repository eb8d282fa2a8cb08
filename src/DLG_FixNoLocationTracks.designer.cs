namespace metaIPod
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class DLG_FixNoLocationTracks : System.Windows.Forms.Form
    {
        public DLG_FixNoLocationTracks()
        {
            Load += new System.EventHandler(this.DLG_FixNoLocationTracks_Load);
            autoFoundTracks = new System.Collections.ArrayList();
            track_renamedDuplicates = new System.Collections.ArrayList();
            InitializeComponent();
        }

        //Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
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
            components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DLG_FixNoLocationTracks));
            this.Cancel_Button = new System.Windows.Forms.Button();
            this.OK_Button = new System.Windows.Forms.Button();
            this.ListView1 = new System.Windows.Forms.ListView();
            this.col_title = new System.Windows.Forms.ColumnHeader();
            this.col_artist = new System.Windows.Forms.ColumnHeader();
            this.col_album = new System.Windows.Forms.ColumnHeader();
            this.col_rating = new System.Windows.Forms.ColumnHeader();
            this.col_genre = new System.Windows.Forms.ColumnHeader();
            this.col_playcount = new System.Windows.Forms.ColumnHeader();
            this.col_FileLocation = new System.Windows.Forms.ColumnHeader();
            this.ContextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.ResetLocationToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.ManuallyFindLocationToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.DeleteTrackFromITunesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.ToolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.ResetAllTrackLocationsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.ImageList1 = new System.Windows.Forms.ImageList(this.components);
            this.Label1 = new System.Windows.Forms.Label();
            this.btn_DeleteNoLocationTracks = new System.Windows.Forms.Button();
            this.btn_autoFindTracks = new System.Windows.Forms.Button();
            this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.btn_deleteTrackWithDuplicates = new System.Windows.Forms.Button();
            this.ofd_manuallyFindTrack = new System.Windows.Forms.OpenFileDialog();
            this.ProgressBar1 = new System.Windows.Forms.ProgressBar();
            this.btn_MergeDuplicates = new System.Windows.Forms.Button();
            this.ContextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // Cancel_Button
            // 
            this.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.Cancel_Button.Location = new System.Drawing.Point(376, 294);
            this.Cancel_Button.Name = "Cancel_Button";
            this.Cancel_Button.Size = new System.Drawing.Size(67, 23);
            this.Cancel_Button.TabIndex = 1;
            this.Cancel_Button.Text = "Cancel";
            this.ToolTip1.SetToolTip(this.Cancel_Button, "Cancel all changes.");
            // 
            // OK_Button
            // 
            this.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.OK_Button.Location = new System.Drawing.Point(303, 294);
            this.OK_Button.Name = "OK_Button";
            this.OK_Button.Size = new System.Drawing.Size(67, 23);
            this.OK_Button.TabIndex = 0;
            this.OK_Button.Text = "Accept";
            this.ToolTip1.SetToolTip(this.OK_Button, "Accept new track locations and finalize changes.");
            // 
            // ListView1
            // 
            this.ListView1.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.col_title,
            this.col_artist,
            this.col_album,
            this.col_rating,
            this.col_genre,
            this.col_playcount,
            this.col_FileLocation});
            this.ListView1.ContextMenuStrip = this.ContextMenuStrip1;
            this.ListView1.FullRowSelect = true;
            this.ListView1.Location = new System.Drawing.Point(16, 25);
            this.ListView1.Name = "ListView1";
            this.ListView1.Size = new System.Drawing.Size(427, 201);
            this.ListView1.SmallImageList = this.ImageList1;
            this.ListView1.TabIndex = 3;
            this.ListView1.UseCompatibleStateImageBehavior = false;
            this.ListView1.View = System.Windows.Forms.View.Details;
            // 
            // col_title
            // 
            this.col_title.Text = "Title";
            this.col_title.Width = 132;
            // 
            // col_artist
            // 
            this.col_artist.Text = "Artist";
            this.col_artist.Width = 90;
            // 
            // col_album
            // 
            this.col_album.DisplayIndex = 3;
            this.col_album.Text = "Album";
            // 
            // col_rating
            // 
            this.col_rating.DisplayIndex = 4;
            this.col_rating.Text = "Rating";
            // 
            // col_genre
            // 
            this.col_genre.DisplayIndex = 5;
            this.col_genre.Text = "Genre";
            this.col_genre.Width = 64;
            // 
            // col_playcount
            // 
            this.col_playcount.DisplayIndex = 6;
            this.col_playcount.Text = "Play Count";
            this.col_playcount.Width = 93;
            // 
            // col_FileLocation
            // 
            this.col_FileLocation.DisplayIndex = 2;
            this.col_FileLocation.Text = "Location";
            this.col_FileLocation.Width = 137;
            // 
            // ContextMenuStrip1
            // 
            this.ContextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.ResetLocationToolStripMenuItem,
            this.ManuallyFindLocationToolStripMenuItem,
            this.DeleteTrackFromITunesToolStripMenuItem,
            this.ToolStripSeparator1,
            this.ResetAllTrackLocationsToolStripMenuItem});
            this.ContextMenuStrip1.Name = "ContextMenuStrip1";
            this.ContextMenuStrip1.Size = new System.Drawing.Size(259, 98);
            // 
            // ResetLocationToolStripMenuItem
            // 
            this.ResetLocationToolStripMenuItem.Name = "ResetLocationToolStripMenuItem";
            this.ResetLocationToolStripMenuItem.Size = new System.Drawing.Size(258, 22);
            this.ResetLocationToolStripMenuItem.Text = "Reset location";
            // 
            // ManuallyFindLocationToolStripMenuItem
            // 
            this.ManuallyFindLocationToolStripMenuItem.Name = "ManuallyFindLocationToolStripMenuItem";
            this.ManuallyFindLocationToolStripMenuItem.Size = new System.Drawing.Size(258, 22);
            this.ManuallyFindLocationToolStripMenuItem.Text = "Manually find track location";
            // 
            // DeleteTrackFromITunesToolStripMenuItem
            // 
            this.DeleteTrackFromITunesToolStripMenuItem.Name = "DeleteTrackFromITunesToolStripMenuItem";
            this.DeleteTrackFromITunesToolStripMenuItem.Size = new System.Drawing.Size(258, 22);
            this.DeleteTrackFromITunesToolStripMenuItem.Text = "Delete selected track(s) from iTunes";
            // 
            // ToolStripSeparator1
            // 
            this.ToolStripSeparator1.Name = "ToolStripSeparator1";
            this.ToolStripSeparator1.Size = new System.Drawing.Size(255, 6);
            // 
            // ResetAllTrackLocationsToolStripMenuItem
            // 
            this.ResetAllTrackLocationsToolStripMenuItem.Name = "ResetAllTrackLocationsToolStripMenuItem";
            this.ResetAllTrackLocationsToolStripMenuItem.Size = new System.Drawing.Size(258, 22);
            this.ResetAllTrackLocationsToolStripMenuItem.Text = "Reset all track locations";
            // 
            // ImageList1
            // 
            this.ImageList1.ImageStream = (System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageList1.ImageStream"));
            this.ImageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.ImageList1.Images.SetKeyName(0, "16x16-exclamationMark.png");
            this.ImageList1.Images.SetKeyName(1, "16x16-check.ico");
            this.ImageList1.Images.SetKeyName(2, "16x16-2x.png");
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.Location = new System.Drawing.Point(17, 9);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(294, 13);
            this.Label1.TabIndex = 4;
            this.Label1.Text = "Double-click a track to preview.  Right-click for more options.";
            // 
            // btn_DeleteNoLocationTracks
            // 
            this.btn_DeleteNoLocationTracks.Location = new System.Drawing.Point(285, 232);
            this.btn_DeleteNoLocationTracks.Name = "btn_DeleteNoLocationTracks";
            this.btn_DeleteNoLocationTracks.Size = new System.Drawing.Size(160, 23);
            this.btn_DeleteNoLocationTracks.TabIndex = 50;
            this.btn_DeleteNoLocationTracks.Text = "Delete no-location tracks";
            this.ToolTip1.SetToolTip(this.btn_DeleteNoLocationTracks, "This will remove the track data from iTunes of any entries which display a locati" +
        "on of \"?\" above.");
            this.btn_DeleteNoLocationTracks.UseVisualStyleBackColor = true;
            // 
            // btn_autoFindTracks
            // 
            this.btn_autoFindTracks.Location = new System.Drawing.Point(20, 232);
            this.btn_autoFindTracks.Name = "btn_autoFindTracks";
            this.btn_autoFindTracks.Size = new System.Drawing.Size(163, 23);
            this.btn_autoFindTracks.TabIndex = 51;
            this.btn_autoFindTracks.Text = "Auto-Find Track Locations";
            this.ToolTip1.SetToolTip(this.btn_autoFindTracks, "Search all connected data sources for track locations.  \r\nTracks will be matched " +
        "based upon the Title and Artist \r\nfields.");
            this.btn_autoFindTracks.UseVisualStyleBackColor = true;
            // 
            // ToolTip1
            // 
            this.ToolTip1.AutoPopDelay = 10000;
            this.ToolTip1.InitialDelay = 300;
            this.ToolTip1.IsBalloon = true;
            this.ToolTip1.ReshowDelay = 100;
            // 
            // btn_deleteTrackWithDuplicates
            // 
            this.btn_deleteTrackWithDuplicates.Location = new System.Drawing.Point(329, 261);
            this.btn_deleteTrackWithDuplicates.Name = "btn_deleteTrackWithDuplicates";
            this.btn_deleteTrackWithDuplicates.Size = new System.Drawing.Size(114, 23);
            this.btn_deleteTrackWithDuplicates.TabIndex = 52;
            this.btn_deleteTrackWithDuplicates.Text = "Delete Duplicates";
            this.ToolTip1.SetToolTip(this.btn_deleteTrackWithDuplicates, "This removes the no-location tracks marked here as having a duplicate.");
            this.btn_deleteTrackWithDuplicates.UseVisualStyleBackColor = true;
            // 
            // ofd_manuallyFindTrack
            // 
            this.ofd_manuallyFindTrack.FileName = "OpenFileDialog1";
            // 
            // ProgressBar1
            // 
            this.ProgressBar1.Location = new System.Drawing.Point(20, 294);
            this.ProgressBar1.Name = "ProgressBar1";
            this.ProgressBar1.Size = new System.Drawing.Size(256, 23);
            this.ProgressBar1.TabIndex = 53;
            this.ProgressBar1.Visible = false;
            // 
            // btn_MergeDuplicates
            // 
            this.btn_MergeDuplicates.Location = new System.Drawing.Point(206, 261);
            this.btn_MergeDuplicates.Name = "btn_MergeDuplicates";
            this.btn_MergeDuplicates.Size = new System.Drawing.Size(117, 23);
            this.btn_MergeDuplicates.TabIndex = 54;
            this.btn_MergeDuplicates.Text = "Merge Duplicates";
            this.ToolTip1.SetToolTip(this.btn_MergeDuplicates, "This combines the ratings and play counts of the duplicate tracks.");
            this.btn_MergeDuplicates.UseVisualStyleBackColor = true;
            // 
            // DLG_FixNoLocationTracks
            // 
            this.AcceptButton = this.OK_Button;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.Cancel_Button;
            this.ClientSize = new System.Drawing.Size(456, 329);
            this.Controls.Add(this.btn_MergeDuplicates);
            this.Controls.Add(this.ProgressBar1);
            this.Controls.Add(this.btn_deleteTrackWithDuplicates);
            this.Controls.Add(this.Cancel_Button);
            this.Controls.Add(this.OK_Button);
            this.Controls.Add(this.btn_autoFindTracks);
            this.Controls.Add(this.btn_DeleteNoLocationTracks);
            this.Controls.Add(this.Label1);
            this.Controls.Add(this.ListView1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "DLG_FixNoLocationTracks";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Fix tracks with no location";
            this.ContextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        internal virtual System.Windows.Forms.Button OK_Button
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return withEventsField_OK_Button;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_Click = OK_Button_Click;
                if (withEventsField_OK_Button != null)
                {
                    withEventsField_OK_Button.Click -= value_Click;
                }
                withEventsField_OK_Button = value;
                if (withEventsField_OK_Button != null)
                {
                    withEventsField_OK_Button.Click += value_Click;
                }
            }
        }
        internal virtual System.Windows.Forms.Button Cancel_Button
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return withEventsField_Cancel_Button;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_Click = Cancel_Button_Click;
                if (withEventsField_Cancel_Button != null)
                {
                    withEventsField_Cancel_Button.Click -= value_Click;
                }
                withEventsField_Cancel_Button = value;
                if (withEventsField_Cancel_Button != null)
                {
                    withEventsField_Cancel_Button.Click += value_Click;
                }
            }
        }
        internal virtual System.Windows.Forms.ListView ListView1
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return withEventsField_ListView1;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_DoubleClick = ListView1_DoubleClick;
                if (withEventsField_ListView1 != null)
                {
                    withEventsField_ListView1.DoubleClick -= value_DoubleClick;
                }
                withEventsField_ListView1 = value;
                if (withEventsField_ListView1 != null)
                {
                    withEventsField_ListView1.DoubleClick += value_DoubleClick;
                }
            }
        }
        internal virtual System.Windows.Forms.ColumnHeader col_title
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _col_title;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _col_title = value;
            }
        }
        internal virtual System.Windows.Forms.ColumnHeader col_artist
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _col_artist;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _col_artist = value;
            }
        }
        internal virtual System.Windows.Forms.ColumnHeader col_album
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _col_album;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _col_album = value;
            }
        }
        internal virtual System.Windows.Forms.ColumnHeader col_rating
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _col_rating;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _col_rating = value;
            }
        }
        internal virtual System.Windows.Forms.ColumnHeader col_genre
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _col_genre;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _col_genre = value;
            }
        }
        internal virtual System.Windows.Forms.ColumnHeader col_playcount
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _col_playcount;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _col_playcount = value;
            }
        }
        internal virtual System.Windows.Forms.Label Label1
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _Label1;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _Label1 = value;
            }
        }
        internal virtual System.Windows.Forms.ColumnHeader col_FileLocation
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _col_FileLocation;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _col_FileLocation = value;
            }
        }
        internal virtual System.Windows.Forms.Button btn_DeleteNoLocationTracks
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return withEventsField_btn_DeleteNoLocationTracks;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_Click = btn_DeleteNoLocationTracks_Click;
                if (withEventsField_btn_DeleteNoLocationTracks != null)
                {
                    withEventsField_btn_DeleteNoLocationTracks.Click -= value_Click;
                }
                withEventsField_btn_DeleteNoLocationTracks = value;
                if (withEventsField_btn_DeleteNoLocationTracks != null)
                {
                    withEventsField_btn_DeleteNoLocationTracks.Click += value_Click;
                }
            }
        }
        internal virtual System.Windows.Forms.Button btn_autoFindTracks
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return withEventsField_btn_autoFindTracks;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_Click = btn_autoFindTracks_Click;
                if (withEventsField_btn_autoFindTracks != null)
                {
                    withEventsField_btn_autoFindTracks.Click -= value_Click;
                }
                withEventsField_btn_autoFindTracks = value;
                if (withEventsField_btn_autoFindTracks != null)
                {
                    withEventsField_btn_autoFindTracks.Click += value_Click;
                }
            }
        }
        internal virtual System.Windows.Forms.ToolTip ToolTip1
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _ToolTip1;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _ToolTip1 = value;
            }
        }
        internal virtual System.Windows.Forms.ContextMenuStrip ContextMenuStrip1
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _ContextMenuStrip1;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _ContextMenuStrip1 = value;
            }
        }
        internal virtual System.Windows.Forms.ToolStripMenuItem ResetLocationToolStripMenuItem
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return withEventsField_ResetLocationToolStripMenuItem;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_Click = ResetLocationToolStripMenuItem_Click;
                if (withEventsField_ResetLocationToolStripMenuItem != null)
                {
                    withEventsField_ResetLocationToolStripMenuItem.Click -= value_Click;
                }
                withEventsField_ResetLocationToolStripMenuItem = value;
                if (withEventsField_ResetLocationToolStripMenuItem != null)
                {
                    withEventsField_ResetLocationToolStripMenuItem.Click += value_Click;
                }
            }
        }
        internal virtual System.Windows.Forms.ToolStripMenuItem ManuallyFindLocationToolStripMenuItem
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return withEventsField_ManuallyFindLocationToolStripMenuItem;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_Click = ManuallyFindLocationToolStripMenuItem_Click;
                if (withEventsField_ManuallyFindLocationToolStripMenuItem != null)
                {
                    withEventsField_ManuallyFindLocationToolStripMenuItem.Click -= value_Click;
                }
                withEventsField_ManuallyFindLocationToolStripMenuItem = value;
                if (withEventsField_ManuallyFindLocationToolStripMenuItem != null)
                {
                    withEventsField_ManuallyFindLocationToolStripMenuItem.Click += value_Click;
                }
            }
        }
        internal virtual System.Windows.Forms.ToolStripMenuItem DeleteTrackFromITunesToolStripMenuItem
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return withEventsField_DeleteTrackFromITunesToolStripMenuItem;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_Click = DeleteTrackFromITunesToolStripMenuItem_Click;
                if (withEventsField_DeleteTrackFromITunesToolStripMenuItem != null)
                {
                    withEventsField_DeleteTrackFromITunesToolStripMenuItem.Click -= value_Click;
                }
                withEventsField_DeleteTrackFromITunesToolStripMenuItem = value;
                if (withEventsField_DeleteTrackFromITunesToolStripMenuItem != null)
                {
                    withEventsField_DeleteTrackFromITunesToolStripMenuItem.Click += value_Click;
                }
            }
        }
        internal virtual System.Windows.Forms.ToolStripSeparator ToolStripSeparator1
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _ToolStripSeparator1;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _ToolStripSeparator1 = value;
            }
        }
        internal virtual System.Windows.Forms.ToolStripMenuItem ResetAllTrackLocationsToolStripMenuItem
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return withEventsField_ResetAllTrackLocationsToolStripMenuItem;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_Click = ResetAllTrackLocationsToolStripMenuItem_Click;
                if (withEventsField_ResetAllTrackLocationsToolStripMenuItem != null)
                {
                    withEventsField_ResetAllTrackLocationsToolStripMenuItem.Click -= value_Click;
                }
                withEventsField_ResetAllTrackLocationsToolStripMenuItem = value;
                if (withEventsField_ResetAllTrackLocationsToolStripMenuItem != null)
                {
                    withEventsField_ResetAllTrackLocationsToolStripMenuItem.Click += value_Click;
                }
            }
        }
        internal virtual System.Windows.Forms.ImageList ImageList1
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _ImageList1;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _ImageList1 = value;
            }
        }
        internal virtual System.Windows.Forms.OpenFileDialog ofd_manuallyFindTrack
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _ofd_manuallyFindTrack;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _ofd_manuallyFindTrack = value;
            }
        }
        internal virtual System.Windows.Forms.Button btn_deleteTrackWithDuplicates
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return withEventsField_btn_deleteTrackWithDuplicates;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_Click = btn_deleteTrackWithDuplicates_Click;
                if (withEventsField_btn_deleteTrackWithDuplicates != null)
                {
                    withEventsField_btn_deleteTrackWithDuplicates.Click -= value_Click;
                }
                withEventsField_btn_deleteTrackWithDuplicates = value;
                if (withEventsField_btn_deleteTrackWithDuplicates != null)
                {
                    withEventsField_btn_deleteTrackWithDuplicates.Click += value_Click;
                }
            }
        }
        internal virtual System.Windows.Forms.ProgressBar ProgressBar1
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _ProgressBar1;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _ProgressBar1 = value;
            }
        }
        internal virtual System.Windows.Forms.Button btn_MergeDuplicates
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return withEventsField_btn_MergeDuplicates;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_Click = btn_MergeDuplicates_Click;
                if (withEventsField_btn_MergeDuplicates != null)
                {
                    withEventsField_btn_MergeDuplicates.Click -= value_Click;
                }
                withEventsField_btn_MergeDuplicates = value;
                if (withEventsField_btn_MergeDuplicates != null)
                {
                    withEventsField_btn_MergeDuplicates.Click += value_Click;
                }
            }
        }

        private System.Windows.Forms.Button withEventsField_OK_Button;
        private System.Windows.Forms.Button withEventsField_Cancel_Button;
        private System.Windows.Forms.ListView withEventsField_ListView1;
        private System.Windows.Forms.ColumnHeader _col_title;
        private System.Windows.Forms.ColumnHeader _col_artist;
        private System.Windows.Forms.ColumnHeader _col_album;
        private System.Windows.Forms.ColumnHeader _col_rating;
        private System.Windows.Forms.ColumnHeader _col_genre;
        private System.Windows.Forms.ColumnHeader _col_playcount;
        private System.Windows.Forms.Label _Label1;
        private System.Windows.Forms.ColumnHeader _col_FileLocation;
        private System.Windows.Forms.Button withEventsField_btn_DeleteNoLocationTracks;
        private System.Windows.Forms.Button withEventsField_btn_autoFindTracks;
        private System.Windows.Forms.ToolTip _ToolTip1;
        private System.Windows.Forms.ContextMenuStrip _ContextMenuStrip1;
        private System.Windows.Forms.ToolStripMenuItem withEventsField_ResetLocationToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem withEventsField_ManuallyFindLocationToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem withEventsField_DeleteTrackFromITunesToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator _ToolStripSeparator1;
        private System.Windows.Forms.ToolStripMenuItem withEventsField_ResetAllTrackLocationsToolStripMenuItem;
        private System.Windows.Forms.ImageList _ImageList1;
        private System.Windows.Forms.OpenFileDialog _ofd_manuallyFindTrack;
        private System.Windows.Forms.Button withEventsField_btn_deleteTrackWithDuplicates;
        private System.Windows.Forms.ProgressBar _ProgressBar1;
        private System.Windows.Forms.Button withEventsField_btn_MergeDuplicates;
    }
}
