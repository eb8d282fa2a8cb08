' Lists each entry of the shared globalFolderTracks collection in a checkable list, reading title,
' artist and size from the file with TagLib and flagging rows whose tags match an iTunes library
' track. The delete buttons only queue tracks in folderTracksToDelete and rebuild the list without
' them. Files are deleted from disk and dropped from globalFolderTracks only when OK is pressed,
' while Cancel discards the queue. Importing is immediate: checked files are added to the iTunes
' library and removed from globalFolderTracks at once.
Namespace metaIPod
Public Class DLG_FixLostTracks
    ''' <summary>
    ''' A snapshot of globalFolderTracks.Count that changes only when updateLostTracksCount is
    ''' called, so it can fall behind the collection after deletes or imports.
    ''' </summary>
    Public Shared LostTracksCount As Integer = 0

    ''' <summary>
    ''' Pending deletions, filled from the folderTrack objects stored in list item tags and applied
    ''' only by OK.
    ''' </summary>
    Private folderTracksToDelete As New ArrayList

    Public Shared Sub updateLostTracksCount()
        LostTracksCount = globalFolderTracks.Count
    End Sub

    Private Sub deleteTracksMarkedForDeletion()
        For x As Integer = 0 To folderTracksToDelete.Count - 1
            Dim thisFolderTrack As folderTrack = folderTracksToDelete(x)
            Try
                ' A failed delete is ignored, but the track is still removed from
                ' globalFolderTracks below.
                System.IO.File.Delete(thisFolderTrack.location)
            Catch ex As Exception

            End Try
            globalFolderTracks.Remove(thisFolderTrack)
        Next
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        deleteTracksMarkedForDeletion()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Function doesTagLibHaveDuplicate(ByRef thisTag As TagLib.File, ByVal thisPath As String) As Boolean
        For xTr As Integer = 0 To iTunesLibraryTracks.Length - 1
            ' A match needs an iTunes track with a location, a non-empty title on both sides, and
            ' exactly equal title, first performer and album.
            If iTunesLibraryTracks(xTr).b_hasLocation And _
                Not iTunesLibraryTracks(xTr).metaTitle = "" And _
                Not iTunesLibraryTracks(xTr).metaTitle Is Nothing And _
                Not thisTag.Tag.Title = "" And _
                iTunesLibraryTracks(xTr).metaTitle = thisTag.Tag.Title And _
                iTunesLibraryTracks(xTr).metaArtist = thisTag.Tag.FirstPerformer And _
                iTunesLibraryTracks(xTr).metaAlbum = thisTag.Tag.Album Then
                ' Keeps everything from the last dot on, so "C:\a\song.mp3" yields ".mp3".
                Dim thisExt As String = iTunesLibraryTracks(xTr).itTrackLocation.Remove(0, iTunesLibraryTracks(xTr).itTrackLocation.LastIndexOf("."))
                Dim otherExt As String = thisPath.Remove(0, thisPath.LastIndexOf("."))
                ' The extension comparison is case-sensitive, so ".MP3" does not match ".mp3".
                If thisExt = otherExt Then Return True
            End If
        Next
        Return False
    End Function

    Private Function getLVitem(ByRef thisFolderTrack As folderTrack) As ListViewItem
        Dim fileSize As Integer
        Dim thisTag As TagLib.File = TagLib.File.Create(thisFolderTrack.location)
        Dim returnItem As New ListViewItem(thisTag.Tag.Title)
        returnItem.SubItems.Add(thisTag.Tag.FirstPerformer)
        returnItem.SubItems.Add(thisFolderTrack.location)
        ' Bytes divided twice by 1024 give megabytes as a Double, which the Integer assignment
        ' rounds. For example, 3,670,016 bytes is 3.5 and becomes 4.
        fileSize = My.Computer.FileSystem.GetFileInfo(thisFolderTrack.location).Length / 1024 / 1024
        returnItem.SubItems.Add(fileSize)
        ' ImageIndex also records row state: 0 means not found in iTunes, 1 means duplicate and 2
        ' means imported. The duplicate-delete button reads this value.
        If doesTagLibHaveDuplicate(thisTag, thisFolderTrack.location) Then
            'duplicate found in itunes
            returnItem.ImageIndex = 1
        Else
            'no track found in iTunes
            returnItem.ImageIndex = 0
        End If
        ' The tag carries the folderTrack back to the button handlers.
        returnItem.Tag = thisFolderTrack
        Return returnItem
    End Function

    Private Function isFolderTrackMarkedForDeletion(ByRef thisFolderTrack As folderTrack) As Boolean
        For x As Integer = 0 To folderTracksToDelete.Count - 1
            If thisFolderTrack.Equals(folderTracksToDelete(x)) Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub populateListview()
        ListView1.Items.Clear()
        For xFT As Integer = 0 To globalFolderTracks.Count - 1
            Dim thisFolderTrack As folderTrack = globalFolderTracks(xFT)
            ' Queued tracks are hidden so they seem gone before OK commits them. Each rebuild
            ' reopens every remaining file with TagLib.
            If Not isFolderTrackMarkedForDeletion(thisFolderTrack) Then
                Dim thisListItem As ListViewItem = getLVitem(thisFolderTrack)
                ListView1.Items.Add(thisListItem)
            End If
        Next
    End Sub


    Private Sub DLG_FixLostTracks_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        populateListview()
    End Sub

    Private Sub btn_deleteCheckedTracks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_deleteCheckedTracks.Click
        For x As Integer = 0 To ListView1.CheckedItems.Count - 1
            ' This only queues the checked tracks. The rebuild then drops them from view.
            folderTracksToDelete.Add(ListView1.CheckedItems(x).Tag)
        Next
        populateListview()
    End Sub

    Private Sub btn_deleteDuplicateTracks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_deleteDuplicateTracks.Click
        For x As Integer = 0 To ListView1.Items.Count - 1
            ' Selects rows that getLVitem flagged as duplicates.
            If ListView1.Items(x).ImageIndex = 1 Then
                folderTracksToDelete.Add(ListView1.Items(x).Tag)
            End If
        Next
        populateListview()
    End Sub

    Private Sub btn_ImportCheckTracks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ImportCheckTracks.Click
        For x As Integer = 0 To ListView1.CheckedItems.Count - 1
            Dim thisFolderTrack As folderTrack = ListView1.CheckedItems(x).Tag
            ' The list is not rebuilt here, so imported rows stay visible with image 2. Removing
            ' the track from globalFolderTracks keeps it out of any later rebuild.
            itApp.LibraryPlaylist.AddFile(thisFolderTrack.location)
            ListView1.CheckedItems(x).ImageIndex = 2
            ' Redraws after each file so the changed icon shows while the loop runs.
            ListView1.Refresh()
            globalFolderTracks.Remove(thisFolderTrack)
        Next
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        For lvItem As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items(lvItem).Checked = True
        Next
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        For lvItem As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items(lvItem).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Unlike the check-all item, this affects only the selected rows.
    ''' </summary>
    Private Sub CheckAllSelectedTracksToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckAllSelectedTracksToolStripMenuItem.Click
        For lvItem As Integer = 0 To ListView1.SelectedItems.Count - 1
            ListView1.SelectedItems(lvItem).Checked = True
        Next
    End Sub

    Private Sub UncheckAllSelectedTracksToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UncheckAllSelectedTracksToolStripMenuItem.Click
        For lvItem As Integer = 0 To ListView1.SelectedItems.Count - 1
            ListView1.SelectedItems(lvItem).Checked = False
        Next
    End Sub
End Class
End Namespace
