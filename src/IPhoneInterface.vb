Imports System.Drawing.Image
Imports System.IO
Imports System.Windows.Forms
Imports System
Imports PodPhone

Namespace metaIPod
''' <summary>
''' Handles the phone connection: on connect it copies the databases off the phone, parses them into
''' a new PodObject and raises events. Its shared copy methods serve ArtworkDBParser and
''' ArtworkMethods.
''' </summary>
Public Class IPhoneInterface
    ''' <summary>
    ''' This field is shared, so every shared copy method uses the connection of the most recently
    ''' constructed instance.
    ''' </summary>
    Private Shared thisiPhone As iPhone
    Private bPhoneIsConnected
    Public iTunesDBisLoaded As Boolean
    ''' <summary>
    ''' getItunesDBfile sets this on each connect, and both copy methods read it to prefix paths, so
    ''' it must be set before the artwork is copied.
    ''' </summary>
    Public Shared isJailbreaked As Boolean = False
    Public Sub New()
        ' Because this starts as connected, the first connection does not raise
        ' iPhoneIsNowConnected; only a reconnect after iPhoneDisconnectedHandler does.
        bPhoneIsConnected = True
        iTunesDBisLoaded = False
        thisiPhone = New iPhone(New ConnectEventHandler(AddressOf iPhoneConnectedHandler), New ConnectEventHandler(AddressOf iPhoneDisconnectedHandler))
    End Sub
    Private Sub iPhoneConnectedHandler(ByVal sender As Object, ByVal args As ConnectEventArgs)
        Dim startPod As New PodObject
        Dim thisArtwork As ArtworkDBParser
        startPod.isIPhone = True

        ' The database copy must succeed before ScanIPod and the artwork parse run, because they
        ' read the copied files.
        If Me.getItunesDBfile = True Then
            Dim tempPodParser As New PodDBParser
            tempPodParser.ScanIPod(startPod)
            thisArtwork = New ArtworkDBParser
            thisArtwork.getPodArtworkData(startPod)

            ' This is copied after the parse, so the PodObject keeps the value that was in force
            ' when its files were read.
            startPod.isJailbreaked = isJailbreaked
            GlobalVars.iPodList.Add(startPod)
            Me.OniPhoneFound()

            If Not Me.bPhoneIsConnected Then
                bPhoneIsConnected = True
                RaiseEvent iPhoneIsNowConnected()
            End If
        Else
            DLG_couldNotFindITunesDB.ShowDialog()
        End If

    End Sub
    Public Event iPhoneFound()
    Protected Overridable Sub OniPhoneFound()
        RaiseEvent iPhoneFound()
    End Sub
    Public Event iPhoneIsNowConnected()
    Public Sub AfterIPhoneIsConnected()
    End Sub
    ''' <summary>
    ''' Clearing bPhoneIsConnected here is what lets the next connect raise iPhoneIsNowConnected.
    ''' </summary>
    Private Sub iPhoneDisconnectedHandler(ByVal sender As Object, ByVal args As ConnectEventArgs)
        Me.bPhoneIsConnected = False
        Me.iTunesDBisLoaded = False
        RaiseEvent iPhoneIsDisconnected()
    End Sub
    Public Event iPhoneIsDisconnected()

    ''' <summary>
    ''' Deletes any old copy, tries the normal path and then the path under rootFromJailbreak, and
    ''' returns False when neither exists.
    ''' </summary>
    Private Function getItunesDBfile() As Boolean
        isJailbreaked = False
        If System.IO.File.Exists(GlobalVars.tempFileFolderLocation & "iTunesDB") Then System.IO.File.Delete(GlobalVars.tempFileFolderLocation & "iTunesDB")
        If thisiPhone.Exists("/iTunes_Control/iTunes/iTunesDB") Then
            System.IO.Directory.CreateDirectory(GlobalVars.tempFileFolderLocation)
            copyFromPhone("/iTunes_Control/iTunes/iTunesDB", GlobalVars.tempFileFolderLocation & "iTunesDB")
            Return True
        ElseIf thisiPhone.Exists(GlobalVars.rootFromJailbreak & "/iTunes_Control/iTunes/iTunesDB") Then
            System.IO.Directory.CreateDirectory(GlobalVars.tempFileFolderLocation)

            ' The path is prefixed by hand here, and isJailbreaked is set only afterwards, so
            ' copyFromPhone does not add the prefix a second time.
            copyFromPhone(GlobalVars.rootFromJailbreak & "/iTunes_Control/iTunes/iTunesDB", GlobalVars.tempFileFolderLocation & "iTunesDB")
            isJailbreaked = True
            Return True

        Else
            Return False

        End If
    End Function
    ''' <summary>
    ''' Copies a whole phone file to disk in 8 KB chunks. It returns True only when the source
    ''' existed and was copied, and False when an old destination can't be deleted or the source is
    ''' missing.
    ''' </summary>
    Public Shared Function copyFromPhone(ByVal sourceOnPhone As String, ByVal destinationOnComputer As String) As Boolean
        If isJailbreaked Then sourceOnPhone = GlobalVars.rootFromJailbreak & sourceOnPhone.Replace(":", "/")
        Dim fin As iPhoneFile
        Dim fout As FileStream
        Dim read As Integer
        Dim Buffer(8191) As Byte
        Dim copied As Boolean = False
        If File.Exists(destinationOnComputer) Then
            Try
                Kill(destinationOnComputer)
            Catch ex As Exception
                Exit Function
            End Try
        End If
        If thisiPhone.Exists(sourceOnPhone) Then
            fin = iPhoneFile.OpenRead(thisiPhone, sourceOnPhone)
            fout = File.OpenWrite(destinationOnComputer)
            Try
                read = fin.Read(Buffer, 0, Buffer.Length)
                While (read > 0)
                    fout.Write(Buffer, 0, read)
                    read = fin.Read(Buffer, 0, Buffer.Length)
                End While
            Finally
                fin.Close()
                fout.Close()
            End Try
            copied = True
        End If
        copyFromPhone = copied

    End Function
    ''' <summary>
    ''' Returns thisLength bytes starting at thisOffset; when the file is missing, the buffer comes
    ''' back zero-filled at full length.
    ''' </summary>
    Public Shared Function copyFromPhoneWithOffset(ByVal sourceOnPhone As String, ByVal thisOffset As Integer, ByVal thisLength As Integer) As Byte()
        If isJailbreaked Then sourceOnPhone = GlobalVars.rootFromJailbreak & sourceOnPhone.Replace(":", "/")
        Dim fin As iPhoneFile
        Dim buffer(thisLength - 1) As Byte

        If thisiPhone.Exists(sourceOnPhone) Then

            thisiPhone.SetCurrentDirectory("")
            fin = iPhoneFile.OpenRead(thisiPhone, sourceOnPhone)
            Try
                fin.Seek(thisOffset, SeekOrigin.Begin)
                ' The device may return less than asked, so read on until the buffer is full.
                Dim read As Integer = fin.Read(buffer, 0, thisLength)
                Dim total As Integer = read
                While (read > 0 And total < thisLength)
                    read = fin.Read(buffer, total, thisLength - total)
                    total += read
                End While

                fin.Flush()
            Finally
                fin.Close()
            End Try
        End If
        copyFromPhoneWithOffset = buffer

    End Function
End Class
End Namespace
