''' <summary>
''' HKEY enum for applying registry key 
''' </summary>
''' <remarks></remarks>
Friend Enum HKEY
    ''' <summary>
    ''' Numbering starts at 1, so an unset value of 0 names no hive.
    ''' </summary>
    HKLM = 1
    HKCU = 2
End Enum
