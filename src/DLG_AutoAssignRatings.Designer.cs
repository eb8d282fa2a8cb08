namespace metaIPod {
    using System;
    
    
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class DLG_AutoAssignRatings : System.Windows.Forms.Form {
        
        // Required by the Microsoft Visual Basic .NET Windows Form Designer
        private System.ComponentModel.IContainer components;
        
        private System.Windows.Forms.Button _OK_Button;
        private System.Windows.Forms.Button _btn_AcceptSelectedRating;
        private System.Windows.Forms.ListView _ListView1;
        private System.Windows.Forms.ColumnHeader _ColumnHeader1;
        private System.Windows.Forms.ColumnHeader _ColumnHeader2;
        private System.Windows.Forms.ColumnHeader _ColumnHeader3;
        private System.Windows.Forms.ColumnHeader _ColumnHeader4;
        private System.Windows.Forms.ColumnHeader _ColumnHeader5;
        private System.Windows.Forms.Button _btn_AcceptAll;
        private System.Windows.Forms.CheckBox _chkbx_hideAlreadyHaveRatings;
        private System.Windows.Forms.ImageList _ImageList1;
        private System.Windows.Forms.CheckBox _CheckBox1;
        private System.Windows.Forms.Label _Label1;
        
        internal virtual System.Windows.Forms.Button OK_Button {
            [System.Diagnostics.DebuggerNonUserCode()]
            get {
                return this._OK_Button;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                System.EventHandler eventDelegate = new System.EventHandler(this.OK_Button_Click);
                if ((this._OK_Button != null)) {
                    this._OK_Button.Click -= eventDelegate;
                }
                this._OK_Button = value;
                if ((this._OK_Button != null)) {
                    this._OK_Button.Click += eventDelegate;
                }
            }
        }
        
        internal virtual System.Windows.Forms.Button btn_AcceptSelectedRating {
            [System.Diagnostics.DebuggerNonUserCode()]
            get {
                return this._btn_AcceptSelectedRating;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                System.EventHandler eventDelegate = new System.EventHandler(this.btn_AcceptSelectedRating_Click);
                if ((this._btn_AcceptSelectedRating != null)) {
                    this._btn_AcceptSelectedRating.Click -= eventDelegate;
                }
                this._btn_AcceptSelectedRating = value;
                if ((this._btn_AcceptSelectedRating != null)) {
                    this._btn_AcceptSelectedRating.Click += eventDelegate;
                }
            }
        }
        
        internal virtual System.Windows.Forms.ListView ListView1 {
            [System.Diagnostics.DebuggerNonUserCode()]
            get {
                return this._ListView1;
            }
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]            set {
                this._ListView1 = value;
            }
        }
        
        internal virtual System.Windows.Forms.ColumnHeader ColumnHeader1 {
            [System.Diagnostics.DebuggerNonUserCode()]
            get {
                return this._ColumnHeader1;
            }
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]            set {
                this._ColumnHeader1 = value;
            }
        }
        
        internal virtual System.Windows.Forms.ColumnHeader ColumnHeader2 {
            [System.Diagnostics.DebuggerNonUserCode()]
            get {
                return this._ColumnHeader2;
            }
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]            set {
                this._ColumnHeader2 = value;
            }
        }
        
        internal virtual System.Windows.Forms.ColumnHeader ColumnHeader3 {
            [System.Diagnostics.DebuggerNonUserCode()]
            get {
                return this._ColumnHeader3;
            }
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]            set {
                this._ColumnHeader3 = value;
            }
        }
        
        internal virtual System.Windows.Forms.ColumnHeader ColumnHeader4 {
            [System.Diagnostics.DebuggerNonUserCode()]
            get {
                return this._ColumnHeader4;
            }
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]            set {
                this._ColumnHeader4 = value;
            }
        }
        
        internal virtual System.Windows.Forms.ColumnHeader ColumnHeader5 {
            [System.Diagnostics.DebuggerNonUserCode()]
            get {
                return this._ColumnHeader5;
            }
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]            set {
                this._ColumnHeader5 = value;
            }
        }
        
        internal virtual System.Windows.Forms.Button btn_AcceptAll {
            [System.Diagnostics.DebuggerNonUserCode()]
            get {
                return this._btn_AcceptAll;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                System.EventHandler eventDelegate = new System.EventHandler(this.btn_AcceptAll_Click);
                if ((this._btn_AcceptAll != null)) {
                    this._btn_AcceptAll.Click -= eventDelegate;
                }
                this._btn_AcceptAll = value;
                if ((this._btn_AcceptAll != null)) {
                    this._btn_AcceptAll.Click += eventDelegate;
                }
            }
        }
        
        internal virtual System.Windows.Forms.CheckBox chkbx_hideAlreadyHaveRatings {
            [System.Diagnostics.DebuggerNonUserCode()]
            get {
                return this._chkbx_hideAlreadyHaveRatings;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                System.EventHandler eventDelegate = new System.EventHandler(this.chkbx_hideAlreadyHaveRatings_CheckedChanged);
                if ((this._chkbx_hideAlreadyHaveRatings != null)) {
                    this._chkbx_hideAlreadyHaveRatings.CheckedChanged -= eventDelegate;
                }
                this._chkbx_hideAlreadyHaveRatings = value;
                if ((this._chkbx_hideAlreadyHaveRatings != null)) {
                    this._chkbx_hideAlreadyHaveRatings.CheckedChanged += eventDelegate;
                }
            }
        }
        
        internal virtual System.Windows.Forms.ImageList ImageList1 {
            [System.Diagnostics.DebuggerNonUserCode()]
            get {
                return this._ImageList1;
            }
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]            set {
                this._ImageList1 = value;
            }
        }
        
        internal virtual System.Windows.Forms.CheckBox CheckBox1 {
            [System.Diagnostics.DebuggerNonUserCode()]
            get {
                return this._CheckBox1;
            }
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                System.EventHandler eventDelegate = new System.EventHandler(this.CheckBox1_CheckedChanged);
                if ((this._CheckBox1 != null)) {
                    this._CheckBox1.CheckedChanged -= eventDelegate;
                }
                this._CheckBox1 = value;
                if ((this._CheckBox1 != null)) {
                    this._CheckBox1.CheckedChanged += eventDelegate;
                }
            }
        }
        
        internal virtual System.Windows.Forms.Label Label1 {
            [System.Diagnostics.DebuggerNonUserCode()]
            get {
                return this._Label1;
            }
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]            set {
                this._Label1 = value;
            }
        }
        
        //Required by the Microsoft Visual Basic .NET Windows Form Designer
        //It can be modified using the Microsoft Visual Basic .NET Windows Form Designer.  
        //Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent() {
            this.components = (new System.ComponentModel.Container());
            System.ComponentModel.ComponentResourceManager resources = (new System.ComponentModel.ComponentResourceManager(typeof(DLG_AutoAssignRatings)));
            this.OK_Button = new System.Windows.Forms.Button();
            this.btn_AcceptSelectedRating = new System.Windows.Forms.Button();
            this.ListView1 = new System.Windows.Forms.ListView();
            this.ColumnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.ColumnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.ColumnHeader3 = new System.Windows.Forms.ColumnHeader();
            this.ColumnHeader4 = new System.Windows.Forms.ColumnHeader();
            this.ColumnHeader5 = new System.Windows.Forms.ColumnHeader();
            this.ImageList1 = new System.Windows.Forms.ImageList(this.components);
            this.btn_AcceptAll = new System.Windows.Forms.Button();
            this.chkbx_hideAlreadyHaveRatings = new System.Windows.Forms.CheckBox();
            this.CheckBox1 = new System.Windows.Forms.CheckBox();
            this.Label1 = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // OK_Button
            // 
            this.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.OK_Button.Location = new System.Drawing.Point(463, 288);
            this.OK_Button.Name = "OK_Button";
            this.OK_Button.Size = new System.Drawing.Size(67, 23);
            this.OK_Button.TabIndex = 0;
            this.OK_Button.Text = "Done";
            // 
            // btn_AcceptSelectedRating
            // 
            this.btn_AcceptSelectedRating.Location = new System.Drawing.Point(272, 259);
            this.btn_AcceptSelectedRating.Name = "btn_AcceptSelectedRating";
            this.btn_AcceptSelectedRating.Size = new System.Drawing.Size(150, 23);
            this.btn_AcceptSelectedRating.TabIndex = 10;
            this.btn_AcceptSelectedRating.Text = "Assign Suggested Rating";
            this.btn_AcceptSelectedRating.UseVisualStyleBackColor = true;
            // 
            // ListView1
            // 
            this.ListView1.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.ColumnHeader1,
            this.ColumnHeader2,
            this.ColumnHeader3,
            this.ColumnHeader4,
            this.ColumnHeader5});
            this.ListView1.FullRowSelect = true;
            this.ListView1.Location = new System.Drawing.Point(13, 45);
            this.ListView1.Name = "ListView1";
            this.ListView1.Size = new System.Drawing.Size(517, 208);
            this.ListView1.SmallImageList = this.ImageList1;
            this.ListView1.TabIndex = 7;
            this.ListView1.UseCompatibleStateImageBehavior = false;
            this.ListView1.View = System.Windows.Forms.View.Details;
            // 
            // ColumnHeader1
            // 
            this.ColumnHeader1.Text = "Title";
            this.ColumnHeader1.Width = 105;
            // 
            // ColumnHeader2
            // 
            this.ColumnHeader2.Text = "Artist";
            this.ColumnHeader2.Width = 115;
            // 
            // ColumnHeader3
            // 
            this.ColumnHeader3.Text = "Album";
            this.ColumnHeader3.Width = 107;
            // 
            // ColumnHeader4
            // 
            this.ColumnHeader4.Text = "Rating";
            this.ColumnHeader4.Width = 77;
            // 
            // ColumnHeader5
            // 
            this.ColumnHeader5.Text = "Suggested Rating";
            this.ColumnHeader5.Width = 104;
            // 
            // ImageList1
            // 
            this.ImageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageList1.ImageStream")));
            this.ImageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.ImageList1.Images.SetKeyName(0, "16x16-star.ico");
            this.ImageList1.Images.SetKeyName(1, "16x16-check.ico");
            // 
            // btn_AcceptAll
            // 
            this.btn_AcceptAll.Location = new System.Drawing.Point(428, 259);
            this.btn_AcceptAll.Name = "btn_AcceptAll";
            this.btn_AcceptAll.Size = new System.Drawing.Size(102, 23);
            this.btn_AcceptAll.TabIndex = 11;
            this.btn_AcceptAll.Text = "Accept All";
            this.btn_AcceptAll.UseVisualStyleBackColor = true;
            // 
            // chkbx_hideAlreadyHaveRatings
            // 
            this.chkbx_hideAlreadyHaveRatings.AutoSize = true;
            this.chkbx_hideAlreadyHaveRatings.Checked = true;
            this.chkbx_hideAlreadyHaveRatings.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkbx_hideAlreadyHaveRatings.Location = new System.Drawing.Point(17, 271);
            this.chkbx_hideAlreadyHaveRatings.Name = "chkbx_hideAlreadyHaveRatings";
            this.chkbx_hideAlreadyHaveRatings.Size = new System.Drawing.Size(203, 17);
            this.chkbx_hideAlreadyHaveRatings.TabIndex = 12;
            this.chkbx_hideAlreadyHaveRatings.Text = "Hide tracks that already have a rating";
            this.chkbx_hideAlreadyHaveRatings.UseVisualStyleBackColor = true;
            // 
            // CheckBox1
            // 
            this.CheckBox1.AutoSize = true;
            this.CheckBox1.Location = new System.Drawing.Point(17, 293);
            this.CheckBox1.Name = "CheckBox1";
            this.CheckBox1.Size = new System.Drawing.Size(205, 17);
            this.CheckBox1.TabIndex = 13;
            this.CheckBox1.Text = "Allow existing ratings to be overwritten";
            this.CheckBox1.UseVisualStyleBackColor = true;
            // 
            // Label1
            // 
            this.Label1.Location = new System.Drawing.Point(14, 9);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(516, 33);
            this.Label1.TabIndex = 8;
            this.Label1.Text = "Suggested ratings are based off of the play and skip counts found for each track." +
                "  Click \'Assign Suggested Rating\' to accept the suggested rating for the selected" +
                " track(s), or click \'Accept All\'.";
            // 
            // DLG_AutoAssignRatings
            // 
            this.AcceptButton = this.OK_Button;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(542, 323);
            this.Controls.Add(this.CheckBox1);
            this.Controls.Add(this.chkbx_hideAlreadyHaveRatings);
            this.Controls.Add(this.OK_Button);
            this.Controls.Add(this.btn_AcceptAll);
            this.Controls.Add(this.btn_AcceptSelectedRating);
            this.Controls.Add(this.Label1);
            this.Controls.Add(this.ListView1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "DLG_AutoAssignRatings";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Auto-Assign Ratings";
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}
