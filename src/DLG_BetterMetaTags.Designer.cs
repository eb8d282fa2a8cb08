namespace metaIPod
{
    using Microsoft.VisualBasic.CompilerServices;
    using System;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using System.Windows.Forms;

    [DesignerGenerated]
    public partial class DLG_BetterMetaTags : Form
    {
        private IContainer components;
        private Button _OK_Button;
        private ListView _ListView1;
        private ColumnHeader _col_TrackName;
        private ColumnHeader _col_TrackArtist;
        private ColumnHeader _col_TagsNeedingImprovement;
        private Label _Label4;
        private Label _Label5;
        private Label _Label7;
        private Label _Label9;
        private RadioButton _RadioButton1;
        private RadioButton _RadioButton3;
        private Button _Button1;
        private ToolTip _ToolTip1;
        private GroupBox _GroupBox2;
        private GroupBox _GroupBox1;
        private RadioButton _RadioButton2;
        private Label _Label2;
        private Label _Label3;
        private RadioButton _RadioButton4;
        private Label _Label6;
        private Label _Label8;
        private Label _Label10;
        private GroupBox _GroupBox3;
        private RadioButton _RadioButton5;
        private Label _Label11;
        private Label _Label12;
        private RadioButton _RadioButton6;
        private ColumnHeader _ColumnHeader1;
        private Label _Label13;
        private Label _Label14;
        private Button _btn_updateAll;
        private ProgressBar _ProgressBar1;

        [DebuggerNonUserCode]
        public DLG_BetterMetaTags()
        {
            base.Load += new EventHandler(this.DLG_BetterMetaTags_Load);
            this.InitializeComponent();
        }

        [DebuggerNonUserCode]
        protected override void Dispose(bool disposing)
        {
            try
            {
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

        [DebuggerStepThrough]
        private void InitializeComponent()
        {
            this.components = new Container();
            this.OK_Button = new Button();
            this.ListView1 = new ListView();
            this.col_TrackName = new ColumnHeader();
            this.col_TrackArtist = new ColumnHeader();
            this.col_TagsNeedingImprovement = new ColumnHeader();
            this.ColumnHeader1 = new ColumnHeader();
            this.Label4 = new Label();
            this.Label5 = new Label();
            this.Label7 = new Label();
            this.Label9 = new Label();
            this.RadioButton1 = new RadioButton();
            this.RadioButton3 = new RadioButton();
            this.Button1 = new Button();
            this.ToolTip1 = new ToolTip(this.components);
            this.btn_updateAll = new Button();
            this.GroupBox2 = new GroupBox();
            this.GroupBox1 = new GroupBox();
            this.RadioButton2 = new RadioButton();
            this.Label2 = new Label();
            this.Label3 = new Label();
            this.RadioButton4 = new RadioButton();
            this.Label6 = new Label();
            this.Label8 = new Label();
            this.Label10 = new Label();
            this.GroupBox3 = new GroupBox();
            this.RadioButton5 = new RadioButton();
            this.Label11 = new Label();
            this.Label12 = new Label();
            this.RadioButton6 = new RadioButton();
            this.Label13 = new Label();
            this.Label14 = new Label();
            this.ProgressBar1 = new ProgressBar();
            this.GroupBox2.SuspendLayout();
            this.GroupBox1.SuspendLayout();
            this.GroupBox3.SuspendLayout();
            this.SuspendLayout();
            this.OK_Button.Anchor = AnchorStyles.None;
            Control OK_Button = this.OK_Button;
            Point point = new Point(520, 0xe0);
            OK_Button.Location = point;
            this.OK_Button.Name = "OK_Button";
            Control control2 = this.OK_Button;
            Size size = new Size(0x43, 0x17);
            control2.Size = size;
            this.OK_Button.TabIndex = 0;
            this.OK_Button.Text = "Done";
            this.ListView1.Columns.AddRange(new ColumnHeader[] { this.col_TrackName, this.col_TrackArtist, this.col_TagsNeedingImprovement, this.ColumnHeader1 });
            this.ListView1.FullRowSelect = true;
            Control control3 = this.ListView1;
            point = new Point(12, 0x1a);
            control3.Location = point;
            this.ListView1.MultiSelect = false;
            this.ListView1.Name = "ListView1";
            Control control4 = this.ListView1;
            size = new Size(0x139, 0xc0);
            control4.Size = size;
            this.ListView1.TabIndex = 1;
            this.ListView1.UseCompatibleStateImageBehavior = false;
            this.ListView1.View = View.Details;
            this.col_TrackName.Text = "Title";
            this.col_TrackName.Width = 0x5d;
            this.col_TrackArtist.Text = "Artist";
            this.col_TrackArtist.Width = 0x68;
            this.col_TagsNeedingImprovement.Text = "Tags to Improve";
            this.col_TagsNeedingImprovement.Width = 0x6a;
            this.ColumnHeader1.Text = "Album";
            this.Label4.AutoSize = true;
            this.Label4.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Underline, GraphicsUnit.Point, 0);
            Control label = this.Label4;
            point = new Point(0x196, 0x40);
            label.Location = point;
            this.Label4.Name = "Label4";
            Control control5 = this.Label4;
            size = new Size(0x1c, 13);
            control5.Size = size;
            this.Label4.TabIndex = 5;
            this.Label4.Text = "iPod";
            this.Label5.AutoSize = true;
            this.Label5.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Underline, GraphicsUnit.Point, 0);
            Control control6 = this.Label5;
            point = new Point(0x1fa, 0x40);
            control6.Location = point;
            this.Label5.Name = "Label5";
            Control control7 = this.Label5;
            size = new Size(0x27, 13);
            control7.Size = size;
            this.Label5.TabIndex = 6;
            this.Label5.Text = "iTunes";
            this.Label7.AutoSize = true;
            Control control8 = this.Label7;
            point = new Point(0x12, 10);
            control8.Location = point;
            this.Label7.Name = "Label7";
            Control control9 = this.Label7;
            size = new Size(0x27, 13);
            control9.Size = size;
            this.Label7.TabIndex = 8;
            this.Label7.Text = "Label7";
            this.Label9.AutoSize = true;
            Control control10 = this.Label9;
            point = new Point(0x73, 10);
            control10.Location = point;
            this.Label9.Name = "Label9";
            Control control11 = this.Label9;
            size = new Size(0x27, 13);
            control11.Size = size;
            this.Label9.TabIndex = 10;
            this.Label9.Text = "Label9";
            this.RadioButton1.AutoSize = true;
            this.RadioButton1.Checked = true;
            Control control12 = this.RadioButton1;
            point = new Point(6, 10);
            control12.Location = point;
            this.RadioButton1.Name = "RadioButton1";
            Control control13 = this.RadioButton1;
            size = new Size(14, 13);
            control13.Size = size;
            this.RadioButton1.TabIndex = 12;
            this.RadioButton1.TabStop = true;
            this.RadioButton1.UseVisualStyleBackColor = true;
            this.RadioButton3.AutoSize = true;
            Control control14 = this.RadioButton3;
            point = new Point(0x62, 10);
            control14.Location = point;
            this.RadioButton3.Name = "RadioButton3";
            Control control15 = this.RadioButton3;
            size = new Size(14, 13);
            control15.Size = size;
            this.RadioButton3.TabIndex = 14;
            this.RadioButton3.UseVisualStyleBackColor = true;
            Control button = this.Button1;
            point = new Point(0x1a1, 0xb3);
            button.Location = point;
            this.Button1.Name = "Button1";
            Control control17 = this.Button1;
            size = new Size(0x91, 0x17);
            control17.Size = size;
            this.Button1.TabIndex = 15;
            this.Button1.Text = "Update iTunes Track Data";
            this.ToolTip1.SetToolTip(this.Button1, "Update the data in iTunes for this track.");
            this.Button1.UseVisualStyleBackColor = true;
            Control control18 = this.btn_updateAll;
            point = new Point(0x171, 0xe0);
            control18.Location = point;
            this.btn_updateAll.Name = "btn_updateAll";
            Control control19 = this.btn_updateAll;
            size = new Size(0x91, 0x17);
            control19.Size = size;
            this.btn_updateAll.TabIndex = 0x19;
            this.btn_updateAll.Text = "Update All Tracks";
            this.ToolTip1.SetToolTip(this.btn_updateAll, "Updates the data in iTunes for all track using the auto-selected rating and play count.");
            this.btn_updateAll.UseVisualStyleBackColor = true;
            this.GroupBox2.Controls.Add(this.RadioButton1);
            this.GroupBox2.Controls.Add(this.Label7);
            this.GroupBox2.Controls.Add(this.Label9);
            this.GroupBox2.Controls.Add(this.RadioButton3);
            Control gROUP2 = this.GroupBox2;
            point = new Point(0x192, 0x4d);
            gROUP2.Location = point;
            this.GroupBox2.Name = "GroupBox2";
            Control control21 = this.GroupBox2;
            size = new Size(0xb3, 0x1c);
            control21.Size = size;
            this.GroupBox2.TabIndex = 0x11;
            this.GroupBox2.TabStop = false;
            this.GroupBox1.Controls.Add(this.RadioButton2);
            this.GroupBox1.Controls.Add(this.Label2);
            this.GroupBox1.Controls.Add(this.Label3);
            this.GroupBox1.Controls.Add(this.RadioButton4);
            Control gROUP = this.GroupBox1;
            point = new Point(0x192, 0x91);
            gROUP.Location = point;
            this.GroupBox1.Name = "GroupBox1";
            Control control23 = this.GroupBox1;
            size = new Size(0xb3, 0x1c);
            control23.Size = size;
            this.GroupBox1.TabIndex = 0x12;
            this.GroupBox1.TabStop = false;
            this.GroupBox1.Visible = false;
            this.RadioButton2.AutoSize = true;
            this.RadioButton2.Checked = true;
            Control control24 = this.RadioButton2;
            point = new Point(6, 10);
            control24.Location = point;
            this.RadioButton2.Name = "RadioButton2";
            Control control25 = this.RadioButton2;
            size = new Size(14, 13);
            control25.Size = size;
            this.RadioButton2.TabIndex = 12;
            this.RadioButton2.TabStop = true;
            this.RadioButton2.UseVisualStyleBackColor = true;
            this.Label2.AutoSize = true;
            Control control26 = this.Label2;
            point = new Point(0x12, 10);
            control26.Location = point;
            this.Label2.Name = "Label2";
            Control control27 = this.Label2;
            size = new Size(0x27, 13);
            control27.Size = size;
            this.Label2.TabIndex = 8;
            this.Label2.Text = "Label2";
            this.Label3.AutoSize = true;
            Control control28 = this.Label3;
            point = new Point(0x73, 10);
            control28.Location = point;
            this.Label3.Name = "Label3";
            Control control29 = this.Label3;
            size = new Size(0x27, 13);
            control29.Size = size;
            this.Label3.TabIndex = 10;
            this.Label3.Text = "Label3";
            this.RadioButton4.AutoSize = true;
            Control control30 = this.RadioButton4;
            point = new Point(0x62, 10);
            control30.Location = point;
            this.RadioButton4.Name = "RadioButton4";
            Control control31 = this.RadioButton4;
            size = new Size(14, 13);
            control31.Size = size;
            this.RadioButton4.TabIndex = 14;
            this.RadioButton4.UseVisualStyleBackColor = true;
            this.Label6.AutoSize = true;
            Control control32 = this.Label6;
            point = new Point(0x166, 0x57);
            control32.Location = point;
            this.Label6.Name = "Label6";
            Control control33 = this.Label6;
            size = new Size(0x26, 13);
            control33.Size = size;
            this.Label6.TabIndex = 0x13;
            this.Label6.Text = "Rating";
            this.Label8.AutoSize = true;
            Control control34 = this.Label8;
            point = new Point(0x14c, 0x9b);
            control34.Location = point;
            this.Label8.Name = "Label8";
            Control control35 = this.Label8;
            size = new Size(0x40, 13);
            control35.Size = size;
            this.Label8.TabIndex = 20;
            this.Label8.Text = "Date Added";
            this.Label8.Visible = false;
            this.Label10.AutoSize = true;
            Control control36 = this.Label10;
            point = new Point(0x152, 0x79);
            control36.Location = point;
            this.Label10.Name = "Label10";
            Control control37 = this.Label10;
            size = new Size(0x3a, 13);
            control37.Size = size;
            this.Label10.TabIndex = 0x16;
            this.Label10.Text = "Play Count";
            this.GroupBox3.Controls.Add(this.RadioButton5);
            this.GroupBox3.Controls.Add(this.Label11);
            this.GroupBox3.Controls.Add(this.Label12);
            this.GroupBox3.Controls.Add(this.RadioButton6);
            Control gROUP3 = this.GroupBox3;
            point = new Point(0x192, 0x6f);
            gROUP3.Location = point;
            this.GroupBox3.Name = "GroupBox3";
            Control control39 = this.GroupBox3;
            size = new Size(0xb3, 0x1c);
            control39.Size = size;
            this.GroupBox3.TabIndex = 0x15;
            this.GroupBox3.TabStop = false;
            this.RadioButton5.AutoSize = true;
            this.RadioButton5.Checked = true;
            Control control40 = this.RadioButton5;
            point = new Point(6, 10);
            control40.Location = point;
            this.RadioButton5.Name = "RadioButton5";
            Control control41 = this.RadioButton5;
            size = new Size(14, 13);
            control41.Size = size;
            this.RadioButton5.TabIndex = 12;
            this.RadioButton5.TabStop = true;
            this.RadioButton5.UseVisualStyleBackColor = true;
            this.Label11.AutoSize = true;
            Control control42 = this.Label11;
            point = new Point(0x12, 10);
            control42.Location = point;
            this.Label11.Name = "Label11";
            Control control43 = this.Label11;
            size = new Size(0x2d, 13);
            control43.Size = size;
            this.Label11.TabIndex = 8;
            this.Label11.Text = "Label11";
            this.Label12.AutoSize = true;
            Control control44 = this.Label12;
            point = new Point(0x73, 10);
            control44.Location = point;
            this.Label12.Name = "Label12";
            Control control45 = this.Label12;
            size = new Size(0x2d, 13);
            control45.Size = size;
            this.Label12.TabIndex = 10;
            this.Label12.Text = "Label12";
            this.RadioButton6.AutoSize = true;
            Control control46 = this.RadioButton6;
            point = new Point(0x62, 10);
            control46.Location = point;
            this.RadioButton6.Name = "RadioButton6";
            Control control47 = this.RadioButton6;
            size = new Size(14, 13);
            control47.Size = size;
            this.RadioButton6.TabIndex = 14;
            this.RadioButton6.UseVisualStyleBackColor = true;
            this.Label13.AutoSize = true;
            this.Label13.Font = new Font("Microsoft Sans Serif", 10f, FontStyle.Bold | FontStyle.Underline, GraphicsUnit.Point, 0);
            Control control48 = this.Label13;
            point = new Point(0x156, 0x17);
            control48.Location = point;
            this.Label13.Name = "Label13";
            Control control49 = this.Label13;
            size = new Size(0x42, 0x11);
            control49.Size = size;
            this.Label13.TabIndex = 0x17;
            this.Label13.Text = "Label13";
            this.Label14.AutoSize = true;
            Control control50 = this.Label14;
            point = new Point(0x156, 0x2b);
            control50.Location = point;
            this.Label14.Name = "Label14";
            Control control51 = this.Label14;
            size = new Size(0x2d, 13);
            control51.Size = size;
            this.Label14.TabIndex = 0x18;
            this.Label14.Text = "Label14";
            Control progressBar = this.ProgressBar1;
            point = new Point(12, 0xe0);
            progressBar.Location = point;
            this.ProgressBar1.Name = "ProgressBar1";
            Control control53 = this.ProgressBar1;
            size = new Size(0x139, 0x17);
            control53.Size = size;
            this.ProgressBar1.TabIndex = 0x1a;
            this.ProgressBar1.Visible = false;
            this.AcceptButton = this.OK_Button;
            this.AutoScaleDimensions = new SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            size = new Size(0x251, 0x103);
            this.ClientSize = size;
            this.Controls.Add(this.ProgressBar1);
            this.Controls.Add(this.btn_updateAll);
            this.Controls.Add(this.OK_Button);
            this.Controls.Add(this.Label14);
            this.Controls.Add(this.Label13);
            this.Controls.Add(this.Label10);
            this.Controls.Add(this.GroupBox3);
            this.Controls.Add(this.Label8);
            this.Controls.Add(this.Label6);
            this.Controls.Add(this.GroupBox1);
            this.Controls.Add(this.GroupBox2);
            this.Controls.Add(this.Button1);
            this.Controls.Add(this.Label5);
            this.Controls.Add(this.Label4);
            this.Controls.Add(this.ListView1);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "DLG_BetterMetaTags";
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Update iTunes Ratings and Play Counts";
            this.GroupBox2.ResumeLayout(false);
            this.GroupBox2.PerformLayout();
            this.GroupBox1.ResumeLayout(false);
            this.GroupBox1.PerformLayout();
            this.GroupBox3.ResumeLayout(false);
            this.GroupBox3.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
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
                EventHandler handler = new EventHandler(this.ListView1_DoubleClick);
                EventHandler handler2 = new EventHandler(this.ListView1_SelectedIndexChanged);
                if (this._ListView1 != null)
                {
                    this._ListView1.DoubleClick -= handler;
                    this._ListView1.SelectedIndexChanged -= handler2;
                }
                this._ListView1 = value;
                if (this._ListView1 != null)
                {
                    this._ListView1.DoubleClick += handler;
                    this._ListView1.SelectedIndexChanged += handler2;
                }
            }
        }

        internal virtual ColumnHeader col_TrackName
        {
            [DebuggerNonUserCode]
            get
            {
                return this._col_TrackName;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._col_TrackName = value;
            }
        }

        internal virtual ColumnHeader col_TrackArtist
        {
            [DebuggerNonUserCode]
            get
            {
                return this._col_TrackArtist;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._col_TrackArtist = value;
            }
        }

        internal virtual ColumnHeader col_TagsNeedingImprovement
        {
            [DebuggerNonUserCode]
            get
            {
                return this._col_TagsNeedingImprovement;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._col_TagsNeedingImprovement = value;
            }
        }

        internal virtual Label Label4
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Label4;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._Label4 = value;
            }
        }

        internal virtual Label Label5
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Label5;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._Label5 = value;
            }
        }

        internal virtual Label Label7
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Label7;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._Label7 = value;
            }
        }

        internal virtual Label Label9
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Label9;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._Label9 = value;
            }
        }

        internal virtual RadioButton RadioButton1
        {
            [DebuggerNonUserCode]
            get
            {
                return this._RadioButton1;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._RadioButton1 = value;
            }
        }

        internal virtual RadioButton RadioButton3
        {
            [DebuggerNonUserCode]
            get
            {
                return this._RadioButton3;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._RadioButton3 = value;
            }
        }

        internal virtual Button Button1
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Button1;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                EventHandler handler = new EventHandler(this.Button1_Click);
                if (this._Button1 != null)
                {
                    this._Button1.Click -= handler;
                }
                this._Button1 = value;
                if (this._Button1 != null)
                {
                    this._Button1.Click += handler;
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

        internal virtual GroupBox GroupBox2
        {
            [DebuggerNonUserCode]
            get
            {
                return this._GroupBox2;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._GroupBox2 = value;
            }
        }

        internal virtual GroupBox GroupBox1
        {
            [DebuggerNonUserCode]
            get
            {
                return this._GroupBox1;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._GroupBox1 = value;
            }
        }

        internal virtual RadioButton RadioButton2
        {
            [DebuggerNonUserCode]
            get
            {
                return this._RadioButton2;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._RadioButton2 = value;
            }
        }

        internal virtual Label Label2
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Label2;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._Label2 = value;
            }
        }

        internal virtual Label Label3
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Label3;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._Label3 = value;
            }
        }

        internal virtual RadioButton RadioButton4
        {
            [DebuggerNonUserCode]
            get
            {
                return this._RadioButton4;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._RadioButton4 = value;
            }
        }

        internal virtual Label Label6
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Label6;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._Label6 = value;
            }
        }

        internal virtual Label Label8
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Label8;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._Label8 = value;
            }
        }

        internal virtual Label Label10
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Label10;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._Label10 = value;
            }
        }

        internal virtual GroupBox GroupBox3
        {
            [DebuggerNonUserCode]
            get
            {
                return this._GroupBox3;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._GroupBox3 = value;
            }
        }

        internal virtual RadioButton RadioButton5
        {
            [DebuggerNonUserCode]
            get
            {
                return this._RadioButton5;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._RadioButton5 = value;
            }
        }

        internal virtual Label Label11
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Label11;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._Label11 = value;
            }
        }

        internal virtual Label Label12
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Label12;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._Label12 = value;
            }
        }

        internal virtual RadioButton RadioButton6
        {
            [DebuggerNonUserCode]
            get
            {
                return this._RadioButton6;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._RadioButton6 = value;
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

        internal virtual Label Label13
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Label13;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._Label13 = value;
            }
        }

        internal virtual Label Label14
        {
            [DebuggerNonUserCode]
            get
            {
                return this._Label14;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                this._Label14 = value;
            }
        }

        internal virtual Button btn_updateAll
        {
            [DebuggerNonUserCode]
            get
            {
                return this._btn_updateAll;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                EventHandler handler = new EventHandler(this.btn_updateAll_Click);
                if (this._btn_updateAll != null)
                {
                    this._btn_updateAll.Click -= handler;
                }
                this._btn_updateAll = value;
                if (this._btn_updateAll != null)
                {
                    this._btn_updateAll.Click += handler;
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
    }
}
