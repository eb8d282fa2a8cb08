Imports System.Linq
Imports metaIPod
Imports Xunit

''' <summary>
''' Each test writes the pictures below into a TestPhone, connects it and reads them back through
''' ArtworkDBParser.getPodArtworkData.
''' </summary>
Public Class ArtworkDBParserTests

    ' Two pictures: one stored in two sizes, one in one. ":F1_1.ithmb" takes 22 bytes, so 2 zero
    ' bytes follow it.
    Private Shared ReadOnly Images As ArtworkDBWriter.Image() = {
        New ArtworkDBWriter.Image With {.Id = 100, .SongId = &HAABBCCDDEEFF0011UL, .Thumbs = {
            New ArtworkDBWriter.Thumb With {.File = ":F1016_1.ithmb", .CorrelationId = 1016, .Offset = 0, .Size = 20000, .Width = 100, .Height = 100},
            New ArtworkDBWriter.Thumb With {.File = ":F1_1.ithmb", .CorrelationId = 1, .Offset = 80000, .Size = 6272, .Width = 55, .Height = 56,
                                           .HorizontalPadding = 1, .VerticalPadding = 2}}},
        New ArtworkDBWriter.Image With {.Id = 101, .SongId = 7, .Thumbs = {
            New ArtworkDBWriter.Thumb With {.File = ":F1016_1.ithmb", .CorrelationId = 1016, .Offset = 20000, .Size = 20000, .Width = 100, .Height = 100}}}}

    ' Connects a phone holding the ArtworkDB, then reads it again for a new device object.
    Private Shared Function ReadArtwork(ByVal phone As TestPhone) As PodObject
        ' Connect waits for iPhoneFound, which a phone without an iTunesDB never raises, so one
        ' track and a master playlist go onto the phone beside the ArtworkDB.
        phone.WriteITunesDB({New PodDBWriter.Track With {.Id = 1, .SongId = 7}}, {New PodDBWriter.Playlist("Phone", True, 1)})
        phone.WriteArtworkDB(Images)
        phone.Connect()
        ' The parser fills podArtwork and podArtworkAlbums of this fresh object, so what the tests
        ' see comes from this call alone.
        Dim pod As New PodObject With {.isIPhone = True}
        Call New ArtworkDBParser().getPodArtworkData(pod)
        Return pod
    End Function

    <Fact>
    Public Sub GetPodArtworkDataReadsEachPictureAndItsSizes()
        Using phone As New TestPhone
            Dim pod = ReadArtwork(phone)

            ' Pictures come back in the order written, and a song id with its top bit set survives
            ' as a full 64-bit value.
            Assert.Equal({100, 101}, pod.podArtwork.Select(Function(a) a.idNum))
            Assert.Equal({&HAABBCCDDEEFF0011UL, 7UL}, pod.podArtwork.Select(Function(a) a.songID))
            Dim sizes = pod.podArtwork(0).subDatas
            Assert.Equal({":F1016_1.ithmb", ":F1_1.ithmb"}, sizes.Select(Function(s) s.dataString))
            Assert.Equal({1016, 1}, sizes.Select(Function(s) s.correlationID))
            Assert.Equal({0, 80000}, sizes.Select(Function(s) s.iThumbOffset))
            Assert.Equal({20000, 6272}, sizes.Select(Function(s) s.imageSize))
            Assert.Equal({100, 55}, sizes.Select(Function(s) s.imageWidth))
            Assert.Equal({100, 56}, sizes.Select(Function(s) s.imageHeight))
            ' The writer stores vertical padding at 28 and horizontal at 30, so reading the two in
            ' swapped order would fail here as {0, 2} and {0, 1}.
            Assert.Equal({0, 1}, sizes.Select(Function(s) s.horizontalPadding))
            Assert.Equal({0, 2}, sizes.Select(Function(s) s.verticalPadding))
            ' The second picture's only size starts at 20000, just after the first picture's
            ' 20000-byte size in the same .ithmb file.
            Assert.Equal(20000, pod.podArtwork(1).subDatas.Single().iThumbOffset)
            Assert.Equal(":F1016_1.ithmb", pod.podArtwork(1).subDatas.Single().dataString) ' not the album's title
        End Using
    End Sub

    <Fact>
    Public Sub GetPodArtworkDataReadsTheAlbumOfPictures()
        Using phone As New TestPhone
            Dim album = ReadArtwork(phone).podArtworkAlbums.Single()

            ' The album's name comes from its image count, not from the "All" text the writer
            ' stores as its title.
            Assert.Equal("(2 Images)", album.albumName)
            ' The album lists image ids from its mhia chunks, in order, not song ids.
            Assert.Equal({100, 101}, album.trackIDs)
        End Using
    End Sub

End Class
