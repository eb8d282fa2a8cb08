' Plain record of one sub-image entry: correlation ID, thumbnail offset, two sizes, padding,
' height, width and a data string.
Namespace metaIPod
Public Class PodSubImageData

    '* Variables * mhii

    Public correlationID As Integer
    Public iThumbOffset As Integer
    Public imageSize As Integer
    Public verticalPadding As Integer
    Public horizontalPadding As Integer
    Public imageHeight As Integer
    Public imageWidth As Integer
    Public imageSize2 As Integer
    Public dataString As String

End Class
End Namespace
