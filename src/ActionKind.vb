''' <summary>
''' What Form1.StartBackup is asked to add: one folder (Folder), a folder chosen in the loop that
''' adds several (Ftp), a file (Fisier), a known folder (Reinnoire_setari_Backup), or the other
''' requests its callers make.
''' </summary>
Public Enum ActionKind
    Ftp
    Local
    Network
    Folder
    Fisier
    Reinnoire_setari_Backup
    Vector_goleste
End Enum
