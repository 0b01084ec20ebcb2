''' <summary>
''' Stand-in for the volume shadow copy wrapper (Alphaleonis.Win32.Vss, AlphaVSS.Common), which no
''' package registry here serves. It has only the members copiere.vb calls and reports that this
''' machine has no snapshot support: LoadImplementation throws NotSupportedException, so the
''' program's own Catch blocks run as they would on a Windows machine without the service.
''' </summary>
Namespace Alphaleonis.Win32.Vss

    Public Enum VssBackupType
        Full = 1
    End Enum

    Public NotInheritable Class VssUtils
        Public Shared Function LoadImplementation() As IVssImplementation
            Throw New NotSupportedException("Volume shadow copy is not available on this machine.")
        End Function
    End Class

    Public Interface IVssImplementation
        Function CreateVssBackupComponents() As IVssBackupComponents
    End Interface

    Public Interface IVssAsync
        Inherits IDisposable
        Sub Wait()
    End Interface

    Public NotInheritable Class VssSnapshotProperties
        Public ReadOnly Property SnapshotDeviceObject As String
            Get
                Return String.Empty
            End Get
        End Property
    End Class

    Public Interface IVssBackupComponents
        Inherits IDisposable
        Sub InitializeForBackup(ByVal bootableSystemStateBackup As String)
        Sub SetBackupState(ByVal selectComponents As Boolean, ByVal backupBootableSystemState As Boolean, ByVal backupType As VssBackupType, ByVal partialFileSupport As Boolean)
        Function GatherWriterMetadata() As IVssAsync
        Function StartSnapshotSet() As Guid
        Function AddToSnapshotSet(ByVal volumeName As String, ByVal providerId As Guid) As Guid
        Function PrepareForBackup() As IVssAsync
        Function DoSnapshotSet() As IVssAsync
        Function GetSnapshotProperties(ByVal snapshotId As Guid) As VssSnapshotProperties
        Sub AbortBackup()
        Sub DeleteSnapshotSet(ByVal snapshotSetId As Guid, ByVal forceDelete As Boolean)
    End Interface

End Namespace
