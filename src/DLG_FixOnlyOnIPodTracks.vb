' Lets the user pick a device from GlobalVars.iPodList, lists its tracks with a state icon per
' row, and copies the checked tracks using TrackTransfer.transferTrack. Loading the form and each
' combo or checkbox change rebuild the list through populateListView, and each row's Tag holds its
' PodTrack. The import button gathers the checked rows, opens a DLG_NowTransferring progress
' window and starts a background thread. That thread raises private events for each track, and
' their handlers re-enter on the UI thread through Invoke to move the progress bar and change row
' icons. Cancelling in the progress window sets a flag that the thread reads before each track.
Imports System.Threading

Namespace metaIPod
Public Class DLG_FixOnlyOnIPodTracks

    Public comboPodList() As PodObject

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    ''' <summary>
    ''' Binding straight to the shared list makes combo index N the same as iPodList index N, which
    ''' populateListView, preparePodTracksToTransfer and ListView1_ItemActivate all rely on.
    ''' </summary>
    Private Sub populateIPodComboBox()
        ComboBox1.DataSource = GlobalVars.iPodList
        ComboBox1.DisplayMember = "getTitle"
    End Sub

    Private Sub populateListView()
        ListView1.Items.Clear()
        Dim selectedIPod As PodObject

        ' If the selected index doesn't resolve to a device, such as -1 with nothing selected, the
        ' lookup throws and the method returns with the list left empty.
        Try
            selectedIPod = CType(GlobalVars.iPodList(ComboBox1.SelectedIndex), PodObject) 'get current pod obj
        Catch ex As Exception
            Return
        End Try
        Dim trackIndex As Integer
        For trackIndex = 0 To selectedIPod.podDatabase.trackData.Length - 1
            Dim myTrack As PodTrack = selectedIPod.podDatabase.trackData(trackIndex)
            Dim myLVI As ListViewItem = New ListViewItem(myTrack.Name)
            myLVI.SubItems.Add(myTrack.Artist)
            myLVI.SubItems.Add(myTrack.Album)
            ' Stars is divided by 20 for display, so 80 shows as 4 and 70 as 3.5.
            myLVI.SubItems.Add(CStr(myTrack.Stars / 20))
            myLVI.Tag = myTrack
            'populate icon:
            If myTrack.isAlreadyOnPC Then
                'if already on PC:
                myLVI.ImageIndex = 1
                ' A track moved during this session overrides the plain on-PC icon with icon 2,
                ' the same icon a successful transfer sets later.
                If myTrack.isTransfered Then
                    'if already on PC, AND Transfered during this sesh:
                    myLVI.ImageIndex = 2
                End If
                ' Tracks already on the PC are listed only when hiding is off, while tracks not on
                ' the PC are always listed.
                If Not b_hideTracksAlreadyInItunes Then
                    ListView1.Items.Add(myLVI)
                End If
            Else
                'if not on PC
                myLVI.ImageIndex = 0
                ListView1.Items.Add(myLVI)
            End If
        Next
    End Sub

    Private Sub DLG_FixOnlyOnIPodTracks_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        populateIPodComboBox()
        populateListView()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        populateListView()
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim itemIndex As Integer
        For itemIndex = 0 To ListView1.Items.Count - 1
            ListView1.Items(itemIndex).Checked = True
        Next
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim itemIndex As Integer
        For itemIndex = 0 To ListView1.Items.Count - 1
            ListView1.Items(itemIndex).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Unlike the check-all item above, this touches only highlighted rows.
    ''' </summary>
    Private Sub CheckAllSelectedTracksToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckAllSelectedTracksToolStripMenuItem.Click
        Dim itemIndex As Integer
        For itemIndex = 0 To ListView1.SelectedItems.Count - 1
            ListView1.SelectedItems(itemIndex).Checked = True
        Next
    End Sub

    Private Sub UncheckAllSelectedTracksToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UncheckAllSelectedTracksToolStripMenuItem.Click
        Dim itemIndex As Integer
        For itemIndex = 0 To ListView1.SelectedItems.Count - 1
            ListView1.SelectedItems(itemIndex).Checked = False
        Next
    End Sub

    Private WithEvents dlgNowTransferring As DLG_NowTransferring
    Public transferIsCancelled As Boolean

    ''' <summary>
    ''' Preparation runs on the UI thread first, so the track list, index map and progress dialog
    ''' all exist before the worker thread reads them.
    ''' </summary>
    Private Sub beginTransferringTracks()
        preparePodTracksToTransfer()
        Dim objThread As Thread
        objThread = New Thread(AddressOf copyThreadStart)
        objThread.Start()
    End Sub

    Private selectedIPod As PodObject
    ''' <summary>
    ''' Maps each transfer position to its ListView row. For example, with rows 1 and 4 checked it
    ''' holds {1, 4}, so finishing transfer 1 recolours row 4.
    ''' </summary>
    Private checkedTrackIndexArray() As Integer
    Private podTrakcsToTransfer As ArrayList
    Private Sub preparePodTracksToTransfer()
        transferIsCancelled = False 'reset handler flags
        selectedIPod = CType(GlobalVars.iPodList(ComboBox1.SelectedIndex), PodObject) 'middle man obj
        ' The array is sized to the checked count. With nothing checked, ReDim to -1 gives an
        ' empty array, the worker loop runs zero times and only the finished event fires.
        ReDim checkedTrackIndexArray(ListView1.CheckedItems.Count - 1) 'prepare LV shadow ArrayList
        podTrakcsToTransfer = New ArrayList 'ready list
        'now put checked tracks into copying ArrayList:
        Dim itemIndex As Integer
        For itemIndex = 0 To ListView1.Items.Count - 1
            If ListView1.Items(itemIndex).Checked Then
                'if checked, add selected track objects into PodTracksToTransfer arraylist
                checkedTrackIndexArray(podTrakcsToTransfer.Count) = itemIndex
                podTrakcsToTransfer.Add(ListView1.Items(itemIndex).Tag)
            End If
        Next
        'now init transfer status diag
        dlgNowTransferring = New DLG_NowTransferring
        ' With Maximum equal to the track count and a step of 1, each success or failure handler
        ' advances the bar by one track.
        dlgNowTransferring.ProgressBar1.Maximum = podTrakcsToTransfer.Count
        dlgNowTransferring.ProgressBar1.Value = 0
        dlgNowTransferring.ProgressBar1.Step = 1
        dlgNowTransferring.OK_Button.Enabled = False
        dlgNowTransferring.Cancel_Button.Enabled = True
        dlgNowTransferring.Show()
    End Sub

    ''' <summary>
    ''' Runs on the background thread and touches no controls itself. All UI work goes through the
    ''' raised events.
    ''' </summary>
    Private Sub copyThreadStart()
        Dim transferIndex As Integer
        For transferIndex = 0 To podTrakcsToTransfer.Count - 1
            If transferIsCancelled Then
                Exit For
            End If
            Dim myTrackFix As PodTrack = CType(podTrakcsToTransfer(transferIndex), PodTrack)
            ' Every handler reads currentLVIndex, so it has to be set before raising. Invoke
            ' blocks this thread until each handler returns, so the value can't move on during an
            ' update.
            currentLVIndex = transferIndex
            RaiseEvent updateTransferStatusNewTrackStart()

            ' The Boolean from transferTrack decides which status event fires, and so which icon
            ' the row gets.
            If TrackTransfer.transferTrack(myTrackFix, selectedIPod) Then
                RaiseEvent updateTransferStatusSuccess()
            Else
                RaiseEvent updateTransferStatusFailed()
            End If
        Next
        ' Raised after a cancel as well, so the progress window's OK button is enabled either way.
        RaiseEvent updateTransferStatusFinished()
    End Sub

    ''' <summary>
    ''' Lets each handler pass itself to Invoke when it is called from the worker thread.
    ''' </summary>
    Private Delegate Sub trackStatusUpdateDel()
    Private Event updateTransferStatusNewTrackStart()
    Private Event updateTransferStatusSuccess()
    Private Event updateTransferStatusFailed()
    Private Event updateTransferStatusFinished()

    ''' <summary>
    ''' The flag only stops tracks that haven't started yet. The track being copied still runs to
    ''' the end and reports its result.
    ''' </summary>
    Private Sub handlesCancelTransfer() Handles dlgNowTransferring.TransferCancelled
        transferIsCancelled = True
    End Sub

    Private currentLVIndex As Integer = 0
    Private Sub trackStatusUpdateSuccess() Handles Me.updateTransferStatusSuccess
        ' A handler for an event raised by the worker runs on the worker thread. In that case it
        ' calls itself again through Invoke on the form's thread, and the Else branch does the
        ' real work.
        If ListView1.InvokeRequired Then
            Dim dsuccess As New trackStatusUpdateDel(AddressOf trackStatusUpdateSuccess)
            Me.Invoke(dsuccess)
        Else
            'update last meters:
            dlgNowTransferring.ProgressBar1.PerformStep()
            dlgNowTransferring.Refresh()

            ListView1.Items(checkedTrackIndexArray(currentLVIndex)).ImageIndex = 2
            ListView1.Refresh()
        End If
    End Sub
    Private Sub trackStatusUpdateFailed() Handles Me.updateTransferStatusFailed
        If ListView1.InvokeRequired Then
            Dim dfail As New trackStatusUpdateDel(AddressOf trackStatusUpdateFailed)
            Me.Invoke(dfail)
        Else
            'update last meters:
            dlgNowTransferring.ProgressBar1.PerformStep()
            dlgNowTransferring.Refresh()

            ' Icon 3 marks a track whose transfer returned False.
            ListView1.Items(checkedTrackIndexArray(currentLVIndex)).ImageIndex = 3
            ListView1.Refresh()
        End If
    End Sub
    Private Sub trackStatusUpdateStart() Handles Me.updateTransferStatusNewTrackStart
        If ListView1.InvokeRequired Then
            Dim dStart As New trackStatusUpdateDel(AddressOf trackStatusUpdateStart)
            ' In the UI branch the label shows the track's artist and name, looked up through the
            ' same currentLVIndex position.
            Me.Invoke(dStart)
        Else
            'update last meters:
            dlgNowTransferring.Label1.Text = "Now Transferring: " & podTrakcsToTransfer(currentLVIndex).Artist & " - " & podTrakcsToTransfer(currentLVIndex).Name
            dlgNowTransferring.Refresh()
            ' Icon 4 marks the track as in progress until the success or failure handler replaces
            ' it.
            ListView1.Items(checkedTrackIndexArray(currentLVIndex)).ImageIndex = 4
            ListView1.Refresh()
        End If
    End Sub
    Private Sub trackStatusUpdateFinished() Handles Me.updateTransferStatusFinished
        If ListView1.InvokeRequired Then
            Dim dFini As New trackStatusUpdateDel(AddressOf trackStatusUpdateFinished)
            Me.Invoke(dFini)
        Else
            'update last meters:
            dlgNowTransferring.Label1.Text = "Transfer Complete!"
            ' Once the loop ends, OK becomes the only way to close the progress window, since
            ' Cancel is disabled.
            dlgNowTransferring.OK_Button.Enabled = True
            dlgNowTransferring.Cancel_Button.Enabled = False
            dlgNowTransferring.Refresh()
        End If
    End Sub

    Private Sub btn_importCheckedTracks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_importCheckedTracks.Click
        Me.beginTransferringTracks()
    End Sub

    Private b_hideTracksAlreadyInItunes As Boolean = True
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Changing the option rebuilds the list at once, which also drops any check marks already
        ' set.
        b_hideTracksAlreadyInItunes = CheckBox1.Checked
        populateListView()
    End Sub

    Private Sub ListView1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.ItemActivate
        Dim dlpd As New DLG_ViewPodTrackDetails
        ' Passes the activated row's PodTrack and the device currently chosen in the combo to the
        ' details dialog.
        dlpd.loadPodTrackData(ListView1.SelectedItems(0).Tag, GlobalVars.iPodList(ComboBox1.SelectedIndex))
        dlpd.Show()

    End Sub

End Class
End Namespace
