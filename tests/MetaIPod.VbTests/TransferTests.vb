Imports System.IO
Imports metaIPod
Imports Xunit

''' <summary>
''' Tests of where a transferred track goes and how tracks and playlists reach the iTunes library.
''' </summary>
Public Class TransferTests

    <Theory>
    <InlineData(3, "03 ")>
    <InlineData(12, "12 ")>
    <InlineData(0, " ")>
    Public Sub TheDestinationFollowsTheFileNameStyleWithoutBadCharactersAndWithAPaddedTrackNumber(ByVal number As Integer, ByVal prefix As String)
        ' The music folder is set directly, so no library is needed for this test.
        GlobalVars.musicFolderRootDir = "C:\Music\iTunes\iTunes Music\"
        Dim track As New PodTrack With {.Name = "What?* <""Live""|>", .Artist = "AC/DC", .Album = "Back\In: Black%", .TrackNumberInAlbum = number,
                                        .FileSource = ":iTunes_Control:Music:F00:AB.CD.mp3"}

        ' "?*<\"|>/\\:%" are dropped and double spaces closed up, so "What?* <\"Live\"|>" gives
        ' "What Live". Only the last dot starts the extension, so "AB.CD.mp3" keeps ".mp3". Track
        ' 3 becomes "03 ", and 0 leaves only the space.
        Assert.Equal("C:\Music\iTunes\iTunes Music\ACDC\BackIn Black\" & prefix & "What Live.mp3", TrackTransfer.getTrackDestinationPath(track))
    End Sub

    <Fact>
    Public Sub ATrackAlreadyOnThePCIsNotTransferredAgainButJoinsThePlaylist()
        Using library As New TestLibrary, phone As New TestPhone
            Dim known = Path.Combine(library.Folder, "known.wav")
            File.WriteAllText(known, "")
            library.Write("<track id='1' name='Known' artist='Band' location='" & known & "'/>")
            phone.WriteITunesDB({New PodDBWriter.Track With {.Id = 1, .Name = "Known", .Artist = "Band", .Location = ":iTunes_Control:Music:F00:KNOWN.wav"}},
                                {New PodDBWriter.Playlist("Phone", True, 1), New PodDBWriter.Playlist("Road", False, 1, 9)}) ' 9: no such track
            phone.Connect()
            Directory.CreateDirectory(Path.Combine(phone.Root, "iTunes_Control", "Music", "F00"))
            ' The track's file is copied onto the phone after Connect, at the place its Location
            ' names.
            File.Copy(known, Path.Combine(phone.Root, "iTunes_Control", "Music", "F00", "KNOWN.wav"))
            Dim pod As PodObject = GlobalVars.iPodList(0)
            ' as the analysis leaves a device track that iTunes has
            pod.podDatabase.trackData(0).isAlreadyOnPC = True
            ' The device track is linked to the library track, as the analysis would leave it.
            pod.podDatabase.trackData(0).itTrackData = New ITunesLibInterface().loadITLibTracks()(0)

            ' playlistData(1) is Road; index 0 is the master playlist.
            Call New PlaylistTransfer().copyPlaylist(pod.podDatabase.playlistData(1), pod)

            Dim app As New iTunesLib.iTunesAppClass
            ' The library still has one track, so the known track was not added again.
            Assert.Equal(1, app.LibraryPlaylist.Tracks.Count)
            ' Index 2 because the library's own playlist comes first.
            Dim road = app.LibrarySource.Playlists(2)
            Assert.Equal("Road", road.Name)
            Assert.Equal(known, CType(road.Tracks(1), iTunesLib.IITFileOrCDTrack).Location)
            ' No "iTunes Music" folder means no file was copied.
            Assert.False(Directory.Exists(Path.Combine(library.Folder, "iTunes Music")))
        End Using
    End Sub

    <Fact>
    Public Sub ATrackFromAnIPodOnTheRootDriveIsCopiedUnderTheMusicFolderAndAddedWithTheDeviceData()
        Using library As New TestLibrary
            Try
                ' An iPod on the root drive is simulated under /iPod_Control, which the Finally
                ' block removes.
                PodDBWriter.Write("/iPod_Control/iTunes/iTunesDB", {New PodDBWriter.Track With {.Id = 1, .Name = "Pod Only", .Artist = "Band", .Album = "First", .TrackNumber = 1,
                                                                                                .Rating = 80, .PlayCount = 5, .Location = ":iPod_Control:Music:F00:PODA.mp3"}},
                                  {New PodDBWriter.Playlist("Test iPod", True, 1)})
                Directory.CreateDirectory("/iPod_Control/Music/F00")
                File.WriteAllText("/iPod_Control/Music/F00/PODA.mp3", "")
                ' An empty library still sets the music folder under library.Folder, and the copy
                ' goes there.
                library.Write("")
                Call New ITunesLibInterface().loadITLibTracks()
                ' A device given by a drive, and not marked as a phone, is read from that drive's
                ' iPod_Control folder.
                Dim pod As New PodObject With {.driveInfo = New DriveInfo("/")}
                Call New PodDBParser().ScanIPod(pod)

                Assert.True(TrackTransfer.transferTrack(pod.podDatabase.trackData(0), pod))

                ' The destination follows the naming rule: artist, album, then "01 " and the
                ' title.
                Dim target = Path.Combine(library.Folder, "iTunes Music", "Band", "First", "01 Pod Only.mp3")
                Assert.True(File.Exists(target))
                Dim added = CType(New iTunesLib.iTunesAppClass().LibraryPlaylist.Tracks(1), iTunesLib.IITFileOrCDTrack)
                ' The added track keeps the device's rating, 80, and play count, 5.
                Assert.Equal({target, "80", "5"}, {added.Location, added.Rating.ToString(), added.PlayedCount.ToString()})
            Finally
                Directory.Delete("/iPod_Control", True)
            End Try
        End Using
    End Sub

End Class
