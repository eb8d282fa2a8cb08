/*
 * Lists the tracks of the iPod picked in the combo box and copies the checked ones with
 * TrackTransfer.transferTrack on a worker thread, showing progress in a DLG_NowTransferring window
 * and in per-row icons. Load fills the combo box from GlobalVars.iPodList and builds the list, and
 * the list is rebuilt when the combo selection or the hide checkbox changes. The import button
 * runs prepareTransfer on the UI thread, which snapshots the checked rows into arrTracks and
 * arrTrackIndexes, and then starts doTransfer on a new thread. The worker raises private events
 * whose handlers marshal back to the UI thread with Invoke, and it reads transferTrackIndex and
 * transferIsCancelled, which both threads share.
 */
using System;
using System.Collections;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace metaIPod {
	[DesignerGenerated()]
	public class DLG_FixOnlyOnIPodTracks
		: Form {
		/// <summary>
		/// The private transfer events are subscribed here, before any transfer can run, so the
		/// null checks in doTransfer find handlers. The filter flag starts true to match CheckBox1,
		/// which the designer code creates already checked.
		/// </summary>
		public DLG_FixOnlyOnIPodTracks() {
			Load += DLG_FixOnlyOnIPodTracks_Load;
			updateTransferStatusSuccess += DLG_FixOnlyOnIPodTracks_updateTransferStatusSuccess;
			updateTransferStatusFailed += DLG_FixOnlyOnIPodTracks_updateTransferStatusFailed;
			updateTransferStatusNewTrackStart += DLG_FixOnlyOnIPodTracks_updateTransferStatusNewTrackStart;
			updateTransferStatusFinished += DLG_FixOnlyOnIPodTracks_updateTransferStatusFinished;
			transferTrackIndex = 0;
			showOnlyTracksNotInItunes = true;
			
			InitializeComponent();
		}

		/// <summary>
		/// Holds the designer components, such as the context menu and image list, so that Dispose
		/// can release them together.
		/// </summary>
		private System.ComponentModel.IContainer components;
		private TableLayoutPanel _TableLayoutPanel1;
		private Button _OK_Button;
		private Button _Cancel_Button;
		private Button _btn_importCheckedTracks;
		private ListView _ListView1;
		private ColumnHeader _ColumnHeader1;
		private ColumnHeader _ColumnHeader2;
		private ColumnHeader _ColumnHeader3;
		private ColumnHeader _ColumnHeader4;
		private ComboBox _ComboBox1;
		private Label _Label1;
		private ContextMenuStrip _ContextMenuStrip1;
		private ToolStripMenuItem _CheckAllSelectedTracksToolStripMenuItem;
		private ToolStripMenuItem _UncheckAllSelectedTracksToolStripMenuItem;
		private ToolStripSeparator _ToolStripSeparator1;
		private ToolStripMenuItem _ToolStripMenuItem1;
		private ToolStripMenuItem _ToolStripMenuItem2;
		private ImageList _ImageList1;
		private CheckBox _CheckBox1;

		//Form overrides dispose to clean up the component list.
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing) {
			try {
				if (disposing && components != null) {
					components.Dispose();
				}
			} finally {
				base.Dispose(disposing);
			}
		}

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent() {
			this.components = new System.ComponentModel.Container();
			var resources = new System.ComponentModel.ComponentResourceManager(typeof(DLG_FixOnlyOnIPodTracks));
			this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
			this.OK_Button = new System.Windows.Forms.Button();
			this.Cancel_Button = new System.Windows.Forms.Button();
			this.btn_importCheckedTracks = new System.Windows.Forms.Button();
			this.ListView1 = new System.Windows.Forms.ListView();
			this.ColumnHeader1 = new System.Windows.Forms.ColumnHeader();
			this.ColumnHeader2 = new System.Windows.Forms.ColumnHeader();
			this.ColumnHeader3 = new System.Windows.Forms.ColumnHeader();
			this.ColumnHeader4 = new System.Windows.Forms.ColumnHeader();
			this.ContextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
			this.CheckAllSelectedTracksToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.UncheckAllSelectedTracksToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.ToolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
			this.ToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this.ToolStripMenuItem2 = new System.Windows.Forms.ToolStripMenuItem();
			this.ImageList1 = new System.Windows.Forms.ImageList(this.components);
			this.ComboBox1 = new System.Windows.Forms.ComboBox();
			this.Label1 = new System.Windows.Forms.Label();
			this.CheckBox1 = new System.Windows.Forms.CheckBox();
			this.TableLayoutPanel1.SuspendLayout();
			this.ContextMenuStrip1.SuspendLayout();
			this.SuspendLayout();
			// 
			// TableLayoutPanel1
			// 
			this.TableLayoutPanel1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.TableLayoutPanel1.ColumnCount = 2;
			this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
			this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
			this.TableLayoutPanel1.Controls.Add(this.OK_Button, 0, 0);
			this.TableLayoutPanel1.Controls.Add(this.Cancel_Button, 1, 0);
			this.TableLayoutPanel1.Location = new System.Drawing.Point(274, 308);
			this.TableLayoutPanel1.Name = "TableLayoutPanel1";
			this.TableLayoutPanel1.RowCount = 1;
			this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
			this.TableLayoutPanel1.Size = new System.Drawing.Size(146, 29);
			this.TableLayoutPanel1.TabIndex = 0;
			// 
			// OK_Button
			// 
			this.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.OK_Button.Location = new System.Drawing.Point(3, 3);
			this.OK_Button.Name = "OK_Button";
			this.OK_Button.Size = new System.Drawing.Size(67, 23);
			this.OK_Button.TabIndex = 0;
			this.OK_Button.Text = "OK";
			// 
			// Cancel_Button
			// 
			this.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.Cancel_Button.Location = new System.Drawing.Point(76, 3);
			this.Cancel_Button.Name = "Cancel_Button";
			this.Cancel_Button.Size = new System.Drawing.Size(67, 23);
			this.Cancel_Button.TabIndex = 1;
			this.Cancel_Button.Text = "Cancel";
			// 
			// btn_importCheckedTracks
			// 
			this.btn_importCheckedTracks.Location = new System.Drawing.Point(19, 311);
			this.btn_importCheckedTracks.Name = "btn_importCheckedTracks";
			this.btn_importCheckedTracks.Size = new System.Drawing.Size(181, 23);
			this.btn_importCheckedTracks.TabIndex = 5;
			this.btn_importCheckedTracks.Text = "Import Checked Tracks to iTunes";
			this.btn_importCheckedTracks.UseVisualStyleBackColor = true;
			// 
			// ListView1
			// 
			this.ListView1.CheckBoxes = true;
			this.ListView1.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] { this.ColumnHeader1, this.ColumnHeader2, this.ColumnHeader3, this.ColumnHeader4 });
			this.ListView1.ContextMenuStrip = this.ContextMenuStrip1;
			this.ListView1.FullRowSelect = true;
			this.ListView1.Location = new System.Drawing.Point(19, 48);
			this.ListView1.Name = "ListView1";
			this.ListView1.Size = new System.Drawing.Size(397, 254);
			this.ListView1.SmallImageList = this.ImageList1;
			this.ListView1.TabIndex = 4;
			this.ListView1.UseCompatibleStateImageBehavior = false;
			this.ListView1.View = System.Windows.Forms.View.Details;
			// 
			// ColumnHeader1
			// 
			this.ColumnHeader1.Text = "Title";
			this.ColumnHeader1.Width = 123;
			// 
			// ColumnHeader2
			// 
			this.ColumnHeader2.Text = "Artist";
			this.ColumnHeader2.Width = 146;
			// 
			// ColumnHeader3
			// 
			this.ColumnHeader3.Text = "Album";
			// 
			// ColumnHeader4
			// 
			this.ColumnHeader4.Text = "Rating";
			// 
			// ContextMenuStrip1
			// 
			this.ContextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] { this.CheckAllSelectedTracksToolStripMenuItem, this.UncheckAllSelectedTracksToolStripMenuItem, this.ToolStripSeparator1, this.ToolStripMenuItem1, this.ToolStripMenuItem2 });
			this.ContextMenuStrip1.Name = "ContextMenuStrip1";
			this.ContextMenuStrip1.ShowImageMargin = false;
			this.ContextMenuStrip1.Size = new System.Drawing.Size(159, 98);
			// 
			// CheckAllSelectedTracksToolStripMenuItem
			// 
			this.CheckAllSelectedTracksToolStripMenuItem.Name = "CheckAllSelectedTracksToolStripMenuItem";
			this.CheckAllSelectedTracksToolStripMenuItem.Size = new System.Drawing.Size(158, 22);
			this.CheckAllSelectedTracksToolStripMenuItem.Text = "Check All Selected";
			// 
			// UncheckAllSelectedTracksToolStripMenuItem
			// 
			this.UncheckAllSelectedTracksToolStripMenuItem.Name = "UncheckAllSelectedTracksToolStripMenuItem";
			this.UncheckAllSelectedTracksToolStripMenuItem.Size = new System.Drawing.Size(158, 22);
			this.UncheckAllSelectedTracksToolStripMenuItem.Text = "Uncheck All Selected";
			// 
			// ToolStripSeparator1
			// 
			this.ToolStripSeparator1.Name = "ToolStripSeparator1";
			this.ToolStripSeparator1.Size = new System.Drawing.Size(155, 6);
			// 
			// ToolStripMenuItem1
			// 
			this.ToolStripMenuItem1.Name = "ToolStripMenuItem1";
			this.ToolStripMenuItem1.Size = new System.Drawing.Size(158, 22);
			this.ToolStripMenuItem1.Text = "Check All";
			// 
			// ToolStripMenuItem2
			// 
			this.ToolStripMenuItem2.Name = "ToolStripMenuItem2";
			this.ToolStripMenuItem2.Size = new System.Drawing.Size(158, 22);
			this.ToolStripMenuItem2.Text = "Uncheck All";
			// 
			// ImageList1
			// 
			this.ImageList1.ImageStream = (System.Windows.Forms.ImageListStreamer)resources.GetObject("ImageList1.ImageStream");
			this.ImageList1.TransparentColor = System.Drawing.Color.Transparent;
			this.ImageList1.Images.SetKeyName(0, "16x16-star.ico");
			this.ImageList1.Images.SetKeyName(1, "16x16-check.ico");
			this.ImageList1.Images.SetKeyName(2, "arrowcheck.ico");
			this.ImageList1.Images.SetKeyName(3, "icon_redX.png");
			this.ImageList1.Images.SetKeyName(4, "arrow.ico");
			// 
			// ComboBox1
			// 
			this.ComboBox1.FormattingEnabled = true;
			this.ComboBox1.Location = new System.Drawing.Point(90, 18);
			this.ComboBox1.Name = "ComboBox1";
			this.ComboBox1.Size = new System.Drawing.Size(156, 21);
			this.ComboBox1.TabIndex = 6;
			// 
			// Label1
			// 
			this.Label1.AutoSize = true;
			this.Label1.Location = new System.Drawing.Point(16, 21);
			this.Label1.Name = "Label1";
			this.Label1.Size = new System.Drawing.Size(68, 13);
			this.Label1.TabIndex = 7;
			this.Label1.Text = "iPod Source:";
			// 
			// CheckBox1
			// 
			this.CheckBox1.AutoSize = true;
			this.CheckBox1.Checked = true;
			this.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked;
			this.CheckBox1.Location = new System.Drawing.Point(257, 20);
			this.CheckBox1.Name = "CheckBox1";
			this.CheckBox1.Size = new System.Drawing.Size(163, 17);
			this.CheckBox1.TabIndex = 8;
			this.CheckBox1.Text = "Hide tracks already in iTunes";
			this.CheckBox1.UseVisualStyleBackColor = true;
			// 
			// DLG_FixOnlyOnIPodTracks
			// 
			this.AcceptButton = this.OK_Button;
			this.AutoScaleDimensions = new System.Drawing.SizeF(6.0f, 13.0f);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.CancelButton = this.Cancel_Button;
			this.ClientSize = new System.Drawing.Size(432, 349);
			this.Controls.Add(this.CheckBox1);
			this.Controls.Add(this.Label1);
			this.Controls.Add(this.ComboBox1);
			this.Controls.Add(this.ListView1);
			this.Controls.Add(this.btn_importCheckedTracks);
			this.Controls.Add(this.TableLayoutPanel1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "DLG_FixOnlyOnIPodTracks";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Import tracks on your iPod into iTunes";
			this.TableLayoutPanel1.ResumeLayout(false);
			this.ContextMenuStrip1.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();
		}
		/// <summary>
		/// Plain wrapper around the backing field, with no event wiring.
		/// </summary>
		internal virtual TableLayoutPanel TableLayoutPanel1 {
			[DebuggerNonUserCode()]
			get {
				return _TableLayoutPanel1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				_TableLayoutPanel1 = value;
			}
		}
		/// <summary>
		/// Assigning the button, which InitializeComponent does, detaches OK_Button_Click from the
		/// old instance and attaches it to the new one, so the click handler follows whatever
		/// control the property holds.
		/// </summary>
		internal virtual Button OK_Button {
			[DebuggerNonUserCode()]
			get {
				return _OK_Button;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				EventHandler handler = OK_Button_Click;
				if (_OK_Button != null) {
					_OK_Button.Click -= handler;
				}
				_OK_Button = value;
				if (_OK_Button != null) {
					_OK_Button.Click += handler;
				}
			}
		}
		/// <summary>
		/// Same wiring pattern as OK_Button, attaching Cancel_Button_Click1.
		/// </summary>
		internal virtual Button Cancel_Button {
			[DebuggerNonUserCode()]
			get {
				return _Cancel_Button;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				EventHandler handler = Cancel_Button_Click1;
				if (_Cancel_Button != null) {
					_Cancel_Button.Click -= handler;
				}
				_Cancel_Button = value;
				if (_Cancel_Button != null) {
					_Cancel_Button.Click += handler;
				}
			}
		}
		/// <summary>
		/// Wires the import button to btn_importCheckedTracks_Click, which starts the transfer.
		/// </summary>
		internal virtual Button btn_importCheckedTracks {
			[DebuggerNonUserCode()]
			get {
				return _btn_importCheckedTracks;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				EventHandler handler = btn_importCheckedTracks_Click;
				if (_btn_importCheckedTracks != null) {
					_btn_importCheckedTracks.Click -= handler;
				}
				_btn_importCheckedTracks = value;
				if (_btn_importCheckedTracks != null) {
					_btn_importCheckedTracks.Click += handler;
				}
			}
		}
		/// <summary>
		/// Wires ItemActivate so that activating a row opens its track details.
		/// </summary>
		internal virtual ListView ListView1 {
			[DebuggerNonUserCode()]
			get {
				return _ListView1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				EventHandler handler = ListView1_ItemActivate1;
				if (_ListView1 != null) {
					_ListView1.ItemActivate -= handler;
				}
				_ListView1 = value;
				if (_ListView1 != null) {
					_ListView1.ItemActivate += handler;
				}
			}
		}
		internal virtual ColumnHeader ColumnHeader1 {
			[DebuggerNonUserCode()]
			get {
				return _ColumnHeader1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				_ColumnHeader1 = value;
			}
		}
		internal virtual ColumnHeader ColumnHeader2 {
			[DebuggerNonUserCode()]
			get {
				return _ColumnHeader2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				_ColumnHeader2 = value;
			}
		}
		internal virtual ColumnHeader ColumnHeader3 {
			[DebuggerNonUserCode()]
			get {
				return _ColumnHeader3;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				_ColumnHeader3 = value;
			}
		}
		internal virtual ColumnHeader ColumnHeader4 {
			[DebuggerNonUserCode()]
			get {
				return _ColumnHeader4;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				_ColumnHeader4 = value;
			}
		}
		/// <summary>
		/// Wires SelectedIndexChanged so that choosing another iPod rebuilds the list.
		/// </summary>
		internal virtual ComboBox ComboBox1 {
			[DebuggerNonUserCode()]
			get {
				return _ComboBox1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				EventHandler handler = ComboBox1_SelectedIndexChanged1;
				if (_ComboBox1 != null) {
					_ComboBox1.SelectedIndexChanged -= handler;
				}
				_ComboBox1 = value;
				if (_ComboBox1 != null) {
					_ComboBox1.SelectedIndexChanged += handler;
				}
			}
		}
		internal virtual Label Label1 {
			[DebuggerNonUserCode()]
			get {
				return _Label1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				_Label1 = value;
			}
		}
		internal virtual ContextMenuStrip ContextMenuStrip1 {
			[DebuggerNonUserCode()]
			get {
				return _ContextMenuStrip1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				_ContextMenuStrip1 = value;
			}
		}
		/// <summary>
		/// Wires the "Check All Selected" menu item; the next three menu properties follow the same
		/// pattern for their own handlers.
		/// </summary>
		internal virtual ToolStripMenuItem CheckAllSelectedTracksToolStripMenuItem {
			[DebuggerNonUserCode()]
			get {
				return _CheckAllSelectedTracksToolStripMenuItem;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				EventHandler handler = CheckAllSelectedTracksToolStripMenuItem_Click;
				if (_CheckAllSelectedTracksToolStripMenuItem != null) {
					_CheckAllSelectedTracksToolStripMenuItem.Click -= handler;
				}
				_CheckAllSelectedTracksToolStripMenuItem = value;
				if (_CheckAllSelectedTracksToolStripMenuItem != null) {
					_CheckAllSelectedTracksToolStripMenuItem.Click += handler;
				}
			}
		}
		internal virtual ToolStripMenuItem UncheckAllSelectedTracksToolStripMenuItem {
			[DebuggerNonUserCode()]
			get {
				return _UncheckAllSelectedTracksToolStripMenuItem;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				EventHandler handler = UncheckAllSelectedTracksToolStripMenuItem_Click;
				if (_UncheckAllSelectedTracksToolStripMenuItem != null) {
					_UncheckAllSelectedTracksToolStripMenuItem.Click -= handler;
				}
				_UncheckAllSelectedTracksToolStripMenuItem = value;
				if (_UncheckAllSelectedTracksToolStripMenuItem != null) {
					_UncheckAllSelectedTracksToolStripMenuItem.Click += handler;
				}
			}
		}
		internal virtual ToolStripSeparator ToolStripSeparator1 {
			[DebuggerNonUserCode()]
			get {
				return _ToolStripSeparator1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				_ToolStripSeparator1 = value;
			}
		}
		internal virtual ToolStripMenuItem ToolStripMenuItem1 {
			[DebuggerNonUserCode()]
			get {
				return _ToolStripMenuItem1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				EventHandler handler = ToolStripMenuItem1_Click;
				if (_ToolStripMenuItem1 != null) {
					_ToolStripMenuItem1.Click -= handler;
				}
				_ToolStripMenuItem1 = value;
				if (_ToolStripMenuItem1 != null) {
					_ToolStripMenuItem1.Click += handler;
				}
			}
		}
		internal virtual ToolStripMenuItem ToolStripMenuItem2 {
			[DebuggerNonUserCode()]
			get {
				return _ToolStripMenuItem2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				EventHandler handler = ToolStripMenuItem2_Click;
				if (_ToolStripMenuItem2 != null) {
					_ToolStripMenuItem2.Click -= handler;
				}
				_ToolStripMenuItem2 = value;
				if (_ToolStripMenuItem2 != null) {
					_ToolStripMenuItem2.Click += handler;
				}
			}
		}
		internal virtual ImageList ImageList1 {
			[DebuggerNonUserCode()]
			get {
				return _ImageList1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				_ImageList1 = value;
			}
		}
		/// <summary>
		/// Wires CheckedChanged so that toggling the checkbox updates the filter flag and rebuilds
		/// the list.
		/// </summary>
		internal virtual CheckBox CheckBox1 {
			[DebuggerNonUserCode()]
			get {
				return _CheckBox1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				EventHandler handler = CheckBox1_CheckedChanged;
				if (_CheckBox1 != null) {
					_CheckBox1.CheckedChanged -= handler;
				}
				_CheckBox1 = value;
				if (_CheckBox1 != null) {
					_CheckBox1.CheckedChanged += handler;
				}
			}
		}
		/// <summary>
		/// Sets the OK result and closes the dialog.
		/// </summary>
		private void OK_Button_Click(object sender, EventArgs e) {
			this.DialogResult = DialogResult.OK;
			this.Close();
		}

		/// <summary>
		/// Sets the Cancel result and closes the dialog.
		/// </summary>
		private void Cancel_Button_Click1(object sender, EventArgs e) {
			this.DialogResult = DialogResult.Cancel;
			this.Close();
		}

		public PodObject[] comboPodList;

		/// <summary>
		/// The combo's items are the entries of GlobalVars.iPodList, so a combo index is also an
		/// index into that list; reloadTrackListing, prepareTransfer and ListView1_ItemActivate1
		/// all rely on this.
		/// </summary>
		private void loadComboBoxSource() {
			ComboBox1.DataSource = GlobalVars.iPodList;
			ComboBox1.DisplayMember = "getTitle";
		}

		/// <summary>
		/// Rebuilds the rows from the selected PodObject's trackData, storing each PodTrack in the
		/// row's Tag for prepareTransfer and ListView1_ItemActivate1. Icon 0 marks a track not on
		/// the PC, icon 1 one already on the PC, and icon 2 one on the PC that was also
		/// transferred. Tracks already on the PC are added only when the filter flag is off, so row
		/// indexes do not match trackData indexes.
		/// </summary>
		private void reloadTrackListing() {
			ListView1.Items.Clear();

			// make sure we have something in the combobox dude
			PodObject iPodObject;
			// If the selected index can't be looked up, the method returns and leaves the list
			// empty.
			try {
				iPodObject = (PodObject)GlobalVars.iPodList[ComboBox1.SelectedIndex];
			} catch (Exception) {
				return;
			}

			int i = 0;
			while (i <= iPodObject.podDatabase.trackData.Length - 1) {
				var track = iPodObject.podDatabase.trackData[i];
				var row = new ListViewItem(track.Name);
				row.SubItems.Add(track.Artist);
				row.SubItems.Add(track.Album);
				// Stars divided by 20 gives the rating shown, e.g. 80 becomes "4" and 50 becomes
				// "2.5".
				row.SubItems.Add(Conversions.ToString((track.Stars / 20.0)));
				row.Tag = track;

				if (track.isAlreadyOnPC) {
					row.ImageIndex = 1;
					if (track.isTransfered) {
						row.ImageIndex = 2;
					}
					if (!showOnlyTracksNotInItunes) {
						ListView1.Items.Add(row);
					}
				} else {
					row.ImageIndex = 0;
					ListView1.Items.Add(row);
				}
				i += 1;
			}
		}

		// Event handlers


		private void DLG_FixOnlyOnIPodTracks_Load(object sender, EventArgs e) {
			// The combo must be bound first, because reloadTrackListing reads its SelectedIndex.
			loadComboBoxSource();
			reloadTrackListing();
		}

		private void ComboBox1_SelectedIndexChanged1(object sender, EventArgs e) {
			// Switching iPods discards the current rows and their check marks.
			reloadTrackListing();
		}

		/// <summary>
		/// Checks every row in the list; tracks hidden by the filter are not rows, so they are
		/// unaffected.
		/// </summary>
		private void ToolStripMenuItem1_Click(object sender, EventArgs e) {
			int i = 0;
			while (i <= ListView1.Items.Count - 1) {
				ListView1.Items[i].Checked = true;
				i += 1;
			}
		}

		/// <summary>
		/// Unchecks every row currently in the list.
		/// </summary>
		private void ToolStripMenuItem2_Click(object sender, EventArgs e) {
			int i = 0;
			while (i <= ListView1.Items.Count - 1) {
				ListView1.Items[i].Checked = false;
				i += 1;
			}
		}

		/// <summary>
		/// Checks only the highlighted rows, leaving the others as they were.
		/// </summary>
		private void CheckAllSelectedTracksToolStripMenuItem_Click(object sender, EventArgs e) {
			int i = 0;
			while (i <= ListView1.SelectedItems.Count - 1) {
				ListView1.SelectedItems[i].Checked = true;
				i += 1;
			}
		}

		/// <summary>
		/// Unchecks only the highlighted rows.
		/// </summary>
		private void UncheckAllSelectedTracksToolStripMenuItem_Click(object sender, EventArgs e) {
			int i = 0;
			while (i <= ListView1.SelectedItems.Count - 1) {
				ListView1.SelectedItems[i].Checked = false;
				i += 1;
			}
		}
		// Transfer Progress

		public bool transferIsCancelled;

		/// <summary>
		/// The preparation reads the controls, so it runs on the UI thread before the worker
		/// starts, and the worker then uses only the snapshot it built.
		/// </summary>
		private void startTransfer() {
			prepareTransfer();

			var t = new System.Threading.Thread(doTransfer);
			t.Start();
		}

		/// <summary>
		/// Walks every row and, for each checked one, stores its row index and its PodTrack at the
		/// same position, using arrTracks.Count before the Add as the next slot. For example, if
		/// rows 1 and 4 are checked, arrTrackIndexes becomes {1, 4} and arrTracks holds those two
		/// rows' tracks. The progress bar maximum equals the checked count, so each success or
		/// failure step advances it by one.
		/// </summary>
		private void prepareTransfer() {
			transferIsCancelled = false;

			// The target iPod is captured here, so the worker keeps using it even if the combo
			// selection changes during the transfer.
			transferPodObject = (PodObject)GlobalVars.iPodList[ComboBox1.SelectedIndex];
			arrTrackIndexes = new int[ListView1.CheckedItems.Count];
			arrTracks = new ArrayList();

			int i = 0;
			while (i <= ListView1.Items.Count - 1) {
				if (ListView1.Items[i].Checked) {
					arrTrackIndexes[arrTracks.Count] = i;
					arrTracks.Add(ListView1.Items[i].Tag);
				}
				i += 1;
			}
			// Assigning through the property subscribes cancelTransferHandler to the new window's
			// TransferCancelled and unsubscribes the previous window.
			dlgNowTransferring = new DLG_NowTransferring();
			dlgNowTransferring.ProgressBar1.Maximum = arrTracks.Count;
			dlgNowTransferring.ProgressBar1.Value = 0;
			dlgNowTransferring.ProgressBar1.Step = 1;
			dlgNowTransferring.OK_Button.Enabled = false;
			dlgNowTransferring.Cancel_Button.Enabled = true;
			dlgNowTransferring.Show();
		}

		/// <summary>
		/// Filled by prepareTransfer and read by the worker and by the status handlers.
		/// </summary>
		private ArrayList arrTracks; // of PodTracks - for transfer thread
		private int[] arrTrackIndexes; // the index of the track in the track list box - so we can update the progress in the GUI
		private PodObject transferPodObject;
		/// <summary>
		/// Position in arrTracks and arrTrackIndexes of the track being transferred; written by the
		/// worker and read on the UI thread by the status handlers.
		/// </summary>
		private int transferTrackIndex;

		/// <summary>
		/// Runs on the worker thread. Cancellation is checked only before each track, so a track
		/// already in progress finishes first. Finished is raised after a cancel as well, so the
		/// progress window always ends in its completed state.
		/// </summary>
		private void doTransfer() {
			for (int i = 0; i <= arrTracks.Count - 1; i++) {
				if (transferIsCancelled) {
					break;
				}
				PodTrack t = (PodTrack)arrTracks[i];
				// Set before NewTrackStart is raised, so the handlers look up the correct track
				// and row.
				transferTrackIndex = i;
				if (updateTransferStatusNewTrackStart != null) {
					// The events are raised synchronously and their handlers use the blocking
					// Invoke, so the UI thread has finished updating before the loop changes
					// transferTrackIndex again.
					updateTransferStatusNewTrackStart();
				}
				if (TrackTransfer.transferTrack(ref t, ref transferPodObject)) {
					if (updateTransferStatusSuccess != null) {
						updateTransferStatusSuccess();
					}
				} else {
					if (updateTransferStatusFailed != null) {
						updateTransferStatusFailed();
					}
				}
			}
			if (updateTransferStatusFinished != null) {
				updateTransferStatusFinished();
			}
		}

		//We use these events so that we can update a status of what is being transferred back to the user.

		private event updateTransferStatusNewTrackStartEventHandler updateTransferStatusNewTrackStart;
		/// <summary>
		/// The four events take no arguments; their handlers read the shared transfer fields
		/// instead.
		/// </summary>
		private delegate void updateTransferStatusNewTrackStartEventHandler();

		private event updateTransferStatusSuccessEventHandler updateTransferStatusSuccess;
		private delegate void updateTransferStatusSuccessEventHandler();

		private event updateTransferStatusFailedEventHandler updateTransferStatusFailed;
		private delegate void updateTransferStatusFailedEventHandler();

		private event updateTransferStatusFinishedEventHandler updateTransferStatusFinished;
		private delegate void updateTransferStatusFinishedEventHandler();

		// Final UI Updater
		private void DLG_FixOnlyOnIPodTracks_updateTransferStatusFinished() {
			if (ListView1.InvokeRequired) {
				var passed = new updateTransferStatusCallback(DLG_FixOnlyOnIPodTracks_updateTransferStatusFinished);
				this.Invoke(passed);
				return;
			}
			// set it to a final status
			dlgNowTransferring.Label1.Text = "Transfer Complete!";
			dlgNowTransferring.OK_Button.Enabled = true;
			dlgNowTransferring.Cancel_Button.Enabled = false;
			dlgNowTransferring.Refresh();
		}


		private DLG_NowTransferring _dlgNowTransferring;

		/// <summary>
		/// A property rather than a plain field, so that replacing the progress window also moves
		/// the TransferCancelled subscription.
		/// </summary>
		private DLG_NowTransferring dlgNowTransferring {
			[DebuggerNonUserCode()]
			get {
				return _dlgNowTransferring;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set {
				DLG_NowTransferring.TransferCancelledEventHandler handler = cancelTransferHandler;
				if (_dlgNowTransferring != null) {
					_dlgNowTransferring.TransferCancelled -= handler;
				}
				_dlgNowTransferring = value;
				if (_dlgNowTransferring != null) {
					_dlgNowTransferring.TransferCancelled += handler;
				}
			}
		}

		//Handles user cancelling the transfer...
		private void cancelTransferHandler() {
			// Raised by the progress window; the worker sees the flag before it starts its next
			// track.
			transferIsCancelled = true;
		}

		// Updaters for progress

		private void btn_importCheckedTracks_Click(object sender, EventArgs e) {
			// Each click builds a new snapshot and starts a new thread.
			startTransfer();
		}

		/// <summary>
		/// On the UI thread, advances the progress bar and sets the row's icon to 2, the same icon
		/// the list uses for transferred tracks; arrTrackIndexes maps the transfer position back to
		/// the row.
		/// </summary>
		private void DLG_FixOnlyOnIPodTracks_updateTransferStatusSuccess() {
			if (ListView1.InvokeRequired) {
				var passed = new updateTransferStatusCallback(DLG_FixOnlyOnIPodTracks_updateTransferStatusSuccess);
				this.Invoke(passed);
			} else {
				dlgNowTransferring.ProgressBar1.PerformStep();
				dlgNowTransferring.Refresh();
				ListView1.Items[arrTrackIndexes[transferTrackIndex]].ImageIndex = 2;
				ListView1.Refresh();
			}
		}

		/// <summary>
		/// Advances the progress bar like a success but marks the row with icon 3.
		/// </summary>
		private void DLG_FixOnlyOnIPodTracks_updateTransferStatusFailed() {
			if (ListView1.InvokeRequired) {
				var passed = new updateTransferStatusCallback(DLG_FixOnlyOnIPodTracks_updateTransferStatusFailed);
				this.Invoke(passed);
			} else {
				dlgNowTransferring.ProgressBar1.PerformStep();
				dlgNowTransferring.Refresh();
				ListView1.Items[arrTrackIndexes[transferTrackIndex]].ImageIndex = 3;
				ListView1.Refresh();
			}
		}

		/// <summary>
		/// Shows "Now Transferring: Artist - Name" and sets the row's icon to 4 while that track is
		/// being copied.
		/// </summary>
		private void DLG_FixOnlyOnIPodTracks_updateTransferStatusNewTrackStart() {
			if (ListView1.InvokeRequired) {
				var passed = new updateTransferStatusCallback(DLG_FixOnlyOnIPodTracks_updateTransferStatusNewTrackStart);
				this.Invoke(passed);
			} else {
				dlgNowTransferring.Label1.Text = "Now Transferring: " + ((PodTrack)arrTracks[transferTrackIndex]).Artist + " - " + ((PodTrack)arrTracks[transferTrackIndex]).Name;
				dlgNowTransferring.Refresh();
				ListView1.Items[arrTrackIndexes[transferTrackIndex]].ImageIndex = 4;
				ListView1.Refresh();
			}
		}

		/// <summary>
		/// Signature used to pass the status handlers to Invoke.
		/// </summary>
		private delegate void updateTransferStatusCallback();

		private void CheckBox1_CheckedChanged(object sender, EventArgs e) {
			// The flag is updated before the reload because reloadTrackListing reads it.
			showOnlyTracksNotInItunes = CheckBox1.Checked;
			reloadTrackListing();
		}

		/// <summary>
		/// When true, tracks already on the PC are left out of the list.
		/// </summary>
		private bool showOnlyTracksNotInItunes;

		/// <summary>
		/// Opens a details window for the activated row, passing the row's PodTrack and the
		/// selected PodObject by ref. Whatever those two values are when loadPodTrackData returns
		/// is written back to GlobalVars.iPodList and to the row's Tag. The window is shown
		/// modelessly, after that write-back.
		/// </summary>
		private void ListView1_ItemActivate1(object sender, EventArgs e) {
			//Quickly open up a track details window so that we can modify the metadata of the iPod track, if the user wants to.
			var details = new DLG_ViewPodTrackDetails();

			// The first selected row is treated as the activated one.
			var item = ListView1.SelectedItems[0];
			PodTrack trackDetails = (PodTrack)item.Tag;
			int iPodIndex = ComboBox1.SelectedIndex;
			var iPodInArray = (PodObject)GlobalVars.iPodList[iPodIndex];
			details.loadPodTrackData(ref trackDetails, ref iPodInArray);
			GlobalVars.iPodList[iPodIndex] = iPodInArray;

			item.Tag = trackDetails;

			details.Show();
		}
	}
}
