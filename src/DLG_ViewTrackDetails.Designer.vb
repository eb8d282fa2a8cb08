Namespace metaIPod
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DLG_ViewTrackDetails
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DLG_ViewTrackDetails))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.tboxName = New System.Windows.Forms.TextBox
        Me.tboxArtist = New System.Windows.Forms.TextBox
        Me.tboxAlbum = New System.Windows.Forms.TextBox
        Me.tboxGenre = New System.Windows.Forms.TextBox
        Me.tboxRating = New System.Windows.Forms.TextBox
        Me.tboxComments = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.lbl_FileLocation = New System.Windows.Forms.Label
        Me.picBox_AlbumArt = New System.Windows.Forms.PictureBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.lbl_selectNewAlbumArt = New System.Windows.Forms.Label
        Me.ofd_SelectNewAlbumArt = New System.Windows.Forms.OpenFileDialog
        Me.tbx_Genre = New System.Windows.Forms.TextBox
        Me.tbx_Album = New System.Windows.Forms.TextBox
        Me.tbx_Artist = New System.Windows.Forms.TextBox
        Me.tbx_Name = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.tbx_Comments = New System.Windows.Forms.TextBox
        Me.lbl_EnlargeArt = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.AxQTControl1 = New AxQTOControlLib.AxQTControl
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.picBox_AlbumArt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.AxQTControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(431, 283)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Artist"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Album"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Genre"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 154)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Comments"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 128)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Rating"
        '
        'tboxName
        '
        Me.tboxName.Location = New System.Drawing.Point(79, 23)
        Me.tboxName.Name = "tboxName"
        Me.tboxName.Size = New System.Drawing.Size(135, 20)
        Me.tboxName.TabIndex = 9
        '
        'tboxArtist
        '
        Me.tboxArtist.Location = New System.Drawing.Point(79, 49)
        Me.tboxArtist.Name = "tboxArtist"
        Me.tboxArtist.Size = New System.Drawing.Size(135, 20)
        Me.tboxArtist.TabIndex = 10
        '
        'tboxAlbum
        '
        Me.tboxAlbum.Location = New System.Drawing.Point(79, 74)
        Me.tboxAlbum.Name = "tboxAlbum"
        Me.tboxAlbum.Size = New System.Drawing.Size(135, 20)
        Me.tboxAlbum.TabIndex = 11
        '
        'tboxGenre
        '
        Me.tboxGenre.Location = New System.Drawing.Point(79, 100)
        Me.tboxGenre.Name = "tboxGenre"
        Me.tboxGenre.Size = New System.Drawing.Size(135, 20)
        Me.tboxGenre.TabIndex = 12
        '
        'tboxRating
        '
        Me.tboxRating.Location = New System.Drawing.Point(79, 125)
        Me.tboxRating.Name = "tboxRating"
        Me.tboxRating.Size = New System.Drawing.Size(135, 20)
        Me.tboxRating.TabIndex = 15
        '
        'tboxComments
        '
        Me.tboxComments.Location = New System.Drawing.Point(79, 151)
        Me.tboxComments.Multiline = True
        Me.tboxComments.Name = "tboxComments"
        Me.tboxComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tboxComments.Size = New System.Drawing.Size(135, 80)
        Me.tboxComments.TabIndex = 16
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 246)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Location"
        '
        'lbl_FileLocation
        '
        Me.lbl_FileLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_FileLocation.Location = New System.Drawing.Point(79, 245)
        Me.lbl_FileLocation.Name = "lbl_FileLocation"
        Me.lbl_FileLocation.Size = New System.Drawing.Size(285, 66)
        Me.lbl_FileLocation.TabIndex = 18
        Me.lbl_FileLocation.Text = "Label10"
        '
        'picBox_AlbumArt
        '
        Me.picBox_AlbumArt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBox_AlbumArt.Location = New System.Drawing.Point(377, 23)
        Me.picBox_AlbumArt.Name = "picBox_AlbumArt"
        Me.picBox_AlbumArt.Size = New System.Drawing.Size(210, 185)
        Me.picBox_AlbumArt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBox_AlbumArt.TabIndex = 19
        Me.picBox_AlbumArt.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(374, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Album Art:"
        '
        'lbl_selectNewAlbumArt
        '
        Me.lbl_selectNewAlbumArt.AutoSize = True
        Me.lbl_selectNewAlbumArt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_selectNewAlbumArt.ForeColor = System.Drawing.Color.Blue
        Me.lbl_selectNewAlbumArt.Location = New System.Drawing.Point(486, 7)
        Me.lbl_selectNewAlbumArt.Name = "lbl_selectNewAlbumArt"
        Me.lbl_selectNewAlbumArt.Size = New System.Drawing.Size(89, 13)
        Me.lbl_selectNewAlbumArt.TabIndex = 21
        Me.lbl_selectNewAlbumArt.Text = "select new image"
        '
        'ofd_SelectNewAlbumArt
        '
        Me.ofd_SelectNewAlbumArt.FileName = "OpenFileDialog1"
        '
        'tbx_Genre
        '
        Me.tbx_Genre.Location = New System.Drawing.Point(229, 100)
        Me.tbx_Genre.Name = "tbx_Genre"
        Me.tbx_Genre.Size = New System.Drawing.Size(135, 20)
        Me.tbx_Genre.TabIndex = 25
        '
        'tbx_Album
        '
        Me.tbx_Album.Location = New System.Drawing.Point(229, 74)
        Me.tbx_Album.Name = "tbx_Album"
        Me.tbx_Album.Size = New System.Drawing.Size(135, 20)
        Me.tbx_Album.TabIndex = 24
        '
        'tbx_Artist
        '
        Me.tbx_Artist.Location = New System.Drawing.Point(229, 49)
        Me.tbx_Artist.Name = "tbx_Artist"
        Me.tbx_Artist.Size = New System.Drawing.Size(135, 20)
        Me.tbx_Artist.TabIndex = 23
        '
        'tbx_Name
        '
        Me.tbx_Name.Location = New System.Drawing.Point(229, 23)
        Me.tbx_Name.Name = "tbx_Name"
        Me.tbx_Name.Size = New System.Drawing.Size(135, 20)
        Me.tbx_Name.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(109, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 13)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "iTunes Data"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(254, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "Track Metadata"
        '
        'tbx_Comments
        '
        Me.tbx_Comments.Location = New System.Drawing.Point(229, 151)
        Me.tbx_Comments.Multiline = True
        Me.tbx_Comments.Name = "tbx_Comments"
        Me.tbx_Comments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbx_Comments.Size = New System.Drawing.Size(135, 80)
        Me.tbx_Comments.TabIndex = 32
        '
        'lbl_EnlargeArt
        '
        Me.lbl_EnlargeArt.AutoSize = True
        Me.lbl_EnlargeArt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_EnlargeArt.ForeColor = System.Drawing.Color.Blue
        Me.lbl_EnlargeArt.Location = New System.Drawing.Point(435, 7)
        Me.lbl_EnlargeArt.Name = "lbl_EnlargeArt"
        Me.lbl_EnlargeArt.Size = New System.Drawing.Size(42, 13)
        Me.lbl_EnlargeArt.TabIndex = 34
        Me.lbl_EnlargeArt.Text = "enlarge"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.AxQTControl1)
        Me.Panel1.Location = New System.Drawing.Point(377, 220)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(210, 17)
        Me.Panel1.TabIndex = 35
        '
        'AxQTControl1
        '
        Me.AxQTControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AxQTControl1.Enabled = True
        Me.AxQTControl1.Location = New System.Drawing.Point(0, 0)
        Me.AxQTControl1.Name = "AxQTControl1"
        Me.AxQTControl1.OcxState = CType(resources.GetObject("AxQTControl1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxQTControl1.Size = New System.Drawing.Size(210, 17)
        Me.AxQTControl1.TabIndex = 0
        '
        'DLG_ViewTrackDetails
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(601, 324)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbl_EnlargeArt)
        Me.Controls.Add(Me.tbx_Comments)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.tbx_Genre)
        Me.Controls.Add(Me.tbx_Album)
        Me.Controls.Add(Me.tbx_Artist)
        Me.Controls.Add(Me.tbx_Name)
        Me.Controls.Add(Me.lbl_selectNewAlbumArt)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.picBox_AlbumArt)
        Me.Controls.Add(Me.lbl_FileLocation)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.tboxComments)
        Me.Controls.Add(Me.tboxRating)
        Me.Controls.Add(Me.tboxGenre)
        Me.Controls.Add(Me.tboxAlbum)
        Me.Controls.Add(Me.tboxArtist)
        Me.Controls.Add(Me.tboxName)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DLG_ViewTrackDetails"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Track Details"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.picBox_AlbumArt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.AxQTControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tboxName As System.Windows.Forms.TextBox
    Friend WithEvents tboxArtist As System.Windows.Forms.TextBox
    Friend WithEvents tboxAlbum As System.Windows.Forms.TextBox
    Friend WithEvents tboxGenre As System.Windows.Forms.TextBox
    Friend WithEvents tboxRating As System.Windows.Forms.TextBox
    Friend WithEvents tboxComments As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbl_FileLocation As System.Windows.Forms.Label
    Friend WithEvents picBox_AlbumArt As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbl_selectNewAlbumArt As System.Windows.Forms.Label
    Friend WithEvents ofd_SelectNewAlbumArt As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tbx_Genre As System.Windows.Forms.TextBox
    Friend WithEvents tbx_Album As System.Windows.Forms.TextBox
    Friend WithEvents tbx_Artist As System.Windows.Forms.TextBox
    Friend WithEvents tbx_Name As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbx_Comments As System.Windows.Forms.TextBox
    Friend WithEvents lbl_EnlargeArt As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents AxQTControl1 As AxQTOControlLib.AxQTControl

End Class
End Namespace
