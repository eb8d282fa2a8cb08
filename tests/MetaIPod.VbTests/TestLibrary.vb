Imports System.IO
Imports metaIPod
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A stand-in iTunes library file in a temporary folder, with the shared state of the program reset.
''' </summary>
Public Class TestLibrary
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "metaIPodVbTest-" & Guid.NewGuid().ToString("N"))

    Public ReadOnly Property LibraryFile As String
        Get
            Return Path.Combine(Folder, "iTunes Music Library.xml")
        End Get
    End Property

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Environment.SetEnvironmentVariable("METAIPOD_ITUNES_LIBRARY", LibraryFile)
        Environment.SetEnvironmentVariable("METAIPOD_IPHONE_ROOT", Nothing)
        ITunesLibInterface.itApp = Nothing
        GlobalVars.iTunesLibraryTracks = Nothing
        GlobalVars.iPodList.Clear()
    End Sub

    ''' <summary>Writes the library file: the given track and playlist elements in a library element.</summary>
    Public Sub Write(ByVal elements As String)
        File.WriteAllText(LibraryFile, "<library>" & elements & "</library>")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
