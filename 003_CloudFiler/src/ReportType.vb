''' <summary>
''' Log levels handed to writeReport as its status, which writes 0 as info and any other value as
''' an error.
''' </summary>
Friend Enum ReportType
    _info = 0
    _error = 1
End Enum

Friend Enum Level
    Info = 0
    [Error] = 1
End Enum

Friend Enum MSGTYPE
    ERRORTYPE = 1
End Enum
