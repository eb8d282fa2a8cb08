Imports System.IO
Imports System.Linq
Imports metaIPod
Imports Xunit

''' <summary>
''' TestLibrary points the program at an XML library file in a temporary folder.
''' </summary>
Public Class ITunesLibInterfaceTests

    <Fact>
    Public Sub LoadITLibTracksReadsTracksPlaylistsAndTheMusicFolder()
        Using library As New TestLibrary
            ' The track locations do not exist; the test reads only names and playlists.
            library.Write("<track id='1' name='A' location='/nowhere/a.mp3'/><track id='2' name='B' location='/nowhere/b.mp3'/>" &
                      "<track id='3' name='C' location='/nowhere/c.mp3'/><playlist name='Road' tracks='1 3'/>")

            Dim libInterface As New ITunesLibInterface
            Dim tracks = libInterface.loadITLibTracks()

            Assert.Equal({"A", "B", "C"}, tracks.Select(Function(t) t.Name))
            Assert.True(libInterface.b_iTunesIsLoaded)
            ' "Library" comes first, then the file's own playlists; Road's tracks "1 3" give a
            ' count of 2.
            Assert.Equal({"Library", "Road"}, GlobalVars.globalITLibraryPlaylists.Select(Function(p) p.playlistName))
            Assert.Equal(2, GlobalVars.globalITLibraryPlaylists(1).trackCount)
            ' The music folder is "iTunes Music" beside the library file, with a trailing
            ' separator; backslashes are turned into slashes so the comparison holds on any
            ' system.
            Assert.Equal(Path.Combine(library.Folder, "iTunes Music") & "/", GlobalVars.musicFolderRootDir.Replace("\", "/"))
        End Using
    End Sub

End Class
