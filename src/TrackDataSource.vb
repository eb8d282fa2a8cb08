' Describes one source of tracks, marked by three flags as iPod, iTunes or folder, with a name, an
' image index and an attached object.
Namespace metaIPod
Public Class TrackDataSource

    '* Variables *

    Public isIPod As Boolean = False
    Public isITunes As Boolean = False
    Public isFolder As Boolean = False

    Public imageIndex As Integer = 0
    Public name As String
    Public DataObject As Object

    Public ReadOnly Property getName() As String
        Get
            Return name
        End Get
    End Property

    ''' <summary>
    ''' CStr works only if DataObject holds a value that converts to String; any other object throws
    ''' InvalidCastException.
    ''' </summary>
    Public ReadOnly Property getDataObject() As String
        Get
            Return CStr(DataObject)
        End Get
    End Property

    ''' <summary>
    ''' Gives the index as text, so an index of 3 returns "3".
    ''' </summary>
    Public ReadOnly Property getImageIndex() As String
        Get
            Return CStr(imageIndex)
        End Get
    End Property

End Class
End Namespace
