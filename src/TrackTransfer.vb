Imports metaIPod
Imports System.IO
Namespace metaIPod
Public Class TrackTransfer

    'Cleans bad characters the Windows and Mac OS don't like :: / ? < > % * | "
    Public Shared Function replaceBadFileNameCharacters(ByVal thisPath As String) As String
        Return thisPath.Replace(":", "").Replace("<", "").Replace(">", "").Replace("?", "").Replace("%", "").Replace("/", "").Replace("*", "").Replace("|", "").Replace("""", "")
    End Function

    'Same as above but also removes \
    Private Shared Function replaceBadNameChars(ByVal thisPath As String) As String
        Return replaceBadFileNameCharacters(thisPath.Replace("\", ""))
    End Function

    Public Shared Function getTrackDestinationPath(ByVal thisPodTrack As PodTrack) As String
        Dim tempFileName As String = GlobalVars.transferFileNameStyle.Replace("%t", replaceBadNameChars(thisPodTrack.Name)).Replace("%a", replaceBadNameChars(thisPodTrack.Artist)).Replace("%b", replaceBadNameChars(thisPodTrack.Album)).Replace("%g", replaceBadNameChars(thisPodTrack.Genre))

        'Handle special case with the % replacement -> add a leading 0 in it's place
        If thisPodTrack.TrackNumberInAlbum > 0 Then
            If thisPodTrack.TrackNumberInAlbum < 10 Then
                Dim tempTrackNum As String = "0" & thisPodTrack.TrackNumberInAlbum.ToString
                tempFileName = tempFileName.Replace("%n", tempTrackNum)
            Else
                tempFileName = tempFileName.Replace("%n", thisPodTrack.TrackNumberInAlbum)
            End If
        Else
            tempFileName = tempFileName.Replace("%n", "")
        End If

        'Remove the dots in the file name (the extension is added after) to avoid a confusion with file extensions elsewhere
        tempFileName = tempFileName.Replace(".", "")
        Return musicFolderRootDir & replaceBadFileNameCharacters(tempFileName & getFileExtension(thisPodTrack.FileSource))
    End Function

    Private Shared Function getFileExtension(ByVal targetPath As String) As String
        Return targetPath.Remove(0, targetPath.LastIndexOf("."))
    End Function

    'Create target directories if they don't exist
    Private Shared Function createTargetDirectory(ByVal targetPath As String) As Boolean
        Try
            IO.Directory.CreateDirectory(targetPath.Remove(targetPath.LastIndexOf("\") + 1))
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Private Shared Function getTrackSourcePath(ByRef thisTrackLocation As String, ByRef thisPod As metaIPod.PodObject) As String
        Return thisPod.driveInfo.RootDirectory.ToString & thisTrackLocation.Replace(":", "\").Substring(1)
    End Function

    Public Shared Function transferTrack(ByRef thisPodTrack As PodTrack, ByRef thisPod As PodObject) As Boolean
        Dim targetFilePath As String = getTrackDestinationPath(thisPodTrack)
        Dim trackLocation As String = thisPodTrack.FileSource

        'Replicate the file in the target directory
        Try
            createTargetDirectory(targetFilePath)
            If thisPod.isIPhone = False Then
                IO.File.Copy(getTrackSourcePath(trackLocation, thisPod), targetFilePath, True)
            Else 'handle copying from iPhone
                IPhoneInterface.copyFromPhone(trackLocation.Replace(":", "/"), targetFilePath)
            End If
            thisPodTrack.PCLocation = targetFilePath
        Catch ex As Exception
            Return False
        End Try

        'Import the track to iTunes
        If ITunesLibInterface.importPodTrackToITunes(thisPodTrack) Then
            thisPodTrack.isTransfered = True
            thisPodTrack.isAlreadyOnPC = True
        Else
            Return False
        End If

        'After the track has been succesfully added:
        'delete the copied file UNLESS iTunes keeps the track at that location

        If Not (thisPodTrack.PCLocation = thisPodTrack.itTrackData.Location) Then
            IO.File.Delete(thisPodTrack.PCLocation)
        End If

        'All data was written successfully
        Return True
    End Function
End Class
End Namespace
