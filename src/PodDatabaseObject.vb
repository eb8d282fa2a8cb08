Namespace metaIPod
Public Class PodDatabaseObject

    '* Variables * 

    'mhbd
    Public mhbdTotalSize As UInt32

    Public totalMHSDs As UInt32

    'mhsd - mhlt - mhit - 
    Public mhsd1TotalSize As UInt32
    ''' <summary>
    ''' trackData, trackIDrefArray and playlistData are Nothing until assigned, so check them before
    ''' indexing.
    ''' </summary>
    Public trackData() As PodTrack
    Public trackIDrefArray() As UInt32

    'mhsd - mhlp - mhyp - mhip
    Public mhsd2TotalSize As UInt32
    Public playlistData() As PodPlaylist

End Class
End Namespace
