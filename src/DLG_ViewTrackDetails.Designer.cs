namespace metaIPod {
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class DLG_ViewTrackDetails : System.Windows.Forms.Form {
        //Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing) {
            try {
                if (disposing && components != null) {
                    components.Dispose();
                }
            } finally {
                base.Dispose(disposing);
            }
        }

        //Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;
        internal virtual System.Windows.Forms.TableLayoutPanel TableLayoutPanel1 { get; set; }
        private System.Windows.Forms.Button _OK_Button;
        internal virtual System.Windows.Forms.Button OK_Button {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _OK_Button; }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set {
                System.EventHandler handler = this.OK_Button_Click;
                if (_OK_Button != null) {
                    _OK_Button.Click -= handler;
                }
                _OK_Button = value;
                if (_OK_Button != null) {
                    _OK_Button.Click += handler;
                }
            }
        }
        private System.Windows.Forms.Button _Cancel_Button;
        internal virtual System.Windows.Forms.Button Cancel_Button {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _Cancel_Button; }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set {
                System.EventHandler handler = this.Cancel_Button_Click;
                if (_Cancel_Button != null) {
                    _Cancel_Button.Click -= handler;
                }
                _Cancel_Button = value;
                if (_Cancel_Button != null) {
                    _Cancel_Button.Click += handler;
                }
            }
        }
        internal virtual System.Windows.Forms.Label Label1 { get; set; }
        internal virtual System.Windows.Forms.Label Label2 { get; set; }
        internal virtual System.Windows.Forms.Label Label3 { get; set; }
        internal virtual System.Windows.Forms.Label Label4 { get; set; }
        internal virtual System.Windows.Forms.Label Label7 { get; set; }
        internal virtual System.Windows.Forms.Label Label8 { get; set; }
        internal virtual System.Windows.Forms.TextBox tboxName { get; set; }
        internal virtual System.Windows.Forms.TextBox tboxArtist { get; set; }
        internal virtual System.Windows.Forms.TextBox tboxAlbum { get; set; }
        internal virtual System.Windows.Forms.TextBox tboxGenre { get; set; }
        internal virtual System.Windows.Forms.TextBox tboxRating { get; set; }
        internal virtual System.Windows.Forms.TextBox tboxComments { get; set; }
        internal virtual System.Windows.Forms.Label Label9 { get; set; }
        internal virtual System.Windows.Forms.Label lbl_FileLocation { get; set; }
        internal virtual System.Windows.Forms.PictureBox picBox_AlbumArt { get; set; }
        internal virtual System.Windows.Forms.Label Label11 { get; set; }
        private System.Windows.Forms.Label _lbl_selectNewAlbumArt;
        internal virtual System.Windows.Forms.Label lbl_selectNewAlbumArt {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _lbl_selectNewAlbumArt; }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set {
                System.EventHandler handler = this.lbl_selectNewAlbumArt_Click;
                if (_lbl_selectNewAlbumArt != null) {
                    _lbl_selectNewAlbumArt.Click -= handler;
                }
                _lbl_selectNewAlbumArt = value;
                if (_lbl_selectNewAlbumArt != null) {
                    _lbl_selectNewAlbumArt.Click += handler;
                }
            }
        }
        internal virtual System.Windows.Forms.OpenFileDialog ofd_SelectNewAlbumArt { get; set; }
        internal virtual System.Windows.Forms.TextBox tbx_Genre { get; set; }
        internal virtual System.Windows.Forms.TextBox tbx_Album { get; set; }
        internal virtual System.Windows.Forms.TextBox tbx_Artist { get; set; }
        internal virtual System.Windows.Forms.TextBox tbx_Name { get; set; }
        internal virtual System.Windows.Forms.Label Label10 { get; set; }
        internal virtual System.Windows.Forms.Label Label12 { get; set; }
        internal virtual System.Windows.Forms.TextBox tbx_Comments { get; set; }
        private System.Windows.Forms.Label _lbl_EnlargeArt;
        internal virtual System.Windows.Forms.Label lbl_EnlargeArt {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _lbl_EnlargeArt; }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set {
                System.EventHandler handler = this.lbl_EnlargeArt_Click;
                if (_lbl_EnlargeArt != null) {
                    _lbl_EnlargeArt.Click -= handler;
                }
                _lbl_EnlargeArt = value;
                if (_lbl_EnlargeArt != null) {
                    _lbl_EnlargeArt.Click += handler;
                }
            }
        }
        internal virtual System.Windows.Forms.Panel Panel1 { get; set; }
        internal virtual AxQTOControlLib.AxQTControl AxQTControl1 { get; set; }

        [System.Diagnostics.DebuggerNonUserCode()]
        public DLG_ViewTrackDetails() : base() {
            InitializeComponent();
        }

        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent() {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DLG_ViewTrackDetails));
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.OK_Button = new System.Windows.Forms.Button();
            this.Cancel_Button = new System.Windows.Forms.Button();
            this.Label1 = new System.Windows.Forms.Label();
            this.Label2 = new System.Windows.Forms.Label();
            this.Label3 = new System.Windows.Forms.Label();
            this.Label4 = new System.Windows.Forms.Label();
            this.Label7 = new System.Windows.Forms.Label();
            this.Label8 = new System.Windows.Forms.Label();
            this.tboxName = new System.Windows.Forms.TextBox();
            this.tboxArtist = new System.Windows.Forms.TextBox();
            this.tboxAlbum = new System.Windows.Forms.TextBox();
            this.tboxGenre = new System.Windows.Forms.TextBox();
            this.tboxRating = new System.Windows.Forms.TextBox();
            this.tboxComments = new System.Windows.Forms.TextBox();
            this.Label9 = new System.Windows.Forms.Label();
            this.lbl_FileLocation = new System.Windows.Forms.Label();
            this.picBox_AlbumArt = new System.Windows.Forms.PictureBox();
            this.Label11 = new System.Windows.Forms.Label();
            this.lbl_selectNewAlbumArt = new System.Windows.Forms.Label();
            this.ofd_SelectNewAlbumArt = new System.Windows.Forms.OpenFileDialog();
            this.tbx_Genre = new System.Windows.Forms.TextBox();
            this.tbx_Album = new System.Windows.Forms.TextBox();
            this.tbx_Artist = new System.Windows.Forms.TextBox();
            this.tbx_Name = new System.Windows.Forms.TextBox();
            this.Label10 = new System.Windows.Forms.Label();
            this.Label12 = new System.Windows.Forms.Label();
            this.tbx_Comments = new System.Windows.Forms.TextBox();
            this.lbl_EnlargeArt = new System.Windows.Forms.Label();
            this.Panel1 = new System.Windows.Forms.Panel();
            this.AxQTControl1 = new AxQTOControlLib.AxQTControl();
            this.TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.picBox_AlbumArt).BeginInit();
            this.Panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.AxQTControl1).BeginInit();
            this.SuspendLayout();
            //
            //TableLayoutPanel1
            //
            this.TableLayoutPanel1.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.TableLayoutPanel1.ColumnCount = 2;
            this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50f));
            this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50f));
            this.TableLayoutPanel1.Controls.Add(this.OK_Button, 0, 0);
            this.TableLayoutPanel1.Controls.Add(this.Cancel_Button, 1, 0);
            this.TableLayoutPanel1.Location = new System.Drawing.Point(431, 283);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            this.TableLayoutPanel1.RowCount = 1;
            this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50f));
            this.TableLayoutPanel1.Size = new System.Drawing.Size(146, 29);
            this.TableLayoutPanel1.TabIndex = 0;
            //
            //OK_Button
            //
            this.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.OK_Button.Location = new System.Drawing.Point(3, 3);
            this.OK_Button.Name = "OK_Button";
            this.OK_Button.Size = new System.Drawing.Size(67, 23);
            this.OK_Button.TabIndex = 0;
            this.OK_Button.Text = "OK";
            //
            //Cancel_Button
            //
            this.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.Cancel_Button.Location = new System.Drawing.Point(76, 3);
            this.Cancel_Button.Name = "Cancel_Button";
            this.Cancel_Button.Size = new System.Drawing.Size(67, 23);
            this.Cancel_Button.TabIndex = 1;
            this.Cancel_Button.Text = "Cancel";
            //
            //Label1
            //
            this.Label1.AutoSize = true;
            this.Label1.Location = new System.Drawing.Point(15, 26);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(35, 13);
            this.Label1.TabIndex = 1;
            this.Label1.Text = "Name";
            //
            //Label2
            //
            this.Label2.AutoSize = true;
            this.Label2.Location = new System.Drawing.Point(15, 52);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(30, 13);
            this.Label2.TabIndex = 2;
            this.Label2.Text = "Artist";
            //
            //Label3
            //
            this.Label3.AutoSize = true;
            this.Label3.Location = new System.Drawing.Point(15, 77);
            this.Label3.Name = "Label3";
            this.Label3.Size = new System.Drawing.Size(36, 13);
            this.Label3.TabIndex = 3;
            this.Label3.Text = "Album";
            //
            //Label4
            //
            this.Label4.AutoSize = true;
            this.Label4.Location = new System.Drawing.Point(15, 103);
            this.Label4.Name = "Label4";
            this.Label4.Size = new System.Drawing.Size(36, 13);
            this.Label4.TabIndex = 4;
            this.Label4.Text = "Genre";
            //
            //Label7
            //
            this.Label7.AutoSize = true;
            this.Label7.Location = new System.Drawing.Point(15, 154);
            this.Label7.Name = "Label7";
            this.Label7.Size = new System.Drawing.Size(56, 13);
            this.Label7.TabIndex = 7;
            this.Label7.Text = "Comments";
            //
            //Label8
            //
            this.Label8.AutoSize = true;
            this.Label8.Location = new System.Drawing.Point(15, 128);
            this.Label8.Name = "Label8";
            this.Label8.Size = new System.Drawing.Size(38, 13);
            this.Label8.TabIndex = 8;
            this.Label8.Text = "Rating";
            //
            //tboxName
            //
            this.tboxName.Location = new System.Drawing.Point(79, 23);
            this.tboxName.Name = "tboxName";
            this.tboxName.Size = new System.Drawing.Size(135, 20);
            this.tboxName.TabIndex = 9;
            //
            //tboxArtist
            //
            this.tboxArtist.Location = new System.Drawing.Point(79, 49);
            this.tboxArtist.Name = "tboxArtist";
            this.tboxArtist.Size = new System.Drawing.Size(135, 20);
            this.tboxArtist.TabIndex = 10;
            //
            //tboxAlbum
            //
            this.tboxAlbum.Location = new System.Drawing.Point(79, 74);
            this.tboxAlbum.Name = "tboxAlbum";
            this.tboxAlbum.Size = new System.Drawing.Size(135, 20);
            this.tboxAlbum.TabIndex = 11;
            //
            //tboxGenre
            //
            this.tboxGenre.Location = new System.Drawing.Point(79, 100);
            this.tboxGenre.Name = "tboxGenre";
            this.tboxGenre.Size = new System.Drawing.Size(135, 20);
            this.tboxGenre.TabIndex = 12;
            //
            //tboxRating
            //
            this.tboxRating.Location = new System.Drawing.Point(79, 125);
            this.tboxRating.Name = "tboxRating";
            this.tboxRating.Size = new System.Drawing.Size(135, 20);
            this.tboxRating.TabIndex = 15;
            //
            //tboxComments
            //
            this.tboxComments.Location = new System.Drawing.Point(79, 151);
            this.tboxComments.Multiline = true;
            this.tboxComments.Name = "tboxComments";
            this.tboxComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.tboxComments.Size = new System.Drawing.Size(135, 80);
            this.tboxComments.TabIndex = 16;
            //
            //Label9
            //
            this.Label9.AutoSize = true;
            this.Label9.Location = new System.Drawing.Point(15, 246);
            this.Label9.Name = "Label9";
            this.Label9.Size = new System.Drawing.Size(48, 13);
            this.Label9.TabIndex = 17;
            this.Label9.Text = "Location";
            //
            //lbl_FileLocation
            //
            this.lbl_FileLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lbl_FileLocation.Location = new System.Drawing.Point(79, 245);
            this.lbl_FileLocation.Name = "lbl_FileLocation";
            this.lbl_FileLocation.Size = new System.Drawing.Size(285, 66);
            this.lbl_FileLocation.TabIndex = 18;
            this.lbl_FileLocation.Text = "Label10";
            //
            //picBox_AlbumArt
            //
            this.picBox_AlbumArt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.picBox_AlbumArt.Location = new System.Drawing.Point(377, 23);
            this.picBox_AlbumArt.Name = "picBox_AlbumArt";
            this.picBox_AlbumArt.Size = new System.Drawing.Size(210, 185);
            this.picBox_AlbumArt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            this.picBox_AlbumArt.TabIndex = 19;
            this.picBox_AlbumArt.TabStop = false;
            //
            //Label11
            //
            this.Label11.AutoSize = true;
            this.Label11.Location = new System.Drawing.Point(374, 7);
            this.Label11.Name = "Label11";
            this.Label11.Size = new System.Drawing.Size(55, 13);
            this.Label11.TabIndex = 20;
            this.Label11.Text = "Album Art:";
            //
            //lbl_selectNewAlbumArt
            //
            this.lbl_selectNewAlbumArt.AutoSize = true;
            this.lbl_selectNewAlbumArt.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lbl_selectNewAlbumArt.ForeColor = System.Drawing.Color.Blue;
            this.lbl_selectNewAlbumArt.Location = new System.Drawing.Point(486, 7);
            this.lbl_selectNewAlbumArt.Name = "lbl_selectNewAlbumArt";
            this.lbl_selectNewAlbumArt.Size = new System.Drawing.Size(89, 13);
            this.lbl_selectNewAlbumArt.TabIndex = 21;
            this.lbl_selectNewAlbumArt.Text = "select new image";
            //
            //ofd_SelectNewAlbumArt
            //
            this.ofd_SelectNewAlbumArt.FileName = "OpenFileDialog1";
            //
            //tbx_Genre
            //
            this.tbx_Genre.Location = new System.Drawing.Point(229, 100);
            this.tbx_Genre.Name = "tbx_Genre";
            this.tbx_Genre.Size = new System.Drawing.Size(135, 20);
            this.tbx_Genre.TabIndex = 25;
            //
            //tbx_Album
            //
            this.tbx_Album.Location = new System.Drawing.Point(229, 74);
            this.tbx_Album.Name = "tbx_Album";
            this.tbx_Album.Size = new System.Drawing.Size(135, 20);
            this.tbx_Album.TabIndex = 24;
            //
            //tbx_Artist
            //
            this.tbx_Artist.Location = new System.Drawing.Point(229, 49);
            this.tbx_Artist.Name = "tbx_Artist";
            this.tbx_Artist.Size = new System.Drawing.Size(135, 20);
            this.tbx_Artist.TabIndex = 23;
            //
            //tbx_Name
            //
            this.tbx_Name.Location = new System.Drawing.Point(229, 23);
            this.tbx_Name.Name = "tbx_Name";
            this.tbx_Name.Size = new System.Drawing.Size(135, 20);
            this.tbx_Name.TabIndex = 22;
            //
            //Label10
            //
            this.Label10.AutoSize = true;
            this.Label10.Location = new System.Drawing.Point(109, 7);
            this.Label10.Name = "Label10";
            this.Label10.Size = new System.Drawing.Size(65, 13);
            this.Label10.TabIndex = 30;
            this.Label10.Text = "iTunes Data";
            //
            //Label12
            //
            this.Label12.AutoSize = true;
            this.Label12.Location = new System.Drawing.Point(254, 7);
            this.Label12.Name = "Label12";
            this.Label12.Size = new System.Drawing.Size(83, 13);
            this.Label12.TabIndex = 31;
            this.Label12.Text = "Track Metadata";
            //
            //tbx_Comments
            //
            this.tbx_Comments.Location = new System.Drawing.Point(229, 151);
            this.tbx_Comments.Multiline = true;
            this.tbx_Comments.Name = "tbx_Comments";
            this.tbx_Comments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.tbx_Comments.Size = new System.Drawing.Size(135, 80);
            this.tbx_Comments.TabIndex = 32;
            //
            //lbl_EnlargeArt
            //
            this.lbl_EnlargeArt.AutoSize = true;
            this.lbl_EnlargeArt.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lbl_EnlargeArt.ForeColor = System.Drawing.Color.Blue;
            this.lbl_EnlargeArt.Location = new System.Drawing.Point(435, 7);
            this.lbl_EnlargeArt.Name = "lbl_EnlargeArt";
            this.lbl_EnlargeArt.Size = new System.Drawing.Size(42, 13);
            this.lbl_EnlargeArt.TabIndex = 34;
            this.lbl_EnlargeArt.Text = "enlarge";
            //
            //Panel1
            //
            this.Panel1.Controls.Add(this.AxQTControl1);
            this.Panel1.Location = new System.Drawing.Point(377, 220);
            this.Panel1.Name = "Panel1";
            this.Panel1.Size = new System.Drawing.Size(210, 17);
            this.Panel1.TabIndex = 35;
            //
            //AxQTControl1
            //
            this.AxQTControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AxQTControl1.Enabled = true;
            this.AxQTControl1.Location = new System.Drawing.Point(0, 0);
            this.AxQTControl1.Name = "AxQTControl1";
            this.AxQTControl1.OcxState = ((System.Windows.Forms.AxHost.State)(resources.GetObject("AxQTControl1.OcxState")));
            this.AxQTControl1.Size = new System.Drawing.Size(210, 17);
            this.AxQTControl1.TabIndex = 0;
            //
            //DLG_ViewTrackDetails
            //
            this.AcceptButton = this.OK_Button;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.Cancel_Button;
            this.ClientSize = new System.Drawing.Size(601, 324);
            this.Controls.Add(this.Panel1);
            this.Controls.Add(this.lbl_EnlargeArt);
            this.Controls.Add(this.tbx_Comments);
            this.Controls.Add(this.Label12);
            this.Controls.Add(this.Label10);
            this.Controls.Add(this.tbx_Genre);
            this.Controls.Add(this.tbx_Album);
            this.Controls.Add(this.tbx_Artist);
            this.Controls.Add(this.tbx_Name);
            this.Controls.Add(this.lbl_selectNewAlbumArt);
            this.Controls.Add(this.Label11);
            this.Controls.Add(this.picBox_AlbumArt);
            this.Controls.Add(this.lbl_FileLocation);
            this.Controls.Add(this.Label9);
            this.Controls.Add(this.tboxComments);
            this.Controls.Add(this.tboxRating);
            this.Controls.Add(this.tboxGenre);
            this.Controls.Add(this.tboxAlbum);
            this.Controls.Add(this.tboxArtist);
            this.Controls.Add(this.tboxName);
            this.Controls.Add(this.Label8);
            this.Controls.Add(this.Label7);
            this.Controls.Add(this.Label4);
            this.Controls.Add(this.Label3);
            this.Controls.Add(this.Label2);
            this.Controls.Add(this.Label1);
            this.Controls.Add(this.TableLayoutPanel1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "DLG_ViewTrackDetails";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Track Details";
            this.TableLayoutPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)this.picBox_AlbumArt).EndInit();
            this.Panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)this.AxQTControl1).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
