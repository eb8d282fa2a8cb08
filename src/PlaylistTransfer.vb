' Copies a device playlist to the PC. copyPlaylist resolves the playlist's track IDs to PodTrack
' objects and transfers each one not yet on the PC. It then builds an iTunes playlist with the
' same title from the tracks' itTrackData. The public fields and StatusUpdateEvent let a listener
' follow progress: finishedTransferring is False during a run and True at the final event.
Namespace metaIPod
Public Class PlaylistTransfer
    Public finishedTransferring As Boolean = False


    Public currentPlaylist As String = ""
    Public totalTracksToTransfer As Integer = 100
    Public currentTrackTransferring As Integer = 0

    Public Event StatusUpdateEvent()

    Public Function getPodTracksForPlaylist(ByRef thisPlaylist As PodPlaylist, ByRef thisPod As PodObject) As PodTrack()
        ' IDs with no match leave Nothing.
        Dim thePodTracks(thisPlaylist.trackIDs.Length - 1) As PodTrack

        For thisTrack As Integer = 0 To thisPlaylist.trackIDs.Length - 1
            ' Searches the device database linearly for each ID, and the first track with that ID
            ' wins.
            For SearchTrack As Integer = 0 To thisPod.podDatabase.trackData.Length - 1
                If thisPlaylist.trackIDs(thisTrack) = thisPod.podDatabase.trackData(SearchTrack).TrackIDNum Then
                    thePodTracks(thisTrack) = thisPod.podDatabase.trackData(SearchTrack)
                    Exit For
                End If
            Next
        Next

        Return thePodTracks
    End Function

    Private Sub copyTracksFromPlaylst(ByRef thesePodTracks() As PodTrack, ByRef thisPod As PodObject)
        totalTracksToTransfer = thesePodTracks.Length
        For thisPlaylistTrack As Integer = 0 To thesePodTracks.Length - 1
            currentTrackTransferring = thisPlaylistTrack
            RaiseEvent StatusUpdateEvent()
            ' Tracks already on the PC, and IDs with no track on the device, are not transferred.
            ' currentTrackTransferring is 0-based, so the last update shows Length-1.
            If thesePodTracks(thisPlaylistTrack) IsNot Nothing AndAlso Not thesePodTracks(thisPlaylistTrack).isAlreadyOnPC Then
                TrackTransfer.transferTrack(thesePodTracks(thisPlaylistTrack), thisPod)
            End If
        Next
    End Sub

    Public Function copyPlaylist(ByRef thisPlaylist As PodPlaylist, ByRef thisPod As PodObject) As Boolean
        finishedTransferring = False

        currentPlaylist = thisPlaylist.title

        Dim thePodTracks() As PodTrack
        thePodTracks = getPodTracksForPlaylist(thisPlaylist, thisPod)

        copyTracksFromPlaylst(thePodTracks, thisPod)

        ' Runs after the transfer loop. Entries left Nothing in the array are passed along too,
        ' and copyPlaylistData's Catch skips them.
        ITunesLibInterface.copyPlaylistData(thePodTracks, thisPlaylist.title)

        finishedTransferring = True
        RaiseEvent StatusUpdateEvent()
        ' Returns True whenever the method runs to the end.
        Return True
    End Function

End Class
End Namespace
