Imports System.IO
Imports System.Threading
Imports metaIPod

''' <summary>
''' A phone for IPhoneInterface: METAIPOD_IPHONE_ROOT names a folder in a temporary folder, and the
''' program's temp folder (where the phone's databases are copied) is another folder there. The
''' phone's files are written beside it and Plug moves them into place at once, so the watcher
''' never sees a half-written phone. Dispose removes every folder, so no phone is left behind.
''' </summary>
Public Class TestPhone
    Implements IDisposable

    Public Const Timeout As Integer = 10000
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "metaIPodVbPhone-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Root As String = Path.Combine(Folder, "phone")
    Private ReadOnly unplugged As String = Path.Combine(Folder, "unplugged")
    Private ReadOnly savedTempFolder As String = GlobalVars.tempFileFolderLocation

    Public Sub New()
        Directory.CreateDirectory(unplugged)
        GlobalVars.tempFileFolderLocation = Path.Combine(Folder, "temp") & Path.DirectorySeparatorChar
        GlobalVars.iPodList.Clear()
        Environment.SetEnvironmentVariable("METAIPOD_IPHONE_ROOT", Root)
    End Sub

    Public Sub WriteITunesDB(ByVal tracks As IEnumerable(Of PodDBWriter.Track), ByVal playlists As IEnumerable(Of PodDBWriter.Playlist),
                             Optional ByVal jailbroken As Boolean = False)
        PodDBWriter.Write(Path.Combine(unplugged, If(jailbroken, GlobalVars.rootFromJailbreak.Substring(1), ""), "iTunes_Control", "iTunes", "iTunesDB"), tracks, playlists)
    End Sub

    Public Sub WriteArtworkDB(ByVal images As IEnumerable(Of ArtworkDBWriter.Image))
        ArtworkDBWriter.Write(Path.Combine(unplugged, "iTunes_Control", "Artwork", "ArtworkDB"), images)
    End Sub

    Public Sub Plug()
        Directory.Move(unplugged, Root)
    End Sub

    ''' <summary>Creates an IPhoneInterface, plugs the phone in and waits until it is found.</summary>
    Public Function Connect() As IPhoneInterface
        Dim found As New ManualResetEventSlim
        Dim phone As New IPhoneInterface
        AddHandler phone.iPhoneFound, Sub() found.Set()
        Plug()
        If Not found.Wait(Timeout) Then Throw New TimeoutException("the phone was not found")
        Return phone
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("METAIPOD_IPHONE_ROOT", Nothing)
        GlobalVars.tempFileFolderLocation = savedTempFolder
        GlobalVars.iPodList.Clear()
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
