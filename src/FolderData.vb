' Plain record of a folder's name, path, track file paths and loaded flag.
Namespace metaIPod
Public Class FolderData

    '* Variables

    Public name As String
    Public path As String
    Public trackPaths() As String
    Public b_isLoaded As Boolean = False

End Class
End Namespace
