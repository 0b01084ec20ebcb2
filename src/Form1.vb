<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the log writer close and the base form dispose even if disposing
        ' the components throws.
        Try
            ' _components stays Nothing when the designer added no components that need disposing,
            ' so it is checked first.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' The writer is Nothing if the log file was never opened. The form owns this writer,
            ' so it is released here whether or not disposing is True.
            If scrie_in_log_aplicatie IsNot Nothing Then
                Try
                    ' Close writes out any buffered text before the file handle is released, so
                    ' the last log lines reach the file.
                    scrie_in_log_aplicatie.Close()
                    scrie_in_log_aplicatie.Dispose()
                Catch ex As Exception
                    ' A failure to close the log is only reported, not rethrown, so MyBase.Dispose
                    ' below still runs. It is shown in a message box because the log itself may be
                    ' unusable.
                    MessageBox.Show(StringTable.LookupString(382274672) & ex.Message, StringTable.LookupString(382274985), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            ' The base form is always disposed last, after both the components and the log writer.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DocumentatieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DespreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FisierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnelteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Setari_generale_ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chk_Selecteaza_toate As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Dest_fixa As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoSistemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InregistrariToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdaugaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents adaugare_multipla_meniu_ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StergeInregistrareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StergeToateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Adauga_ToolStripSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents AdaugareMultipla_ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdaugaDirectoareSpeciale_ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Sterge_ToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Adauga_FisierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tipbackup_ToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents inregistrare_ContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StergeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProprietatiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents AdaugaSursaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MyDocumentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DesktopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MyMusicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MyPicturesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FavoritesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LocalApplicationDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReimprospateazaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MergiLaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SursaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DestinatieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Start_ToolStripSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents CopiazaNormalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Sursa_ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents Destinatie_ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents InfoSursa_ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents UltimaSalv_ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents Sterge_ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents lista As System.Windows.Forms.ListView
    Friend WithEvents eticheta_ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents fisier_curent_ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBar_ToolStripProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents Procent_PB_ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents Tip_backup_ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents inregistrare_curenta_ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents info_unitati_ListView As System.Windows.Forms.ListView
    Friend WithEvents info_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SimulareBackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Volum_ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents Tip_ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents Sist_fisiere_ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents Capacitate_ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents Spatiu_liber_ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents Liber_Procent_ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents Descriere_ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents Info_unitati_ContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FisierLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents info_salvari_ContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StergeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimpScurs_ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can update the status
    ''' labels directly.
    ''' </summary>
    Friend WithEvents Durata_salvarii_Timer As System.Windows.Forms.Timer
    Friend WithEvents Status_ColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    ''' <summary>
    ''' This one also ticks on the UI thread, so a long-running Tick handler blocks the form.
    ''' </summary>
    Friend WithEvents countdown_Timer As System.Windows.Forms.Timer
    Friend WithEvents Stop_ToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TipBackup_ToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents help_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents OpresteReimprospatareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents InregistreazaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ProgramatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents inchide_calculatorul_Label As System.Windows.Forms.Label
    Friend WithEvents MapeazaUnitateReteaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CodCalculatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents porneste_automat_Label As System.Windows.Forms.Label
    Friend WithEvents VizitatiSitulWebToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ZalrerelExpert_LinkLabel1 As System.Windows.Forms.LinkLabel

#Region " Config general, verificari & alte proceduri & functii "

    Public Const nume_aplicatie As String = "Zalrerel Backup"
    Public Const nu_dati_reply As String = "----------------------------------------------------------------------------------------------------------" & vbCrLf & "Acest e-mail a fost generat automat. Nu efectuati reply la acest mesaj, nu veti primi raspuns!"
    ''' <summary>
    ''' Shared, so every Form1 instance reads and changes this same Parametrii object.
    ''' </summary>
    Public Shared setari_backup_general As New Backup.Parametrii 'parametrii generali ai backup-ului (care nu tin de backup curent)

    ''' <summary>
    ''' Booleans declared here start as False until code sets them.
    ''' </summary>
    Public declansare_eroare_fatala_serializare As Boolean

    Public nume_fisier_log_aplicatie As String
    Public data_si_ora_cand_a_inceput_salvarea As String
    Public data_si_ora_Cand_a_inceput_salvarea_Forma_scurta As String

    'threaduri
    Private BackupThread As Threading.Thread
    Private _backupWorkerThread As Threading.Thread
    Private _backgroundThread As Threading.Thread
    Private _delayThread As Threading.Thread
    Private _isActive As Boolean

    ''' <summary>
    ''' Nothing until assigned, so code that appends to it must not run before it is created.
    ''' </summary>
    Public log_aplicatie_pt_email As System.Text.StringBuilder
    ''' <summary>
    ''' Shared, so a single handler is used by all Form1 instances.
    ''' </summary>
    Private Shared _logSink As LogMessageHandler
    Private _backupFinished As Boolean
    Private _currentRecipient As String
    Private _logFileInfo As System.IO.FileInfo
    ''' <summary>
    ''' Disposed in Dispose above. Code elsewhere must not close it while the form is still writing
    ''' to it.
    ''' </summary>
    Public scrie_in_log_aplicatie As System.IO.StreamWriter

    Private _timeStamper As DataTimp
    Private _isSyncBusy As Boolean
    Private _backupJob As Backup

    Private _closeRequested As Boolean
    ''' <summary>
    ''' All three variables are Strings and start as Nothing, not as empty strings.
    ''' </summary>
    Public parola_zip_noua, parola_ftp_noua, inter As String

    ''' <summary>
    ''' Holds DateTime.MinValue until a start time is assigned.
    ''' </summary>
    Private _startTime As System.DateTime
    Private _elapsedInterval As DataTimp.info_interval
    ''' <summary>
    ''' Starts at 0 until a delay is assigned.
    ''' </summary>
    Private _autoStartDelaySeconds As Integer
    Private _autoStartAborted As Boolean
    Private _autoStartPending As Boolean
    Private _isLogEnabled As Boolean
    Private _hasPendingWork As Boolean
    Public vine_de_pe_adaugare_in_lista As Boolean
    Private _isRunning As Boolean
    Private _isBackupRunning As Boolean
    Private _isCalculatingInfo As Boolean
    Private _autoStartTriggered As Boolean
    Private _isAutoStarting As Boolean
    Private _hasErrors As Boolean

    Private _formSize As Size
    Private _folderDialog As FolderBrowserDialog
    Private _fileDialog As OpenFileDialog

    Private _statusText As String
    Private _isLoaded As Boolean
    Public cale_aplicatie As String
    Public cale_fisiere_Setari As String
    Public cale_fisier_log_backup As String

    Private _helperForm As Decryptor

#End Region

End Class
