' Gathers what is known about one connected device: its drive, parsed database, artwork albums and
' entries, tracks missing from iTunes, state flags and a title.
Imports System.IO

Namespace metaIPod
Public Class PodObject

    '* Variables * 

    Public isIPhone As Boolean
    Public isJailbreaked As Boolean = False
    Public driveInfo As DriveInfo
    Public podDatabase As New PodDatabaseObject
    Public podArtworkAlbums() As PodImageAlbum
    Public podArtwork() As PodArtwork
    Public tracksNotInItunes() As PodTrack
    Public diskModeWasHijacked As Boolean = False
    Public title As String

    ''' <summary>
    ''' Returns the public title field as is, so it shows whatever value was last assigned to it.
    ''' </summary>
    Public ReadOnly Property getTitle() As String
        Get
            Return title
        End Get
    End Property

End Class
End Namespace
