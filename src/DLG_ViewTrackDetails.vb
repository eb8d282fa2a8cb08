' Shows one iTunes track in a dialog and lets the user edit it in two ways: the tbox fields mirror
' the iTunes library entry, and the tbx_ fields mirror the tags that TagLib reads from the audio
' file. openWithITTrack and loadTrackInfo clear the form, fill both sets of fields, remember the
' track in myITtrack, and load the preview and the artwork. OK writes both sets back through
' saveTrackData, while Cancel only closes. saveTrackData and the artwork picker both act on
' myITtrack, so a track must be loaded before either runs.
Namespace metaIPod
Public Class DLG_ViewTrackDetails

    ''' <summary>
    ''' The track last passed to loadTrackInfo; all later edits and artwork changes go to it.
    ''' </summary>
    Dim myITtrack As iTunesLib.IITFileOrCDTrack

#Region "Editing Tags"

    Private Sub saveTrackData()
        Try
            myITtrack.Name = tboxName.Text
            myITtrack.Artist = tboxArtist.Text
            myITtrack.Album = tboxAlbum.Text
            myITtrack.Genre = tboxGenre.Text
            ' iTunes stores rating as 0–100 and this box shows stars, so "4" becomes 80 and "4.5"
            ' 90, and a blank box is 0; text that is not a number throws here, and the file tags
            ' below are then not written.
            myITtrack.Rating = CInt(If(tboxRating.Text = "", 0, CDbl(tboxRating.Text)) * 20)
            myITtrack.Comment = tboxComments.Text

            ' Opens the file at the track's iTunes path; if that fails, the catch swallows the
            ' error, and the iTunes fields set above stay saved.
            Dim editTrack As TagLib.File = TagLib.File.Create(myITtrack.Location)

            editTrack.Tag.Title = tbx_Name.Text
            ' The whole box becomes a single performer, so text shown as "A, B" after loading is
            ' written back as one name, not two.
            editTrack.Tag.Performers = New String() {tbx_Artist.Text}
            editTrack.Tag.Album = tbx_Album.Text
            editTrack.Tag.Genres = New String() {tbx_Genre.Text}
            editTrack.Tag.Comment = tbx_Comments.Text
            ' Nothing reaches the file until Save, so an error before this line leaves the file
            ' unchanged.
            editTrack.Save()

        Catch ex As Exception

        End Try

    End Sub


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' saveTrackData swallows its own errors, so the dialog closes with OK even if nothing was
        ' saved.
        saveTrackData()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

#Region "Loading Tags and Details"

    Private Sub clearTrackInfo()

        tboxAlbum.Text = ""
        tboxArtist.Text = ""
        tboxComments.Text = ""
        tboxGenre.Text = ""
        tboxName.Text = ""
        tboxRating.Text = ""

        tbx_Album.Text = ""
        tbx_Artist.Text = ""
        tbx_Comments.Text = ""
        tbx_Genre.Text = ""
        tbx_Name.Text = ""

        ' This text stays in place for tracks with no location, because loadTrackInfo only
        ' replaces it when Location is set.
        lbl_FileLocation.Text = "N/A"

        Try
            ' Disposing releases any file that Image.FromFile held open; with no image set, the
            ' call throws and the catch ignores it.
            picBox_AlbumArt.Image.Dispose()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub displayTrackITdata(ByRef thisITtrack As iTunesLib.IITFileOrCDTrack)
        tboxAlbum.Text = thisITtrack.Album
        tboxArtist.Text = thisITtrack.Artist
        tboxGenre.Text = thisITtrack.Genre
        tboxName.Text = thisITtrack.Name
        ' Turns the 0–100 rating into stars, so 90 shows as "4.5", which is the reverse of the
        ' conversion in saveTrackData.
        tboxRating.Text = CStr(thisITtrack.Rating / 20)
        tboxComments.Text = thisITtrack.Comment
    End Sub

    Private Sub displayTrackMetadata(ByRef thisITtrack As iTunesLib.IITFileOrCDTrack)
        Dim myFile As TagLib.File

        Try
            myFile = TagLib.File.Create(thisITtrack.Location)
        Catch ex As Exception
            ' If the file cannot be opened, the tbx_ fields keep the blanks that clearTrackInfo
            ' left.
            Exit Sub
        End Try
        tbx_Album.Text = myFile.Tag.Album


        Dim artistString As String
        artistString = ""

        ' Joins performers with ", ", so {"A","B"} shows as "A, B"; an empty array leaves the
        ' field blank.
        For i As Integer = 0 To (myFile.Tag.Performers.Length - 1)
            If i > 0 Then
                artistString += ", "
            End If
            artistString += myFile.Tag.Performers(i)
        Next

        tbx_Artist.Text = artistString


        Dim genreString As String
        genreString = ""

        For j As Integer = 0 To (myFile.Tag.Genres.Length - 1)
            If j > 0 Then
                genreString += ", "
            End If
            genreString += myFile.Tag.Genres(j)
        Next

        tbx_Genre.Text = genreString

        tbx_Name.Text = myFile.Tag.Title

        tbx_Comments.Text = myFile.Tag.Comment

    End Sub

    Public Sub loadTrackInfo(ByRef thisITtrack As iTunesLib.IITFileOrCDTrack)
        clearTrackInfo()
        displayTrackITdata(thisITtrack)

        myITtrack = thisITtrack

        ' Without a file path, the preview and the file-tag fields are skipped, but the artwork
        ' below still loads.
        If Not (thisITtrack.Location Is Nothing) Then
            lbl_FileLocation.Text = thisITtrack.Location
            Try
                ' A failed preview load is ignored so the remaining details still appear.
                AxQTControl1.URL = thisITtrack.Location
            Catch ex As Exception

            End Try
            displayTrackMetadata(thisITtrack)
        End If

        picBox_AlbumArt.Image = ITArtworkDisplayMethods.displayITalbumArt(thisITtrack)
    End Sub

    Public Sub openWithITTrack(ByRef thisITtrack As iTunesLib.IITFileOrCDTrack)
        loadTrackInfo(thisITtrack)
        ' Show is non-modal, so the caller carries on at once and never receives the DialogResult
        ' that the buttons set.
        Me.Show()
    End Sub
#End Region

#Region "Form Buttons, Album Art, PictureBox, etc"

    Private Sub lbl_selectNewAlbumArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_selectNewAlbumArt.Click

        If ofd_SelectNewAlbumArt.ShowDialog = Windows.Forms.DialogResult.OK Then
            If ofd_SelectNewAlbumArt.CheckFileExists Then

                Try
                    ' When adding artwork to iTunes fails, the preview keeps the old art.
                    myITtrack.AddArtworkFromFile(ofd_SelectNewAlbumArt.FileName)
                Catch ex As Exception
                    Exit Sub
                End Try

                Try
                    ' FromFile keeps the file open until the image is disposed.
                    Dim oldImage As Image = picBox_AlbumArt.Image
                    picBox_AlbumArt.Image = Image.FromFile(ofd_SelectNewAlbumArt.FileName)
                    ' The old image is disposed only after the new one is in place, so the picture
                    ' box never holds a disposed image.
                    If oldImage IsNot Nothing Then oldImage.Dispose()
                Catch ex As Exception
                End Try

            End If
        End If

    End Sub

    Private Sub lbl_EnlargeArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_EnlargeArt.Click
        Try
            ' Passes the image currently in the preview; any error from the viewer is ignored.
            My.Forms.DLG_ViewImage.ShowWithImage(picBox_AlbumArt.Image)
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
End Namespace
