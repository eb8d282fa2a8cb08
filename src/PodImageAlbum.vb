' Plain record of an image album: file name, name and track IDs.
Namespace metaIPod
Public Class PodImageAlbum

    '* Variables * mhni

    Public albumFileName As String
    Public albumName As String
    Public trackIDs() As Integer

End Class
End Namespace
