Imports metaIPod
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Namespace metaIPod
Public Class ArtworkMethods
    ''' <summary>
    ''' Loads one sub-image's raw pixel bytes and copies them straight into a new Bitmap; the result
    ''' is returned untyped, and getAlbumArtImage uses it as an Image.
    ''' </summary>
    Private Shared Function getArtworkAsBitmap(ByVal thisSubData As PodSubImageData, ByRef thisPod As PodObject)
        Dim bm As Bitmap
        Dim bmData As BitmapData
        Dim byteData() As Byte
        Dim mode As System.Drawing.Imaging.PixelFormat = PixelFormat.Format16bppRgb565
        Dim byteSize As Integer
        Dim stretchFactor As Double = 1

        ' Phone bytes are read from iThumbOffset for imageSize bytes and taken as ARGB1555. Drive
        ' bytes come from the same range of a local file and are taken as RGB565. The ':'
        ' separators in dataString become path separators, so ":a:b" becomes "\a\b" after the
        ' Artwork folder.
        If thisPod.isIPhone Then
            byteData = CType(IPhoneInterface.copyFromPhoneWithOffset("/iTunes_Control/Artwork/" & thisSubData.dataString.Replace(":", "/"), thisSubData.iThumbOffset, thisSubData.imageSize).Clone, Byte())
            mode = PixelFormat.Format16bppArgb1555
        Else
            Dim fileName As String
            fileName = thisPod.driveInfo.RootDirectory.ToString() & "iPod_Control\Artwork" & thisSubData.dataString.Replace(":", "\")
            Dim binReader As BinaryReader
            binReader = New BinaryReader(New FileStream(fileName, FileMode.Open, FileAccess.Read))
            Try
                binReader.BaseStream.Seek(CLng(thisSubData.iThumbOffset), SeekOrigin.Begin)
                byteData = binReader.ReadBytes(thisSubData.imageSize)
            Finally
                binReader.Close()
            End Try
        End If


        ' The padding is added to both dimensions, so the bitmap covers the padded area as well as
        ' the image.
        bm = New Bitmap(thisSubData.imageWidth + thisSubData.horizontalPadding, thisSubData.imageHeight + thisSubData.verticalPadding, mode)
        bmData = bm.LockBits(New System.Drawing.Rectangle(0, 0, thisSubData.imageWidth + thisSubData.horizontalPadding, thisSubData.imageHeight + thisSubData.verticalPadding), ImageLockMode.ReadWrite, mode)
        byteSize = CInt(thisSubData.imageSize * stretchFactor)
        ' The copy is capped at the locked buffer. For example, 140x140 at 16 bits has stride 280
        ' and 39200 bytes, so a larger imageSize still copies only 39200 bytes.
        byteSize = CInt(Math.Min(CLng(byteSize), CLng(Math.Abs(bmData.Stride)) * CLng(bmData.Height)))
        Marshal.Copy(byteData, 0, bmData.Scan0, byteSize)
        bm.UnlockBits(bmData)

        Return bm
    End Function
    ''' <summary>
    ''' Returns the sub-image with the largest imageSize; ties keep the first, and an empty array
    ''' returns Nothing.
    ''' </summary>
    Private Shared Function getLargestSubImage(ByRef thisArt As PodArtwork) As PodSubImageData
        Dim bestData As PodSubImageData
        For indexA As Integer = 0 To thisArt.subDatas.Length - 1
            If bestData Is Nothing Then
                bestData = thisArt.subDatas(indexA)
            Else
                If bestData.imageSize < thisArt.subDatas(indexA).imageSize Then
                    bestData = thisArt.subDatas(indexA)
                End If
            End If
        Next
        Return bestData
    End Function
    ''' <summary>
    ''' Finds the first artwork whose songID equals the track's and returns its largest sub-image as
    ''' a bitmap. No match, or any exception (such as podArtwork being Nothing or a missing file),
    ''' gives Nothing.
    ''' </summary>
    Public Shared Function getAlbumArtImage(ByRef thisPodTrack As PodTrack, ByRef thisPod As PodObject) As Image
        Try
            Dim hasArtwork As Boolean = False
            Dim bestArt As PodArtwork
            For indexA As Integer = 0 To thisPod.podArtwork.Length - 1
                bestArt = thisPod.podArtwork(indexA)
                If bestArt.songID = thisPodTrack.songID Then
                    hasArtwork = True
                    Exit For
                End If
            Next
            If hasArtwork Then
                Dim bestData As PodSubImageData = getLargestSubImage(bestArt)
                Return getArtworkAsBitmap(bestData, thisPod)
            End If
        Catch ex As Exception

        End Try
        Return Nothing
    End Function
End Class
End Namespace
