' Connects to iTunes through its COM library and moves data both ways. loadITLibTracks copies the
' library tracks, playlists and music folder into fields and globals, and updateITTracks re-reads
' the tracks later. The shared itApp is created in loadITLibTracks and must exist before any other
' member runs. Importing a device track adds its file to iTunes, finds the resulting IITTrack,
' copies the device metadata onto it and stores it back in the PodTrack, where copyPlaylistData
' later reads it to fill a new playlist.
Imports iTunesLib

Namespace metaIPod
Public Class ITunesLibInterface
    Public b_iTunesIsLoaded As Boolean

    Public Shared itApp As iTunesApp

    Public itTracks() As IITTrack

    Public Function loadITLibTracks() As IITTrack()
        ' The loop ends only once itApp exists. Each failed creation shows
        ' DLG_ErrCloseDLGsInItunes and then tries again, so this call blocks until iTunes can be
        ' reached.
        Dim itAppCreated As Boolean = False
        While itAppCreated = False
            Try
                If itApp Is Nothing Then itApp = New iTunesApp
                itAppCreated = True
            Catch ex As Exception
                DLG_ErrCloseDLGsInItunes.ShowDialog()
            End Try
        End While

        Dim libTracks As IITTrackCollection = itApp.LibraryPlaylist.Tracks
        ReDim itTracks(0 To libTracks.Count - 1)
        ' The library collection is indexed from 1 and the array from 0: with Count 3, items 1 to
        ' 3 land in slots 0 to 2, and a slot whose item throws stays Nothing.
        For thisITTrack As Integer = 1 To libTracks.Count
            Try
                itTracks(thisITTrack - 1) = libTracks(thisITTrack)
            Catch ex As Exception

            End Try
        Next

        Try
            globalITPlaylistCollection = itApp.LibrarySource.Playlists()
            Dim itLibPlaylists(0 To itApp.LibrarySource.Playlists.Count - 1) As itLibPlaylist
            ' A playlist whose properties throw keeps a partly filled itLibPlaylist in its slot.
            ' If the whole block throws, both playlist globals keep their earlier values.
            For thisItPlaylist As Integer = 1 To itLibPlaylists.Length
                Try
                    itLibPlaylists(thisItPlaylist - 1) = New itLibPlaylist
                    itLibPlaylists(thisItPlaylist - 1).itPlaylist = itApp.LibrarySource.Playlists(thisItPlaylist)
                    itLibPlaylists(thisItPlaylist - 1).playlistName = itApp.LibrarySource.Playlists(thisItPlaylist).Name
                    itLibPlaylists(thisItPlaylist - 1).trackCount = itApp.LibrarySource.Playlists(thisItPlaylist).Tracks.Count
                Catch ex As Exception

                End Try
            Next
            globalITLibraryPlaylists = itLibPlaylists
        Catch ex As Exception

        End Try


        Try
            ' Keeps the XML path up to its last backslash and appends the music folder, so
            ' D:\Lib\lib.xml gives D:\Lib\iTunes Music\.
            musicFolderRootDir = itApp.LibraryXMLPath.Remove(itApp.LibraryXMLPath.LastIndexOf("\") + 1) & "iTunes Music\"
        Catch ex As Exception

        End Try

        b_iTunesIsLoaded = True
        Return itTracks
    End Function

    Public Function updateITTracks() As IITTrack()
        Dim libTracks As IITTrackCollection = itApp.LibraryPlaylist.Tracks
        ReDim itTracks(0 To libTracks.Count - 1)
        For thisITTrack As Integer = 1 To libTracks.Count
            itTracks(thisITTrack - 1) = libTracks(thisITTrack)
        Next
        Return itTracks
    End Function


    ''' <summary>
    ''' Calls AddFile, then picks the track. If the library count grew, the new track is taken as
    ''' the last one. If the count is unchanged, the file was already present and is looked up by
    ''' location in iTunesLibraryTracks.
    ''' </summary>
    Private Shared Function addPodTrackToItunes(ByRef thisPodTrack As PodTrack) As IITTrack
        Dim itTrack As IITTrack
        Dim origTrackCount As Integer = itApp.LibraryPlaylist.Tracks.Count
        itApp.LibraryPlaylist.AddFile(thisPodTrack.PCLocation)
        If origTrackCount = itApp.LibraryPlaylist.Tracks.Count Then
            For thisTrack As Integer = 0 To iTunesLibraryTracks.Length - 1
                If iTunesLibraryTracks(thisTrack).itTrackLocation = thisPodTrack.PCLocation Then
                    itTrack = iTunesLibraryTracks(thisTrack).itTrackData

                    Exit For
                End If
            Next
        Else
            itTrack = itApp.LibraryPlaylist.Tracks.Item(itApp.LibraryPlaylist.Tracks.Count)
        End If

        ' Used when neither lookup produced a track: searches every field for name and artist
        ' together and takes the first hit, or returns Nothing when there are none.
        If itTrack Is Nothing Then
            Dim itSearchResults As IITTrackCollection = itApp.LibraryPlaylist.Search(thisPodTrack.Name & " " & thisPodTrack.Artist, ITPlaylistSearchField.ITPlaylistSearchFieldAll)

            If itSearchResults Is Nothing Then
                Return Nothing
            End If

            If itSearchResults.Count = 0 Then
                Return Nothing
            End If

            itTrack = itSearchResults(1)
        End If

        Return itTrack

    End Function

    ''' <summary>
    ''' Each field is written in its own Try, so a rejected value skips only that field. Track
    ''' number and track count share one Try, so a failure on the number also skips the count.
    ''' </summary>
    Private Shared Sub updateITTrackFromPodTrack(ByRef thisITTrack As IITTrack, ByRef thisPodTrack As PodTrack)
        Try
            thisITTrack.Artist = thisPodTrack.Artist
        Catch ex As Exception

        End Try

        Try
            thisITTrack.Album = thisPodTrack.Album
        Catch ex As Exception

        End Try

        Try
            If thisPodTrack.Stars <> Nothing Then
                ' Stars holds the iTunesDB rating on iTunes' 0-100 scale, e.g. 60 for 3 stars. A
                ' zero rating leaves the existing rating alone.
                thisITTrack.Rating = thisPodTrack.Stars
            End If
        Catch ex As Exception

        End Try

        Try
            thisITTrack.TrackNumber = thisPodTrack.TrackNumberInAlbum
            thisITTrack.TrackCount = thisPodTrack.TotalTracksInAlbum
        Catch ex As Exception

        End Try

        Try
            thisITTrack.PlayedCount = thisPodTrack.playCount
        Catch ex As Exception

        End Try

        Try
            thisITTrack.Name = thisPodTrack.Name
        Catch ex As Exception

        End Try
    End Sub


    Public Shared Function importPodTrackToITunes(ByRef thisPodTrack As PodTrack) As Boolean
        Dim itTrack As IITTrack
        itTrack = addPodTrackToItunes(thisPodTrack)
        If itTrack Is Nothing Then
            Return False
        End If

        updateITTrackFromPodTrack(itTrack, thisPodTrack)

        ' Location is read late-bound through CObj. The track is stored so that copyPlaylistData
        ' can add it to a playlist later.
        thisPodTrack.PCLocation = CObj(itTrack).Location
        thisPodTrack.itTrackData = itTrack

        Return True
    End Function

    Public Shared Sub copyPlaylistData(ByRef thesePodTracks() As PodTrack, ByVal playlistName As String)
        Dim thisITPlaylist As IITPlaylist

        thisITPlaylist = itApp.CreatePlaylist(playlistName)


        ' Tracks that AddTrack rejects are skipped by the Catch; the others still go into the new
        ' playlist in array order.
        For thisTrack As Integer = 0 To thesePodTracks.Length - 1
            Try
                CObj(thisITPlaylist).AddTrack(thesePodTracks(thisTrack).itTrackData)
            Catch ex As Exception

            End Try
        Next
    End Sub

End Class
End Namespace
