' Pairs an iTunes playlist object with its name and track count.
Namespace metaIPod
Public Class itLibPlaylist

    '* Variables * 

    Public playlistName As String
    Public trackCount As Integer
    Public itPlaylist As iTunesLib.IITPlaylist

End Class
End Namespace
