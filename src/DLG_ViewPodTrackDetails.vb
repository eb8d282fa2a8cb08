' Shows one pod track's tags, rating, play count and album art, and points AxQTControl1 at the
' track's audio so it can be previewed. The caller must call loadPodTrackData after creating the
' dialog, since nothing else fills it. For a phone, the audio is first copied to a temporary file
' whose path is kept in iPhonePreviewLocation, and the FormClosed handler deletes that file.
Imports System.Windows.Forms

Namespace metaIPod
Public Class DLG_ViewPodTrackDetails

    ''' <summary>
    ''' Set only on the phone path of loadPodTrackData, so FormClosed knows which temporary copy to
    ''' delete.
    ''' </summary>
    Private iPhonePreviewLocation As String
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub clearLabels()
        Label5.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        Label11.Text = ""
    End Sub

    Private Function getFileExtension(ByVal thisPath As String) As String
        ' Keeps everything from the last dot on, so "F00:ABCD.mp3" gives ".mp3". With no dot,
        ' LastIndexOf returns -1 and Remove throws, which the caller's Try swallows.
        Return thisPath.Remove(0, thisPath.LastIndexOf("."))
    End Function

    Private Function getTempFileDestination(ByVal thisPath) As String
        Dim thisFile As String = GlobalVars.tempFileFolderLocation & "preview" & getFileExtension(thisPath)
        ' Tries names in the order preview.mp3, preview1.mp3, preview2.mp3 and so on until one
        ' does not exist.
        Dim i As Integer = 0
        While System.IO.File.Exists(thisFile)
            i = i + 1
            thisFile = GlobalVars.tempFileFolderLocation & "preview" & i & getFileExtension(thisPath)
        End While
        Return thisFile
    End Function

    Public Sub loadPodTrackData(ByRef thisPodTrack As PodTrack, ByRef thisPod As PodObject)

        clearLabels()
        Label5.Text = thisPodTrack.Name
        Label6.Text = thisPodTrack.Artist
        Label7.Text = thisPodTrack.Album
        Label8.Text = thisPodTrack.Genre
        ' Divides by 20, so 80 shows as 4. Zero leaves the label blank.
        If Not thisPodTrack.Stars = 0 Then Label9.Text = thisPodTrack.Stars / 20
        Label11.Text = thisPodTrack.playCount

        Dim thisAlbumArt As Image
        thisAlbumArt = ArtworkMethods.getAlbumArtImage(thisPodTrack, thisPod)
        If thisAlbumArt Is Nothing Then
            lbl_AlbumArt.Visible = True
            lbl_AlbumArt.Text = "No Artwork"
        Else
            lbl_AlbumArt.Visible = False
            PictureBox1.Image = thisAlbumArt
        End If

        If Not thisPod.isIPhone Then
            Try
                ' Turns the colon-separated FileSource into a path under the drive root. Any
                ' failure is ignored, leaving the preview without a URL.
                AxQTControl1.URL = thisPod.driveInfo.RootDirectory.ToString & thisPodTrack.FileSource.Replace(":", "\")
            Catch ex As Exception
            End Try
        Else
            Try
                iPhonePreviewLocation = getTempFileDestination(thisPodTrack.FileSource)
                ' Phone paths use slashes. The URL is set only when the copy reports success.
                If IPhoneInterface.copyFromPhone(thisPodTrack.FileSource.Replace(":", "/"), iPhonePreviewLocation) Then AxQTControl1.URL = iPhonePreviewLocation
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub DLG_ViewPodTrackDetails_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not iPhonePreviewLocation Is Nothing Then
            Try
                System.IO.File.Delete(iPhonePreviewLocation)
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
End Namespace
