' Turns the tracks loaded by ITunesLibInterface into itLibTrack records and scans folders for
' audio files. loadTrackMetaData must run first: it reads the iTunes fields and TagLib tags of
' each file track and fills iTunesFileTypeExtensions, which isITunesFileType then uses during
' loadFolderData. removeDuplicateTracks filters the scanned paths against another path list, and
' the counting functions read the global iTunesLibraryTracks array. Progress goes out through
' MainWindow's shared values and the updateStatusBar event.
Imports iTunesLib
Namespace metaIPod
Public Class ITunesTrackLoader
    Public Event updateStatusBar()

    Dim iTunesFileTypeExtensions As ArrayList

    ''' <summary>
    ''' Remembers each extension found in the library, in lower case and without duplicates, so
    ''' folder scans accept it too. A path without a dot throws and is skipped; .pdf is skipped
    ''' too, as PDF tracks are left out of the track list.
    ''' </summary>
    Private Sub addITunesFileTypeExtension(ByVal filePath As String)
        Dim extension As String
        Try
            ' Keeps everything from the last dot on, so C:\a\Song.MP3 gives .mp3.
            extension = filePath.Remove(0, filePath.LastIndexOf(".")).ToLower
        Catch ex As Exception
            Exit Sub
        End Try
        If extension = ".pdf" Then Exit Sub

        For thisExtension As Integer = 0 To iTunesFileTypeExtensions.Count - 1
            If extension = iTunesFileTypeExtensions(thisExtension) Then Exit Sub
        Next
        iTunesFileTypeExtensions.Add(extension)
    End Sub

    ''' <summary>
    ''' Fills the location, file-existence, album-art and tag fields on the record passed in and
    ''' returns it. The TagLib fields stay unset when the file cannot be opened.
    ''' </summary>
    Private Function getTrackMetadata(ByRef thisITlibTrack As itLibTrack, ByRef fileTrack As IITFileOrCDTrack) As itLibTrack
        thisITlibTrack.itTrackLocation = fileTrack.Location
        thisITlibTrack.b_hasLocation = System.IO.File.Exists(fileTrack.Location)
        addITunesFileTypeExtension(fileTrack.Location)

        If fileTrack.Artwork.Count > 0 Then thisITlibTrack.b_hasAlbumArt = True

        Try
            Dim thisFile As TagLib.File
            thisFile = TagLib.File.Create(fileTrack.Location)
            thisITlibTrack.metaTitle = thisFile.Tag.Title
            thisITlibTrack.metaArtist = thisFile.Tag.FirstPerformer
            thisITlibTrack.metaAlbum = thisFile.Tag.Album
            thisITlibTrack.metaGenre = thisFile.Tag.FirstGenre
            ' Contains makes this check loose: an iTunes name "Song (Live)" with the tag title
            ' "Song" counts as matching. A missing tag value makes Contains throw, which leaves
            ' b_metaTagsMismatched at its default.
            If fileTrack.Name.Contains(thisFile.Tag.Title) And fileTrack.Artist.Contains(thisFile.Tag.FirstPerformer) Then
                thisITlibTrack.b_metaTagsMismatched = False
            Else
                thisITlibTrack.b_metaTagsMismatched = True
            End If

        Catch ex As Exception

        End Try

        Return thisITlibTrack
    End Function

    Public Function loadTrackMetaData() As itLibTrack()
        Dim tracksWithoutLocation As New ArrayList
        iTunesFileTypeExtensions = New ArrayList
        Dim completeITLibTracks As New ArrayList

        ' Progress runs over every loaded track, but only file tracks produce records. Other
        ' kinds, and any track whose reading throws, are dropped.
        MainWindow.progressBarMaxValue = GlobalVars.itunesLibInterface.itTracks.Length
        For thisITrack As Integer = 0 To GlobalVars.itunesLibInterface.itTracks.Length - 1
            MainWindow.progressBarValue = thisITrack

            Try
                Dim thisItLibTrack As New itLibTrack
                Dim libTrack As IITTrack
                libTrack = GlobalVars.itunesLibInterface.itTracks(thisITrack)
                If libTrack.Kind = ITTrackKind.ITTrackKindFile Then
                    Dim fileTrack As IITFileOrCDTrack
                    fileTrack = libTrack
                    thisItLibTrack.itTrackData = fileTrack
                    thisItLibTrack.b_fileExists = True
                    thisItLibTrack.itAlbum = fileTrack.Album
                    thisItLibTrack.itTitle = fileTrack.Name
                    thisItLibTrack.itArtist = fileTrack.Artist
                    thisItLibTrack.itGenre = fileTrack.Genre
                    thisItLibTrack.itPlayCount = fileTrack.PlayedCount
                    thisItLibTrack.itRating = fileTrack.Rating
                    thisItLibTrack.itSkipCount = fileTrack.SkippedCount

                    If Not fileTrack.Location Is Nothing Then
                        thisItLibTrack = getTrackMetadata(thisItLibTrack, fileTrack)
                        ' Replaces the File.Exists result set in getTrackMetadata, so any track
                        ' with a location is marked as located here.
                        thisItLibTrack.b_hasLocation = True
                        ' The test looks for ".pdf" anywhere in the path. Such tracks still get
                        ' metadata but stay out of the returned list.
                        If Not thisItLibTrack.itTrackLocation.Contains(".pdf") Then
                            completeITLibTracks.Add(thisItLibTrack)
                        End If
                    Else
                        ' Tracks without a location stay in the returned list and are also
                        ' collected into itTracksWithoutLocation.
                        thisItLibTrack.b_hasLocation = False
                        tracksWithoutLocation.Add(fileTrack)
                        completeITLibTracks.Add(thisItLibTrack)
                    End If


                End If
            Catch ex As Exception

            End Try
            RaiseEvent updateStatusBar()
        Next

        itTracksWithoutLocation = tracksWithoutLocation


        ' With no records, the bounds 0 To -1 give an empty array.
        Dim retItLibTrack(0 To completeITLibTracks.Count - 1) As itLibTrack
        For thisLibTrackAdd As Integer = 0 To completeITLibTracks.Count - 1
            retItLibTrack(thisLibTrackAdd) = completeITLibTracks(thisLibTrackAdd)
        Next

        Return retItLibTrack
    End Function

    ''' <summary>
    ''' Reads the global iTunesLibraryTracks, so it counts whatever array was last assigned there.
    ''' </summary>
    Public Function getNoAlbumArtCount() As Integer
        Dim iTunesNoArtCount As Integer = 0
        For thisTrack As Integer = 0 To iTunesLibraryTracks.Length - 1
            If Not iTunesLibraryTracks(thisTrack).b_hasAlbumArt Then
                iTunesNoArtCount += 1
            End If
        Next
        Return iTunesNoArtCount
    End Function

    Public Function getMismatchedTrackCount() As Integer
        Dim iTunesMismatchedCount As Integer = 0
        For thisTrack As Integer = 0 To iTunesLibraryTracks.Length - 1
            ' Only tracks with a location count, because tracks without one never reach
            ' getTrackMetadata and have no tag data to compare.
            If iTunesLibraryTracks(thisTrack).b_metaTagsMismatched And iTunesLibraryTracks(thisTrack).b_hasLocation Then
                iTunesMismatchedCount += 1
            End If
        Next
        Return iTunesMismatchedCount
    End Function

    ''' <summary>
    ''' Accepts a fixed set of extensions plus those found in the library. Before loadTrackMetaData
    ''' runs, the list is Nothing, so the loop throws and only the fixed extensions pass. A path
    ''' with no dot throws earlier and returns False.
    ''' </summary>
    Private Function isITunesFileType(ByVal filePath As String) As Boolean
        Try

            Dim extension As String = filePath.Remove(0, filePath.LastIndexOf(".")).ToLower

            If extension = ".mp3" Or extension = ".m4a" Or extension = ".m4b" Or extension = ".m4p" Or extension = ".m4v" Or extension = ".m4r" Or extension = ".3gp" Or extension = ".aac" Or extension = ".mp4" Or extension = ".aiff" Or extension = ".aif" Or extension = ".aifc" Or extension = ".wav" Then
                Return True
            End If

            For thisExt As Integer = 0 To iTunesFileTypeExtensions.Count - 1
                If extension = iTunesFileTypeExtensions(thisExt) Then
                    Return True
                End If
            Next
        Catch ex As Exception

        End Try

        Return False
    End Function

    ''' <summary>
    ''' Works depth first: subfolders are walked before this folder's own files are added. Progress
    ''' is reported only in folders at depth 2, once per subfolder, with the bar sized to that
    ''' folder's subfolder count.
    ''' </summary>
    Private Sub getTracksInFolder(ByRef thisFolderPath As String, ByRef thisTrackList As ArrayList, ByVal folderDepth As Integer)
        Dim folders() As String = System.IO.Directory.GetDirectories(thisFolderPath)
        For thisFolder As Integer = 0 To folders.Length - 1
            getTracksInFolder(folders(thisFolder), thisTrackList, folderDepth + 1)
            If folderDepth = 2 Then
                MainWindow.progressBarMaxValue = folders.Length
                MainWindow.progressBarValue = thisFolder
                RaiseEvent updateStatusBar()
            End If
        Next


        Dim CurrentTrackFiles() As String = System.IO.Directory.GetFiles(thisFolderPath)
        For Each strFile As String In CurrentTrackFiles
            If isITunesFileType(strFile) Then
                thisTrackList.Add(strFile)
            End If
        Next
    End Sub

    Public Function loadFolderData(ByVal thisDir As String) As ArrayList
        Dim trackList As New ArrayList

        ' Only the subfolders of thisDir are walked, starting at depth 1, so files lying directly
        ' in thisDir are not collected. Progress updates come from folders such as thisDir\A\B.
        Dim subDirs As String() = System.IO.Directory.GetDirectories(thisDir)
        For thisSubDir As Integer = 0 To subDirs.Length - 1
            getTracksInFolder(subDirs(thisSubDir), trackList, 1)
        Next

        Return trackList
    End Function

    ''' <summary>
    ''' Counts pairs with equal tag title, artist and album where the first track has a location and
    ''' both titles are non-empty. A track already flagged as the second of a pair is not paired
    ''' again, so three copies A, B and C give (A,B) and (A,C), a count of 2. The flags stay in
    ''' iTunesLibraryTracks, so a later call counts only pairs whose second track was still
    ''' unflagged.
    ''' </summary>
    Public Function countDuplicates() As Integer
        Dim duplicateCount As Integer
        If iTunesLibraryTracks Is Nothing Then Return 0
        For thisTrack As Integer = 0 To iTunesLibraryTracks.Length - 1
            For compTrack As Integer = thisTrack + 1 To iTunesLibraryTracks.Length - 1
                If iTunesLibraryTracks(thisTrack).b_hasLocation And Not iTunesLibraryTracks(thisTrack).metaTitle = "" And Not iTunesLibraryTracks(thisTrack).metaTitle Is Nothing And Not iTunesLibraryTracks(compTrack).metaTitle = "" Then
                    If iTunesLibraryTracks(thisTrack).metaTitle = iTunesLibraryTracks(compTrack).metaTitle And iTunesLibraryTracks(thisTrack).metaArtist = iTunesLibraryTracks(compTrack).metaArtist And iTunesLibraryTracks(thisTrack).metaAlbum = iTunesLibraryTracks(compTrack).metaAlbum And Not iTunesLibraryTracks(compTrack).b_hasDuplicate Then
                        ' Compares the text from the last dot on, so Song.mp3 and Song.m4a are not
                        ' counted as duplicates.
                        If iTunesLibraryTracks(thisTrack).itTrackLocation.Remove(0, iTunesLibraryTracks(thisTrack).itTrackLocation.LastIndexOf(".")) = iTunesLibraryTracks(compTrack).itTrackLocation.Remove(0, iTunesLibraryTracks(compTrack).itTrackLocation.LastIndexOf(".")) Then

                            iTunesLibraryTracks(thisTrack).b_hasDuplicate = True
                            iTunesLibraryTracks(compTrack).b_hasDuplicate = True

                            duplicateCount += 1
                        End If
                    End If
                End If
            Next
        Next

        Return duplicateCount
    End Function

    ''' <summary>
    ''' Returns the entries of listWithExtras that do not appear in fullList, comparing in lower
    ''' case. Each entry is checked against all of fullList, so the work grows with the product of
    ''' their sizes. Setting cancelFolderScan ends the loop early and returns only the entries kept
    ''' so far.
    ''' </summary>
    Public Function removeDuplicateTracks(ByRef listWithExtras As ArrayList, ByRef fullList As ArrayList) As String()
        Dim trimmedList As New ArrayList

        For thisSearchItem As Integer = 0 To listWithExtras.Count - 1
        Dim foundMatch As Boolean = False
            If cancelFolderScan Then Exit For
            MainWindow.progressBarValue = thisSearchItem
            MainWindow.progressBarMaxValue = listWithExtras.Count
            MainWindow.analyzeStatusLabel = listWithExtras(thisSearchItem)
            RaiseEvent updateStatusBar()
            For thisCompItem As Integer = 0 To fullList.Count - 1
                    If listWithExtras(thisSearchItem).ToLower = fullList(thisCompItem).ToLower Then foundMatch = True : Exit For
            Next
            If foundMatch = False Then trimmedList.Add(listWithExtras(thisSearchItem))
        Next

        Dim retList(0 To trimmedList.Count - 1) As String
        For thisVal As Integer = 0 To trimmedList.Count - 1
            retList(thisVal) = CType(trimmedList(thisVal), String)
        Next
        Return retlist
    End Function

    ''' <summary>
    ''' Collects the location of each track in the global iTunesLibraryTracks and skips tracks that
    ''' have no location.
    ''' </summary>
    Public Function getITunesTrackPaths(ByRef thisITLibTracks() As itLibTrack) As ArrayList
        Dim thisITunesTracks As New ArrayList
        For thisITtrack As Integer = 0 To iTunesLibraryTracks.Length - 1
            If Not iTunesLibraryTracks(thisITtrack).itTrackData.Location Is Nothing Then
                thisITunesTracks.Add(iTunesLibraryTracks(thisITtrack).itTrackData.Location)
            End If
        Next
        Return thisITunesTracks
    End Function

End Class
End Namespace
