Imports System.IO
Namespace metaIPod
Public Class PodFinder
    WithEvents searchTimer As Timer
    Private drivesConnected As Integer = 0

    Public Sub startScan()
        searchTimer = New Timer
        searchTimer.Interval = 400
        searchTimer.Start()
    End Sub

    Private Sub checkForNewIPod()
        'Check for new iPod insert events
        For i = 0 To DriveInfo.GetDrives.Length - 1
            Dim thisDrive As DriveInfo = DriveInfo.GetDrives()(i)
            If File.Exists(thisDrive.RootDirectory.ToString & "iPod_Control\iTunes\iTunesDB") Then

                'Make sure the iPod hasn't already been found
                Dim podAlreadyThere As Boolean = False
                For j = 0 To iPodList.Count - 1
                    Try
                        If thisDrive.RootDirectory.ToString = iPodList(j).driveInfo.RootDirectory.ToString Then
                            podAlreadyThere = True
                        End If
                    Catch ex As Exception
                    End Try
                Next

                If podAlreadyThere = False Then
                    'New iPod found!
                    Dim foundIpod As New PodObject
                    foundIpod.isIPhone = False
                    foundIpod.driveInfo = thisDrive
                    If diskModeHijackingEnabled = True Then
                        setDiskUse_Enabled(foundIpod)
                    End If

                    'Scan for database information
                    Dim iPodScanner As New PodDBParser
                    iPodScanner.ScanIPod(foundIpod)

                    'Get artwork
                    Dim artScanner As New ArtworkDBParser
                    artScanner.getPodArtworkData(foundIpod)

                    'Add the pod to the list
                    iPodList.Add(foundIpod)

                    'Fire the found pod event -> lets forms render the pod to the GUI
                    Call OniPodFound()
                End If
            End If
        Next
    End Sub

    Private Sub checkForIPodRemoval()
        'Check for iPod removals
        For i = iPodList.Count - 1 To 0 Step -1
            If Not iPodList(i).isIPhone Then
                If Not File.Exists(iPodList(i).driveInfo.RootDirectory.ToString & "iPod_Control\iTunes\iTunesDB") Then
                    'Remove from the list
                    Debug.Print("REMOVING POD FROM LIST!!")
                    Debug.Print(iPodList(i).driveInfo.RootDirectory.ToString)
                    iPodList.RemoveAt(i)
                    Debug.Print("REM")

                    'Raise pod removal event
                    Call OniPodRemoved()
                End If
            End If
        Next
    End Sub

    Private Sub timerTick() Handles searchTimer.Tick

        'Only initiate scan when the number of drives plugged in has changed
        'This is necessary to ensure the pod has contents befor the scan starts
        If Not drivesConnected = DriveInfo.GetDrives.Length Then
            drivesConnected = DriveInfo.GetDrives.Length
            checkForNewIPod()
            checkForIPodRemoval()
        End If
    End Sub

    Event iPodFound()
    Event iPodRemoved()

    Protected Overridable Sub OniPodFound()
        RaiseEvent iPodFound()
    End Sub

    Protected Overridable Sub OniPodRemoved()
        RaiseEvent iPodRemoved()
    End Sub

    Public Sub setDiskUse_Enabled(ByRef thisPod As PodObject)
        Try

            Dim f As New IO.FileStream(thisPod.driveInfo.RootDirectory.ToString & "iPod_Control\iTunes\iTunesPrefs", IO.FileMode.Open, IO.FileAccess.Read)
            Dim r As New IO.BinaryReader(f, System.Text.Encoding.UTF8)
            Dim byteArray As New ArrayList

            Dim moreToRead As Boolean = True
            While (moreToRead)
                Try
                    byteArray.Add(r.ReadByte)
                Catch ex As EndOfStreamException
                    moreToRead = False
                End Try
            End While

            r.Close()
            f.Close()

            'byte 31 is disk use enabled
            If byteArray(31) <> 1 Then
                byteArray(31) = Byte.Parse("1")

                Dim f2 As New IO.FileStream(thisPod.driveInfo.RootDirectory.ToString & "iPod_Control\iTunes\iTunesPrefs", IO.FileMode.Create, IO.FileAccess.Write)
                Dim w As New IO.BinaryWriter(f2, System.Text.Encoding.UTF8)

                Try
                    For i = 0 To byteArray.Count - 1
                        w.Write(byteArray(i))
                    Next
                Finally
                    w.Close()
                    f2.Close()
                End Try
            End If

        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
