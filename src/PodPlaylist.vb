' Plain record of one playlist: title, track IDs, master-list byte, header length, item and track
' counts, and an iTunes flag.
Namespace metaIPod
Public Class PodPlaylist

    '* Variables * mhpy

    Public title As String
    Public trackIDs() As UInt32
    Public isMasterList As Byte
    Public mhypTotalLength As UInt32
    Public mhypPlaylistItemCount As UInt32
    Public numberOfTracks As UInt32
    Public b_isInItunes As Boolean = False

End Class
End Namespace
