Imports System.IO
Imports System.Text

Namespace metaIPod
''' <summary>
''' Parses the artwork database into PodArtwork and PodImageAlbum arrays in one forward pass over
''' its nested records. Each readXXX method consumes one record, starting at its four-character
''' identifier, and leaves the reader on the next record, so the methods must be called in file
''' order.
''' </summary>
Public Class ArtworkDBParser
    ''' <summary>
    ''' Every reader method reads through this field; only getPodArtworkData opens and closes it.
    ''' </summary>
    Private photoDB_ByteStream As BinaryReader
    ''' <summary>
    ''' readMHLI fills this, and getPodArtworkData hands it to the PodObject at the end; it stays
    ''' Nothing when the file has no type 1 section.
    ''' </summary>
    Private podImageInfo() As PodArtwork
    ''' <summary>
    ''' These are working records that the child readers write into. readMHII fills
    ''' tempPodImageData, readMHNI and the string readMHOD after it fill tempSubData, and readMHBA
    ''' fills tempAlbumInfo.
    ''' </summary>
    Private tempPodImageData As PodArtwork
    Private tempSubData As PodSubImageData
    Private tempAlbumInfo As PodImageAlbum
    ''' <summary>
    ''' Reads the fixed 32 bytes of the file header, skips the rest of the header as given by its
    ''' length field, and returns the count of sections that follow; for example, a header length of
    ''' 132 skips 100 bytes.
    ''' </summary>
    Private Function readMHFD() As Integer
        Dim identifier As String
        identifier = New String(photoDB_ByteStream.ReadChars(4))
        Dim lengthOfHeader As Integer
        lengthOfHeader = CInt(photoDB_ByteStream.ReadUInt32)
        Dim totalLength As Integer
        Dim dataSize As Integer
        Dim partOfIPod As Integer
        Dim version As Integer
        Dim sectionCount As Integer
        dataSize = CInt(photoDB_ByteStream.ReadUInt32)
        partOfIPod = CInt(photoDB_ByteStream.ReadUInt32)
        version = CInt(photoDB_ByteStream.ReadUInt32)
        sectionCount = CInt(photoDB_ByteStream.ReadUInt32)
        totalLength = CInt(photoDB_ByteStream.ReadUInt32)
        Dim nextFreeIDnumber As Integer
        nextFreeIDnumber = CInt(photoDB_ByteStream.ReadUInt32)
        photoDB_ByteStream.ReadBytes(lengthOfHeader - 32)
        Return sectionCount
    End Function
    ''' <summary>
    ''' Reads four 32-bit fields and returns the section type that getPodArtworkData dispatches on.
    ''' </summary>
    Private Function readMHSD() As Integer
        Dim identifier As String
        identifier = New String(photoDB_ByteStream.ReadChars(4))
        Dim totalLength As Integer
        totalLength = CInt(photoDB_ByteStream.ReadUInt32)
        Dim lengthOfHeader As Integer
        lengthOfHeader = CInt(photoDB_ByteStream.ReadUInt32)
        Dim sectionType As Integer
        sectionType = CInt(photoDB_ByteStream.ReadUInt32)
        ' Skips the second field's value minus the 16 bytes already read, so that field is taken
        ' as a size counted from the identifier.
        photoDB_ByteStream.ReadBytes(totalLength - 16)
        Return sectionType
    End Function
    ''' <summary>
    ''' Reads the image list header, sizes podImageInfo to its count, then reads that many image
    ''' records; a count of 0 does ReDim to -1, which gives an empty array, and the loop does not
    ''' run.
    ''' </summary>
    Private Sub readMHLI()
        Dim identifier As String
        identifier = New String(photoDB_ByteStream.ReadChars(4))
        Dim lengthOfHeader As Integer
        lengthOfHeader = CInt(photoDB_ByteStream.ReadUInt32)
        Dim numOfImages As Integer
        numOfImages = CInt(photoDB_ByteStream.ReadUInt32)
        photoDB_ByteStream.ReadBytes(lengthOfHeader - 12)
        ReDim podImageInfo(numOfImages - 1)
        For indexA As Integer = 1 To numOfImages
            tempPodImageData = New PodArtwork
            ' readMHII fills the fresh tempPodImageData in place, so the record must be created
            ' before the call and stored after it.
            readMHII()
            podImageInfo(indexA - 1) = tempPodImageData
        Next
    End Sub
    ''' <summary>
    ''' Reads the 52 fixed bytes of an image record into tempPodImageData, skips the rest of its
    ''' header, then reads one child record per declared child into subDatas.
    ''' </summary>
    Private Sub readMHII()
        Dim identifier As String
        identifier = New String(photoDB_ByteStream.ReadChars(4))
        Dim lengthOfHeader As UInteger
        lengthOfHeader = photoDB_ByteStream.ReadUInt32
        Dim totalLength As UInteger
        totalLength = photoDB_ByteStream.ReadUInt32
        Dim numOfChildren As Integer
        numOfChildren = CInt(photoDB_ByteStream.ReadUInt32)
        ReDim tempPodImageData.subDatas(numOfChildren - 1)
        Dim songID As UInteger
        songID = photoDB_ByteStream.ReadUInt32
        Dim rating As UInteger
        ' The first 32-bit id becomes idNum; the 64-bit value after it becomes songID, which
        ' getAlbumArtImage matches against a track's songID.
        tempPodImageData.idNum = CInt(songID)
        Dim sourceID As ULong
        sourceID = photoDB_ByteStream.ReadUInt64()
        tempPodImageData.songID = sourceID
        Dim unknownA As UInteger
        unknownA = photoDB_ByteStream.ReadUInt32
        rating = photoDB_ByteStream.ReadUInt32
        tempPodImageData.rating = CInt(rating)
        Dim transferredCheck As UInteger
        transferredCheck = photoDB_ByteStream.ReadUInt32
        ' Times are stored as unsigned seconds added to the base date built here; a value of 86400
        ' gives one day past it.
        Dim date1 As New DateTime(1904, 1, 1, 0, 0, 0, 0)
        tempPodImageData.originalDate = date1.AddSeconds(photoDB_ByteStream.ReadUInt32)
        date1 = New DateTime(1904, 1, 1, 0, 0, 0, 0)
        tempPodImageData.digitaizedDate = date1.AddSeconds(photoDB_ByteStream.ReadUInt32)
        Dim imageSize As UInteger
        imageSize = photoDB_ByteStream.ReadUInt32
        tempPodImageData.sizeOfOriginal = imageSize
        ' A header length below 52 gives a negative count here, which ReadBytes rejects with an
        ' exception that ends the parse in getPodArtworkData.
        photoDB_ByteStream.ReadBytes(lengthOfHeader - 52)
        For indexA As Integer = 1 To numOfChildren
            tempSubData = New PodSubImageData
            readMHOD()
            tempPodImageData.subDatas(indexA - 1) = tempSubData
        Next
    End Sub
    ''' <summary>
    ''' Reads a 16-byte child record header and branches on its type: 2 and 5 carry an
    ''' image-location record, 1 is skipped whole, and any other type carries a UTF-16 string stored
    ''' as tempSubData.dataString.
    ''' </summary>
    Private Sub readMHOD()
        Dim identifier As String
        identifier = New String(photoDB_ByteStream.ReadChars(4))
        Dim lengthOfHeader As Integer
        lengthOfHeader = CInt(photoDB_ByteStream.ReadUInt32)
        Dim totalLength As Integer
        totalLength = CInt(photoDB_ByteStream.ReadUInt32)
        Dim dataType As Integer
        dataType = photoDB_ByteStream.ReadUInt16
        Dim unknownA As Integer
        Dim zeroPad As Integer
        ' The last header byte is used as the count of padding bytes skipped after the body.
        unknownA = photoDB_ByteStream.ReadByte
        zeroPad = photoDB_ByteStream.ReadByte
        photoDB_ByteStream.ReadBytes(lengthOfHeader - 16)
        If (dataType = 2 Or dataType = 5) Then
            readMHNI()
            photoDB_ByteStream.ReadBytes(zeroPad)
        ElseIf dataType = &H1 Then
            'This is a track link-up.  Ignore for now.
            photoDB_ByteStream.ReadBytes(totalLength - lengthOfHeader)
        Else
            ' The string body has three 32-bit fields before the characters; the first is the
            ' string's length in bytes, which is passed to readMHODstring.
            Dim stringLength As Integer
            Dim unknownB As Integer
            Dim unknownC As Integer
            stringLength = CInt(photoDB_ByteStream.ReadUInt32())
            unknownB = CInt(photoDB_ByteStream.ReadUInt32)
            unknownC = CInt(photoDB_ByteStream.ReadUInt32)
            Dim newString As String
            newString = readMHODstring(stringLength)
            ' Because readMHNI ends by calling readMHOD, the string that follows an image-location
            ' record lands in the same tempSubData, and getArtworkAsBitmap later uses it as the
            ' file path.
            tempSubData.dataString = newString
            photoDB_ByteStream.ReadBytes(zeroPad)
        End If

    End Sub
    ''' <summary>
    ''' Reads the 44 fixed bytes of an image-location record into tempSubData, skips the rest of its
    ''' header, then reads exactly one child record through readMHOD, whatever numOfChildren holds.
    ''' </summary>
    Private Sub readMHNI()
        Dim identifier As String
        identifier = New String(photoDB_ByteStream.ReadChars(4))
        Dim lengthOfHeader As Integer
        lengthOfHeader = CInt(photoDB_ByteStream.ReadUInt32)
        Dim numOfChildren As Integer
        Dim unknownA As Integer
        Dim correlationID As Integer
        Dim imageSize As Integer
        Dim iThumbOffset As Integer
        Dim imageHeight As Integer
        Dim imageWidth As Integer
        Dim horizontalPadding As Integer
        Dim verticalPadding As Integer
        Dim imageSize2 As Integer
        numOfChildren = CInt(photoDB_ByteStream.ReadUInt32)
        unknownA = CInt(photoDB_ByteStream.ReadUInt32)
        correlationID = CInt(photoDB_ByteStream.ReadUInt32)
        tempSubData.correlationID = correlationID
        iThumbOffset = CInt(photoDB_ByteStream.ReadUInt32)
        tempSubData.iThumbOffset = iThumbOffset
        imageSize = CInt(photoDB_ByteStream.ReadUInt32)
        tempSubData.imageSize = imageSize
        ' The paddings are read vertical first, then horizontal; getArtworkAsBitmap adds them to
        ' the height and width.
        verticalPadding = photoDB_ByteStream.ReadUInt16
        tempSubData.verticalPadding = verticalPadding
        horizontalPadding = photoDB_ByteStream.ReadUInt16
        tempSubData.horizontalPadding = horizontalPadding
        imageHeight = photoDB_ByteStream.ReadUInt16
        tempSubData.imageHeight = imageHeight
        imageWidth = photoDB_ByteStream.ReadUInt16
        tempSubData.imageWidth = imageWidth
        ' An unnamed 32-bit field is read and dropped to reach imageSize2.
        photoDB_ByteStream.ReadUInt32()
        imageSize2 = CInt(photoDB_ByteStream.ReadUInt32)
        tempSubData.imageSize2 = imageSize2
        photoDB_ByteStream.ReadBytes(lengthOfHeader - 44)
        readMHOD()
    End Sub
    ''' <summary>
    ''' Builds the string one 16-bit code unit at a time. stringLength counts bytes, so 10 gives 5
    ''' characters, and an odd 7 runs the Double loop for 1, 2 and 3 only, reading 6 bytes.
    ''' </summary>
    Private Function readMHODstring(ByVal stringLength As Integer) As String
        Dim newString As String = ""
        For indexA As Double = 1 To stringLength / 2
            newString = newString & ChrW(photoDB_ByteStream.ReadUInt16)
        Next
        Return newString
    End Function
    ''' <summary>
    ''' Reads the album list header, sizes the PodObject's album array to its count and fills it
    ''' with one readMHBA result per album; thisPod is written directly here, unlike the image list,
    ''' which getPodArtworkData assigns at the end.
    ''' </summary>
    Private Sub readMHLA(ByRef thisPod As PodObject)
        Dim identifier As String
        identifier = New String(photoDB_ByteStream.ReadChars(4))
        Dim lengthOfHeader As Integer
        lengthOfHeader = CInt(photoDB_ByteStream.ReadUInt32)
        Dim numOfImages As Integer
        numOfImages = CInt(photoDB_ByteStream.ReadUInt32)
        ReDim thisPod.podArtworkAlbums(numOfImages - 1)
        photoDB_ByteStream.ReadBytes(lengthOfHeader - 12)
        For indexA As Integer = 0 To numOfImages - 1
            tempAlbumInfo = New PodImageAlbum
            readMHBA()
            thisPod.podArtworkAlbums(indexA) = tempAlbumInfo
        Next
    End Sub
    ''' <summary>
    ''' Reads the 32 fixed bytes of an album record, then its string child records, then one
    ''' image-link record per image.
    ''' </summary>
    Private Sub readMHBA()
        Dim identifier As String
        identifier = New String(photoDB_ByteStream.ReadChars(4))
        Dim lengthOfHeader As Integer
        lengthOfHeader = CInt(photoDB_ByteStream.ReadUInt32)
        Dim numOfImages As Integer
        Dim numOfAlbums As Integer
        Dim unknownA As Integer
        Dim zeroPad As Integer
        Dim totalLength As Integer
        totalLength = CInt(photoDB_ByteStream.ReadUInt32)
        numOfAlbums = CInt(photoDB_ByteStream.ReadUInt32)
        numOfImages = CInt(photoDB_ByteStream.ReadUInt32)
        ReDim tempAlbumInfo.trackIDs(numOfImages - 1)
        ' The album name is only a placeholder built from the image count, so 3 gives "(3
        ' Images)"; the string records read below are not stored on the album.
        tempAlbumInfo.albumName = "(" & numOfImages & " Images)"
        unknownA = CInt(photoDB_ByteStream.ReadUInt32)
        Dim unknownC As Integer
        unknownC = CInt(photoDB_ByteStream.ReadUInt32)
        Dim unknownB As Integer
        unknownB = photoDB_ByteStream.ReadUInt16
        unknownA = photoDB_ByteStream.ReadByte
        zeroPad = photoDB_ByteStream.ReadByte
        photoDB_ByteStream.ReadBytes(lengthOfHeader - 32)
        ' The fourth field is used as the count of child string records.
        For indexA As Integer = 1 To numOfAlbums
            ' The album's own records get a holder of their own, so no picture's data is overwritten.
            tempSubData = New PodSubImageData
            readMHOD()
        Next
        ' Each readMHIA call returns one id, which is stored in order in trackIDs.
        For indexA As Integer = 0 To numOfImages - 1
            tempAlbumInfo.trackIDs(indexA) = readMHIA()
        Next
    End Sub
    ''' <summary>
    ''' Reads the 20 fixed bytes of an image-link record, skips the rest of its header and returns
    ''' its fifth 32-bit field.
    ''' </summary>
    Private Function readMHIA() As Integer
        Dim identifier As String
        identifier = New String(photoDB_ByteStream.ReadChars(4))
        Dim lengthOfHeader As Integer
        lengthOfHeader = CInt(photoDB_ByteStream.ReadUInt32)
        Dim songID As Integer
        Dim unknownB As Integer
        Dim totalLength As Integer
        totalLength = CInt(photoDB_ByteStream.ReadUInt32)
        unknownB = CInt(photoDB_ByteStream.ReadUInt32)
        songID = CInt(photoDB_ByteStream.ReadUInt32)
        photoDB_ByteStream.ReadBytes(lengthOfHeader - 20)
        Return songID
    End Function
    ''' <summary>
    ''' Walks the file list and its records only to move the reader past them; nothing read is kept.
    ''' </summary>
    Private Sub readMHLF()
        Dim identifier As String
        identifier = New String(photoDB_ByteStream.ReadChars(4))
        Dim lengthOfHeader As Integer
        lengthOfHeader = CInt(photoDB_ByteStream.ReadUInt32)
        Dim numOfFiles As Integer
        numOfFiles = CInt(photoDB_ByteStream.ReadUInt32)
        photoDB_ByteStream.ReadBytes(lengthOfHeader - 12)
        For indexA As Integer = 1 To numOfFiles
            readMHIF()
        Next
    End Sub
    ''' <summary>
    ''' Reads the 24 fixed bytes of a file record and skips the rest of its header; the values are
    ''' discarded.
    ''' </summary>
    Private Sub readMHIF()
        Dim identifier As String
        identifier = New String(photoDB_ByteStream.ReadChars(4))
        Dim lengthOfHeader As Integer
        lengthOfHeader = CInt(photoDB_ByteStream.ReadUInt32)
        Dim listOrder As Integer
        Dim unknownA As Integer
        Dim fileName As Integer
        Dim imageSize As Integer
        listOrder = CInt(photoDB_ByteStream.ReadUInt32)
        unknownA = CInt(photoDB_ByteStream.ReadUInt32)
        fileName = CInt(photoDB_ByteStream.ReadUInt32)
        imageSize = CInt(photoDB_ByteStream.ReadUInt32)
        photoDB_ByteStream.ReadBytes(lengthOfHeader - 24)
    End Sub
    ''' <summary>
    ''' Locates the artwork database, parses it section by section, and stores images on
    ''' thisPod.podArtwork and albums on thisPod.podArtworkAlbums; any failure returns quietly and
    ''' leaves whatever was already assigned.
    ''' </summary>
    Public Sub getPodArtworkData(ByRef thisPod As PodObject)
        Dim artworkDBfileName As String = ""

        Try
            ' For a phone, the file is first copied to the temp folder, and a failed copy ends the
            ' call with nothing parsed; otherwise the file is read in place under the drive root.
            If thisPod.isIPhone Then
                If IPhoneInterface.copyFromPhone("/iTunes_Control/Artwork/ArtworkDB", GlobalVars.tempFileFolderLocation & "ArtworkDB") = False Then
                    Exit Sub
                Else
                    artworkDBfileName = GlobalVars.tempFileFolderLocation & "ArtworkDB"
                End If
            Else
                artworkDBfileName = thisPod.driveInfo.RootDirectory.ToString() & "iPod_Control\Artwork\ArtworkDB"

            End If
        Catch ex As Exception
            Exit Sub
        End Try

        Try
            Dim photoDB_Filestream As FileStream = New FileStream(artworkDBfileName, FileMode.Open, FileAccess.Read)
            ' With UTF8 decoding, ReadChars(4) turns the four single-byte identifier characters
            ' into four chars.
            photoDB_ByteStream = New BinaryReader(photoDB_Filestream, Encoding.UTF8)
            Dim mhfdSections As Integer
            Dim sectionLoop As Integer
            mhfdSections = readMHFD()

            For sectionLoop = 1 To mhfdSections
                Dim sectionType As Integer
                sectionType = readMHSD()
                ' Any other type reads nothing further, and the loop moves on to the next section
                ' header.
                If sectionType = 1 Then
                    readMHLI()
                ElseIf sectionType = 2 Then
                    readMHLA(thisPod)

                ElseIf sectionType = 3 Then
                    readMHLF()
                End If
            Next
            ' This is assigned only after all sections are read; without a type 1 section it
            ' stores Nothing, which later makes getAlbumArtImage return Nothing.
            thisPod.podArtwork = podImageInfo
            ' Closing the BinaryReader also closes the FileStream beneath it.
            photoDB_ByteStream.Close()


        Catch ex As Exception
            ' The check covers a failure before any reader was created.
            If photoDB_ByteStream IsNot Nothing Then photoDB_ByteStream.Close()
            Exit Sub
        End Try
    End Sub

End Class
End Namespace
