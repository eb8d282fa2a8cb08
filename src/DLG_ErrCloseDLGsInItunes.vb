Namespace metaIPod
''' <summary>
''' Shown by ITunesLibInterface.loadITLibTracks each time iTunes cannot be reached; it tries again
''' once this closes.
''' </summary>
Public Class DLG_ErrCloseDLGsInItunes

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
End Namespace
