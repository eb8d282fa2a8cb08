Imports System.IO
Imports metaIPod
Imports Xunit

Public Class TransferTests

    <Theory>
    <InlineData(3, "03 ")>
    <InlineData(12, "12 ")>
    <InlineData(0, " ")>
    Public Sub TheDestinationFollowsTheFileNameStyleWithoutBadCharactersAndWithAPaddedTrackNumber(ByVal number As Integer, ByVal prefix As String)
        GlobalVars.musicFolderRootDir = "C:\Music\iTunes\iTunes Music\"
        Dim track As New PodTrack With {.Name = "What? <Live>", .Artist = "AC/DC", .Album = "Back\In: Black%", .TrackNumberInAlbum = number,
                                        .FileSource = ":iTunes_Control:Music:F00:AB.CD.mp3"}

        Assert.Equal("C:\Music\iTunes\iTunes Music\ACDC\BackIn Black\" & prefix & "What Live.mp3", TrackTransfer.getTrackDestinationPath(track))
    End Sub

    <Fact>
    Public Sub ATrackAlreadyOnThePCIsNotTransferredAgainButJoinsThePlaylist()
        Using library As New TestLibrary, phone As New TestPhone
            Dim known = Path.Combine(library.Folder, "known.wav")
            File.WriteAllText(known, "")
            library.Write("<track id='1' name='Known' artist='Band' location='" & known & "'/>")
            phone.WriteITunesDB({New PodDBWriter.Track With {.Id = 1, .Name = "Known", .Artist = "Band", .Location = ":iTunes_Control:Music:F00:KNOWN.wav"}},
                                {New PodDBWriter.Playlist("Phone", True, 1), New PodDBWriter.Playlist("Road", False, 1)})
            phone.Connect()
            Directory.CreateDirectory(Path.Combine(phone.Root, "iTunes_Control", "Music", "F00"))
            File.Copy(known, Path.Combine(phone.Root, "iTunes_Control", "Music", "F00", "KNOWN.wav"))
            Dim pod As PodObject = GlobalVars.iPodList(0)
            ' as the analysis leaves a device track that iTunes has
            pod.podDatabase.trackData(0).isAlreadyOnPC = True
            pod.podDatabase.trackData(0).itTrackData = New ITunesLibInterface().loadITLibTracks()(0)

            Call New PlaylistTransfer().copyPlaylist(pod.podDatabase.playlistData(1), pod)

            Dim app As New iTunesLib.iTunesAppClass
            Assert.Equal(1, app.LibraryPlaylist.Tracks.Count)
            Dim road = app.LibrarySource.Playlists(2)
            Assert.Equal("Road", road.Name)
            Assert.Equal(known, CType(road.Tracks(1), iTunesLib.IITFileOrCDTrack).Location)
            Assert.False(Directory.Exists(Path.Combine(library.Folder, "iTunes Music")))
        End Using
    End Sub

End Class
