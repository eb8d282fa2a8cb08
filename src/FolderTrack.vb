' Plain record of one track's name, artist, album and file location.
Namespace metaIPod
Public Class folderTrack

    '* Variables * EmbeddedTag

    Public name As String
    Public artist As String
    Public album As String
    Public location As String

End Class
End Namespace
