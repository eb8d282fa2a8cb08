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
            this.OK_Button.Location = new Point(520, 224);
            this.OK_Button.Name = "OK_Button";
            this.OK_Button.Size = new Size(67, 23);
            this.OK_Button.TabIndex = 0;
            this.OK_Button.Text = "Done";
            this.ListView1.Columns.AddRange(new ColumnHeader[] { this.col_TrackName, this.col_TrackArtist, this.col_TagsNeedingImprovement, this.ColumnHeader1 });
            this.ListView1.FullRowSelect = true;
            this.ListView1.Location = new Point(12, 26);
            this.ListView1.MultiSelect = false;
            this.ListView1.Name = "ListView1";
            this.ListView1.Size = new Size(313, 192);
            this.ListView1.TabIndex = 1;
            this.ListView1.UseCompatibleStateImageBehavior = false;
            this.ListView1.View = View.Details;
            this.col_TrackName.Text = "Title";
            this.col_TrackName.Width = 93;
            this.col_TrackArtist.Text = "Artist";
            this.col_TrackArtist.Width = 104;
            this.col_TagsNeedingImprovement.Text = "Tags to Improve";
            this.col_TagsNeedingImprovement.Width = 106;
            this.ColumnHeader1.Text = "Album";
            this.Label4.AutoSize = true;
            this.Label4.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Underline, GraphicsUnit.Point, 0);
            this.Label4.Location = new Point(406, 64);
            this.Label4.Name = "Label4";
            this.Label4.Size = new Size(28, 13);
            this.Label4.TabIndex = 5;
            this.Label4.Text = "iPod";
            this.Label5.AutoSize = true;
            this.Label5.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Underline, GraphicsUnit.Point, 0);
            this.Label5.Location = new Point(506, 64);
            this.Label5.Name = "Label5";
            this.Label5.Size = new Size(39, 13);
            this.Label5.TabIndex = 6;
            this.Label5.Text = "iTunes";
            this.Label7.AutoSize = true;
            this.Label7.Location = new Point(18, 10);
            this.Label7.Name = "Label7";
            this.Label7.Size = new Size(39, 13);
            this.Label7.TabIndex = 8;
            this.Label7.Text = "Label7";
            this.Label9.AutoSize = true;
            this.Label9.Location = new Point(115, 10);
            this.Label9.Name = "Label9";
            this.Label9.Size = new Size(39, 13);
            this.Label9.TabIndex = 10;
            this.Label9.Text = "Label9";
            this.RadioButton1.AutoSize = true;
            this.RadioButton1.Checked = true;
            this.RadioButton1.Location = new Point(6, 10);
            this.RadioButton1.Name = "RadioButton1";
            this.RadioButton1.Size = new Size(14, 13);
            this.RadioButton1.TabIndex = 12;
            this.RadioButton1.TabStop = true;
            this.RadioButton1.UseVisualStyleBackColor = true;
            this.RadioButton3.AutoSize = true;
            this.RadioButton3.Location = new Point(98, 10);
            this.RadioButton3.Name = "RadioButton3";
            this.RadioButton3.Size = new Size(14, 13);
            this.RadioButton3.TabIndex = 14;
            this.RadioButton3.UseVisualStyleBackColor = true;
            this.Button1.Location = new Point(417, 179);
            this.Button1.Name = "Button1";
            this.Button1.Size = new Size(145, 23);
            this.Button1.TabIndex = 15;
            this.Button1.Text = "Update iTunes Track Data";
            this.ToolTip1.SetToolTip(this.Button1, "Update the data in iTunes for this track.");
            this.Button1.UseVisualStyleBackColor = true;
            this.btn_updateAll.Location = new Point(369, 224);
            this.btn_updateAll.Name = "btn_updateAll";
            this.btn_updateAll.Size = new Size(145, 23);
            this.btn_updateAll.TabIndex = 25;
            this.btn_updateAll.Text = "Update All Tracks";
            this.ToolTip1.SetToolTip(this.btn_updateAll, "Updates the data in iTunes for all track using the auto-selected rating and play count.");
            this.btn_updateAll.UseVisualStyleBackColor = true;
            this.GroupBox2.Controls.Add(this.RadioButton1);
            this.GroupBox2.Controls.Add(this.Label7);
            this.GroupBox2.Controls.Add(this.Label9);
            this.GroupBox2.Controls.Add(this.RadioButton3);
            this.GroupBox2.Location = new Point(402, 77);
            this.GroupBox2.Name = "GroupBox2";
            this.GroupBox2.Size = new Size(179, 28);
            this.GroupBox2.TabIndex = 17;
            this.GroupBox2.TabStop = false;
            this.GroupBox1.Controls.Add(this.RadioButton2);
            this.GroupBox1.Controls.Add(this.Label2);
            this.GroupBox1.Controls.Add(this.Label3);
            this.GroupBox1.Controls.Add(this.RadioButton4);
            this.GroupBox1.Location = new Point(402, 145);
            this.GroupBox1.Name = "GroupBox1";
            this.GroupBox1.Size = new Size(179, 28);
            this.GroupBox1.TabIndex = 18;
            this.GroupBox1.TabStop = false;
            this.GroupBox1.Visible = false;
            this.RadioButton2.AutoSize = true;
            this.RadioButton2.Checked = true;
            this.RadioButton2.Location = new Point(6, 10);
            this.RadioButton2.Name = "RadioButton2";
            this.RadioButton2.Size = new Size(14, 13);
            this.RadioButton2.TabIndex = 12;
            this.RadioButton2.TabStop = true;
            this.RadioButton2.UseVisualStyleBackColor = true;
            this.Label2.AutoSize = true;
            this.Label2.Location = new Point(18, 10);
            this.Label2.Name = "Label2";
            this.Label2.Size = new Size(39, 13);
            this.Label2.TabIndex = 8;
            this.Label2.Text = "Label2";
            this.Label3.AutoSize = true;
            this.Label3.Location = new Point(115, 10);
            this.Label3.Name = "Label3";
            this.Label3.Size = new Size(39, 13);
            this.Label3.TabIndex = 10;
            this.Label3.Text = "Label3";
            this.RadioButton4.AutoSize = true;
            this.RadioButton4.Location = new Point(98, 10);
            this.RadioButton4.Name = "RadioButton4";
            this.RadioButton4.Size = new Size(14, 13);
            this.RadioButton4.TabIndex = 14;
            this.RadioButton4.UseVisualStyleBackColor = true;
            this.Label6.AutoSize = true;
            this.Label6.Location = new Point(358, 87);
            this.Label6.Name = "Label6";
            this.Label6.Size = new Size(38, 13);
            this.Label6.TabIndex = 19;
            this.Label6.Text = "Rating";
            this.Label8.AutoSize = true;
            this.Label8.Location = new Point(332, 155);
            this.Label8.Name = "Label8";
            this.Label8.Size = new Size(64, 13);
            this.Label8.TabIndex = 20;
            this.Label8.Text = "Date Added";
            this.Label8.Visible = false;
            this.Label10.AutoSize = true;
            this.Label10.Location = new Point(338, 121);
            this.Label10.Name = "Label10";
            this.Label10.Size = new Size(58, 13);
            this.Label10.TabIndex = 22;
            this.Label10.Text = "Play Count";
            this.GroupBox3.Controls.Add(this.RadioButton5);
            this.GroupBox3.Controls.Add(this.Label11);
            this.GroupBox3.Controls.Add(this.Label12);
            this.GroupBox3.Controls.Add(this.RadioButton6);
            this.GroupBox3.Location = new Point(402, 111);
            this.GroupBox3.Name = "GroupBox3";
            this.GroupBox3.Size = new Size(179, 28);
            this.GroupBox3.TabIndex = 21;
            this.GroupBox3.TabStop = false;
            this.RadioButton5.AutoSize = true;
            this.RadioButton5.Checked = true;
            this.RadioButton5.Location = new Point(6, 10);
            this.RadioButton5.Name = "RadioButton5";
            this.RadioButton5.Size = new Size(14, 13);
            this.RadioButton5.TabIndex = 12;
            this.RadioButton5.TabStop = true;
            this.RadioButton5.UseVisualStyleBackColor = true;
            this.Label11.AutoSize = true;
            this.Label11.Location = new Point(18, 10);
            this.Label11.Name = "Label11";
            this.Label11.Size = new Size(45, 13);
            this.Label11.TabIndex = 8;
            this.Label11.Text = "Label11";
            this.Label12.AutoSize = true;
            this.Label12.Location = new Point(115, 10);
            this.Label12.Name = "Label12";
            this.Label12.Size = new Size(45, 13);
            this.Label12.TabIndex = 10;
            this.Label12.Text = "Label12";
            this.RadioButton6.AutoSize = true;
            this.RadioButton6.Location = new Point(98, 10);
            this.RadioButton6.Name = "RadioButton6";
            this.RadioButton6.Size = new Size(14, 13);
            this.RadioButton6.TabIndex = 14;
            this.RadioButton6.UseVisualStyleBackColor = true;
            this.Label13.AutoSize = true;
            this.Label13.Font = new Font("Microsoft Sans Serif", 10f, FontStyle.Bold | FontStyle.Underline, GraphicsUnit.Point, 0);
            this.Label13.Location = new Point(342, 23);
            this.Label13.Name = "Label13";
            this.Label13.Size = new Size(66, 17);
            this.Label13.TabIndex = 23;
            this.Label13.Text = "Label13";
            this.Label14.AutoSize = true;
            this.Label14.Location = new Point(342, 43);
            this.Label14.Name = "Label14";
            this.Label14.Size = new Size(45, 13);
            this.Label14.TabIndex = 24;
            this.Label14.Text = "Label14";
            this.ProgressBar1.Location = new Point(12, 224);
            this.ProgressBar1.Name = "ProgressBar1";
            this.ProgressBar1.Size = new Size(313, 23);
            this.ProgressBar1.TabIndex = 26;
            this.ProgressBar1.Visible = false;
            this.AcceptButton = this.OK_Button;
            this.AutoScaleDimensions = new SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(593, 259);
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
