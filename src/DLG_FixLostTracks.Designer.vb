Namespace metaIPod
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DLG_FixLostTracks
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DLG_FixLostTracks))
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_ImportCheckTracks = New System.Windows.Forms.Button
        Me.btn_deleteCheckedTracks = New System.Windows.Forms.Button
        Me.btn_deleteDuplicateTracks = New System.Windows.Forms.Button
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CheckAllSelectedTracksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UncheckAllSelectedTracksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(420, 326)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(493, 326)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(548, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "These tracks were found in your non-iPod data sources and are not in iTunes.  Righ" & _
            "t-click a track for options."
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(12, 28)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(548, 263)
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.TabIndex = 2
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Title"
        Me.ColumnHeader1.Width = 157
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Artist"
        Me.ColumnHeader2.Width = 112
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Location"
        Me.ColumnHeader3.Width = 194
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Size (MB)"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "16x16-star.ico")
        Me.ImageList1.Images.SetKeyName(1, "16x16-2x.png")
        Me.ImageList1.Images.SetKeyName(2, "16x16-check.ico")
        '
        'btn_ImportCheckTracks
        '
        Me.btn_ImportCheckTracks.Location = New System.Drawing.Point(15, 297)
        Me.btn_ImportCheckTracks.Name = "btn_ImportCheckTracks"
        Me.btn_ImportCheckTracks.Size = New System.Drawing.Size(181, 23)
        Me.btn_ImportCheckTracks.TabIndex = 3
        Me.btn_ImportCheckTracks.Text = "Import checked track(s) to iTunes"
        Me.btn_ImportCheckTracks.UseVisualStyleBackColor = True
        '
        'btn_deleteCheckedTracks
        '
        Me.btn_deleteCheckedTracks.Location = New System.Drawing.Point(15, 326)
        Me.btn_deleteCheckedTracks.Name = "btn_deleteCheckedTracks"
        Me.btn_deleteCheckedTracks.Size = New System.Drawing.Size(140, 23)
        Me.btn_deleteCheckedTracks.TabIndex = 4
        Me.btn_deleteCheckedTracks.Text = "Delete checked track(s)"
        Me.btn_deleteCheckedTracks.UseVisualStyleBackColor = True
        '
        'btn_deleteDuplicateTracks
        '
        Me.btn_deleteDuplicateTracks.Location = New System.Drawing.Point(202, 297)
        Me.btn_deleteDuplicateTracks.Name = "btn_deleteDuplicateTracks"
        Me.btn_deleteDuplicateTracks.Size = New System.Drawing.Size(131, 23)
        Me.btn_deleteDuplicateTracks.TabIndex = 5
        Me.btn_deleteDuplicateTracks.Text = "Delete duplicate track(s)"
        Me.btn_deleteDuplicateTracks.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckAllSelectedTracksToolStripMenuItem, Me.UncheckAllSelectedTracksToolStripMenuItem, Me.ToolStripSeparator1, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(159, 98)
        '
        'CheckAllSelectedTracksToolStripMenuItem
        '
        Me.CheckAllSelectedTracksToolStripMenuItem.Name = "CheckAllSelectedTracksToolStripMenuItem"
        Me.CheckAllSelectedTracksToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.CheckAllSelectedTracksToolStripMenuItem.Text = "Check All Selected"
        '
        'UncheckAllSelectedTracksToolStripMenuItem
        '
        Me.UncheckAllSelectedTracksToolStripMenuItem.Name = "UncheckAllSelectedTracksToolStripMenuItem"
        Me.UncheckAllSelectedTracksToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.UncheckAllSelectedTracksToolStripMenuItem.Text = "Uncheck All Selected"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(155, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(158, 22)
        Me.ToolStripMenuItem1.Text = "Check All"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(158, 22)
        Me.ToolStripMenuItem2.Text = "Uncheck All"
        '
        'DLG_FixLostTracks
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(572, 361)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.btn_deleteDuplicateTracks)
        Me.Controls.Add(Me.btn_deleteCheckedTracks)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.btn_ImportCheckTracks)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DLG_FixLostTracks"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Fix Lost Tracks"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_ImportCheckTracks As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_deleteCheckedTracks As System.Windows.Forms.Button
    Friend WithEvents btn_deleteDuplicateTracks As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CheckAllSelectedTracksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UncheckAllSelectedTracksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
