' Form1 is the main window of a backup program: it declares the designer's menus, toolbar, list
' views, status strip, timers and tabs, plus fields that hold run state, folder paths and the
' application log writer. The constructor sets the program and per-user settings folders, the log
' file name, the e-mail copy of the log and two helper objects. Load then stores the computer code
' in inter. Dispose releases the designer components and closes the log writer, so any text still
' buffered in that writer is flushed when the form goes away.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the log writer close and the base Dispose run even if releasing the
        ' designer components throws.
        Try
            ' The designer components are released only when disposing is True, that is, on an
            ' explicit Dispose and not on a finalizer call.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' The writer is closed whatever the disposing flag is; when no log was ever opened the
            ' field is Nothing and this step is skipped.
            If scrie_in_log_aplicatie IsNot Nothing Then
                Try
                    ' Close flushes the StreamWriter's buffered text to the file before it is
                    ' released; calling Dispose after Close is allowed and does nothing more.
                    scrie_in_log_aplicatie.Close()
                    scrie_in_log_aplicatie.Dispose()
                Catch ex As Exception
                    ' A failure to close the log is only shown to the user as an error box with
                    ' the exception text appended; it is not rethrown, so MyBase.Dispose below
                    ' still runs.
                    MessageBox.Show(StringTable.LookupString(382274672) & ex.Message, StringTable.LookupString(382274985), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            ' The base form is disposed last, after the form's own resources, because it sits at
            ' the end of the Finally block.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods declared with a Handles clause on these controls be attached to
    ''' them, and reattached whenever a field is assigned a new control.
    ''' </summary>
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents MenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents MenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupSettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents MenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem32 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitButton2 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents MenuItem26 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents StatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GetTopSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem33 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetColumnNameHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents GetColumnSourceHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents SetColumnPathHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents GetColumnSizeHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents GetColumnTypeHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents GetColumnDateHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents GetColumnStatusHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents GetIconImageList As System.Windows.Forms.ImageList
    Friend WithEvents GetListContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RefreshDrivesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MessagesContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ClearMessagesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElapsedStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ElapsedTimer As System.Windows.Forms.Timer
    Friend WithEvents GetColumnProgressHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents GetToolbarLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SetToolbarInfoLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CountdownTimer As System.Windows.Forms.Timer
    Friend WithEvents StopButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BackupTypeComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents HelpTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StopSourceInfoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetMainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents SetSettingsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents GetContentPanel As System.Windows.Forms.Panel
    Friend WithEvents RegisterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetVersionLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SchedulerMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShutdownLabel As System.Windows.Forms.Label
    Friend WithEvents MapNetworkDriveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComputerCodeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoStartLabel As System.Windows.Forms.Label
    Friend WithEvents GetOptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetMenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GetWebsiteLinkLabel As System.Windows.Forms.LinkLabel

#Region " Config general, verificari & alte proceduri & functii "

    ''' <summary>
    ''' The constant is used below as the name of the per-user settings folder, so changing it moves
    ''' where settings are looked for.
    ''' </summary>
    Public Const nume_aplicatie As String = "Zalrerel Backup"
    ''' <summary>
    ''' A dashed separator line, a CRLF and one fixed line of text; as a Const it is copied into
    ''' every place that uses it.
    ''' </summary>
    Public Const nu_dati_reply As String = "----------------------------------------------------------------------------------------------------------" & vbCrLf & "Acest e-mail a fost generat automat. Nu efectuati reply la acest mesaj, nu veti primi raspuns!"
    ''' <summary>
    ''' Shared means every Form1 instance reads and writes this one object, which is created when
    ''' the class is first used.
    ''' </summary>
    Public Shared setari_backup_general As New Backup.Parametrii 'parametrii generali ai backup-ului (care nu tin de backup curent)

    ''' <summary>
    ''' Starts as False, since a Boolean field has no other default.
    ''' </summary>
    Public declansare_eroare_fatala_serializare As Boolean

    ''' <summary>
    ''' Holds a bare file name with no folder part; New sets it.
    ''' </summary>
    Public nume_fisier_log_aplicatie As String
    ''' <summary>
    ''' No value is set in this class body, so both strings are Nothing until something assigns
    ''' them.
    ''' </summary>
    Public data_si_ora_cand_a_inceput_salvarea As String
    Public data_si_ora_Cand_a_inceput_salvarea_Forma_scurta As String

    'threaduri
    Private BackupThread As Threading.Thread
    Private _backgroundThread As Threading.Thread
    Private _delayThread As Threading.Thread
    Private _logTruncated As Boolean

    ''' <summary>
    ''' Created empty in New, so it is never Nothing once the form has been constructed.
    ''' </summary>
    Public log_aplicatie_pt_email As System.Text.StringBuilder
    ''' <summary>
    ''' Shared, so a single handler reference is common to all instances of the form.
    ''' </summary>
    Private Shared _logSink As LogMessageHandler
    Private _backupFinished As Boolean
    Private _currentRecipient As String
    Private _logFileInfo As System.IO.FileInfo
    ''' <summary>
    ''' Public, so other code may open and assign the writer; Dispose checks it for Nothing before
    ''' closing it.
    ''' </summary>
    Public scrie_in_log_aplicatie As System.IO.StreamWriter

    ''' <summary>
    ''' Both helper objects are created in New and are available before Load runs.
    ''' </summary>
    Private _timeStamper As DataTimp
    Private _isSyncBusy As Boolean
    Private _backupJob As Backup

    Private _closeRequested As Boolean
    ''' <summary>
    ''' Three String fields share this one declaration; only inter is assigned here, on Load, so it
    ''' is Nothing until the form has loaded.
    ''' </summary>
    Public parola_zip_noua, parola_ftp_noua, inter As String

    ''' <summary>
    ''' Each of these state flags starts as False, and the counters and times start at their zero
    ''' values, until run code sets them.
    ''' </summary>
    Private _startTime As System.DateTime
    Private _elapsedInterval As DataTimp.info_interval
    Private _autoStartDelaySeconds As Integer
    Private _autoStartAborted As Boolean
    Private _autoStartPending As Boolean
    Private _isLogEnabled As Boolean
    Private _isSendingReport As Boolean
    Public vine_de_pe_adaugare_in_lista As Boolean
    Private _isRunning As Boolean
    Private _isSimulating As Boolean
    Private _isCalculatingInfo As Boolean
    Private _autoStartTriggered As Boolean
    Private _isAutoStarting As Boolean
    Private _hasErrors As Boolean

    Private _formSize As Size
    ''' <summary>
    ''' Both dialogs are Nothing until they are created.
    ''' </summary>
    Private _folderDialog As FolderBrowserDialog
    Private _fileDialog As OpenFileDialog

    Private _statusText As String
    Private _entryRejected As Boolean
    ''' <summary>
    ''' cale_aplicatie and cale_fisiere_Setari are set in New; cale_fisier_log_backup is not
    ''' assigned here.
    ''' </summary>
    Public cale_aplicatie As String
    Public cale_fisiere_Setari As String
    Public cale_fisier_log_backup As String

    Private _decryptor As Decryptor

    ''' <summary>
    ''' Sets the start-up values that the Shown handler, InitializeApplication and the log read: the
    ''' program folder, the per-user settings folder, the application log's file name, the e-mail
    ''' copy of the log, the time stamper and the decryptor. The form counts as started as an
    ''' application, so closing it saves the list, and no run is pending, so a loaded or new list
    ''' leaves the add and start controls enabled.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        aplicatie_start = True
        _backupFinished = True
        ' DirectoryPath is the folder that holds the running executable, not the current working
        ' directory.
        cale_aplicatie = My.Application.Info.DirectoryPath
        ' ApplicationData is the roaming per-user folder; combining it with the constant gives a
        ' path like ApplicationData\<constant>. This only builds the path and does not create the
        ' folder.
        cale_fisiere_Setari = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), nume_aplicatie)
        nume_fisier_log_aplicatie = "Log aplicatie.txt"
        log_aplicatie_pt_email = New System.Text.StringBuilder()
        _timeStamper = New DataTimp()
        _decryptor = New Decryptor()
    End Sub

    ''' <summary>
    ''' The computer code is built on load, not in the constructor: BuildLicenseKey closes
    ''' My.Forms.Form1 when no hardware identifier can be read, which must not run while that default
    ''' instance is still being created.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Load is raised once, before the form is first shown, so inter already holds the code
        ' when the Shown handler runs.
        inter = SystemReports.BuildLicenseKey()
    End Sub

#End Region

End Class
