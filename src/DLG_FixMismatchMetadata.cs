/*
 * Dialog that lists library tracks whose file tags disagree with the library data, and lets the
 * user pick, per field, which side to keep. On load it adds one row for each flagged track in
 * GlobalVars.iTunesLibraryTracks that has a stored location, and each row's Tag carries its track.
 * Selecting a row fills three label pairs (title, artist, album) with the library and file values.
 * When auto-guessing is on, it also presets the radios. The apply button either writes the chosen
 * library values into the file through TagLib or copies the file values into the library track,
 * then saves, rebuilds the row and moves the selection down one row.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace metaIPod
{
	[global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public class DLG_FixMismatchMetadata : global::System.Windows.Forms.Form
	{
		/// <summary>
		/// Shared by all instances and written only by updateMismatchMetadataCount, so it holds the
		/// last computed tally and goes stale until that method runs again after flags change.
		/// </summary>
		public static int MismatchMetaDataCount = 0;
		
		[global::System.Diagnostics.DebuggerNonUserCode()]
		public DLG_FixMismatchMetadata()
		{
			// Load is hooked before InitializeComponent, so the handler is in place before the
			// form is shown; the list is filled in that handler rather than in the constructor.
			this.Load += DLG_FixMismatchMetadata_Load;
			this.InitializeComponent();
		}

		[global::System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			// Disposing the container also frees ImageList1, which was created with it;
			// base.Dispose sits in finally so it runs even if that throws.
			try
			{
				if ((disposing) && (this.components != null))
					components.Dispose();
			}
			finally
			{
				base.Dispose(disposing);
			}
		}

		/// <summary>
		/// Created in InitializeComponent and passed to ImageList1, so the image list is disposed
		/// together with the form.
		/// </summary>
		private System.ComponentModel.IContainer components;

		/// <summary>
		/// Counts every flagged track in the whole library array, with no check on location, so the
		/// result can be larger than the number of rows loadListView shows. Example: 5 tracks, 3
		/// flagged, one of those with an empty location gives 3 here but 2 rows in the list. An
		/// empty array stores 0.
		/// </summary>
		public static void updateMismatchMetadataCount()
		{
			int count = 0;
			for (int i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++)
			{
				if (GlobalVars.iTunesLibraryTracks[i].b_metaTagsMismatched)
				{
					count++;
				}
			}
			MismatchMetaDataCount = count;
		}

		[global::System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DLG_FixMismatchMetadata));
			this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
			this.OK_Button = new System.Windows.Forms.Button();
			this.Cancel_Button = new System.Windows.Forms.Button();
			this.ListView1 = new System.Windows.Forms.ListView();
			this.col_ITunesData = new System.Windows.Forms.ColumnHeader();
			this.col_Metadata = new System.Windows.Forms.ColumnHeader();
			this.ImageList1 = new System.Windows.Forms.ImageList(this.components);
			this.RadioButton2 = new System.Windows.Forms.RadioButton();
			this.radio_iTunesTitle = new System.Windows.Forms.RadioButton();
			this.Label8 = new System.Windows.Forms.Label();
			this.Label6 = new System.Windows.Forms.Label();
			this.Label3 = new System.Windows.Forms.Label();
			this.Label2 = new System.Windows.Forms.Label();
			this.btn_ApplySelectedLabels = new System.Windows.Forms.Button();
			this.GroupBox1 = new System.Windows.Forms.GroupBox();
			this.GroupBox2 = new System.Windows.Forms.GroupBox();
			this.Label1 = new System.Windows.Forms.Label();
			this.RadioButton4 = new System.Windows.Forms.RadioButton();
			this.Label4 = new System.Windows.Forms.Label();
			this.RadioButton5 = new System.Windows.Forms.RadioButton();
			this.GroupBox3 = new System.Windows.Forms.GroupBox();
			this.Label5 = new System.Windows.Forms.Label();
			this.RadioButton1 = new System.Windows.Forms.RadioButton();
			this.Label7 = new System.Windows.Forms.Label();
			this.RadioButton3 = new System.Windows.Forms.RadioButton();
			this.CheckBox1 = new System.Windows.Forms.CheckBox();
			this.TableLayoutPanel1.SuspendLayout();
			this.GroupBox1.SuspendLayout();
			this.GroupBox2.SuspendLayout();
			this.GroupBox3.SuspendLayout();
			this.SuspendLayout();
			// 
			// TableLayoutPanel1
			// 
			this.TableLayoutPanel1.Anchor = (System.Windows.Forms.AnchorStyles)(AnchorStyles.Bottom | AnchorStyles.Right);
			this.TableLayoutPanel1.ColumnCount = 2;
			this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
			this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
			this.TableLayoutPanel1.Controls.Add(this.OK_Button, 0, 0);
			this.TableLayoutPanel1.Controls.Add(this.Cancel_Button, 1, 0);
			this.TableLayoutPanel1.Location = new System.Drawing.Point(456, 293);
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
			// ListView1
			// 
			this.ListView1.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
			this.col_ITunesData,
			this.col_Metadata});
			this.ListView1.FullRowSelect = true;
			this.ListView1.Location = new System.Drawing.Point(12, 12);
			this.ListView1.MultiSelect = false;
			this.ListView1.Name = "ListView1";
			this.ListView1.Size = new System.Drawing.Size(590, 210);
			this.ListView1.SmallImageList = this.ImageList1;
			this.ListView1.TabIndex = 1;
			this.ListView1.UseCompatibleStateImageBehavior = false;
			this.ListView1.View = System.Windows.Forms.View.Details;
			// 
			// col_ITunesData
			// 
			this.col_ITunesData.Text = "(iTunes Library Data) Artist - Title ";
			this.col_ITunesData.Width = 290;
			// 
			// col_Metadata
			// 
			this.col_Metadata.Text = "(Track Metadata) Artist - Title";
			this.col_Metadata.Width = 296;
			// 
			// ImageList1
			// 
			this.ImageList1.ImageStream = (System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageList1.ImageStream"));
			this.ImageList1.TransparentColor = System.Drawing.Color.Transparent;
			this.ImageList1.Images.SetKeyName(0, "icon_redX.png");
			this.ImageList1.Images.SetKeyName(1, "16x16-check.png");
			// 
			// RadioButton2
			// 
			this.RadioButton2.AutoSize = true;
			this.RadioButton2.Location = new System.Drawing.Point(4, 33);
			this.RadioButton2.Name = "RadioButton2";
			this.RadioButton2.Size = new System.Drawing.Size(14, 13);
			this.RadioButton2.TabIndex = 25;
			this.RadioButton2.UseVisualStyleBackColor = true;
			// 
			// radio_iTunesTitle
			// 
			this.radio_iTunesTitle.AutoSize = true;
			this.radio_iTunesTitle.Checked = true;
			this.radio_iTunesTitle.Location = new System.Drawing.Point(4, 14);
			this.radio_iTunesTitle.Name = "radio_iTunesTitle";
			this.radio_iTunesTitle.Size = new System.Drawing.Size(14, 13);
			this.radio_iTunesTitle.TabIndex = 23;
			this.radio_iTunesTitle.TabStop = true;
			this.radio_iTunesTitle.UseVisualStyleBackColor = true;
			// 
			// Label8
			// 
			this.Label8.AutoSize = true;
			this.Label8.Location = new System.Drawing.Point(17, 33);
			this.Label8.Name = "Label8";
			this.Label8.Size = new System.Drawing.Size(39, 13);
			this.Label8.TabIndex = 21;
			this.Label8.Text = "Label8";
			// 
			// Label6
			// 
			this.Label6.AutoSize = true;
			this.Label6.Location = new System.Drawing.Point(17, 14);
			this.Label6.Name = "Label6";
			this.Label6.Size = new System.Drawing.Size(39, 13);
			this.Label6.TabIndex = 19;
			this.Label6.Text = "Label6";
			// 
			// Label3
			// 
			this.Label3.AutoSize = true;
			this.Label3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.Label3.Location = new System.Drawing.Point(1, 264);
			this.Label3.Name = "Label3";
			this.Label3.Size = new System.Drawing.Size(75, 13);
			this.Label3.TabIndex = 16;
			this.Label3.Text = "Metadata ->";
			// 
			// Label2
			// 
			this.Label2.AutoSize = true;
			this.Label2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.Label2.Location = new System.Drawing.Point(16, 245);
			this.Label2.Name = "Label2";
			this.Label2.Size = new System.Drawing.Size(60, 13);
			this.Label2.TabIndex = 15;
			this.Label2.Text = "iTunes ->";
			// 
			// btn_ApplySelectedLabels
			// 
			this.btn_ApplySelectedLabels.Location = new System.Drawing.Point(528, 235);
			this.btn_ApplySelectedLabels.Name = "btn_ApplySelectedLabels";
			this.btn_ApplySelectedLabels.Size = new System.Drawing.Size(76, 48);
			this.btn_ApplySelectedLabels.TabIndex = 27;
			this.btn_ApplySelectedLabels.Text = "Apply Selected Labels";
			this.btn_ApplySelectedLabels.UseVisualStyleBackColor = true;
			// 
			// GroupBox1
			// 
			this.GroupBox1.Controls.Add(this.Label6);
			this.GroupBox1.Controls.Add(this.radio_iTunesTitle);
			this.GroupBox1.Controls.Add(this.Label8);
			this.GroupBox1.Controls.Add(this.RadioButton2);
			this.GroupBox1.Location = new System.Drawing.Point(78, 231);
			this.GroupBox1.Name = "GroupBox1";
			this.GroupBox1.Size = new System.Drawing.Size(144, 52);
			this.GroupBox1.TabIndex = 28;
			this.GroupBox1.TabStop = false;
			this.GroupBox1.Text = "Title";
			// 
			// GroupBox2
			// 
			this.GroupBox2.Controls.Add(this.Label1);
			this.GroupBox2.Controls.Add(this.RadioButton4);
			this.GroupBox2.Controls.Add(this.Label4);
			this.GroupBox2.Controls.Add(this.RadioButton5);
			this.GroupBox2.Location = new System.Drawing.Point(228, 231);
			this.GroupBox2.Name = "GroupBox2";
			this.GroupBox2.Size = new System.Drawing.Size(144, 52);
			this.GroupBox2.TabIndex = 29;
			this.GroupBox2.TabStop = false;
			this.GroupBox2.Text = "Artist";
			// 
			// Label1
			// 
			this.Label1.AutoSize = true;
			this.Label1.Location = new System.Drawing.Point(17, 14);
			this.Label1.Name = "Label1";
			this.Label1.Size = new System.Drawing.Size(39, 13);
			this.Label1.TabIndex = 19;
			this.Label1.Text = "Label1";
			// 
			// RadioButton4
			// 
			this.RadioButton4.AutoSize = true;
			this.RadioButton4.Checked = true;
			this.RadioButton4.Location = new System.Drawing.Point(4, 14);
			this.RadioButton4.Name = "RadioButton4";
			this.RadioButton4.Size = new System.Drawing.Size(14, 13);
			this.RadioButton4.TabIndex = 23;
			this.RadioButton4.TabStop = true;
			this.RadioButton4.UseVisualStyleBackColor = true;
			// 
			// Label4
			// 
			this.Label4.AutoSize = true;
			this.Label4.Location = new System.Drawing.Point(17, 33);
			this.Label4.Name = "Label4";
			this.Label4.Size = new System.Drawing.Size(39, 13);
			this.Label4.TabIndex = 21;
			this.Label4.Text = "Label4";
			// 
			// RadioButton5
			// 
			this.RadioButton5.AutoSize = true;
			this.RadioButton5.Location = new System.Drawing.Point(4, 33);
			this.RadioButton5.Name = "RadioButton5";
			this.RadioButton5.Size = new System.Drawing.Size(14, 13);
			this.RadioButton5.TabIndex = 25;
			this.RadioButton5.UseVisualStyleBackColor = true;
			// 
			// GroupBox3
			// 
			this.GroupBox3.Controls.Add(this.Label5);
			this.GroupBox3.Controls.Add(this.RadioButton1);
			this.GroupBox3.Controls.Add(this.Label7);
			this.GroupBox3.Controls.Add(this.RadioButton3);
			this.GroupBox3.Location = new System.Drawing.Point(378, 231);
			this.GroupBox3.Name = "GroupBox3";
			this.GroupBox3.Size = new System.Drawing.Size(144, 52);
			this.GroupBox3.TabIndex = 30;
			this.GroupBox3.TabStop = false;
			this.GroupBox3.Text = "Album";
			// 
			// Label5
			// 
			this.Label5.AutoSize = true;
			this.Label5.Location = new System.Drawing.Point(17, 14);
			this.Label5.Name = "Label5";
			this.Label5.Size = new System.Drawing.Size(39, 13);
			this.Label5.TabIndex = 19;
			this.Label5.Text = "Label5";
			// 
			// RadioButton1
			// 
			this.RadioButton1.AutoSize = true;
			this.RadioButton1.Checked = true;
			this.RadioButton1.Location = new System.Drawing.Point(4, 14);
			this.RadioButton1.Name = "RadioButton1";
			this.RadioButton1.Size = new System.Drawing.Size(14, 13);
			this.RadioButton1.TabIndex = 23;
			this.RadioButton1.TabStop = true;
			this.RadioButton1.UseVisualStyleBackColor = true;
			// 
			// Label7
			// 
			this.Label7.AutoSize = true;
			this.Label7.Location = new System.Drawing.Point(17, 33);
			this.Label7.Name = "Label7";
			this.Label7.Size = new System.Drawing.Size(39, 13);
			this.Label7.TabIndex = 21;
			this.Label7.Text = "Label7";
			// 
			// RadioButton3
			// 
			this.RadioButton3.AutoSize = true;
			this.RadioButton3.Location = new System.Drawing.Point(4, 33);
			this.RadioButton3.Name = "RadioButton3";
			this.RadioButton3.Size = new System.Drawing.Size(14, 13);
			this.RadioButton3.TabIndex = 25;
			this.RadioButton3.UseVisualStyleBackColor = true;
			// 
			// CheckBox1
			// 
			this.CheckBox1.AutoSize = true;
			this.CheckBox1.Checked = true;
			this.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked;
			this.CheckBox1.Location = new System.Drawing.Point(19, 304);
			this.CheckBox1.Name = "CheckBox1";
			this.CheckBox1.Size = new System.Drawing.Size(269, 17);
			this.CheckBox1.TabIndex = 31;
			this.CheckBox1.Text = "Enable auto-guessing upon track selection change.";
			this.CheckBox1.UseVisualStyleBackColor = true;
			// 
			// DLG_FixMismatchMetadata
			// 
			this.AcceptButton = this.OK_Button;
			this.AutoScaleDimensions = new System.Drawing.SizeF(6.0f, 13.0f);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.CancelButton = this.Cancel_Button;
			this.ClientSize = new System.Drawing.Size(614, 334);
			this.Controls.Add(this.CheckBox1);
			this.Controls.Add(this.GroupBox3);
			this.Controls.Add(this.GroupBox2);
			this.Controls.Add(this.GroupBox1);
			this.Controls.Add(this.btn_ApplySelectedLabels);
			this.Controls.Add(this.Label3);
			this.Controls.Add(this.Label2);
			this.Controls.Add(this.ListView1);
			this.Controls.Add(this.TableLayoutPanel1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "DLG_FixMismatchMetadata";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Fix Mismatched Metadata";
			this.TableLayoutPanel1.ResumeLayout(false);
			this.GroupBox1.ResumeLayout(false);
			this.GroupBox1.PerformLayout();
			this.GroupBox2.ResumeLayout(false);
			this.GroupBox2.PerformLayout();
			this.GroupBox3.ResumeLayout(false);
			this.GroupBox3.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		/// <summary>
		/// Each control is exposed through a property over a private field. Where the setter does
		/// only the assignment, the control has no handlers; setters that name a handler move it
		/// from the old control to the new one.
		/// </summary>
		internal virtual TableLayoutPanel TableLayoutPanel1
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _TableLayoutPanel1;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_TableLayoutPanel1 = value;
			}
		}
		private TableLayoutPanel _TableLayoutPanel1;
		internal virtual Button OK_Button
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _OK_Button;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				// When InitializeComponent assigns the button, the handler is detached from any
				// previous button and attached to the new one, so swapping the control never
				// leaves a dropped button still wired.
				System.EventHandler obj0 = this.defaultButton_Click;
				if ((this._OK_Button != null))
				{
					this._OK_Button.Click -= obj0;
				}
				this._OK_Button = value;
				if ((this._OK_Button != null))
				{
					this._OK_Button.Click += obj0;
				}
			}
		}
		private Button _OK_Button;
		internal virtual Button Cancel_Button
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Cancel_Button;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				System.EventHandler obj0 = this.cancelButton_Click;
				if ((this._Cancel_Button != null))
				{
					this._Cancel_Button.Click -= obj0;
				}
				this._Cancel_Button = value;
				if ((this._Cancel_Button != null))
				{
					this._Cancel_Button.Click += obj0;
				}
			}
		}
		private Button _Cancel_Button;
		internal virtual ListView ListView1
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _ListView1;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				// Two handlers move together here: ItemActivate opens the details dialog and
				// SelectedIndexChanged refreshes the labels, both bound to whichever ListView is
				// current.
				System.EventHandler obj0 = this.listView_DoubleClick;
				System.EventHandler obj1 = this.listView_SelectedIndexChanged;
				if ((this._ListView1 != null))
				{
					this._ListView1.ItemActivate -= obj0;
					this._ListView1.SelectedIndexChanged -= obj1;
				}
				this._ListView1 = value;
				if ((this._ListView1 != null))
				{
					this._ListView1.ItemActivate += obj0;
					this._ListView1.SelectedIndexChanged += obj1;
				}
			}
		}
		private ListView _ListView1;
		internal virtual ColumnHeader col_ITunesData
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _col_ITunesData;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_col_ITunesData = value;
			}
		}
		private ColumnHeader _col_ITunesData;
		internal virtual ColumnHeader col_Metadata
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _col_Metadata;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_col_Metadata = value;
			}
		}
		private ColumnHeader _col_Metadata;
		internal virtual RadioButton RadioButton2
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _RadioButton2;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_RadioButton2 = value;
			}
		}
		private RadioButton _RadioButton2;
		internal virtual RadioButton radio_iTunesTitle
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _radio_iTunesTitle;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_radio_iTunesTitle = value;
			}
		}
		private RadioButton _radio_iTunesTitle;
		internal virtual Label Label8
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Label8;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_Label8 = value;
			}
		}
		private Label _Label8;
		internal virtual Label Label6
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Label6;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_Label6 = value;
			}
		}
		private Label _Label6;
		internal virtual Label Label3
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Label3;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_Label3 = value;
			}
		}
		private Label _Label3;
		internal virtual Label Label2
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Label2;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_Label2 = value;
			}
		}
		private Label _Label2;
		internal virtual Button btn_ApplySelectedLabels
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _btn_ApplySelectedLabels;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				System.EventHandler obj0 = this.btn_ApplySelectedLabels_Click;
				if ((this._btn_ApplySelectedLabels != null))
				{
					this._btn_ApplySelectedLabels.Click -= obj0;
				}
				this._btn_ApplySelectedLabels = value;
				if ((this._btn_ApplySelectedLabels != null))
				{
					this._btn_ApplySelectedLabels.Click += obj0;
				}
			}
		}
		private Button _btn_ApplySelectedLabels;
		internal virtual GroupBox GroupBox1
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _GroupBox1;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				// Enter is wired to a handler whose body is empty, so entering this group changes
				// nothing.
				System.EventHandler obj0 = this.GroupBox1_Enter;
				if ((this._GroupBox1 != null))
				{
					this._GroupBox1.Enter -= obj0;
				}
				this._GroupBox1 = value;
				if ((this._GroupBox1 != null))
				{
					this._GroupBox1.Enter += obj0;
				}
			}
		}
		private GroupBox _GroupBox1;
		internal virtual GroupBox GroupBox2
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _GroupBox2;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				System.EventHandler obj0 = this.GroupBox2_Enter;
				if ((this._GroupBox2 != null))
				{
					this._GroupBox2.Enter -= obj0;
				}
				this._GroupBox2 = value;
				if ((this._GroupBox2 != null))
				{
					this._GroupBox2.Enter += obj0;
				}
			}
		}
		private GroupBox _GroupBox2;
		internal virtual Label Label1
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Label1;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_Label1 = value;
			}
		}
		private Label _Label1;
		internal virtual RadioButton RadioButton4
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _RadioButton4;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_RadioButton4 = value;
			}
		}
		private RadioButton _RadioButton4;
		internal virtual Label Label4
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Label4;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_Label4 = value;
			}
		}
		private Label _Label4;
		internal virtual RadioButton RadioButton5
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _RadioButton5;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_RadioButton5 = value;
			}
		}
		private RadioButton _RadioButton5;
		internal virtual GroupBox GroupBox3
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _GroupBox3;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_GroupBox3 = value;
			}
		}
		private GroupBox _GroupBox3;
		internal virtual Label Label5
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Label5;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_Label5 = value;
			}
		}
		private Label _Label5;
		internal virtual RadioButton RadioButton1
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _RadioButton1;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_RadioButton1 = value;
			}
		}
		private RadioButton _RadioButton1;
		internal virtual Label Label7
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Label7;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_Label7 = value;
			}
		}
		private Label _Label7;
		internal virtual RadioButton RadioButton3
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _RadioButton3;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_RadioButton3 = value;
			}
		}
		private RadioButton _RadioButton3;
		internal virtual ImageList ImageList1
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _ImageList1;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_ImageList1 = value;
			}
		}
		private ImageList _ImageList1;
		internal virtual CheckBox CheckBox1
		{
			[global::System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _CheckBox1;
			}
			[global::System.Diagnostics.DebuggerNonUserCode(), global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				_CheckBox1 = value;
			}
		}
		private CheckBox _CheckBox1;
		/// <summary>
		/// Builds one row whose main text is the library "Artist - Title" and whose sub-item is the
		/// file tag "Artist - Title", with the track kept in Tag for the handlers to read back. The
		/// icon index chooses from ImageList1: 1 when both title and artist match, 0 otherwise.
		/// </summary>
		private ListViewItem generateListViewItem(ref itLibTrack theTrack)
		{
			string strTitle = theTrack.itTrackData.Artist + " - " + theTrack.itTrackData.Name;
			string strMetadata = theTrack.metaArtist + " - " + theTrack.metaTitle;
			ListViewItem result;
			// CompareString with false does a binary, case-sensitive comparison and treats null as
			// an empty string, and album is not compared. Example: file title "song" against
			// library "Song" gives icon 0, while a null tag artist against an empty library artist
			// still counts as a match.
			if ((Operators.CompareString(theTrack.metaTitle, theTrack.itTrackData.Name, false) == 0) && (Operators.CompareString(theTrack.metaArtist, theTrack.itTrackData.Artist, false) == 0))
			{
				result = new ListViewItem(strTitle, 1);
			}
			else
			{
				result = new ListViewItem(strTitle, 0);
			}
			result.SubItems.Add(strMetadata);
			result.Tag = theTrack;
			return result;
		}
		/// <summary>
		/// Appends rows without clearing the list first, and is called only from Load. Tracks with
		/// a null or empty location are skipped, so every listed row has a path that apply can
		/// open.
		/// </summary>
		private void loadListView()
		{
			for (int i = 0; i <= GlobalVars.iTunesLibraryTracks.Length - 1; i++)
			{
				if ((GlobalVars.iTunesLibraryTracks[i].b_metaTagsMismatched) && (GlobalVars.iTunesLibraryTracks[i].itTrackLocation != null) && (Operators.CompareString(GlobalVars.iTunesLibraryTracks[i].itTrackLocation, "", false) != 0))
				{
					this.ListView1.Items.Add(this.generateListViewItem(ref GlobalVars.iTunesLibraryTracks[i]));
				}
			}
		}
		/// <summary>
		/// Empties the six value labels. On load this removes the designer placeholder text, and on
		/// each selection change it removes the previous row's values.
		/// </summary>
		private void clearLabels()
		{
			this.Label6.Text = "";
			this.Label8.Text = "";
			this.Label7.Text = "";
			this.Label5.Text = "";
			this.Label1.Text = "";
			this.Label4.Text = "";
		}

		/// <summary>
		/// Fires on deselection as well as selection. When nothing is selected the labels stay
		/// blank, because updateLabelGuesses does nothing without a selection.
		/// </summary>
		private void listView_SelectedIndexChanged(object sender, EventArgs e)
		{
			this.clearLabels();
			this.updateLabelGuesses();
		}

		/// <summary>
		/// Each group holds an upper and a lower row: upper is the library value, lower is the file
		/// value (Label6/Label8 title, Label1/Label4 artist, Label5/Label7 album). The radio beside
		/// each label selects that side for its field. Only the first selected row is read;
		/// MultiSelect is off, so there is at most one.
		/// </summary>
		private void updateLabelGuesses()
		{
			if (this.ListView1.SelectedItems.Count > 0)
			{
				itLibTrack theTrack = (itLibTrack)this.ListView1.SelectedItems[0].Tag;
				this.Label6.Text = theTrack.itTrackData.Name;
				this.Label8.Text = theTrack.metaTitle;
				this.Label4.Text = theTrack.metaArtist;
				this.Label1.Text = theTrack.itTrackData.Artist;
				this.Label5.Text = theTrack.itTrackData.Album;
				this.Label7.Text = theTrack.metaAlbum;
				// With auto-guess off, the radios keep whatever was checked for the previous row.
				if (this.CheckBox1.Checked)
				{
					// Auto-guess: if one side of a field is empty, the radio for the other side is
					// checked, so an empty value is not picked by default. Example: an empty
					// library title checks RadioButton2 (file value). An empty file title checks
					// radio_iTunesTitle (library value). If both are empty, the later test wins, so
					// the library side ends up checked.
					if (Operators.CompareString(this.Label6.Text, "", false) == 0)
					{
						this.RadioButton2.Checked = true;
					}
					if (Operators.CompareString(this.Label8.Text, "", false) == 0)
					{
						this.radio_iTunesTitle.Checked = true;
					}
					if (Operators.CompareString(this.Label1.Text, "", false) == 0)
					{
						this.RadioButton5.Checked = true;
					}
					if (Operators.CompareString(this.Label4.Text, "", false) == 0)
					{
						this.RadioButton4.Checked = true;
					}
					if (Operators.CompareString(this.Label5.Text, "", false) == 0)
					{
						this.RadioButton3.Checked = true;
					}
					if (Operators.CompareString(this.Label7.Text, "", false) == 0)
					{
						this.RadioButton1.Checked = true;
					}
				}
			}
		}

		private void listView_DoubleClick(object sender, EventArgs e)
		{
			// Uses the project's default instance of the details form, so the same form object is
			// loaded and shown on each activation.
			DLG_ViewTrackDetails trackDetailsDialog = metaIPod.My.MyProject.Forms.DLG_ViewTrackDetails;
			// Every row's Tag is the itLibTrack set by generateListViewItem. Its itTrackData is
			// passed by ref, so any replacement made by loadTrackInfo is stored on the track.
			itLibTrack selectedTrack = (itLibTrack)this.ListView1.SelectedItems[0].Tag;
			trackDetailsDialog.loadTrackInfo(ref selectedTrack.itTrackData);
			metaIPod.My.MyProject.Forms.DLG_ViewTrackDetails.ShowDialog();
		}

		/// <summary>
		/// OK and Cancel both just set DialogResult and close; nothing is written here, because
		/// each apply has already saved its own file.
		/// </summary>
		private void defaultButton_Click(object sender, EventArgs e)
		{
			DialogResult = System.Windows.Forms.DialogResult.OK;
			Close();
		}

		private void cancelButton_Click(object sender, EventArgs e)
		{
			DialogResult = System.Windows.Forms.DialogResult.Cancel;
			Close();
		}

		private void GroupBox1_Enter(object sender, EventArgs e)
		{
		}

		private void GroupBox2_Enter(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// Precondition: a row is selected. btn_ApplySelectedLabels_Click checks this before
		/// calling, and the cast on the next line sits outside the try.
		/// </summary>
		private void applySelectedLabels()
		{
			itLibTrack theTrack = (itLibTrack)this.ListView1.SelectedItems[0].Tag;
			try
			{
				// Opens the tag file at the track's stored path; failures from opening or saving
				// go to the outer catch.
				TagLib.File tagFile = TagLib.File.Create(theTrack.itTrackLocation);
				// Each field has its own try, so a failure on title does not stop artist or album
				// from being applied; the track stays mismatched if any field failed.
				bool applied = true;
				try
				{
					// radio_iTunesTitle is the upper, library-side radio of the Title group. When
					// it is checked, the library name is written into the file tag and mirrored
					// into metaTitle. Otherwise the file's tag value is pushed into the library
					// track.
					if (this.radio_iTunesTitle.Checked)
					{
						tagFile.Tag.Title = theTrack.itTrackData.Name;
						theTrack.metaTitle = theTrack.itTrackData.Name;
					}
					else
					{
						// Lower radio: the file's title replaces the library name, and metaTitle
						// is not changed.
						theTrack.itTrackData.Name = tagFile.Tag.Title;
					}
				}
				catch (Exception)
				{
					applied = false;
				}
				try
				{
					if (this.RadioButton4.Checked)
					{
						// The library artist is written as a one-element performers array,
						// replacing any existing performers. Reading the other way takes only
						// FirstPerformer, so extra performers in the file do not reach the
						// library.
						tagFile.Tag.Performers = new string[] { theTrack.itTrackData.Artist };
						theTrack.metaArtist = theTrack.itTrackData.Artist;
					}
					else
					{
						theTrack.itTrackData.Artist = tagFile.Tag.FirstPerformer;
					}
				}
				catch (Exception)
				{
					applied = false;
				}
				try
				{
					// Same choice for album: RadioButton1 is the upper, library-side radio of the
					// Album group.
					if (this.RadioButton1.Checked)
					{
						tagFile.Tag.Album = theTrack.itTrackData.Album;
						theTrack.metaAlbum = theTrack.itTrackData.Album;
					}
					else
					{
						theTrack.itTrackData.Album = tagFile.Tag.Album;
					}
				}
				catch (Exception)
				{
					applied = false;
				}
				// The file is saved only after all three fields are set. If Create or Save throws,
				// the outer catch says why and skips clearing the mismatch flag and refreshing the
				// row, so the track stays marked as mismatched.
				tagFile.Save();
				// A failed field keeps the flag set. The row is rebuilt either way, so its icon
				// and file column reflect the values now on the track.
				theTrack.b_metaTagsMismatched = !applied;
				// Replacing the item at the selected index recomputes the match icon from the
				// updated track.
				this.ListView1.Items[this.ListView1.SelectedItems[0].Index] = this.generateListViewItem(ref theTrack);
				this.ListView1.Refresh();
			}
			catch (Exception ex)
			{
				// The dialog's own title is used as the message box caption.
				MessageBox.Show(ex.Message, Text);
			}
		}

		/// <summary>
		/// Moves the selection one row below trackIndex, the row selected before apply. Example:
		/// with 4 rows and index 1, row 1 is deselected and row 2 selected. At index 3, the
		/// deselect runs, then Items[4] throws and the empty catch swallows it, so no row ends up
		/// selected. Focus returns to the list in every case.
		/// </summary>
		private void selectNextTrack(int trackIndex)
		{
			try
			{
				if (trackIndex < this.ListView1.Items.Count)
				{
					this.ListView1.Items[trackIndex].Selected = false;
					this.ListView1.Items[checked(trackIndex + 1)].Selected = true;
				}
			}
			catch (Exception)
			{
			}
			this.ListView1.Focus();
		}
		
		/// <summary>
		/// Does nothing when no row is selected, which keeps the precondition of
		/// applySelectedLabels.
		/// </summary>
		private void btn_ApplySelectedLabels_Click(object sender, EventArgs e)
		{
			if (this.ListView1.SelectedItems.Count == 0)
			{
				return;
			}
			// The index is read before apply, because apply replaces the item at that position in
			// the list.
			int trackIndex = this.ListView1.SelectedItems[0].Index;
			applySelectedLabels();
			selectNextTrack(trackIndex);
		}
		
		/// <summary>
		/// Clears the placeholder label text and repaints before filling the list, so the labels
		/// are already blank while the rows load.
		/// </summary>
		private void DLG_FixMismatchMetadata_Load(object sender, EventArgs e)
		{
			this.clearLabels();
			this.Refresh();
			this.loadListView();
		}

	}
}
