''' <summary>
''' What Form1.AddBackupEntry is asked to add: one folder chosen in a dialog (Folder), a folder chosen
''' in the loop that adds several (Ftp), a file (Fisier), or a known folder whose path the caller
''' passes (Reinnoire_setari_Backup, used by the special-folder menu items).
''' </summary>
Public Enum ActionKind
    Ftp
    Folder
    Fisier
    Reinnoire_setari_Backup
End Enum
