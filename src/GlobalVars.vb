' Holds process-wide shared state: iTunes library objects and track lists, the known data sources,
' iPods and folders, a folder-scan cancel flag and user-adjustable settings.
Imports iTunesLib
Imports System.Windows.Forms
Imports System.Collections
Namespace metaIPod
Public Class GlobalVars

    Public Shared globalITPlaylistCollection As IITPlaylistCollection
    Public Shared WithEvents itunesLibInterface As ITunesLibInterface
    Public Shared iTunesLibraryTracks() As itLibTrack
    Public Shared myMusicTrackList() As String
    Public Shared globalITLibraryPlaylists() As itLibPlaylist
    Public Shared musicFolderRootDir As String
    ''' <summary>
    ''' Ends in a backslash because callers append file names directly, as the preview dialog does
    ''' with "preview" plus an extension.
    ''' </summary>
    Public Shared tempFileFolderLocation As String = My.Computer.FileSystem.SpecialDirectories.MyMusic & "\metaIPod\Temp\"

    Public Shared trackDataSources As New ArrayList
    Public Shared iPodList As New ArrayList
    Public Shared folderList As New ArrayList
    Public Shared cancelFolderScan As Boolean = False
    
    Public Shared itTracksWithoutLocation As New ArrayList
    Public Shared globalFolderTracks As New ArrayList

    Public Shared targetArtworkDirectory As String = My.Computer.FileSystem.SpecialDirectories.MyMusic & "\iTunes\iTunes Artwork\meta-iPod\"

    ''' <summary>
    ''' The %-token pattern for naming transferred files, with backslashes marking folder levels.
    ''' </summary>
    Public Shared transferFileNameStyle As String = "%a\%b\%n %t"
    Public Shared diskModeHijackingEnabled As Boolean = False
    Public Shared scanForLostTracksEnabled As Boolean = True

    Public Shared rootFromJailbreak As String = "/var/mobile/Media"

End Class
End Namespace
