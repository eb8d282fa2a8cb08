Imports System.IO
Imports System.Linq
Imports System.Text

''' <summary>
''' Writes an iTunesDB in the layout PodDBParser reads: an mhbd header, an mhsd of type 1 holding
''' the mhlt track list (an mhit per track, its texts in mhod strings) and an mhsd of type 2 holding
''' the mhlp playlist list (an mhyp per playlist: a title mhod, then an mhip per track id).
''' For a demo device: Write("/iPod_Control/iTunes/iTunesDB", tracks, playlists), or under a phone
''' folder "iTunes_Control/iTunes/iTunesDB".
''' </summary>
Public Class PodDBWriter

    Public Shared ReadOnly Epoch As New Date(1904, 1, 1)

    Public Class Track
        Public Id As Integer
        Public Name, Artist, Album, Genre As String
        ''' <summary>File on the device, folders separated by colons: ":iTunes_Control:Music:F00:ABCD.mp3".</summary>
        Public Location As String
        ''' <summary>For example "MPEG audio file"; its words set isMusic, isVideo, isProtected, isPurchased.</summary>
        Public FileType As String
        ''' <summary>20 a star.</summary>
        Public Rating As Byte
        Public PlayCount, TrackNumber, TrackCount, Size, LengthMillis As Integer
        Public DateAdded As Date = Epoch
        Public SongId As ULong
    End Class

    Public Class Playlist
        Public Title As String
        Public IsMaster As Boolean
        Public TrackIds As Integer()

        Public Sub New(ByVal title As String, ByVal isMaster As Boolean, ByVal ParamArray trackIds As Integer())
            Me.Title = title
            Me.IsMaster = isMaster
            Me.TrackIds = trackIds
        End Sub
    End Class

    Public Shared Sub Write(ByVal path As String, ByVal tracks As IEnumerable(Of Track), ByVal playlists As IEnumerable(Of Playlist))
        Dim trackList = Chunk("mhlt", 92, Join(tracks.Select(AddressOf TrackChunk)), 8, tracks.Count)
        Dim playlistList = Chunk("mhlp", 92, Join(playlists.Select(AddressOf PlaylistChunk)), 8, playlists.Count)
        Dim sections = {Chunk("mhsd", 96, trackList, 12, 1), Chunk("mhsd", 96, playlistList, 12, 2)}
        Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        File.WriteAllBytes(path, Chunk("mhbd", 104, Join(sections), 20, sections.Length))
    End Sub

    Private Shared Function TrackChunk(ByVal t As Track) As Byte()
        Dim texts = {Text(1, t.Name), Text(2, t.Location), Text(3, t.Album), Text(4, t.Artist), Text(5, t.Genre), Text(6, t.FileType)}
        texts = texts.Where(Function(m) m IsNot Nothing).ToArray()
        Return Chunk("mhit", 156, Join(texts), 12, texts.Length, 16, t.Id, 31, t.Rating, 36, t.Size, 40, t.LengthMillis,
                     44, t.TrackNumber, 48, t.TrackCount, 80, t.PlayCount, 104, CUInt((t.DateAdded - Epoch).TotalSeconds), 112, t.SongId)
    End Function

    Private Shared Function PlaylistChunk(ByVal p As Playlist) As Byte()
        Dim items = p.TrackIds.Select(Function(id) Chunk("mhip", 76, {}, 24, id))
        Return Chunk("mhyp", 108, Join({Text(1, p.Title)}.Concat(items)), 12, 1, 16, p.TrackIds.Length, 20, CByte(If(p.IsMaster, 1, 0)))
    End Function

    ''' <summary>A string mhod: the text's byte count at 28, the text in UTF-16 from 40 on (Nothing for no text).</summary>
    Private Shared Function Text(ByVal type As Integer, ByVal value As String) As Byte()
        If value Is Nothing Then Return Nothing
        Dim chars = Encoding.Unicode.GetBytes(value)
        Return Chunk("mhod", 40, chars, 12, type, 28, chars.Length)
    End Function

    ''' <summary>
    ''' A chunk as both parsers read it: its name, its header length at 4, its total length (header
    ''' and body) at 8, then the fields given as pairs of offset and value (a Byte takes one byte, a
    ''' UShort two, an Integer four, a ULong eight; a field at 8 takes the place of the total length),
    ''' the rest of the header zero, then the body.
    ''' </summary>
    Friend Shared Function Chunk(ByVal name As String, ByVal headerLength As Integer, ByVal body As Byte(), ByVal ParamArray fields() As Object) As Byte()
        Dim bytes(headerLength + body.Length - 1) As Byte
        Encoding.ASCII.GetBytes(name).CopyTo(bytes, 0)
        BitConverter.GetBytes(headerLength).CopyTo(bytes, 4)
        BitConverter.GetBytes(bytes.Length).CopyTo(bytes, 8)
        For i = 0 To fields.Length - 1 Step 2
            Dim value As Byte() = If(TypeOf fields(i + 1) Is Byte, {CByte(fields(i + 1))}, BitConverter.GetBytes(fields(i + 1)))
            value.CopyTo(bytes, CInt(fields(i)))
        Next
        body.CopyTo(bytes, headerLength)
        Return bytes
    End Function

    Friend Shared Function Join(ByVal parts As IEnumerable(Of Byte())) As Byte()
        Return parts.SelectMany(Function(p) p).ToArray()
    End Function
End Class

''' <summary>
''' Writes an ArtworkDB in the layout ArtworkDBParser reads: an mhfd header, an mhsd of type 1
''' holding the mhli image list (an mhii per image, an mhod of type 2 per stored size holding an
''' mhni with its file name in an mhod string) and an mhsd of type 2 holding the mhla album list
''' (one mhba album of all images: its title in an mhod string, an mhia per image).
''' </summary>
Public Class ArtworkDBWriter

    Public Class Image
        Public Id As Integer
        ''' <summary>The SongId of the track the picture belongs to.</summary>
        Public SongId As ULong
        Public Thumbs As Thumb()
    End Class

    ''' <summary>One stored size of a picture: Size bytes at Offset in an .ithmb file.</summary>
    Public Class Thumb
        ''' <summary>The .ithmb file in the Artwork folder, for example ":F1016_1.ithmb".</summary>
        Public File As String
        Public CorrelationId, Offset, Size, Width, Height, HorizontalPadding, VerticalPadding As Integer
    End Class

    Public Shared Sub Write(ByVal path As String, ByVal images As IEnumerable(Of Image))
        Dim imageList = PodDBWriter.Chunk("mhli", 92, PodDBWriter.Join(images.Select(AddressOf ImageChunk)), 8, images.Count)
        Dim album = PodDBWriter.Chunk("mhba", 148, PodDBWriter.Join({FileName("All")}.Concat(images.Select(Function(i) PodDBWriter.Chunk("mhia", 40, {}, 16, i.Id)))), 12, 1, 16, images.Count)
        Dim sections = {PodDBWriter.Chunk("mhsd", 96, imageList, 12, 1), PodDBWriter.Chunk("mhsd", 96, PodDBWriter.Chunk("mhla", 92, album, 8, 1), 12, 2)}
        Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        File.WriteAllBytes(path, PodDBWriter.Chunk("mhfd", 132, PodDBWriter.Join(sections), 20, sections.Length))
    End Sub

    Private Shared Function ImageChunk(ByVal image As Image) As Byte()
        Dim sizes = image.Thumbs.Select(Function(t) PodDBWriter.Chunk("mhod", 24, ThumbChunk(t), 12, CUShort(2)))
        Return PodDBWriter.Chunk("mhii", 152, PodDBWriter.Join(sizes), 12, image.Thumbs.Length, 16, image.Id, 20, image.SongId)
    End Function

    Private Shared Function ThumbChunk(ByVal t As Thumb) As Byte()
        Return PodDBWriter.Chunk("mhni", 76, FileName(t.File), 16, t.CorrelationId, 20, t.Offset, 24, t.Size,
                                 28, CUShort(t.VerticalPadding), 30, CUShort(t.HorizontalPadding), 32, CUShort(t.Height), 34, CUShort(t.Width))
    End Function

    ''' <summary>A string mhod (type 3): byte count, two numbers, the text in UTF-16, zeros to a multiple of 4 (their count at 15).</summary>
    Private Shared Function FileName(ByVal name As String) As Byte()
        Dim chars = Encoding.Unicode.GetBytes(name)
        Dim pad = (4 - chars.Length Mod 4) Mod 4
        Dim body = PodDBWriter.Join({BitConverter.GetBytes(chars.Length), New Byte(7) {}, chars, New Byte(pad - 1) {}})
        Return PodDBWriter.Chunk("mhod", 24, body, 12, CUShort(3), 15, CByte(pad))
    End Function
End Class
