Imports System.Linq
Imports metaIPod
Imports Xunit

''' <summary>
''' Each test writes an iTunesDB with PodDBWriter and checks what PodDBParser.ScanIPod makes of it.
''' </summary>
Public Class PodDBParserTests

    ' Writes the iTunesDB where a phone's copy goes and scans it as the phone's.
    Private Shared Function Scan(ByVal tracks As PodDBWriter.Track(), ByVal ParamArray playlists As PodDBWriter.Playlist()) As PodObject
        ' TestPhone points tempFileFolderLocation at its own folder, which is where a phone's
        ' iTunesDB is read from.
        PodDBWriter.Write(GlobalVars.tempFileFolderLocation & "iTunesDB", tracks, playlists)
        Dim pod As New PodObject With {.isIPhone = True}
        Call New PodDBParser().ScanIPod(pod)
        Return pod
    End Function

    <Fact>
    Public Sub ScanIPodReadsTheTracksAndPlaylists()
        ' The phone is never plugged in; it only redirects the temp folder and resets the shared
        ' state.
        Using New TestPhone
            Dim pod = Scan({New PodDBWriter.Track With {.Id = 11, .Name = "Hello World", .Artist = "The Band", .Album = "First", .Genre = "Rock",
                                                        .Location = ":iTunes_Control:Music:F00:ABCD.mp3", .Rating = 80, .PlayCount = 5,
                                                        .TrackNumber = 3, .TrackCount = 9, .SongId = &H1122334455667788UL, .Size = 5242880,
                                                        .DateAdded = #5/1/2009 10:30:00 AM#},
                            New PodDBWriter.Track With {.Id = 12, .Name = "Été", .Artist = "Zoë", .Album = "Second", .Genre = "Pop", .PlayCount = 1, .SongId = 2}},
                           New PodDBWriter.Playlist("Dev's iPhone", True, 11, 12), New PodDBWriter.Playlist("Road", False, 12))

            Dim tracks = pod.podDatabase.trackData
            Assert.Equal({"Hello World", "Été"}, tracks.Select(Function(t) t.Name))
            Assert.Equal({"The Band", "Zoë"}, tracks.Select(Function(t) t.Artist))
            Assert.Equal({"First", "Second"}, tracks.Select(Function(t) t.Album))
            Assert.Equal({"Rock", "Pop"}, tracks.Select(Function(t) t.Genre))
            ' Rating 80 comes back unchanged as Stars, at 20 per star.
            Assert.Equal(New Byte() {80, 0}, tracks.Select(Function(t) t.Stars))
            Assert.Equal({5, 1}, tracks.Select(Function(t) t.playCount))
            ' Song ids are read as full 64-bit values.
            Assert.Equal({&H1122334455667788UL, 2UL}, tracks.Select(Function(t) t.songID))
            Assert.Equal({11, 12}, tracks.Select(Function(t) t.TrackIDNum))
            Assert.Equal(":iTunes_Control:Music:F00:ABCD.mp3", tracks(0).FileSource)
            Assert.Equal(3, tracks(0).TrackNumberInAlbum)
            Assert.Equal(9, tracks(0).TotalTracksInAlbum)
            ' 5242880 bytes is 5 × 1048576, so Size holds 5 MiB.
            Assert.Equal(5, tracks(0).Size) ' MiB
            ' DateAdded is stored as seconds since 1 January 1904 and converted back to the same
            ' moment.
            Assert.Equal(#5/1/2009 10:30:00 AM#, tracks(0).dateAdded)

            Dim playlists = pod.podDatabase.playlistData
            Assert.Equal({"Dev's iPhone", "Road"}, playlists.Select(Function(p) p.title))
            Assert.Equal(New Byte() {1, 0}, playlists.Select(Function(p) p.isMasterList))
            Assert.Equal(New UInteger() {11, 12}, playlists(0).trackIDs)
            Assert.Equal(New UInteger() {12}, playlists(1).trackIDs)
            ' The device title comes from the master playlist.
            Assert.Equal("Dev's iPhone", pod.title)
            ' trackIDrefArray follows the master playlist's track ids in order.
            Assert.Equal(New UInteger() {11, 12}, pod.podDatabase.trackIDrefArray)
        End Using
    End Sub

    <Fact>
    Public Sub ATrackWithoutTextsIsUnknown()
        Using New TestPhone
            Dim track = Scan({New PodDBWriter.Track With {.Id = 1}}).podDatabase.trackData(0)

            ' A track with no text mhods gets "Unknown" names and an empty FileSource.
            Assert.Equal({"Unknown Name", "Unknown Artist", "Unknown Album", "Unknown Genre", "Unknown Type", ""},
                         {track.Name, track.Artist, track.Album, track.Genre, track.Filetype, track.FileSource})
        End Using
    End Sub

    ''' <summary>
    ''' Each case sets the flags below from the words of the file type alone.
    ''' </summary>
    <Theory>
    <InlineData("MPEG audio file", True, False, False, False)>
    <InlineData("Protected AAC audio file", True, False, True, False)>
    <InlineData("Purchased AAC audio file", True, False, False, True)>
    <InlineData("MPEG-4 video file", False, True, False, False)>
    Public Sub TheFileTypeTellsMusicVideoProtectedAndPurchased(ByVal fileType As String, ByVal music As Boolean, ByVal video As Boolean,
                                                               ByVal isProtected As Boolean, ByVal purchased As Boolean)
        Using New TestPhone
            Dim track = Scan({New PodDBWriter.Track With {.Id = 1, .Name = "A", .FileType = fileType}}).podDatabase.trackData(0)

            Assert.Equal({music, video, isProtected, purchased}, {track.isMusic, track.isVideo, track.isProtected, track.isPurchased})
        End Using
    End Sub

    ''' <summary>
    ''' Seconds are cut, not rounded: 215400 ms gives 215 s, "3:35". From one hour up the hours
    ''' lead: 3725 s is 1 h 2 min 5 s, "1:02:05".
    ''' </summary>
    <Theory>
    <InlineData(215000, 215, "3:35")>
    <InlineData(215400, 215, "3:35")>
    <InlineData(5000, 5, "0:05")>
    <InlineData(3725000, 3725, "1:02:05")>
    Public Sub TheLengthIsShownInWholeSeconds(ByVal millis As Integer, ByVal seconds As Integer, ByVal time As String)
        Using New TestPhone
            Dim track = Scan({New PodDBWriter.Track With {.Id = 1, .LengthMillis = millis}}).podDatabase.trackData(0)

            Assert.Equal(millis, track.timeInMillis)
            Assert.Equal(seconds, track.timeInSeconds)
            Assert.Equal(time, track.Time)
        End Using
    End Sub

    ''' <summary>
    ''' The master playlist names the device whatever its place or track count; with no master (-1)
    ''' the title stays Nothing.
    ''' </summary>
    <Theory>
    <InlineData(0, "One")>
    <InlineData(2, "Three")>
    <InlineData(-1, Nothing)>
    Public Sub OnlyTheMasterPlaylistNamesTheDevice(ByVal master As Integer, ByVal title As String)
        Using New TestPhone
            Dim pod = Scan({New PodDBWriter.Track With {.Id = 1}},
                           New PodDBWriter.Playlist("One", master = 0, 1), New PodDBWriter.Playlist("Two", False, 1),
                           New PodDBWriter.Playlist("Three", master = 2))

            Assert.Equal(title, pod.title)
        End Using
    End Sub

End Class
