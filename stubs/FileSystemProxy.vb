''' <summary>
''' Stand-in for My.Computer.FileSystem (Microsoft.VisualBasic.MyServices.FileSystemProxy). Under
''' Mono, FileSystemProxy.CopyFile with a UIOption copies a folder of the source file's name, so the
''' Windows copy mode of a single file fails; Microsoft.VisualBasic.FileIO.FileSystem copies it. Only
''' the members the program calls, each handed on to FileIO.FileSystem, and the run-time's own
''' SpecialDirectories; no logic of its own.
''' </summary>
Namespace My

    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property FileSystem() As FileSystemProxy
            Get
                Return New FileSystemProxy(MyBase.FileSystem)
            End Get
        End Property
    End Class

    Friend NotInheritable Class FileSystemProxy
        Private ReadOnly _runtime As Microsoft.VisualBasic.MyServices.FileSystemProxy

        Public Sub New(ByVal runtime As Microsoft.VisualBasic.MyServices.FileSystemProxy)
            _runtime = runtime
        End Sub

        Public ReadOnly Property SpecialDirectories() As Microsoft.VisualBasic.MyServices.SpecialDirectoriesProxy
            Get
                Return _runtime.SpecialDirectories
            End Get
        End Property

        Public Function CombinePath(ByVal baseDirectory As String, ByVal relativePath As String) As String
            Return FileIO.FileSystem.CombinePath(baseDirectory, relativePath)
        End Function

        Public Sub CopyFile(ByVal sourceFileName As String, ByVal destinationFileName As String, ByVal showUI As FileIO.UIOption, ByVal onUserCancel As FileIO.UICancelOption)
            FileIO.FileSystem.CopyFile(sourceFileName, destinationFileName, showUI, onUserCancel)
        End Sub

        Public Sub CopyDirectory(ByVal sourceDirectoryName As String, ByVal destinationDirectoryName As String, ByVal showUI As FileIO.UIOption, ByVal onUserCancel As FileIO.UICancelOption)
            FileIO.FileSystem.CopyDirectory(sourceDirectoryName, destinationDirectoryName, showUI, onUserCancel)
        End Sub
    End Class

End Namespace
