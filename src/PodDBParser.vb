Namespace metaIPod
Public Class PodDBParser
    Private iTunesDBfile As IO.BinaryReader
    Private fileStrm As IO.FileStream
    Private endOfDBfile As Boolean = False

    'Reads MHOD Data strings (a string of characters)  ex) TrackName "Bohemian Rhapsody"
    Private Function readMHODstring(ByVal stringLength As Integer) As String
        Dim resultString As String = ""
        For i = 0 To (stringLength / 2) - 1
            resultString = resultString & ChrW(iTunesDBfile.ReadUInt16)
        Next
        Return resultString
    End Function

    'Converts milliseconds to a string of minutes and seconds in the format 00:00
    Private Function millisToTime(ByVal millis As Long) As String
        Dim timeAsString As String = ""
        Dim timeInMinutes As Integer = 0
        Dim totalSeconds As Integer = (millis / 60000) - ((millis / 60000) Mod 1)

        If totalSeconds > 59 Then
            timeInMinutes = (totalSeconds / 60) - ((totalSeconds / 60) Mod 1)
            timeAsString = timeInMinutes & ":"
            totalSeconds = totalSeconds Mod 60
            If totalSeconds < 10 Then
                timeAsString = timeAsString & "0" & totalSeconds.ToString & ":"
            Else
                timeAsString = timeAsString & totalSeconds.ToString & ":"
            End If
        End If

        Dim remainingSeconds As Double = (((millis Mod 60000) - (millis Mod 60000) Mod 1000) / 1000)

        Dim remainingSecondsString As String

        If remainingSeconds < 10 Then
            remainingSecondsString = "0" & remainingSeconds
        Else
            remainingSecondsString = remainingSeconds
        End If

        If timeInMinutes = 0 Then
            timeAsString = timeAsString & totalSeconds & ":" & remainingSecondsString
        Else
            timeAsString = timeAsString & remainingSecondsString
        End If
        Return timeAsString
    End Function

    Private Function readPersistentID() As String
        'Persistent ID is 8 bytes long and is used to find the track in iTunes
        Dim persistID As String = ""
        For j = 0 To 7
            persistID &= Hex(iTunesDBfile.ReadByte)
        Next
        Return persistID
    End Function

    Private Sub find_lib_mhits(ByRef thisPod As PodObject)
        'Find all tracks and track information in the iPod database 
        Dim totalTrackCount As Integer = thisPod.podDatabase.trackData.Length
        Dim trackDataArray(totalTrackCount - 1) As PodTrack
        Dim trackIDrefArray(totalTrackCount - 1) As UInteger

        For i = 0 To totalTrackCount - 1
            'Create a new track object to save our data
            trackDataArray(i) = New PodTrack

            'Read two "INT" (ints, or 4 byte unsigned integers)
            ' 1st Int - Header Length
            ' 2rd Int - Total Length
            Dim Header As String = New String(iTunesDBfile.ReadChars(4))
            Dim headerLength As Integer = iTunesDBfile.ReadUInt32()
            Dim totalTrackLength As Integer = iTunesDBfile.ReadUInt32()
            Dim numchildNodes As Integer = iTunesDBfile.ReadUInt32()

            'Read track data
            trackDataArray(i).TrackIDNum = iTunesDBfile.ReadUInt32() 'this is the ID of the track
            trackIDrefArray(i) = trackDataArray(i).TrackIDNum

            Dim encodingType As Integer = iTunesDBfile.ReadUInt32()

            '?  - vbr or cbr
            Dim trackType As Integer = iTunesDBfile.ReadUInt32()
            iTunesDBfile.ReadBytes(3)
            trackDataArray(i).Stars = iTunesDBfile.ReadByte

            '1 byte missing
            iTunesDBfile.ReadBytes(4)

            trackDataArray(i).byteSize = iTunesDBfile.ReadUInt32() 'in bytes
            trackDataArray(i).Size = (trackDataArray(i).byteSize / 1048576) 'in MiB
            trackDataArray(i).timeInMillis = iTunesDBfile.ReadUInt32() 'in milliseconds
            trackDataArray(i).timeInSeconds = trackDataArray(i).timeInMillis / 1000
            trackDataArray(i).Time = millisToTime(trackDataArray(i).timeInSeconds * 1000)
            trackDataArray(i).TrackNumberInAlbum = iTunesDBfile.ReadUInt32()             'Track number in album
            trackDataArray(i).TotalTracksInAlbum = iTunesDBfile.ReadUInt32()             'Total tracks in album
            trackDataArray(i).Year = iTunesDBfile.ReadUInt32()                           'Year
            trackDataArray(i).bitrate = iTunesDBfile.ReadUInt32()                        'In kbit/s

            '20 bytes of stuff I don't know
            iTunesDBfile.ReadBytes(20)

            trackDataArray(i).playCount = iTunesDBfile.ReadUInt32()                      'Play count

            '20 bytes of stuff I don't know
            iTunesDBfile.ReadBytes(20)

            'Get the timestamp for the time the track was added
            Dim iPodEpoch As DateTime = New DateTime(1904, 1, 1, 0, 0, 0, 0) 'iPods started counting seconds from the year 1904
            trackDataArray(i).dateAdded = iPodEpoch.AddSeconds(iTunesDBfile.ReadUInt32())

            'Get the track ID pulled from timestamp
            iTunesDBfile.ReadBytes(4)

            'songId used for copying to iPod
            trackDataArray(i).songID = iTunesDBfile.ReadUInt64()

            'Read remaining bytes according to header length
            iTunesDBfile.ReadBytes(headerLength - 120)

            'Set data for track information not gathered from the iPod db
            trackDataArray(i).Album = "Unknown Album"
            trackDataArray(i).Artist = "Unknown Artist"
            trackDataArray(i).Name = "Unknown Name"
            trackDataArray(i).Genre = "Unknown Genre"
            trackDataArray(i).Filetype = "Unknown Type"

            'read the MHOD tags for each track and save their data
            For j = 0 To numchildNodes - 1
                Dim mhodHeader As String = New String(iTunesDBfile.ReadChars(4))
                Dim mhodheaderLen As UInteger = iTunesDBfile.ReadUInt32()
                Dim mhodNodeLen As UInteger = iTunesDBfile.ReadUInt32()
                Dim mhodType As UInteger = iTunesDBfile.ReadUInt32()

                'don't read additional filler data if we don't have to
                If mhodType < 7 Then
                    '12 bytes of filler data
                    iTunesDBfile.ReadBytes(12)

                    'string length
                    Dim stringLen As Integer = iTunesDBfile.ReadUInt32()

                    '8 bytes of filler data
                    iTunesDBfile.ReadBytes(8)

                    Select Case mhodType
                        Case 1 'Track Name
                            trackDataArray(i).Name = readMHODstring(stringLen)
                        Case 2 'Track Source / Location
                            trackDataArray(i).FileSource = readMHODstring(stringLen)
                        Case 3 'Track Album
                            trackDataArray(i).Album = readMHODstring(stringLen)
                        Case 4 'Track Artist
                            trackDataArray(i).Artist = readMHODstring(stringLen)
                        Case 5 'Track Genre
                            trackDataArray(i).Genre = readMHODstring(stringLen)
                        Case 6 'Track Type
                            trackDataArray(i).Filetype = readMHODstring(stringLen)
                            If trackDataArray(i).Filetype.Contains("Purchased") Then
                                trackDataArray(i).isPurchased = True
                            End If
                        Case Else
                            iTunesDBfile.ReadBytes(stringLen)
                    End Select
                Else 'read the rest of the data since we're done already   (improves performance)
                    iTunesDBfile.ReadBytes(mhodNodeLen - 16)
                End If
            Next

            'Check for restrictions and set booleans
            If trackDataArray(i).Filetype.Contains("Protected") Then
                trackDataArray(i).isProtected = True
            Else
                trackDataArray(i).isProtected = False
            End If

            If trackDataArray(i).Filetype.Contains("audio") Then
                trackDataArray(i).isMusic = True
            ElseIf trackDataArray(i).Filetype.Contains("video") Then
                trackDataArray(i).isVideo = True
            End If
        Next
        thisPod.podDatabase.trackIDrefArray = trackIDrefArray
        thisPod.podDatabase.trackData = trackDataArray
    End Sub

    Private Sub find_playlists(ByRef thisPod As PodObject)
        'Finds all the playlists on the iPod and saves them as objects
        Dim totalPlaylistCount As Integer = thisPod.podDatabase.playlistData.Length
        Dim playlistDataArray(totalPlaylistCount - 1) As PodPlaylist

        For i = 0 To totalPlaylistCount - 1

            playlistDataArray(i) = New PodPlaylist

            'Find MHYP headers - playlist headers that tell total length and total # of entries
            Dim Header As String = New String(iTunesDBfile.ReadChars(4))
            Dim headerLength As Integer = iTunesDBfile.ReadUInt32()
            Dim totalLength As Integer = iTunesDBfile.ReadUInt32()
            playlistDataArray(i).mhypTotalLength = totalLength

            Dim numchildNodes As Integer = iTunesDBfile.ReadUInt32()
            Dim mhypPlaylistItemCount As Integer = iTunesDBfile.ReadUInt32()
            playlistDataArray(i).mhypPlaylistItemCount = mhypPlaylistItemCount

            playlistDataArray(i).isMasterList = iTunesDBfile.ReadByte()

            'Read filler bytes
            iTunesDBfile.ReadBytes(headerLength - 21)

            'Create arrays for each track in the playlist
            Dim trackIDs(mhypPlaylistItemCount - 1) As UInteger
            playlistDataArray(i).trackIDs = trackIDs

            'Find MHODs
            For j = 0 To numchildNodes - 1

                Dim mhodHeader As String = New String(iTunesDBfile.ReadChars(4))
                Dim mhodHeaderLen As Integer = iTunesDBfile.ReadUInt32()
                Dim mhodtotalLength As Integer = iTunesDBfile.ReadUInt32()
                Dim MHOD_TYPE As Integer = iTunesDBfile.ReadUInt32()

                Select Case MHOD_TYPE

                    Case 1 'Playlist Title & Data
                        iTunesDBfile.ReadBytes(24) 'Read filler bytes
                        Dim stringLen As Integer = mhodtotalLength - 40
                        playlistDataArray(i).title = readMHODstring(stringLen)

                    Case Else 'Not playlist title, so forgetaboutit
                        iTunesDBfile.ReadBytes(mhodtotalLength - 16) 'Read filler bytes
                End Select
            Next

            'Get track ID from subsequent MHIPs
            For j = 0 To mhypPlaylistItemCount - 1

                'Find the MHIP header
                Dim mhipHeader As String = iTunesDBfile.ReadUInt32()
                Dim mhipHeaderLen As Integer = iTunesDBfile.ReadUInt32()
                Dim mhiptotalLength As Integer = iTunesDBfile.ReadUInt32()
                Dim mhipchildCount As Integer = iTunesDBfile.ReadUInt32()

                '8 bytes filler data
                iTunesDBfile.ReadBytes(8)

                'After skipping the filler bytes, the next 4 bytes correspond to the track ID
                playlistDataArray(i).trackIDs(j) = iTunesDBfile.ReadUInt32()

                'read the filler data after reading the track ID
                iTunesDBfile.ReadBytes(mhiptotalLength - 28)
            Next

            'Let's also store the name of the iPod from the master list and set it as the pod object's name so we know our pocket changer's name
            If playlistDataArray(i).isMasterList Then
                thisPod.title = playlistDataArray(i).title
            End If
        Next
        thisPod.podDatabase.playlistData = playlistDataArray
    End Sub

    Public Sub ScanIPod(ByRef thisPod As PodObject)

        'Create file strings based on if we're scanning an ipod or an iphone
        If thisPod.isIPhone Then
            fileStrm = New IO.FileStream(GlobalVars.tempFileFolderLocation & "iTunesDB", IO.FileMode.Open, IO.FileAccess.Read)
        Else 'it's an iPod
            fileStrm = New IO.FileStream(thisPod.driveInfo.RootDirectory.ToString & "iPod_Control\iTunes\iTunesDB", System.IO.FileMode.Open, IO.FileAccess.Read)
        End If

        Try
            iTunesDBfile = New System.IO.BinaryReader(fileStrm, System.Text.Encoding.UTF8)

            'Read and write length of Track Data
            Dim Header As String = New String(iTunesDBfile.ReadChars(4))
            Dim headerLength As Integer = iTunesDBfile.ReadUInt32()
            thisPod.podDatabase.mhbdTotalSize = iTunesDBfile.ReadUInt32()

            'we don't need these 8 bytes
            iTunesDBfile.ReadBytes(8)
            Dim total_mhsds As Integer = iTunesDBfile.ReadUInt32()
            thisPod.podDatabase.totalMHSDs = total_mhsds

            'Skip remaining HEADER data
            iTunesDBfile.ReadBytes(headerLength - 24)

            For i = 0 To total_mhsds - 1
                'Skip remaining MSHD data
                Dim mshdHeader = New String(iTunesDBfile.ReadChars(4))
                Dim mshdHeaderLength As Integer = iTunesDBfile.ReadUInt32()
                Dim totalMHSLength As Integer = iTunesDBfile.ReadUInt32()
                Dim listType As Integer = iTunesDBfile.ReadUInt32()
                'seek to start of next header
                iTunesDBfile.ReadBytes(mshdHeaderLength - 16)

                'If we find the list of tracks save its data and start processing it
                If listType = 1 Then  'MHSD type 1 - Find the library and start processing it
                    thisPod.podDatabase.mhsd1TotalSize = totalMHSLength
                    Dim MHLThdr As String = New String(iTunesDBfile.ReadChars(4)) 'MHLT
                    Dim MHLTlen As Integer = iTunesDBfile.ReadUInt32()
                    Dim total_tracks As UInteger = iTunesDBfile.ReadUInt32()

                    'Create a new PodTrack object and increase its size to match the # of tracks
                    thisPod.podDatabase.trackData = New PodTrack(total_tracks - 1) {}

                    iTunesDBfile.ReadBytes(MHLTlen - 12) 'filler data
                    find_lib_mhits(thisPod)

                ElseIf listType = 2 Then  'MHSD type 2 - Find the playlists!
                    thisPod.podDatabase.mhsd2TotalSize = totalMHSLength

                    Dim MHLPhdr As String = New String(iTunesDBfile.ReadChars(4)) 'MHLP
                    Dim MHLPlen As Integer = iTunesDBfile.ReadUInt32()
                    Dim total_playlists As UInteger = iTunesDBfile.ReadUInt32()

                    thisPod.podDatabase.playlistData = New PodPlaylist(total_playlists - 1) {}

                    'Seek to the start of the first MHYP 
                    iTunesDBfile.ReadBytes(MHLPlen - 12)
                    find_playlists(thisPod)

                Else
                    iTunesDBfile.ReadBytes(totalMHSLength - mshdHeaderLength)  'we're not reading this data so skip it
                End If
            Next
        Finally
            fileStrm.Close()
        End Try

        RaiseEvent OnDBScanComplete()
    End Sub

    Public Event OnDBScanComplete()

End Class
End Namespace
