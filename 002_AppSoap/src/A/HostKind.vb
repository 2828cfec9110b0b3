' Enumerates two host kinds: main host 1, backup host 2.
Namespace A
    Friend Enum HostKind As Integer
        MainHost = 1
        BackupHost = 2
    End Enum
End Namespace
