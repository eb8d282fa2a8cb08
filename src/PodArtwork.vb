' Plain record of one artwork entry: ID, rating, two dates, original size, its sub-image entries
' and a song ID.
Namespace metaIPod
Public Class PodArtwork

    '* Variables * mhni

    Public idNum As Integer
    Public rating As Integer
    Public originalDate As System.DateTime
    Public digitaizedDate As System.DateTime
    Public sizeOfOriginal As UInt32
    Public subDatas() As PodSubImageData
    Public songID As UInt64

End Class
End Namespace
