Namespace A
    ''' <summary>
    ''' Registry roots, numbered as Cloud Filer Admin's HKEY and as WriteRegistryValue's "1" and "2".
    ''' </summary>
    Friend Enum RegistryRootType
        LocalMachine = 1    ' HKEY_LOCAL_MACHINE
        CurrentUser = 2     ' HKEY_CURRENT_USER
    End Enum
End Namespace
