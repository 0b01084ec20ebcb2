Imports System.Reflection
Imports WindowsApplication1

''' <summary>
''' The main window's jobs, each begun behind the start-up check (TestSupport.StartMainForm) on
''' entries and folders the test makes, with its dialogs and message boxes answered by the test.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly _roots As New List(Of String)
    Private ReadOnly _forms As New List(Of Form)

    Public Sub New()
        Settings.Reset()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Using New DialogAnswerer(DialogResult.No)
            For Each f As Form In _forms
                If Not f.IsDisposed Then
                    SetField(f, "_closeRequested", True)
                    f.Dispose()
                End If
            Next
        End Using
        Settings.Reset()
        For Each r As String In _roots
            Try
                Directory.Delete(r, True)
            Catch
            End Try
        Next
    End Sub

    Private Function NewRoot() As String
        Dim r As String = NewTempFolder()
        _roots.Add(r)
        Return r
    End Function

    Private Function Start(ByVal root As String) As TestForm1
        Dim f As TestForm1 = StartMainForm(root)
        _forms.Add(f)
        Return f
    End Function

    Private Shared Function Ctl(Of T)(ByVal f As Form, ByVal name As String) As T
        Return DirectCast(GetType(Form1).GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f, Nothing), T)
    End Function

    <Fact>
    Public Sub StartUp_CreatesFoldersWritesLogHeaderAndFillsTypeList()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Assert.True(Directory.Exists(f.cale_fisiere_Setari))
        Dim items As String() = Ctl(Of ToolStripComboBox)(f, "GetProfileComboBox").Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray()
        Assert.Equal(New String() {"Copiere", "Zip", "FTP"}, items)
        Dim log As String = Path.Combine(f.cale_fisiere_Setari, f.nume_fisier_log_aplicatie)
        Assert.True(File.Exists(log))
    End Sub

End Class
