' Plain record of one device track, holding text metadata, info and media figures, type and state
' flags, a PC location and an iTunes track object; every field is public and none is checked.
Namespace metaIPod
Public Class PodTrack

    '* Variables * mhni

    'mhii
    Public MasterListIDNum As String
    ''' <summary>
    ''' These text fields start as empty strings, so they can be read without a null check, but
    ''' MasterListIDNum and PCLocation start as Nothing.
    ''' </summary>
    Public Name As String = ""
    Public Artist As String = ""
    Public Composor As String = ""
    Public Album As String = ""
    Public Genre As String = ""
    Public Time As String = ""
    Public FileSource As String = ""
    Public Filetype As String = ""

    '* Info Tab
    Public TrackNumberInAlbum As Integer = 0
    Public TotalTracksInAlbum As Integer = 0
    Public Year As UInt32 = 0
    Public bitrate As Integer = 0
    Public sampleRate As Integer = 0
    Public Stars As Byte = 0
    Public playCount As Integer = 0

    '* Media Tab
    Public TrackIDNum As Integer = 0
    Public Size As Integer = 0
    Public byteSize As Integer = 0
    ''' <summary>
    ''' Duration is kept twice, in milliseconds and in seconds, and nothing here keeps the two in
    ''' step.
    ''' </summary>
    Public timeInMillis As Long = 0
    Public timeInSeconds As Long = 0
    Public itunesTrackID As Integer = 0
    Public dateAdded As Date

    '* Other 
    Public songID As UInt64

    Public isMusic As Boolean = False
    Public isVideo As Boolean = False
    Public isProtected As Boolean = False
    Public isPurchased As Boolean = False
    Public isChecked As Boolean = False
    Public isTransfered As Boolean = False
    Public isAlreadyOnPC As Boolean = False
    Public PCLocation As String
    ''' <summary>
    ''' Stays Nothing until an iTunes track object is assigned.
    ''' </summary>
    Public itTrackData As iTunesLib.IITFileOrCDTrack


End Class
End Namespace
