Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the test files share: a main window behind the start-up check, temporary folders, calls
''' to private members, and an answerer for the message boxes and dialogs the code opens.
''' </summary>
Public Module TestSupport

    ''' <summary>A main window whose Shown event, and so the start-up integrity check, never runs.</summary>
    Public Class TestForm1
        Inherits WindowsApplication1.Form1

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
        End Sub
    End Class

    ''' <summary>The main windows the tests made (CreateMainForm).</summary>
    Private ReadOnly MainWindows As New List(Of WindowsApplication1.Form1)

    Public ReadOnly Property Settings As WindowsApplication1.My.MySettings
        Get
            Return WindowsApplication1.My.MySettings.Default
        End Get
    End Property

    ''' <summary>
    ''' Drops the listeners that the windows of earlier tests left on the program's Shared events and
    ''' Shared delegate fields (such as Form1's log sink).
    ''' </summary>
    Public Sub ClearSharedEvents()
        For Each t As Type In GetType(WindowsApplication1.Form1).Assembly.GetTypes()
            If t.Name.Contains("$") OrElse t.Name.Contains("<") Then Continue For
            For Each camp As FieldInfo In t.GetFields(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                If GetType([Delegate]).IsAssignableFrom(camp.FieldType) AndAlso Not camp.IsLiteral AndAlso Not camp.IsInitOnly Then camp.SetValue(Nothing, Nothing)
            Next
        Next
    End Sub

    ''' <summary>A Shared member of the program's My.MyProject (Forms, Application …).</summary>
    Public Function MyProjectMember(ByVal nume As String) As Object
        Dim myProject As Type = GetType(WindowsApplication1.Form1).Assembly.GetType("WindowsApplication1.My.MyProject")
        Return myProject.GetProperty(nume, BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing, Nothing)
    End Function

    ''' <summary>The default instance of the main window (My.Forms.Form1) on this thread.</summary>
    Public Function DefaultMain() As WindowsApplication1.Form1
        Dim forms As Object = MyProjectMember("Forms")
        Return DirectCast(forms.GetType().GetProperty("Form1").GetValue(forms, Nothing), WindowsApplication1.Form1)
    End Function

    ''' <summary>Makes f the default instance of the main window (Nothing drops it).</summary>
    Public Sub SetDefaultMain(ByVal f As WindowsApplication1.Form1)
        Dim forms As Object = MyProjectMember("Forms")
        forms.GetType().GetField("m_Form1", BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).SetValue(forms, f)
    End Sub

    Public Function FreePort() As Integer
        Dim l As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = DirectCast(l.LocalEndpoint, System.Net.IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    Public Function CanConnect(ByVal port As Integer) As Boolean
        Try
            Using c As New System.Net.Sockets.TcpClient("127.0.0.1", port)
                Return True
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Starts a local SMTP server (Debian's aiosmtpd) on 127.0.0.1 and the port, which keeps what it
    ''' receives in the mailbox folder cutie, and waits until it answers.
    ''' </summary>
    Public Function StartMailServer(ByVal cutie As String, ByVal port As Integer) As Process
        Dim server As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3",
            String.Format("-m aiosmtpd -n -l 127.0.0.1:{0} -c aiosmtpd.handlers.Mailbox ""{1}""", port, cutie)) With {.UseShellExecute = False})
        If PumpUntil(Function() Directory.Exists(Path.Combine(cutie, "new")) AndAlso CanConnect(port), 15000) Then Return server
        server.Kill()
        Throw New TimeoutException("the SMTP server did not start")
    End Function

    ''' <summary>The one message that the mailbox folder cutie received, once it is there.</summary>
    Public Function ReceivedMail(ByVal cutie As String) As String
        Assert.True(PumpUntil(Function() Directory.GetFiles(Path.Combine(cutie, "new")).Length = 1, 15000))
        Return File.ReadAllText(Directory.GetFiles(Path.Combine(cutie, "new"))(0))
    End Function

    Public Function NewTempFolder() As String
        Dim cale As String = Path.Combine(Path.GetTempPath(), "wa1-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(cale)
        Return cale
    End Function

    ''' <summary>
    ''' Creates the main window with its program, settings and log folders under root, its handle
    ''' made, and InitializeApplication not yet called.
    ''' </summary>
    Public Function CreateMainForm(ByVal root As String) As TestForm1
        ClearSharedEvents()
        Settings.aplicatie_cale_Fisier_Log = String.Empty
        Dim f As New TestForm1
        Dim aplicatie As String = Path.Combine(root, "app")
        Directory.CreateDirectory(aplicatie)
        f.cale_aplicatie = aplicatie
        f.cale_fisiere_Setari = Path.Combine(root, "settings")
        Dim h As IntPtr = f.Handle
        MainWindows.Add(f)
        Return f
    End Function

    Private Function FindMethod(ByVal t As Type, ByVal name As String, ByVal args As Object()) As MethodInfo
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly
        While t IsNot Nothing
            For Each m As MethodInfo In t.GetMethods(flags)
                If String.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase) AndAlso m.GetParameters().Length = args.Length Then Return m
            Next
            t = t.BaseType
        End While
        Throw New MissingMethodException(name)
    End Function

    ''' <summary>Calls a member of any visibility; target may be a Type for a Shared member.</summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        Dim t As Type = If(TypeOf target Is Type, DirectCast(target, Type), target.GetType())
        Dim instanta As Object = If(TypeOf target Is Type, Nothing, target)
        Try
            Return FindMethod(t, name, args).Invoke(instanta, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Private Function FindField(ByVal t As Type, ByVal name As String) As FieldInfo
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly Or BindingFlags.IgnoreCase
        While t IsNot Nothing
            Dim f As FieldInfo = t.GetField(name, flags)
            If f IsNot Nothing Then Return f
            t = t.BaseType
        End While
        Throw New MissingFieldException(name)
    End Function

    Public Function GetField(ByVal target As Object, ByVal name As String) As Object
        Dim t As Type = If(TypeOf target Is Type, DirectCast(target, Type), target.GetType())
        Return FindField(t, name).GetValue(If(TypeOf target Is Type, Nothing, target))
    End Function

    Public Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        Dim t As Type = If(TypeOf target Is Type, DirectCast(target, Type), target.GetType())
        FindField(t, name).SetValue(If(TypeOf target Is Type, Nothing, target), value)
    End Sub

    ''' <summary>
    ''' True while a main window's status-bar pause (Form1.Delay on its _delayThread) runs. A test that
    ''' answers Mono's file dialog waits it out (PumpUntil's waitOutPauses): pumping through such a
    ''' pause, its answer once hung in a message box that the dialog opened.
    ''' </summary>
    Public Function Pausing() As Boolean
        Return MainWindows.Any(Function(m)
                                   Dim t As Thread = TryCast(GetField(m, "_delayThread"), Thread)
                                   Return t IsNot Nothing AndAlso t.IsAlive
                               End Function)
    End Function

    ''' <summary>
    ''' Runs the message loop until the condition holds or the time runs out; with waitOutPauses it
    ''' only waits while a main window pauses (Pausing).
    ''' </summary>
    Public Function PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 30000, Optional ByVal waitOutPauses As Boolean = False) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < timeoutMs
            If Not (waitOutPauses AndAlso Pausing()) Then Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>
    ''' A DialogAnswerer handler that answers a folder dialog (FolderBrowserDialog) with the folder and
    ''' a file dialog (OpenFileDialog) with the file, and leaves other windows to the default answer.
    ''' </summary>
    Public Function Choose(ByVal cale As String) As Func(Of Form, Boolean)
        Return Function(f As Form)
                   Dim fl As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
                   Dim camp As FieldInfo = f.GetType().GetField("owner", fl)
                   If camp Is Nothing Then Return False
                   Dim dialog As Object = camp.GetValue(f)
                   If TypeOf dialog Is FolderBrowserDialog Then
                       DirectCast(dialog, FolderBrowserDialog).SelectedPath = cale
                       Return False
                   End If
                   If TypeOf dialog Is FileDialog Then
                       DirectCast(GetType(FileDialog).GetField("fileNameComboBox", fl).GetValue(dialog), ComboBox).Text = cale
                       DirectCast(GetType(FileDialog).GetField("openSaveButton", fl).GetValue(dialog), Button).PerformClick()
                       Return True
                   End If
                   Return False
               End Function
    End Function

    ''' <summary>
    ''' While it lives, every modal window (message box or dialog) that opens on this thread is
    ''' handed to the handler, if any, and, unless the handler returns True, closed with the answer.
    ''' The title and text of each one are kept in Seen. At the end it disposes those that were
    ''' closed: Mono leaves a closed modal window, message boxes included, to the finalizer.
    ''' </summary>
    Public NotInheritable Class DialogAnswerer
        Implements IDisposable

        Public ReadOnly Seen As New List(Of Form)
        Private ReadOnly _answer As DialogResult
        Private ReadOnly _handler As Func(Of Form, Boolean)
        Private ReadOnly _timer As New System.Windows.Forms.Timer
        Private ReadOnly _handled As New HashSet(Of Form)

        Public Sub New(Optional ByVal answer As DialogResult = DialogResult.OK, Optional ByVal handler As Func(Of Form, Boolean) = Nothing)
            _answer = answer
            _handler = handler
            _timer.Interval = 50
            AddHandler _timer.Tick, AddressOf Tick
            _timer.Start()
        End Sub

        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If f.Modal AndAlso f.Visible AndAlso Not _handled.Contains(f) Then
                    _handled.Add(f)
                    Seen.Add(f)
                    If _handler Is Nothing OrElse Not _handler(f) Then
                        f.DialogResult = _answer
                    End If
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Stop()
            _timer.Dispose()
            For Each f As Form In Seen
                If f.InvokeRequired Then PumpUntil(Function() Not f.Visible, 5000)
                If Not f.IsDisposed AndAlso Not f.Visible Then f.Dispose()
            Next
        End Sub
    End Class

End Module
