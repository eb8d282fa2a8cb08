' Cancel raises TransferCancelled before closing the dialog with a Cancel result; OK closes it
' with an OK result and raises nothing.
Namespace metaIPod
Public Class DLG_NowTransferring

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Raised before DialogResult is set, so handlers run while the dialog is still open.
        RaiseEvent TransferCancelled()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Event TransferCancelled()

End Class
End Namespace
