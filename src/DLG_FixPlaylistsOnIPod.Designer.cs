using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace metaIPod
{
	[DesignerGenerated()]
	public partial class DLG_FixPlaylistsOnIPod : System.Windows.Forms.Form
	{

		[DebuggerNonUserCode()]
		public DLG_FixPlaylistsOnIPod()
		{
			Load += new EventHandler(DLG_FixPlaylistsOnIPod_Load);
			playlistTransferStarted += new playlistTransferStartedEventHandler(playlistCopyStarted);
			playlistTransferFinished += new playlistTransferFinishedEventHandler(playlistCopyFinished);
			InitializeComponent();
		}

		//Form overrides dispose to clean up the component list.
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try {
				if (disposing && components != null) {
					components.Dispose();
				}
			} finally {
				base.Dispose(disposing);
			}
		}

		private System.ComponentModel.IContainer components;

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(metaIPod.DLG_FixPlaylistsOnIPod));
			this.OK_Button = new System.Windows.Forms.Button();
			this.ListView1 = new System.Windows.Forms.ListView();
			this.ColumnHeader1 = new System.Windows.Forms.ColumnHeader();
			this.ColumnHeader2 = new System.Windows.Forms.ColumnHeader();
			this.ContextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
			this.CheckAllSelectedTracksToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.UncheckAllSelectedTracksToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.ToolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
			this.ToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.ToolStripMenuItem2 = new System.Windows.Forms.ToolStripMenuItem();
			this.ImageList1 = new System.Windows.Forms.ImageList(this.components);
			this.ListView2 = new System.Windows.Forms.ListView();
			this.ColumnHeader3 = new System.Windows.Forms.ColumnHeader();
			this.ColumnHeader4 = new System.Windows.Forms.ColumnHeader();
			this.ContextMenuStrip2 = new System.Windows.Forms.ContextMenuStrip(this.components);
			this.ErasePlaylistFromITunesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.Label1 = new System.Windows.Forms.Label();
			this.Label2 = new System.Windows.Forms.Label();
			this.btn_CopyPlaylists = new System.Windows.Forms.Button();
			this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
			this.CheckBox1 = new System.Windows.Forms.CheckBox();
			this.ComboBox1 = new System.Windows.Forms.ComboBox();
			this.ProgressBar1 = new System.Windows.Forms.ProgressBar();
			this.Label3 = new System.Windows.Forms.Label();
			this.ContextMenuStrip1.SuspendLayout();
			this.ContextMenuStrip2.SuspendLayout();
			this.SuspendLayout();
			//
			//OK_Button
			//
			this.OK_Button.Anchor = AnchorStyles.None;
			this.OK_Button.Location = new System.Drawing.Point(444, 310);
			this.OK_Button.Name = "OK_Button";
			this.OK_Button.Size = new System.Drawing.Size(67, 23);
			this.OK_Button.TabIndex = 0;
			this.OK_Button.Text = "OK";
			//
			//ListView1
			//
			this.ListView1.CheckBoxes = true;
			this.ListView1.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
				this.ColumnHeader1,
				this.ColumnHeader2
			});
			this.ListView1.ContextMenuStrip = this.ContextMenuStrip1;
			this.ListView1.FullRowSelect = true;
			this.ListView1.Location = new System.Drawing.Point(21, 58);
			this.ListView1.Name = "ListView1";
			this.ListView1.Size = new System.Drawing.Size(248, 246);
			this.ListView1.SmallImageList = this.ImageList1;
			this.ListView1.TabIndex = 6;
			this.ListView1.UseCompatibleStateImageBehavior = false;
			this.ListView1.View = System.Windows.Forms.View.Details;
			//
			//ColumnHeader1
			//
			this.ColumnHeader1.Text = "Playlist Title";
			this.ColumnHeader1.Width = 166;
			//
			//ColumnHeader2
			//
			this.ColumnHeader2.Text = "Track Count";
			this.ColumnHeader2.Width = 78;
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
			//ImageList1
			//
			this.ImageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageList1.ImageStream")));
			this.ImageList1.TransparentColor = System.Drawing.Color.Transparent;
			this.ImageList1.Images.SetKeyName(0, "16x16-check.ico");
			this.ImageList1.Images.SetKeyName(1, "16x16-star.ico");
			this.ImageList1.Images.SetKeyName(2, "arrow.ico");
			this.ImageList1.Images.SetKeyName(3, "arrowcheck.ico");
			//
			//ListView2
			//
			this.ListView2.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
				this.ColumnHeader3,
				this.ColumnHeader4
			});
			this.ListView2.ContextMenuStrip = this.ContextMenuStrip2;
			this.ListView2.FullRowSelect = true;
			this.ListView2.Location = new System.Drawing.Point(286, 29);
			this.ListView2.Name = "ListView2";
			this.ListView2.Size = new System.Drawing.Size(225, 275);
			this.ListView2.SmallImageList = this.ImageList1;
			this.ListView2.TabIndex = 8;
			this.ListView2.UseCompatibleStateImageBehavior = false;
			this.ListView2.View = System.Windows.Forms.View.Details;
			//
			//ColumnHeader3
			//
			this.ColumnHeader3.Text = "Playlist Title";
			this.ColumnHeader3.Width = 136;
			//
			//ColumnHeader4
			//
			this.ColumnHeader4.Text = "Track Count";
			this.ColumnHeader4.Width = 78;
			//
			//ContextMenuStrip2
			//
			this.ContextMenuStrip2.Items.AddRange(new System.Windows.Forms.ToolStripItem[] { this.ErasePlaylistFromITunesToolStripMenuItem });
			this.ContextMenuStrip2.Name = "ContextMenuStrip2";
			this.ContextMenuStrip2.Size = new System.Drawing.Size(210, 26);
			//
			//ErasePlaylistFromITunesToolStripMenuItem
			//
			this.ErasePlaylistFromITunesToolStripMenuItem.Name = "ErasePlaylistFromITunesToolStripMenuItem";
			this.ErasePlaylistFromITunesToolStripMenuItem.Size = new System.Drawing.Size(209, 22);
			this.ErasePlaylistFromITunesToolStripMenuItem.Text = "Erase Playlist From iTunes";
			//
			//Label1
			//
			this.Label1.AutoSize = true;
			this.Label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.Label1.Location = new System.Drawing.Point(18, 14);
			this.Label1.Name = "Label1";
			this.Label1.Size = new System.Drawing.Size(86, 13);
			this.Label1.TabIndex = 9;
			this.Label1.Text = "iPod Playlists:";
			//
			//Label2
			//
			this.Label2.AutoSize = true;
			this.Label2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.Label2.Location = new System.Drawing.Point(298, 13);
			this.Label2.Name = "Label2";
			this.Label2.Size = new System.Drawing.Size(99, 13);
			this.Label2.TabIndex = 10;
			this.Label2.Text = "iTunes Playlists:";
			//
			//btn_CopyPlaylists
			//
			this.btn_CopyPlaylists.Location = new System.Drawing.Point(21, 310);
			this.btn_CopyPlaylists.Name = "btn_CopyPlaylists";
			this.btn_CopyPlaylists.Size = new System.Drawing.Size(96, 23);
			this.btn_CopyPlaylists.TabIndex = 11;
			this.btn_CopyPlaylists.Text = "Copy Playlist(s)";
			this.ToolTip1.SetToolTip(this.btn_CopyPlaylists, "Copy all checked playlists from your iPod into iTunes.");
			this.btn_CopyPlaylists.UseVisualStyleBackColor = true;
			//
			//CheckBox1
			//
			this.CheckBox1.AutoSize = true;
			this.CheckBox1.Checked = true;
			this.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked;
			this.CheckBox1.Location = new System.Drawing.Point(118, 13);
			this.CheckBox1.Name = "CheckBox1";
			this.CheckBox1.Size = new System.Drawing.Size(151, 17);
			this.CheckBox1.TabIndex = 12;
			this.CheckBox1.Text = "Hide lists already in iTunes";
			this.CheckBox1.UseVisualStyleBackColor = true;
			//
			//ComboBox1
			//
			this.ComboBox1.FormattingEnabled = true;
			this.ComboBox1.Location = new System.Drawing.Point(21, 31);
			this.ComboBox1.Name = "ComboBox1";
			this.ComboBox1.Size = new System.Drawing.Size(248, 21);
			this.ComboBox1.TabIndex = 13;
			//
			//ProgressBar1
			//
			this.ProgressBar1.Location = new System.Drawing.Point(124, 311);
			this.ProgressBar1.Name = "ProgressBar1";
			this.ProgressBar1.Size = new System.Drawing.Size(314, 23);
			this.ProgressBar1.TabIndex = 14;
			this.ProgressBar1.Visible = false;
			//
			//Label3
			//
			this.Label3.Location = new System.Drawing.Point(124, 341);
			this.Label3.Name = "Label3";
			this.Label3.Size = new System.Drawing.Size(314, 18);
			this.Label3.TabIndex = 15;
			this.Label3.Text = "Label3";
			this.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			this.Label3.Visible = false;
			//
			//DLG_FixPlaylistsOnIPod
			//
			this.AcceptButton = this.OK_Button;
			this.AutoScaleDimensions = new System.Drawing.SizeF(6.0f, 13.0f);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(526, 360);
			this.Controls.Add(this.Label3);
			this.Controls.Add(this.ProgressBar1);
			this.Controls.Add(this.OK_Button);
			this.Controls.Add(this.ComboBox1);
			this.Controls.Add(this.Label2);
			this.Controls.Add(this.ListView2);
			this.Controls.Add(this.btn_CopyPlaylists);
			this.Controls.Add(this.CheckBox1);
			this.Controls.Add(this.ListView1);
			this.Controls.Add(this.Label1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "DLG_FixPlaylistsOnIPod";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Import Playlists from iPod to iTunes";
			this.ContextMenuStrip1.ResumeLayout(false);
			this.ContextMenuStrip2.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		private Button _OK_Button;
		internal virtual Button OK_Button
		{
			[DebuggerNonUserCode()]
			get { return _OK_Button; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value_Click = new EventHandler(OK_Button_Click);
				if (_OK_Button != null) {
					_OK_Button.Click -= value_Click;
				}
				_OK_Button = value;
				if (_OK_Button != null) {
					_OK_Button.Click += value_Click;
				}
			}
		}

		private ListView _ListView1;
		internal virtual ListView ListView1
		{
			[DebuggerNonUserCode()]
			get { return _ListView1; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ListView1 = value;
			}
		}

		private ColumnHeader _ColumnHeader1;
		internal virtual ColumnHeader ColumnHeader1
		{
			[DebuggerNonUserCode()]
			get { return _ColumnHeader1; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ColumnHeader1 = value;
			}
		}

		private ColumnHeader _ColumnHeader2;
		internal virtual ColumnHeader ColumnHeader2
		{
			[DebuggerNonUserCode()]
			get { return _ColumnHeader2; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ColumnHeader2 = value;
			}
		}

		private ListView _ListView2;
		internal virtual ListView ListView2
		{
			[DebuggerNonUserCode()]
			get { return _ListView2; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ListView2 = value;
			}
		}

		private ColumnHeader _ColumnHeader3;
		internal virtual ColumnHeader ColumnHeader3
		{
			[DebuggerNonUserCode()]
			get { return _ColumnHeader3; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ColumnHeader3 = value;
			}
		}

		private ColumnHeader _ColumnHeader4;
		internal virtual ColumnHeader ColumnHeader4
		{
			[DebuggerNonUserCode()]
			get { return _ColumnHeader4; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ColumnHeader4 = value;
			}
		}

		private Label _Label1;
		internal virtual Label Label1
		{
			[DebuggerNonUserCode()]
			get { return _Label1; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label1 = value;
			}
		}

		private Label _Label2;
		internal virtual Label Label2
		{
			[DebuggerNonUserCode()]
			get { return _Label2; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label2 = value;
			}
		}

		private ImageList _ImageList1;
		internal virtual ImageList ImageList1
		{
			[DebuggerNonUserCode()]
			get { return _ImageList1; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ImageList1 = value;
			}
		}

		private Button _btn_CopyPlaylists;
		internal virtual Button btn_CopyPlaylists
		{
			[DebuggerNonUserCode()]
			get { return _btn_CopyPlaylists; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value_Click = new EventHandler(btn_CopyPlaylists_Click);
				if (_btn_CopyPlaylists != null) {
					_btn_CopyPlaylists.Click -= value_Click;
				}
				_btn_CopyPlaylists = value;
				if (_btn_CopyPlaylists != null) {
					_btn_CopyPlaylists.Click += value_Click;
				}
			}
		}

		private ToolTip _ToolTip1;
		internal virtual ToolTip ToolTip1
		{
			[DebuggerNonUserCode()]
			get { return _ToolTip1; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ToolTip1 = value;
			}
		}

		private ContextMenuStrip _ContextMenuStrip1;
		internal virtual ContextMenuStrip ContextMenuStrip1
		{
			[DebuggerNonUserCode()]
			get { return _ContextMenuStrip1; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ContextMenuStrip1 = value;
			}
		}

		private ToolStripMenuItem _CheckAllSelectedTracksToolStripMenuItem;
		internal virtual ToolStripMenuItem CheckAllSelectedTracksToolStripMenuItem
		{
			[DebuggerNonUserCode()]
			get { return _CheckAllSelectedTracksToolStripMenuItem; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value_Click = new EventHandler(CheckAllToolStripMenuItem_Click);
				if (_CheckAllSelectedTracksToolStripMenuItem != null) {
					_CheckAllSelectedTracksToolStripMenuItem.Click -= value_Click;
				}
				_CheckAllSelectedTracksToolStripMenuItem = value;
				if (_CheckAllSelectedTracksToolStripMenuItem != null) {
					_CheckAllSelectedTracksToolStripMenuItem.Click += value_Click;
				}
			}
		}

		private ToolStripMenuItem _UncheckAllSelectedTracksToolStripMenuItem;
		internal virtual ToolStripMenuItem UncheckAllSelectedTracksToolStripMenuItem
		{
			[DebuggerNonUserCode()]
			get { return _UncheckAllSelectedTracksToolStripMenuItem; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value_Click = new EventHandler(UncheckAllToolStripMenuItem_Click);
				if (_UncheckAllSelectedTracksToolStripMenuItem != null) {
					_UncheckAllSelectedTracksToolStripMenuItem.Click -= value_Click;
				}
				_UncheckAllSelectedTracksToolStripMenuItem = value;
				if (_UncheckAllSelectedTracksToolStripMenuItem != null) {
					_UncheckAllSelectedTracksToolStripMenuItem.Click += value_Click;
				}
			}
		}

		private ToolStripSeparator _ToolStripSeparator1;
		internal virtual ToolStripSeparator ToolStripSeparator1
		{
			[DebuggerNonUserCode()]
			get { return _ToolStripSeparator1; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ToolStripSeparator1 = value;
			}
		}

		private ToolStripMenuItem _ToolStripMenuItem1;
		internal virtual ToolStripMenuItem ToolStripMenuItem1
		{
			[DebuggerNonUserCode()]
			get { return _ToolStripMenuItem1; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value_Click = new EventHandler(ToolStripMenuItem1_Click);
				if (_ToolStripMenuItem1 != null) {
					_ToolStripMenuItem1.Click -= value_Click;
				}
				_ToolStripMenuItem1 = value;
				if (_ToolStripMenuItem1 != null) {
					_ToolStripMenuItem1.Click += value_Click;
				}
			}
		}

		private ToolStripMenuItem _ToolStripMenuItem2;
		internal virtual ToolStripMenuItem ToolStripMenuItem2
		{
			[DebuggerNonUserCode()]
			get { return _ToolStripMenuItem2; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value_Click = new EventHandler(ToolStripMenuItem2_Click);
				if (_ToolStripMenuItem2 != null) {
					_ToolStripMenuItem2.Click -= value_Click;
				}
				_ToolStripMenuItem2 = value;
				if (_ToolStripMenuItem2 != null) {
					_ToolStripMenuItem2.Click += value_Click;
				}
			}
		}

		private ContextMenuStrip _ContextMenuStrip2;
		internal virtual ContextMenuStrip ContextMenuStrip2
		{
			[DebuggerNonUserCode()]
			get { return _ContextMenuStrip2; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ContextMenuStrip2 = value;
			}
		}

		private ToolStripMenuItem _ErasePlaylistFromITunesToolStripMenuItem;
		internal virtual ToolStripMenuItem ErasePlaylistFromITunesToolStripMenuItem
		{
			[DebuggerNonUserCode()]
			get { return _ErasePlaylistFromITunesToolStripMenuItem; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ErasePlaylistFromITunesToolStripMenuItem = value;
			}
		}

		private CheckBox _CheckBox1;
		internal virtual CheckBox CheckBox1
		{
			[DebuggerNonUserCode()]
			get { return _CheckBox1; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value_CheckedChanged = new EventHandler(CheckBox1_CheckedChanged);
				if (_CheckBox1 != null) {
					_CheckBox1.CheckedChanged -= value_CheckedChanged;
				}
				_CheckBox1 = value;
				if (_CheckBox1 != null) {
					_CheckBox1.CheckedChanged += value_CheckedChanged;
				}
			}
		}

		private ComboBox _ComboBox1;
		internal virtual ComboBox ComboBox1
		{
			[DebuggerNonUserCode()]
			get { return _ComboBox1; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value_SelectedIndexChanged = new EventHandler(ComboBox1_SelectedIndexChanged);
				if (_ComboBox1 != null) {
					_ComboBox1.SelectedIndexChanged -= value_SelectedIndexChanged;
				}
				_ComboBox1 = value;
				if (_ComboBox1 != null) {
					_ComboBox1.SelectedIndexChanged += value_SelectedIndexChanged;
				}
			}
		}

		private ProgressBar _ProgressBar1;
		internal virtual ProgressBar ProgressBar1
		{
			[DebuggerNonUserCode()]
			get { return _ProgressBar1; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ProgressBar1 = value;
			}
		}

		private Label _Label3;
		internal virtual Label Label3
		{
			[DebuggerNonUserCode()]
			get { return _Label3; }
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label3 = value;
			}
		}
	}
}
