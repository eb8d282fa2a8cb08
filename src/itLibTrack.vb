' Holds one track's file tags beside its iTunes fields, along with play and skip counts, rating,
' location, artwork path, linked device track and status flags.
Namespace metaIPod
Public Class itLibTrack

    '* Variables * 

    'File Metadata
    Public metaTitle As String = ""
    Public metaArtist As String
    Public metaAlbum As String
    Public metaGenre As String

    'iTunes Data
    Public itTitle As String
    Public itArtist As String
    Public itAlbum As String
    Public itGenre As String
    Public itPlayCount As Integer
    Public itSkipCount As Integer
    Public itRating As Integer
    Public podTrack As PodTrack

    Public itTrackLocation As String = ""

    Public itTrackData As iTunesLib.IITFileOrCDTrack
    Public tempArtworkLocation As String
    Public noLocationDLGlocation As String

    'Flags
    Public b_fileExists As Boolean = False
    ''' <summary>
    ''' The mismatch and optimal flags start True, so each stays set until code clears it.
    ''' </summary>
    Public b_metaTagsMismatched As Boolean = True
    Public b_metaTagsOptimal As Boolean = True
    Public b_hasDuplicate As Boolean = False
    Public b_hasAlbumArt As Boolean = False
    Public b_hasLocation As Boolean = False

    ''' <summary>
    ''' Starts at -1 and keeps that value until a rating is assigned.
    ''' </summary>
    Public autoRatingAssignment As Integer = -1

End Class
End Namespace
