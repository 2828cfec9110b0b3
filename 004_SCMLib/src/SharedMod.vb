''' <summary>
''' Holds the destination folder path that DownloadForm stores on commence.
''' </summary>
Friend Module SharedMod
    Friend _sDestinationPath As String = ""
End Module
