' Runs one configured backup of a directory or a single file, as a plain copy, a zip archive, a
' zip followed by an FTP upload, or a synchronization, and records how it ended. RunBackup is the
' entry point. It names and opens the text log, writes the settings in force, and hands the work
' to executa_backup, which builds the Copiere, ZIP, FTP or Sincronizare engine with log handlers
' attached. RunBackup then reads the engine's error counters to set the status, and writes and
' raises the summary built by ConstruiesteMesajFinal. SimulateBackup runs the engines in
' simulation mode and reports through its own event. All reports leave through Shared events, so
' every instance feeds the same subscribers.
Imports System.IO
Imports System.Text
Imports System.Globalization

''' <summary>
''' Marked Serializable so a configured backup can be saved together with its settings. The engine
''' fields are set back to Nothing at the end of every RunBackup, so outside a run they hold
''' nothing.
''' </summary>
<Serializable()> _
Public NotInheritable Class Backup : Inherits parametrii_generali

    ''' <summary>
    ''' The public delegate types give the signatures of the Shared events below. The private ones
    ''' are used only inside this class, to forward engine messages to the log file or to the
    ''' simulation text.
    ''' </summary>
    Public Delegate Sub BackupReportHandler(ByVal text As String)
    Public Delegate Sub SimulationReportHandler(ByVal text_simulare As String)
    ''' <summary>
    ''' Raised by executa_backup for an FTP backup: first with Zip and an empty text before
    ''' archiving, then with FTP and the formatted archive size before each upload attempt. A
    ''' listener can therefore tell which phase is running.
    ''' </summary>
    Public Delegate Sub FtpProgressHandler(ByVal tip_backup As BackupType, ByVal mesaj As String)
    Private Delegate Sub FtpFileSizeHandler(ByVal dimens_fisier_pefileserver_ftp As Double)
    Public Delegate Sub FtpInfoHandler(ByVal info As String)
    Private Delegate Sub SimulationMessageHandler(ByVal text_simulare As String)
    Private Delegate Sub BackupMessageHandler(ByVal text As String)
    ''' <summary>
    ''' Matches the five-argument overload of scrie_mesaj_in_log. Because of that, the same method
    ''' name binds to a different overload depending on which delegate type wraps it.
    ''' </summary>
    Private Delegate Sub SimulationInfoMessageHandler(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As Boolean)

    ''' <summary>
    ''' Shared events: a report from any Backup instance reaches every subscriber. A subscriber
    ''' stays referenced by the event until it is removed with the matching Unsubscribe method, so
    ''' long-lived forms must unsubscribe to be released.
    ''' </summary>
    Public Shared Event raport_final_backup As BackupReportHandler
    ''' <summary>
    ''' Carries the accumulated simulation text, or that text followed by an exception message, from
    ''' SimulateBackup.
    ''' </summary>
    Public Shared Event raport_final_simulare As SimulationReportHandler
    Public Shared Event ftp_pas As FtpProgressHandler
    ''' <summary>
    ''' Short status lines during FTP work: the wait before each retry, the start of remote
    ''' verification, and the start of the log upload.
    ''' </summary>
    Public Shared Event trimite_info_ftp As FtpInfoHandler

#Region "Proprietati"
    Private _este_unitate_mapata As Boolean

    ''' <summary>
    ''' One value shared by every instance. RunBackup appends it to the destination directory. The
    ''' shared constructor makes it empty, and with that value backups land directly in the
    ''' destination directory.
    ''' </summary>
    Private Shared _structura_directoare As String

    ''' <summary>
    ''' The folder the engines write into. RunBackup sets it to the destination plus the shared
    ''' structure string, and SimulateBackup sets it to the destination plus a timestamped name. Log
    ''' paths, copied trees and archive paths are all computed relative to it, so both runs set it
    ''' before anything else.
    ''' </summary>
    Private _destinatie_local_improvizatie As DirectoryInfo

    Private _este_marcat_pentru_backup As Boolean

    ''' <summary>
    ''' Chosen at the start of RunBackup. Its Length is also read when upload_fisier_log_ftp sends
    ''' the finished log over FTP.
    ''' </summary>
    Private _fisier_log As FileInfo

    ''' <summary>
    ''' Selects the engine in executa_backup and the status rules in RunBackup. FTP reuses the zip
    ''' path for archiving and then adds an upload. Sincronizare writes its log directly in the
    ''' destination directory, not in the local destination folder.
    ''' </summary>
    Public Enum BackupType
        Copiere = 0
        Zip = 1
        FTP = 2
        Sincronizare = 3
    End Enum

    Private _tip_backup As Backup.BackupType

    ''' <summary>
    ''' Outcome of a run. Neefectuat is the value until a run ends. Atentionari means the backup was
    ''' produced but some files were skipped for reasons the status tests treat as non-blocking.
    ''' Eroare is set whenever the result cannot be trusted.
    ''' </summary>
    Public Enum tip_status
        Ok = 0
        Atentionari = 1
        Eroare = 2
        Neefectuat = 3
    End Enum

    ''' <summary>
    ''' Every constructor sets this to Eroare, and incarca_arhiva_ftp resets it to Eroare before
    ''' each attempt. Only verifica_dimens_rezervata_pefileserver moves it to Ok; RunBackup then
    ''' merges it with the archive status.
    ''' </summary>
    Private _status_upload_ftp As Backup.tip_status

    ''' <summary>
    ''' Written by the status tests in RunBackup and by its Catch blocks. ConstruiesteMesajFinal
    ''' chooses its text from this value.
    ''' </summary>
    Private _status As Backup.tip_status

    ''' <summary>
    ''' Kept as text rather than a DateTime. It holds the word Neefectuat until a run ends, then a
    ''' time in a fixed day/month/year, 24-hour pattern.
    ''' </summary>
    Private _data_efectuarii As String

    Private _item_curent As Integer

    Private _index_grup As Integer

    Private _este_director As Boolean

    ''' <summary>
    ''' The writer is open only while RunBackup writes the log; after it is closed, the field still
    ''' holds the closed writer, which is not saved with the list.
    ''' </summary>
    <NonSerialized()> Private log As StreamWriter
    ''' <summary>
    ''' Collects simulation messages from the handlers and the summary written by SimulateBackup.
    ''' SimulateBackup empties it after each report it raises.
    ''' </summary>
    Private log_simulare As New StringBuilder()

    Private dimensiune_fisier_pe_server_ftp As Double = 0

    ''' <summary>
    ''' Snapshots taken with directoare.GetDirectorySummary or GetFileSummary. Each carries a
    ''' Timestamp, so pairs of them give the elapsed times printed in the final message. The
    ''' directory snapshots are used for directory sources and the _fisier snapshots for single
    ''' files.
    ''' </summary>
    Public info_sursa_inceput As directoare.info_director
    Public info_sursa_sfarsit As directoare.info_director
    Public info_Destinatie As directoare.info_director
    Public info_sursa_inceput_fisier As directoare.info_fisier
    Public info_sursa_sfarsit_fisier As directoare.info_fisier
    Public info_Destinatie_fisier As directoare.info_fisier
    ''' <summary>
    ''' After executa_backup finishes an FTP backup, this holds the archive snapshot taken before
    ''' the first upload. Its Timestamp is both the end of the archiving interval and the start of
    ''' the upload interval in the report.
    ''' </summary>
    Public info_destinatie_fisier_arhivare_ftp As directoare.info_fisier
    Public info_Destinatie_fisier_ftp As directoare.info_fisier

    ''' <summary>
    ''' Holds only the elapsed time computed last. RunBackup (for sync), SimulateBackup and
    ''' ConstruiesteMesajFinal each set it just before they read it.
    ''' </summary>
    Private interval As DataTimp.info_interval
    ''' <summary>
    ''' References to the engines of the current run. A field stays Nothing when the engine's
    ''' constructor threw, and RunBackup reports that as Eroare. RunBackup's Finally sets every one
    ''' of them back to Nothing, so the next run starts from Nothing again.
    ''' </summary>
    Private copiere_noua As Copiere
    Private zip_nou As ZIP
    Private sincronizare_noua As Sincronizare
    Private sincronizare_noua_preview As Sincronizare
    Private simulare_noua As Simulare
    Private ftp_nou As FTP
    Private ftp_nou_log As FTP

#End Region

    ''' <summary>
    ''' Options of one backup, created with the defaults shown and passed into the constructors.
    ''' Engine-specific settings live in the nested parameter objects, and executa_backup hands the
    ''' set matching the backup type to its engine.
    ''' </summary>
    <Serializable()> _
     Public Class Parametrii
        ''' <summary>
        ''' Written into the log header together with sterge_automat; this class only reports these
        ''' two values.
        ''' </summary>
        Public Property zile_stergere As Decimal = 7
        Public Property sterge_automat As Boolean = False

        Public Property sterge_Recycle_Bin As Boolean = True

        ''' <summary>
        ''' When False, no log file is opened and executa_backup attaches no message handlers. Any
        ''' message that still reaches scrie_mesaj_in_log is dropped, because the writer is then
        ''' Nothing or closed and write errors are swallowed.
        ''' </summary>
        Public Property scrie_log As Boolean = True
        ''' <summary>
        ''' The log is uploaded after it has been closed, using the program-wide FTP settings held
        ''' by Form1 and not this backup's parametrii_ftp.
        ''' </summary>
        Public Property upload_fisier_log_ftp As Boolean = False
        ''' <summary>
        ''' This flag, and afiseaza_fereastra_Atentionari below, only produce log header lines in
        ''' this class.
        ''' </summary>
        Public Property trimite_fisier_log_mail As Boolean = True
        Public Property include_in_log_info_sistem As Boolean = True

        Public Property afiseaza_fereastra_Atentionari As Boolean = False

        ''' <summary>
        ''' When set, executa_backup starts the path held in the matching actiunea_care_ruleaza_
        ''' property before or after the engine. The matching WaitForExit flag decides whether it
        ''' blocks until that process ends.
        ''' </summary>
        Public Property ruleaza_inainte As Boolean = False
        Public Property ruleaza_la_final As Boolean = False
        Public Property actiunea_care_ruleaza_inainte As String
        Public Property actiunea_care_ruleaza_la_final As String

        ''' <summary>
        ''' Both flags are passed to the engines and written to the log. numai_prin_vss goes to the
        ''' directory copy and to both ZIP constructors, but not to the single-file Copiere
        ''' constructor.
        ''' </summary>
        Public Property foloseste_VSS As Boolean = False
        Public Property numai_prin_vss As Boolean = False
        Public Property ruleaza_inainte_WaitForExit As Boolean = False
        Public Property ruleza_la_final_WaitForExit As Boolean = False
        Public Property lista_unitati_mapate As New List(Of Backup.unitatate_retea)

        ''' <summary>
        ''' Nested settings read by the engines. RunBackup and executa_backup also write run data
        ''' into them (source sizes, sync totals), so those values remain in the settings after a
        ''' run.
        ''' </summary>
        Public parametrii_copiere As New Copiere.parametrii
        Public parametrii_zip As New ZIP.Parametrii
        Public parametrii_ftp As New FTP.Parametrii
        Public parametrii_simulare As New Copiere.parametrii
        Public parametrii_sincronizare As New Sincronizare.Parametrii
    End Class

    ''' <summary>
    ''' A mapped network drive entry kept in Parametrii.lista_unitati_mapate. Only the drive name is
    ''' serialized. The DriveInfo is rebuilt from that name the first time GetDrive is called after
    ''' deserialization.
    ''' </summary>
    <Serializable()> _
    Public NotInheritable Class unitatate_retea
        ''' <summary>
        ''' NonSerialized because a DriveInfo describes a live drive; _nume_unitate carries the
        ''' drive's identity across serialization.
        ''' </summary>
        <NonSerialized()> Private _unitate As DriveInfo
        Private _nume_unitate As String
        Private _utilizator As String
        Private _parola As String
        Private _persistent As Boolean
        Private _cale_mapata As String
        Private _forteaza_mapare_la_inceperea_salvarii As Boolean

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Lazily rebuilds the DriveInfo from the stored name, for example after deserialization
        ''' left _unitate as Nothing. Returns Nothing when no drive name was ever stored.
        ''' </summary>
        Public Function GetDrive() As DriveInfo
            If _unitate Is Nothing And _nume_unitate IsNot Nothing Then _unitate = New DriveInfo(_nume_unitate)
            Return _unitate
        End Function

        ''' <summary>
        ''' Stores the drive's name next to the drive so GetDrive can rebuild it. Passing Nothing
        ''' clears the drive but keeps the earlier name, so a later GetDrive rebuilds the previous
        ''' drive from that name.
        ''' </summary>
        Public Sub SetDrive(ByVal value As DriveInfo)
            _unitate = value
            If value IsNot Nothing Then _nume_unitate = value.Name
        End Sub

        Public Function GetUser() As String
            Return _utilizator
        End Function

        Public Sub SetUser(ByVal value As String)
            _utilizator = value
        End Sub

        Public Function GetPassword() As String
            Return _parola
        End Function

        Public Sub SetPassword(ByVal value As String)
            _parola = value
        End Sub

        Public Function IsPersistent() As Boolean
            Return _persistent
        End Function

        Public Sub SetPersistent(ByVal value As Boolean)
            _persistent = value
        End Sub

        Public Function GetMappedPath() As String
            Return _cale_mapata
        End Function

        Public Sub SetMappedPath(ByVal value As String)
            _cale_mapata = value
        End Sub

        Public Function IsForcedMappingOnSave() As Boolean
            Return _forteaza_mapare_la_inceperea_salvarii
        End Function

        Public Sub SetForcedMappingOnSave(ByVal value As Boolean)
            _forteaza_mapare_la_inceperea_salvarii = value
        End Sub
    End Class

    ''' <summary>
    ''' Replaced by the constructor's argument. Only the parameterless constructor keeps this
    ''' default instance. The runs read it and also write sizes and totals into it.
    ''' </summary>
    Public param_backup As New Parametrii

    ''' <summary>
    ''' Forwarding targets bound to this instance's own methods by the directory and file
    ''' constructors. Engine handlers call transmite_mesaj_log, AfiseazaMesajeSimulare or
    ''' transmite_atentionare_simulare, which invoke these. The parameterless constructor leaves
    ''' them Nothing, so forwarding through an instance built that way finds no target.
    ''' </summary>
    Private var_delegat_mesaje_simulare As SimulationMessageHandler
    Private var_delegat_mesaje As BackupMessageHandler
    Private var_delegat_mesaje_info_simulare As SimulationInfoMessageHandler
    Private var_delegat_dimensiune_fisier_pe_server_ftp As FtpFileSizeHandler

#Region "Constructori"
    ''' <summary>
    ''' Runs once, before the class is first used. It gives the shared structure string a
    ''' non-Nothing value, because Path.Combine in RunBackup throws ArgumentNullException when its
    ''' second argument is Nothing.
    ''' </summary>
    Shared Sub New()
        SetDirectoryStructure(String.Empty)
    End Sub

    ''' <summary>
    ''' Sets every status field to its not-yet-run value, records the directory as the source and
    ''' adopts param as the settings object. The type always starts as Copiere; any other type is
    ''' chosen later with SetBackupType.
    ''' </summary>
    Public Sub New(ByVal director As DirectoryInfo, ByVal param As Parametrii)
        MyBase.New()

        Me.SetUnitMapped(False)
        Me.SetMarkedForBackup(False)
        Me.SetBackupType(Backup.BackupType.Copiere)
        Me.SetFtpUploadStatus(Backup.tip_status.Eroare)
        Me.SetStatus(Backup.tip_status.Neefectuat)
        ' The date text starts as the word Neefectuat, not a date. Callers of GetPerformedDate get
        ' that word until a run ends.
        Me.SetPerformedDate("Neefectuat")
        Me.SetCurrentItem(0)
        Me.SetGroupIndex(0)

        ' SourceDirectory and SetIsDirectory(True) decide the source: RunBackup, executa_backup
        ' and ConstruiesteMesajFinal take their directory branches when IsDirectory is True.
        Me.SourceDirectory(director)
        Me.SetIsDirectory(True)
        Me.param_backup = param

        Select Case Me.GetBackupType
            Case Backup.BackupType.Copiere
                Me.param_backup.parametrii_simulare = param_backup.parametrii_copiere

            Case Backup.BackupType.Zip
                Me.param_backup.parametrii_zip = param_backup.parametrii_zip

            Case Backup.BackupType.FTP
                Me.param_backup.parametrii_ftp = param_backup.parametrii_ftp

            Case Backup.BackupType.Sincronizare
                Me.param_backup.parametrii_sincronizare = param_backup.parametrii_sincronizare
        End Select

        ' Both fields bind to scrie_mesaj_in_log, and the delegate type picks the overload. The
        ' one-argument overload writes to the log file; the five-argument overload appends to the
        ' simulation text and shows a message box.
        Me.var_delegat_mesaje = New BackupMessageHandler(AddressOf Me.scrie_mesaj_in_log)
        Me.var_delegat_mesaje_info_simulare = New SimulationInfoMessageHandler(AddressOf Me.scrie_mesaj_in_log)
        ' Simulation warnings and errors arrive through AfiseazaMesajeSimulare and are appended,
        ' one line each, to log_simulare through this delegate.
        Me.var_delegat_mesaje_simulare = New SimulationMessageHandler(AddressOf Me.afiseaza_info_simulare_salvari)
        Me.var_delegat_dimensiune_fisier_pe_server_ftp = New FtpFileSizeHandler(AddressOf Me.transmite_dimensiune_fisier_pe_server_ftp)
    End Sub

    ''' <summary>
    ''' Same setup as the directory constructor, but it records a file and sets IsDirectory False,
    ''' which steers every run method to its single-file branch.
    ''' </summary>
    Public Sub New(ByVal fisier As FileInfo, ByVal param As Parametrii)
        MyBase.New()

        Me.SetUnitMapped(False)
        Me.SetMarkedForBackup(False)
        Me.SetBackupType(Backup.BackupType.Copiere)
        Me.SetFtpUploadStatus(Backup.tip_status.Eroare)
        Me.SetStatus(Backup.tip_status.Neefectuat)
        Me.SetPerformedDate("Neefectuat")
        Me.SetCurrentItem(0)
        Me.SetGroupIndex(0)

        Me.SourceFile(fisier)
        Me.SetIsDirectory(False)
        Me.param_backup = param

        Select Case Me.GetBackupType
            Case Backup.BackupType.Copiere
                Me.param_backup.parametrii_simulare = param_backup.parametrii_copiere

            Case Backup.BackupType.Zip
                Me.param_backup.parametrii_zip = param_backup.parametrii_zip

            Case Backup.BackupType.FTP
                Me.param_backup.parametrii_ftp = param_backup.parametrii_ftp
        End Select

        Me.var_delegat_mesaje = New BackupMessageHandler(AddressOf Me.scrie_mesaj_in_log)
        Me.var_delegat_mesaje_info_simulare = New SimulationInfoMessageHandler(AddressOf Me.scrie_mesaj_in_log)
        Me.var_delegat_mesaje_simulare = New SimulationMessageHandler(AddressOf Me.afiseaza_info_simulare_salvari)
        Me.var_delegat_dimensiune_fisier_pe_server_ftp = New FtpFileSizeHandler(AddressOf Me.transmite_dimensiune_fisier_pe_server_ftp)
    End Sub

    ''' <summary>
    ''' Sets only the status fields. The source, the default param_backup and the Nothing forwarding
    ''' delegates are left as they are.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Me.SetUnitMapped(False)
        Me.SetMarkedForBackup(False)
        Me.SetBackupType(Backup.BackupType.Copiere)
        Me.SetFtpUploadStatus(Backup.tip_status.Eroare)
        Me.SetStatus(Backup.tip_status.Neefectuat)
        Me.SetPerformedDate("Neefectuat")
        Me.SetCurrentItem(0)
        Me.SetGroupIndex(0)
    End Sub
#End Region

#Region "Evenimente"
    ''' <summary>
    ''' Wrappers over AddHandler and RemoveHandler, so code outside the class can attach to the
    ''' Shared events. Adding the same handler twice makes it run twice per event, and each
    ''' Unsubscribe removes one occurrence.
    ''' </summary>
    Public Shared Sub SubscribeFinalBackupReport(ByVal handler As BackupReportHandler)
        AddHandler raport_final_backup, handler
    End Sub

    Public Shared Sub UnsubscribeFinalBackupReport(ByVal handler As BackupReportHandler)
        RemoveHandler raport_final_backup, handler
    End Sub

    Public Shared Sub SubscribeFinalSimulationReport(ByVal handler As SimulationReportHandler)
        AddHandler raport_final_simulare, handler
    End Sub

    Public Shared Sub UnsubscribeFinalSimulationReport(ByVal handler As SimulationReportHandler)
        RemoveHandler raport_final_simulare, handler
    End Sub

    Public Shared Sub SubscribeFtpProgress(ByVal handler As FtpProgressHandler)
        AddHandler ftp_pas, handler
    End Sub

    Public Shared Sub UnsubscribeFtpProgress(ByVal handler As FtpProgressHandler)
        RemoveHandler ftp_pas, handler
    End Sub

    Public Shared Sub SubscribeFtpInfo(ByVal handler As FtpInfoHandler)
        AddHandler trimite_info_ftp, handler
    End Sub

    Public Shared Sub UnsubscribeFtpInfo(ByVal handler As FtpInfoHandler)
        RemoveHandler trimite_info_ftp, handler
    End Sub
#End Region

#Region "Accesori"
    Public Function IsUnitMapped() As Boolean
        Return _este_unitate_mapata
    End Function

    Public Sub SetUnitMapped(ByVal value As Boolean)
        _este_unitate_mapata = value
    End Sub

    Public Shared Function GetDirectoryStructure() As String
        Return _structura_directoare
    End Function

    Public Shared Sub SetDirectoryStructure(ByVal value As String)
        _structura_directoare = value
    End Sub

    Public Function GetLocalDestination() As DirectoryInfo
        Return _destinatie_local_improvizatie
    End Function

    Public Sub SetLocalDestination(ByVal value As DirectoryInfo)
        _destinatie_local_improvizatie = value
    End Sub

    Public Function IsMarkedForBackup() As Boolean
        Return _este_marcat_pentru_backup
    End Function

    Public Sub SetMarkedForBackup(ByVal value As Boolean)
        _este_marcat_pentru_backup = value
    End Sub

    Public Function GetLogFile() As FileInfo
        Return _fisier_log
    End Function

    Public Sub SetLogFile(ByVal value As FileInfo)
        _fisier_log = value
    End Sub

    Public Function GetBackupType() As Backup.BackupType
        Return _tip_backup
    End Function

    Public Sub SetBackupType(ByVal value As Backup.BackupType)
        _tip_backup = value
    End Sub

    Public Function GetFtpUploadStatus() As Backup.tip_status
        Return _status_upload_ftp
    End Function

    Public Sub SetFtpUploadStatus(ByVal value As Backup.tip_status)
        _status_upload_ftp = value
    End Sub

    Public Function GetStatus() As Backup.tip_status
        Return _status
    End Function

    Public Sub SetStatus(ByVal value As Backup.tip_status)
        _status = value
    End Sub

    Public Function GetPerformedDate() As String
        Return _data_efectuarii
    End Function

    Public Sub SetPerformedDate(ByVal value As String)
        _data_efectuarii = value
    End Sub

    Public Function GetCurrentItem() As Integer
        Return _item_curent
    End Function

    Public Sub SetCurrentItem(ByVal value As Integer)
        _item_curent = value
    End Sub

    Public Function GetGroupIndex() As Integer
        Return _index_grup
    End Function

    Public Sub SetGroupIndex(ByVal value As Integer)
        _index_grup = value
    End Sub

    Public Function IsDirectory() As Boolean
        Return _este_director
    End Function

    Public Sub SetIsDirectory(ByVal value As Boolean)
        _este_director = value
    End Sub
#End Region

    ''' <summary>
    ''' Runs one backup and leaves its outcome in the status, FTP upload status and performed-date
    ''' fields. The local destination is computed first because the log path and every destination
    ''' check derive from it. The log header is written before executa_backup so engine messages
    ''' follow it, and the statuses are decided from the engine counters afterwards. Early Exit Sub
    ''' paths set Eroare and the date but skip the final message and event; the Finally still closes
    ''' the log and clears the engines.
    ''' </summary>
    Public Sub RunBackup()
        ' With an empty structure string the destination stays as it is: D:\Backups stays
        ' D:\Backups, while a value of Set1 gives D:\Backups\Set1.
        Me.SetLocalDestination(New DirectoryInfo(Path.Combine(Me.DestinationDirectory.FullName, GetDirectoryStructure())))

        Try
            ' The log name is "Log <type> - <source name>.txt". A drive root such as C:\ has a
            ' Name equal to its Root text, and its ':' and '\' cannot be used in a file name, so
            ' only the first character is kept: a Copiere of C:\ logs to "Log Copiere - C.txt".
            If Me.GetBackupType <> Backup.BackupType.Sincronizare Then
                If Me.IsDirectory Then
                    If Me._sursa.Name = Me._sursa.Root.ToString Then
                        Me.SetLogFile(New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName,
                                                                "Log " & Me.GetBackupType.ToString & " - " & Me.SourceDirectory.Name(0) & ".txt")))
                    Else
                        Me.SetLogFile(New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName,
                                                                "Log " & Me.GetBackupType.ToString & " - " & Me._sursa.Name & ".txt")))
                    End If
                Else
                    ' A single file keeps its full name with extension, so report.docx archived
                    ' with Zip logs to "Log Zip - report.docx.txt" inside the local destination.
                    Me.SetLogFile(New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName,
                                                            "Log " & Me.GetBackupType.ToString & " - " & Me._fisier_sursa.Name & ".txt")))
                End If
            ElseIf Me._sursa.Name = Me._sursa.Root.ToString Then
                Me.SetLogFile(New FileInfo(Path.Combine(Me.DestinationDirectory.FullName,
                                                        "Log " & Me.GetBackupType.ToString & " - " & Me._sursa.Name(0) & ".txt")))
            Else
                Me.SetLogFile(New FileInfo(Path.Combine(Me.DestinationDirectory.FullName,
                                                        "Log " & Me.GetBackupType.ToString & " - " & Me._sursa.Name & ".txt")))
            End If


            If Me.param_backup.scrie_log Then
                ' A writer left over from an earlier run is closed and dropped first. The new
                ' StreamWriter then creates or overwrites the file, so each run starts a fresh log
                ' under the same name.
                If Me.log IsNot Nothing Then
                    Me.log.Close()
                    Me.log = Nothing
                End If

                Me.log = New StreamWriter(Me.GetLogFile.FullName)
                ' AutoFlush sends every line to disk at once, so whatever was written before an
                ' exception or an early Exit Sub is kept in the file.
                Me.log.AutoFlush = True

                ' The header records the program version and the settings in force. It is built
                ' only from settings and parameters, never from the result of this run.
                log.WriteLine("Zalrerel Backup " & My.Application.Info.Version.ToString)
                log.WriteLine("Zalrerel este o aplicatie free si Open Source, a carei utilizare presupune acceptarea termenilor si conditiilor mentionate in licenta")
                log.WriteLine()
                log.WriteLine("-------------------------------------------")
                log.WriteLine("INFORMATII DESPRE BACKUP MANAGER")

                ' An empty location description is logged as unspecified rather than as a blank
                ' line.
                If My.Settings.aplicatie_descriere_locatie <> String.Empty Then
                    log.WriteLine(My.Settings.aplicatie_descriere_locatie)
                Else
                    log.WriteLine("Locatie: Nespecificat")
                End If

                log.WriteLine("-------------------------------------------")
                log.WriteLine()
                log.WriteLine()
                log.WriteLine("-------------------------------------------")
                log.WriteLine("INFORMATII PARAMETRII")

                If My.Settings.inchide_calculatorul Then
                    log.WriteLine("Inchide calculatorul dupa terminarea backup-ului")
                End If

                If Me.GetBackupType <> Backup.BackupType.Sincronizare Then
                    ' Automatic deletion does not apply to synchronization, so its line is written
                    ' for the other three types only.
                    If Not Me.param_backup.sterge_automat Then
                        log.WriteLine("Nu sterge automat salvari")
                    Else
                        log.WriteLine("Sterge automat salvari mai vechi de " &
                                      Me.param_backup.zile_stergere.ToString & " zile")
                    End If
                End If

                ' The mail flags are tested in this order, and only the first one that is True is
                ' logged. When none is set, no mail line is written.
                If My.Settings.mail_trimite Then
                    log.WriteLine("Trimite mesaj prin e-mail daca backup-ul este reusit")

                ElseIf My.Settings.mail_nu_trimite Then
                    log.WriteLine("Nu trimite mesaj prin e-mail")

                ElseIf My.Settings.mail_eroare Then
                    log.WriteLine("Trimite mesaj prin e-mail doar pentru backup-urile care au terminat cu eroare")

                ElseIf My.Settings.mail_eroare_atentionari Then
                    log.WriteLine("Trimite mesaj prin e-mail pentru backup-urile care au terminat cu erori sau cu atentionari")

                End If

                ' Three outcomes: with mail turned off nothing about the attachment is written;
                ' otherwise the line follows trimite_fisier_log_mail.
                If Me.param_backup.trimite_fisier_log_mail And Not My.Settings.mail_nu_trimite Then
                    log.WriteLine("Trimite fisier log prin e-mail cand trimite mesaj")
                ElseIf My.Settings.mail_nu_trimite Then
                Else
                    log.WriteLine("Nu trimite fisier log prin e-mail cand trimite mesaj")
                End If

                If Me.param_backup.upload_fisier_log_ftp Then
                    log.WriteLine("Upload fisier log pe ftp")
                Else
                    log.WriteLine("Nu face upload la fisier log pe ftp")
                End If

                If Me.param_backup.afiseaza_fereastra_Atentionari Then
                    log.WriteLine("Se afiseaza intotdeauna fereastra Atentionari la sfarsitul backup-ului")
                Else
                    log.WriteLine("Nu se afiseaza fereastra Atentionari")
                End If

                If My.Settings.aplicatie_afis_mesaj_eroare Then
                    log.WriteLine("Se afiseaza automat mesajul de eroare cu detalii despre eroarea aparuta in backup")
                Else
                    log.WriteLine("Nu se afiseaza automat mesajul de eroare cu detalii despre eroarea aparuta in backup")
                End If

                If Me.param_backup.ruleaza_inainte Then
                    log.WriteLine("Se ruleaza " + Me.param_backup.actiunea_care_ruleaza_inainte + " inainte de inceperea backup-ului")
                Else
                    log.WriteLine("Nu se ruleaza nimic inainte de inceperea backup-ului")
                End If

                If Me.param_backup.ruleaza_la_final Then
                    log.WriteLine("Se ruleaza " + Me.param_backup.actiunea_care_ruleaza_la_final + " la sfarsitul backup-ului")
                Else
                    log.WriteLine("Nu se ruleaza nimic la final de backup")
                End If

                ' The Windows transfer mode is the plain .NET copy, so it gets two fixed lines and
                ' skips the VSS flags. Any other mode logs foloseste_VSS and numai_prin_vss as
                ' configured.
                If Me.param_backup.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Windows Then
                    log.WriteLine("Foloseste metoda normala de copiere din framework-ul .NET")
                    log.WriteLine("Salvarile nu sunt protejate prin metoda VSS din Windows")
                Else
                    If Me.param_backup.foloseste_VSS Then
                        log.WriteLine("Foloseste salvari cu protectia VSS din Windows")
                    Else
                        log.WriteLine("Nu foloseste salvari cu protectia VSS din Windows")
                    End If

                    If Me.param_backup.numai_prin_vss Then
                        log.WriteLine("Accepta numai copiere prin VSS")
                    Else
                        log.WriteLine("Accepta copiere normala daca copierea prin VSS esueaza")
                    End If
                End If

                log.WriteLine("-------------------------------------------")
                log.WriteLine()
                log.WriteLine()
                log.WriteLine("-------------------------------------------")
                ' Write rather than WriteLine keeps the label and the type name on one line.
                log.Write("Tip backup: ")

                If Me.GetBackupType = Backup.BackupType.Copiere Then
                    log.WriteLine(Backup.BackupType.Copiere.ToString)

                    ' Combinat and Normal both log as the combined VSS and normal method. With
                    ' numai_prin_vss set, the stream access and sharing options are not logged and
                    ' fixed exclusive-read lines are written instead.
                    If Me.param_backup.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Combinat Or
                        Me.param_backup.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Normal Then

                        log.WriteLine("Metoda de copiere folosita: VSS combinat copiere normala")
                        log.WriteLine("Marja spatiu liber: " & Me.param_backup.parametrii_copiere.marja_spatiu_liber_pe_disc_MB.ToString & " MB")

                        If Not Me.param_backup.numai_prin_vss Then
                            If Me.param_backup.parametrii_copiere.verifica_crc32_copiere Then
                                log.WriteLine("Verifica fiecare byte copiat de pe DD")
                            Else
                                log.WriteLine("Verifica numai biti care se presupune ca au fost modificati")
                            End If

                            ' Only Read and ReadWrite are logged. Any other access or sharing
                            ' value produces no line, so a missing line means a value other than
                            ' these two.
                            If Me.param_backup.parametrii_copiere.parametrii_stream_sursa.GetFileAccess() = FileAccess.Read Then
                                log.WriteLine("Deschide fisierele in modul FileAccess.Read")
                            ElseIf Me.param_backup.parametrii_copiere.parametrii_stream_sursa.GetFileAccess() = FileAccess.ReadWrite Then
                                log.WriteLine("Deschide fisierele in modul FileAccess.ReadWrite")
                            End If

                            If Me.param_backup.parametrii_copiere.parametrii_stream_sursa.GetFileShare() = FileShare.Read Then
                                log.WriteLine("Deschide fisierele permitand accesul fisierlui in modul FileShare.Read")
                            ElseIf Me.param_backup.parametrii_copiere.parametrii_stream_sursa.GetFileShare() = FileShare.ReadWrite Then
                                log.WriteLine("Deschide fisierele permitand accesul fisierului in modul FileShare.ReadWrite")
                            End If
                        Else
                            log.WriteLine("Deschide fisierele cu FileAccess = Read si in exclusivitate partaj (FileShare.None)")
                            log.WriteLine("Fisierele sunt modificate cu FileAttributes.Temporary")
                            log.WriteLine("Dupa inchidere fisierele sunt sterse")
                        End If

                    ElseIf Me.param_backup.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Windows Then
                        log.WriteLine("Metoda de copiere folosita: copiere normala NET")
                        log.WriteLine("Marja spatiu liber: " & Me.param_backup.parametrii_copiere.marja_spatiu_liber_pe_disc_MB.ToString & " MB")
                        log.WriteLine("Deschide fisierele cu FileAccess = Read si in exclusivitate partaj (FileShare.None)")
                        log.WriteLine("Fisierele sunt modificate cu FileAttributes.Temporary")
                        log.WriteLine("Dupa inchidere fisierele sunt sterse")
                    End If

                ElseIf Me.GetBackupType = Backup.BackupType.Zip Or Me.GetBackupType = Backup.BackupType.FTP Then
                    log.WriteLine("Zip")
                    log.WriteLine("Nivel compresie: " & Me.param_backup.parametrii_zip.nivel_compresie.ToString)

                    If Me.param_backup.parametrii_zip.parola_zip <> String.Empty Then
                        log.WriteLine("Parola setata pentru fisier arhiva")
                    Else
                        log.WriteLine("Nu este setata nici o parola pentru fisier arhiva")
                    End If

                    log.WriteLine("Marja spatiu liber: " & Me.param_backup.parametrii_zip.marja_spatiu_liber_pe_disc_MB.ToString & " MB")

                    ' With numai_prin_vss set, the source stream options are replaced by the fixed
                    ' lines about temporary files, as in the copy section.
                    If Not Me.param_backup.numai_prin_vss Then

                        If Me.param_backup.parametrii_zip.parametrii_stream_sursa.GetFileAccess() = FileAccess.Read Then
                            log.WriteLine("Deschide fisierele in modul FileAccess.Read")
                        ElseIf Me.param_backup.parametrii_zip.parametrii_stream_sursa.GetFileAccess() = FileAccess.ReadWrite Then
                            log.WriteLine("Deschide fisierele in modul FileAccess.ReadWrite")
                        End If

                        If Me.param_backup.parametrii_zip.parametrii_stream_sursa.GetFileShare() = FileShare.Read Then
                            log.WriteLine("Deschide fisierele permitand accesul fisierlui in modul FileShare.Read")
                        ElseIf Me.param_backup.parametrii_zip.parametrii_stream_sursa.GetFileShare() = FileShare.ReadWrite Then
                            log.WriteLine("Deschide fisierele permitand accesul fisierului in modul FileShare.ReadWrite")
                        End If

                    Else
                        log.WriteLine("Fisierele sunt modificate cu FileAttributes.Temporary")
                        log.WriteLine("Dupa inchidere fisierele sunt sterse")
                    End If

                    If Me.GetBackupType = Backup.BackupType.FTP Then
                        log.WriteLine()
                        log.WriteLine("Ftp")
                        ' Server, user and identification label are logged as configured; the
                        ' directory and protocol lines are fixed.
                        log.WriteLine("Server: " + Me.param_backup.parametrii_ftp.server_ftp)
                        log.WriteLine("Utilizator: " + Me.param_backup.parametrii_ftp.utilizator)
                        log.WriteLine("Director ftp: -")
                        log.WriteLine("Eticheta identificare: " + Me.param_backup.parametrii_ftp.eticheta_identificare)

                        If Me.param_backup.parametrii_ftp.eticheta_anlunazi Then
                            log.WriteLine("Eticheta data ca an_luna_zi")
                        Else
                            log.WriteLine("Eticheta data ca zi_luna_an")
                        End If

                        If Me.param_backup.parametrii_ftp.eticheta_oraminute Then
                            log.WriteLine("Eticheta data cu ore[h]_minute")
                        Else
                            log.WriteLine("Eticheta data cu ore_minute")
                        End If

                        log.WriteLine("Protocol: -")
                        log.WriteLine("Timeout: " & Me.param_backup.parametrii_ftp.timeout.ToString & " secunde")

                        If Me.param_backup.parametrii_ftp.pasiv Then
                            log.WriteLine("Modul ftp pasiv")
                        Else
                            log.WriteLine("Modul ftp activ")
                        End If

                        log.WriteLine("Upload")

                        ' The retry wait is logged in minutes; executa_backup multiplies it by 60
                        ' for Dormi.
                        If Me.param_backup.parametrii_ftp.reincerca_upload Then
                            log.WriteLine("Se reincearca upload")
                            log.WriteLine("Numar reincercari: " & Me.param_backup.parametrii_ftp.nr_reincercari_upload.ToString)
                            log.WriteLine("Interval de reincercare: " & Me.param_backup.parametrii_ftp.interval_astepare_reincercare_upload.ToString & " minute")
                        Else
                            log.WriteLine("Nu se reincearca upload in cazul in care apare eroare initial")
                        End If

                        ' States whether the CRC32 comparison in
                        ' verifica_dimens_rezervata_pefileserver will take part after the size
                        ' check.
                        If Me.param_backup.parametrii_ftp.VerifyCrc32 Then
                            log.WriteLine("Verifica CRC32 dupa upload")
                        Else
                            log.WriteLine("Nu verifica CRC32 dupa upload")
                        End If

                    End If
                ElseIf Me.GetBackupType = Backup.BackupType.Sincronizare Then
                    ' Synchronization logs its exclusion filters, its free-space margin and
                    ' whether VSS protection is on, in that order.
                    log.WriteLine("Sincronizare")

                    log.WriteLine("Metode folosite la sincronizare")

                    If Me.param_backup.parametrii_sincronizare.exclude_fisiere_ascunse Then
                        log.WriteLine("Foldere si fisiere ascunse excluse")
                    Else
                        log.WriteLine("Foldere si fisiere ascunse incluse")
                    End If

                    If Me.param_backup.parametrii_sincronizare.exclude_fisiere_sistem Then
                        log.WriteLine("Foldere si fisiere de sistem excluse")
                    Else
                        log.WriteLine("Foldere si fisiere de sistem incluse")
                    End If

                    If Me.param_backup.parametrii_sincronizare.exclude_fisiere_readonly Then
                        log.WriteLine("Fisiere readonly excluse")
                    Else
                        log.WriteLine("Fisiere readonly incluse")
                    End If

                    log.WriteLine()

                    log.WriteLine("Marja spatiu liber: " & Me.param_backup.parametrii_sincronizare.marja_spatiu_liber_pe_disc_MB & " MB")

                    log.WriteLine("Metode protectie fisiere")

                    ' This option is also the one RunBackup tests when it chooses the sync status
                    ' rules.
                    If Me.param_backup.parametrii_sincronizare.optiune_foloseste_vss Then
                        log.WriteLine("Foloseste metoda de protectie VSS")
                    Else
                        log.WriteLine("Fara metoda de protectie VSS")
                    End If

                    log.WriteLine("Foloseste metode avansate de verificare pentru comparare fisiere")

                End If

                ' Closes the parameter block. Engine messages written by the handlers follow it in
                ' the file.
                log.WriteLine("-------------------------------------------")
                log.WriteLine()
                log.WriteLine()

            End If

            ' Directory copy. Snapshots of the source taken before and after the engine run
            ' bracket the copy, and their timestamps become the backup time in the final message.
            ' The start snapshot is given to the engine through parametrii_copiere.info_sursa
            ' before the engine is built.
            If Me.GetBackupType = Backup.BackupType.Copiere Then
                If Me.IsDirectory Then

                    Me.info_sursa_inceput = directoare.GetDirectorySummary(Me._sursa.FullName)

                    Me.param_backup.parametrii_copiere.info_sursa = Me.info_sursa_inceput
                    Me.executa_backup()
                    Me.info_sursa_sfarsit = directoare.GetDirectorySummary(Me._sursa.FullName)

                    ' Each outer test that fails ends the run at once as Eroare. The tests are:
                    ' both drives ready, an engine exists (its constructor did not throw inside
                    ' executa_backup), no general engine error, and a copied folder named after
                    ' the source exists under the local destination.
                    If New DriveInfo(Me._sursa.Root.Name).IsReady And New DriveInfo(Me._destinatie.Root.Name).IsReady Then
                        If copiere_noua IsNot Nothing Then
                            If Not copiere_noua.exceptii.eroare_generala Then

                                If New DirectoryInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, Me._sursa.Name)).Exists And Not copiere_noua Is Nothing Then
                                    ' The destination snapshot is used both for the size test
                                    ' below and for the structure check line in the final message.
                                    Me.info_Destinatie = directoare.GetDirectorySummary(Path.Combine(Me._destinatie_local_improvizatie.FullName, Me._sursa.Name))

                                    ' And binds tighter than Or, so this reads as (both sizes
                                    ' non-zero) or (both sizes zero). A 10 MB source that left an
                                    ' empty destination fails the test and is Eroare; an empty
                                    ' source copied to an empty folder passes.
                                    If Not Me.info_Destinatie.dimensiune = 0 And Not Me.info_sursa_inceput.dimensiune = 0 Or Me.info_Destinatie.dimensiune = 0 And Me.info_sursa_inceput.dimensiune = 0 Then
                                        ' The first term is the blocked-file balance: all blocked
                                        ' files plus blocked source files, minus those recovered
                                        ' through VSS. With 3 + 1 blocked and 4 VSS successes the
                                        ' balance is 0 and does not prevent Ok. Any non-zero
                                        ' balance, a negative one included, counts as an error.
                                        If copiere_noua.exceptii.eroare_fisiere_blocate_total + copiere_noua.exceptii.eroare_fisiere_blocate_sursa - copiere_noua.nr_fisiere_succes_vss = 0 And
                                           copiere_noua.exceptii.eroare_fisiere_calea_destinatie_blocata = 0 And
                                           copiere_noua.exceptii.eroare_calea_destinatie_existenta = 0 And
                                           copiere_noua.exceptii.eroare_fisier_sursa_nu_exista = 0 And
                                           copiere_noua.exceptii.eroare_cale_sursa_prea_lunga = 0 And
                                           copiere_noua.exceptii.eroare_calea_destinatie_sursa_invalida = 0 And
                                           copiere_noua.exceptii.eroare_cale_destinatie_prea_lunga = 0 And
                                           copiere_noua.exceptii.eroare_fisier_sursa_blocat = 0 And
                                           copiere_noua.nr_fisiere_fail_vss = 0 And
                                           copiere_noua.exceptii.eroare_timeout_fisier = 0 And
                                           Not copiere_noua.exceptii.eroare_cale_relativa_prea_lunga And
                                           Not copiere_noua.exceptii.eroare_folder_out_of_space And
                                           copiere_noua.exceptii.eroare_fisiere_fail_vss_canceled = 0 And
                                           Not copiere_noua.eroare_la_montare_vss Then
                                            ' Ok only when the balance is zero and every counter
                                            ' and flag in the test is clear.
                                            Me.SetStatus(Backup.tip_status.Ok)
                                        ElseIf Not copiere_noua.exceptii.eroare_fisiere_blocate_total + copiere_noua.exceptii.eroare_fisiere_blocate_sursa - copiere_noua.nr_fisiere_succes_vss = 0 Or
                                               Not copiere_noua.exceptii.eroare_fisiere_calea_destinatie_blocata = 0 Or
                                               Not copiere_noua.exceptii.eroare_calea_destinatie_existenta = 0 Or
                                               Not copiere_noua.exceptii.eroare_timeout_fisier = 0 Or
                                               copiere_noua.exceptii.eroare_cale_relativa_prea_lunga Or
                                               Not copiere_noua.exceptii.eroare_fisier_sursa_blocat = 0 Or
                                               copiere_noua.exceptii.eroare_folder_out_of_space Or
                                               Not copiere_noua.exceptii.eroare_fisiere_fail_vss_canceled = 0 Or
                                               copiere_noua.eroare_la_montare_vss Then
                                            ' Checked before the warning set, so a run that has
                                            ' both a blocked destination and a missing source file
                                            ' ends as Eroare.
                                            Me.SetStatus(Backup.tip_status.Eroare)
                                        ElseIf Not copiere_noua.exceptii.eroare_fisier_sursa_nu_exista = 0 Or
                                               Not copiere_noua.exceptii.eroare_cale_sursa_prea_lunga = 0 Or
                                               Not copiere_noua.exceptii.eroare_calea_destinatie_sursa_invalida = 0 Or
                                               Not copiere_noua.exceptii.eroare_cale_destinatie_prea_lunga = 0 Or
                                               Not copiere_noua.nr_fisiere_fail_vss = 0 Then
                                            ' Only missing source files, source or destination
                                            ' paths that are too long, invalid paths and failed
                                            ' VSS copies lead to Atentionari. Together the three
                                            ' branches cover every combination, since each counter
                                            ' from the Ok test appears in one of them.
                                            Me.SetStatus(Backup.tip_status.Atentionari)
                                        End If
                                    Else
                                        Me.SetStatus(Backup.tip_status.Eroare)
                                    End If

                                Else
                                    Me.SetStatus(Backup.tip_status.Eroare)
                                    Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                    Exit Sub
                                End If

                            Else
                                Me.SetStatus(Backup.tip_status.Eroare)
                                Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                Exit Sub
                            End If

                        Else
                            Me.SetStatus(Backup.tip_status.Eroare)
                            Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                            Exit Sub
                        End If

                    Else
                        Me.SetStatus(Backup.tip_status.Eroare)
                        Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                        Exit Sub
                    End If

                ElseIf Not Me.IsDirectory Then

                    ' Single file: the destination file path is recorded before the run because
                    ' the checks afterwards test that file for existence.
                    Me.DestinationFile(New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, Me._fisier_sursa.Name)))

                    Me.info_sursa_inceput_fisier = directoare.GetFileSummary(Me._fisier_sursa.FullName)

                    ' For a file only the size is copied into the engine's info_sursa, not the
                    ' whole snapshot.
                    Me.param_backup.parametrii_copiere.info_sursa.dimensiune = Me.info_sursa_inceput_fisier.dimensiune

                    Me.executa_backup()

                    ' The same outer gates as the directory copy, but the existence test is made
                    ' on the single destination file.
                    If New DriveInfo(Me._fisier_sursa.Directory.Root.Name).IsReady And New DriveInfo(Me._fisier_destinatie.Directory.Root.Name).IsReady Then
                        If copiere_noua IsNot Nothing Then
                            If Not copiere_noua.exceptii.eroare_generala Then

                                If Me._fisier_destinatie.Exists And Not copiere_noua Is Nothing Then
                                    ' The end snapshot of the source is taken only on this path,
                                    ' so the early exits leave it from any earlier run.
                                    Me.info_sursa_sfarsit_fisier = directoare.GetFileSummary(Me._fisier_sursa.FullName)
                                    Me.info_Destinatie_fisier = directoare.GetFileSummary(Me._fisier_destinatie.FullName)

                                    If Not Me.info_Destinatie_fisier.dimensiune = 0 And Not Me.info_sursa_inceput_fisier.dimensiune = 0 Or Me.info_Destinatie_fisier.dimensiune = 0 And Me.info_sursa_inceput_fisier.dimensiune = 0 Then
                                        ' A single-file copy has no Atentionari outcome: any
                                        ' non-zero counter or set flag, including those that give
                                        ' only warnings for directories, makes it Eroare. The
                                        ' blocked-file balance is not part of this test.
                                        If copiere_noua.exceptii.eroare_fisiere_calea_destinatie_blocata = 0 And
                                           copiere_noua.exceptii.eroare_calea_destinatie_existenta = 0 And
                                           copiere_noua.exceptii.eroare_fisier_sursa_nu_exista = 0 And
                                           copiere_noua.exceptii.eroare_cale_sursa_prea_lunga = 0 And
                                           copiere_noua.exceptii.eroare_calea_destinatie_sursa_invalida = 0 And
                                           copiere_noua.exceptii.eroare_cale_destinatie_prea_lunga = 0 And
                                           copiere_noua.exceptii.eroare_fisier_sursa_blocat = 0 And
                                           copiere_noua.nr_fisiere_fail_vss = 0 And
                                           copiere_noua.exceptii.eroare_timeout_fisier = 0 And
                                           copiere_noua.exceptii.eroare_fisiere_fail_vss_canceled = 0 And
                                           Not copiere_noua.eroare_la_montare_vss And
                                           Not copiere_noua.exceptii.eroare_folder_out_of_space Then

                                            Me.SetStatus(Backup.tip_status.Ok)
                                        Else
                                            Me.SetStatus(Backup.tip_status.Eroare)
                                        End If

                                    Else
                                        Me.SetStatus(Backup.tip_status.Eroare)
                                    End If

                                Else
                                    Me.SetStatus(Backup.tip_status.Eroare)
                                    Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                    Exit Sub
                                End If

                            Else
                                Me.SetStatus(Backup.tip_status.Eroare)
                                Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                Exit Sub
                            End If

                        Else
                            Me.SetStatus(Backup.tip_status.Eroare)
                            Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                            Exit Sub
                        End If

                    Else
                        Me.SetStatus(Backup.tip_status.Eroare)
                        Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                        Exit Sub
                    End If

                End If
            ElseIf Me.GetBackupType = Backup.BackupType.Zip Or Me.GetBackupType = Backup.BackupType.FTP Then
                ' The archive is expected at the local destination as <source directory name>.zip.
                ' The path is recorded before the run so the existence check afterwards can find
                ' the archive.
                If Me.IsDirectory Then
                    Me.DestinationFile(New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, Me.SourceDirectory.Name + ".zip")))

                    Me.info_sursa_inceput = directoare.GetDirectorySummary(Me._sursa.FullName)
                    Me.param_backup.parametrii_zip.info_sursa = Me.info_sursa_inceput

                    Me.executa_backup()
                    ' The same outer gates as the directory copy, plus a separate out-of-space
                    ' test, and there is no size comparison for archives. The blocked balance here
                    ' subtracts only VSS successes from eroare_fisiere_blocate_total, without the
                    ' blocked-source counter, and file timeouts are not considered.
                    If New DriveInfo(Me._sursa.Root.Name).IsReady And New DriveInfo(Me._destinatie.Root.Name).IsReady Then

                        If Me.zip_nou IsNot Nothing Then
                            If Not Me.zip_nou.exceptii.eroare_generala Then
                                If Me.zip_nou IsNot Nothing Then
                                    If Not Me.zip_nou.exceptii.eroare_folder_out_of_space Then
                                        If Me._fisier_destinatie.Exists And Not Me.zip_nou Is Nothing Then

                                            ' These snapshots give the end of the backup interval
                                            ' and the archive size shown in the report.
                                            Me.info_sursa_sfarsit = directoare.GetDirectorySummary(Me._sursa.FullName)
                                            Me.info_Destinatie_fisier = directoare.GetFileSummary(Me._fisier_destinatie.FullName)

                                            If Me.zip_nou.exceptii.eroare_fisiere_blocate_total - Me.zip_nou.nr_fisiere_succes_vss = 0 And
                                               Me.zip_nou.exceptii.eroare_fisiere_calea_destinatie_blocata = 0 And
                                               Me.zip_nou.exceptii.eroare_calea_destinatie_existenta = 0 And
                                               Me.zip_nou.exceptii.eroare_fisier_sursa_nu_exista = 0 And
                                               Me.zip_nou.exceptii.eroare_cale_sursa_prea_lunga = 0 And
                                               Me.zip_nou.exceptii.eroare_calea_destinatie_sursa_invalida = 0 And
                                               Me.zip_nou.exceptii.eroare_cale_destinatie_prea_lunga = 0 And
                                               Me.zip_nou.exceptii.eroare_fisier_sursa_blocat = 0 And
                                               Me.zip_nou.nr_fisiere_fail_vss = 0 And Not Me.zip_nou.eroare_la_montare_vss Then

                                                Me.SetStatus(Backup.tip_status.Ok)

                                            ElseIf Not Me.zip_nou.exceptii.eroare_fisiere_blocate_total - Me.zip_nou.nr_fisiere_succes_vss = 0 Or
                                                   Not Me.zip_nou.exceptii.eroare_fisiere_calea_destinatie_blocata = 0 Or
                                                   Not Me.zip_nou.exceptii.eroare_calea_destinatie_existenta = 0 Or
                                                   Not Me.zip_nou.exceptii.eroare_fisier_sursa_blocat = 0 Or Me.zip_nou.eroare_la_montare_vss Then

                                                Me.SetStatus(Backup.tip_status.Eroare)

                                            ElseIf Not Me.zip_nou.exceptii.eroare_fisier_sursa_nu_exista = 0 Or
                                                   Not Me.zip_nou.exceptii.eroare_cale_sursa_prea_lunga = 0 Or
                                                   Not Me.zip_nou.exceptii.eroare_calea_destinatie_sursa_invalida = 0 Or
                                                   Not Me.zip_nou.exceptii.eroare_cale_destinatie_prea_lunga = 0 Or Not Me.zip_nou.nr_fisiere_fail_vss = 0 Then

                                                ' As in the copy branch, Eroare is tested first.
                                                ' Missing sources, long or invalid paths and failed
                                                ' VSS copies give Atentionari.
                                                Me.SetStatus(Backup.tip_status.Atentionari)
                                            End If

                                        Else
                                            Me.SetStatus(Backup.tip_status.Eroare)
                                            Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                            Exit Sub
                                        End If

                                    Else
                                        Me.SetStatus(Backup.tip_status.Eroare)
                                        Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                        Exit Sub
                                    End If

                                Else
                                    Me.SetStatus(Backup.tip_status.Eroare)
                                    Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                    Exit Sub
                                End If

                            Else
                                Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                Me.SetStatus(Backup.tip_status.Eroare)
                                Exit Sub
                            End If

                        Else
                            Me.SetStatus(Backup.tip_status.Eroare)
                            Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                            Exit Sub
                        End If

                    Else
                        Me.SetStatus(Backup.tip_status.Eroare)
                        Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                        Exit Sub
                    End If

                ElseIf Not Me.IsDirectory Then
                    ' For a file source the drives are checked before the archive path is
                    ' recorded. If either drive is not ready, the path is not recorded, the engine
                    ' still runs, and the same test afterwards ends the run as Eroare.
                    If New DriveInfo(Me._fisier_sursa.Directory.Root.Name).IsReady And New DriveInfo(Me._destinatie.Root.Root.ToString).IsReady Then

                        Me.DestinationFile(New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, Me._fisier_sursa.Name + ".zip")))
                        Me.info_sursa_inceput_fisier = directoare.GetFileSummary(Me._fisier_sursa.FullName)
                        Me.param_backup.parametrii_zip.info_sursa.dimensiune = Me.info_sursa_inceput_fisier.dimensiune

                    End If

                    ' The engine runs whether or not the paths above were recorded; the result
                    ' tests decide what counts.
                    Me.executa_backup()

                    If New DriveInfo(Me._fisier_sursa.Directory.Root.Name).IsReady And New DriveInfo(Me._destinatie.Root.Root.ToString).IsReady Then
                        If Me.zip_nou IsNot Nothing Then
                            If Not Me.zip_nou.exceptii.eroare_generala Then
                                If Me.zip_nou IsNot Nothing Then
                                    If Not Me.zip_nou.exceptii.eroare_folder_out_of_space Then

                                        If Me._fisier_destinatie.Exists And New DriveInfo(Me._fisier_sursa.Directory.Root.ToString).IsReady And Not Me.zip_nou Is Nothing Then
                                            Me.info_sursa_sfarsit_fisier = directoare.GetFileSummary(Me._fisier_sursa.FullName)
                                            Me.info_Destinatie_fisier = directoare.GetFileSummary(Me._fisier_destinatie.FullName)

                                            If Me.zip_nou.exceptii.eroare_fisiere_blocate_total - Me.zip_nou.nr_fisiere_succes_vss = 0 And
                                               Me.zip_nou.exceptii.eroare_fisiere_calea_destinatie_blocata = 0 And
                                               Me.zip_nou.exceptii.eroare_calea_destinatie_existenta = 0 And
                                               Me.zip_nou.exceptii.eroare_fisier_sursa_nu_exista = 0 And
                                               Me.zip_nou.exceptii.eroare_cale_sursa_prea_lunga = 0 And
                                               Me.zip_nou.exceptii.eroare_calea_destinatie_sursa_invalida = 0 And
                                               Me.zip_nou.exceptii.eroare_cale_destinatie_prea_lunga = 0 And
                                               Me.zip_nou.exceptii.eroare_fisier_sursa_blocat = 0 And
                                               Me.zip_nou.nr_fisiere_fail_vss = 0 And Not Me.zip_nou.eroare_la_montare_vss Then

                                                ' Single-file archives are Ok or Eroare only, as
                                                ' with single-file copies.
                                                Me.SetStatus(Backup.tip_status.Ok)
                                            Else
                                                Me.SetStatus(Backup.tip_status.Eroare)
                                            End If

                                        Else
                                            Me.SetStatus(Backup.tip_status.Eroare)
                                            Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                            Exit Sub
                                        End If

                                    Else
                                        Me.SetStatus(Backup.tip_status.Eroare)
                                        Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                        Exit Sub
                                    End If

                                End If

                            Else
                                Me.SetStatus(Backup.tip_status.Eroare)
                                Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                Exit Sub
                            End If

                        Else
                            Me.SetStatus(Backup.tip_status.Eroare)
                            Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                            Exit Sub
                        End If

                    Else
                        Me.SetStatus(Backup.tip_status.Eroare)
                        Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                        Exit Sub
                    End If

                Else
                    Me.SetStatus(Backup.tip_status.Eroare)
                    Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                    Exit Sub
                End If

                ' Merges the upload outcome with the archive outcome, for Zip and FTP alike. An
                ' upload already in Eroare stays Eroare. An Ok upload takes the archive status, so
                ' an Ok upload with an Atentionari archive becomes Atentionari, and with an Eroare
                ' archive becomes Eroare.
                If Me.GetFtpUploadStatus = Backup.tip_status.Eroare Then
                    Me.SetFtpUploadStatus(Backup.tip_status.Eroare)
                ElseIf Me.GetFtpUploadStatus = Backup.tip_status.Ok And Me.GetStatus = Backup.tip_status.Atentionari Then
                    Me.SetFtpUploadStatus(Backup.tip_status.Atentionari)
                ElseIf Me.GetFtpUploadStatus = Backup.tip_status.Ok And Me.GetStatus = Backup.tip_status.Ok Then
                    Me.SetFtpUploadStatus(Backup.tip_status.Ok)
                ElseIf Me.GetFtpUploadStatus = Backup.tip_status.Ok And Me.GetStatus = Backup.tip_status.Eroare Then
                    Me.SetFtpUploadStatus(Backup.tip_status.Eroare)
                End If

            ElseIf Me.GetBackupType = Backup.BackupType.Sincronizare Then

                ' Synchronization builds its report here, in this order: header, operation counts,
                ' status line and a no-work note. The elapsed time comes from clock readings taken
                ' around executa_backup, not from source snapshots.
                Dim raport_final As String = String.Empty
                Dim operatii_executate As String = String.Empty
                Dim mesaj_status As String = String.Empty
                Dim mesaj_fara_operatii As String = String.Empty

                Dim info_date As DataTimp = New DataTimp
                Dim data_inceput As DateTime = My.Computer.Clock.LocalTime

                Me.executa_backup()
                Dim data_end As DateTime = My.Computer.Clock.LocalTime

                ' Measured around the whole of executa_backup, so it includes the preview pass and
                ' any pre- and post-actions.
                interval = info_date.GetInterval(data_inceput, data_end)

                ' The preview is the simulation pass that executa_backup builds first. If it is
                ' missing because its constructor threw, the run is Eroare and no report is
                ' raised.
                If Me.sincronizare_noua_preview IsNot Nothing Then
                    ' A preview that ran out of space or hit general exceptions means nothing was
                    ' synchronized. The Else branch below still writes and raises a report with
                    ' the Eroare status.
                    If Not Me.sincronizare_noua_preview.exceptii.eroare_folder_out_of_space And Me.sincronizare_noua_preview.numarator_operatii.nr_exceptii_generale = 0 Then

                        ' Zero changes in the preview means executa_backup did not build the real
                        ' pass. sincronizare_noua is then Nothing and no counts are written.
                        If Me.sincronizare_noua_preview.numara_de_cate_ori_applyingchange_este_lansat = 0 Then
                            'nu au fost modificari care trebuie facute, se considera backup Ok
                            Me.SetStatus(Backup.tip_status.Ok)
                            Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                            mesaj_fara_operatii = "Nu au fost operatii de executat"
                        Else

                            ' The real pass must exist and the destination drive must be ready.
                            ' Otherwise the run ends as Eroare with no report.
                            If New DriveInfo(Me.DestinationDirectory.Root.ToString).IsReady And Not sincronizare_noua Is Nothing Then
                                If Not Me.sincronizare_noua.exceptii.eroare_folder_out_of_space Then
                                    ' With VSS, the blocked balance (blocked files plus blocked
                                    ' source files minus VSS successes) and the VSS counters join
                                    ' the test. Without VSS, only conflicts, unapplied changes,
                                    ' general exceptions and timeouts decide. For example, two
                                    ' conflicts give Eroare in either mode.
                                    If Me.param_backup.parametrii_sincronizare.optiune_foloseste_vss Then
                                        If Me.sincronizare_noua.numarator_operatii.fisiere_blocate +
                                                Me.sincronizare_noua.exceptii.eroare_fisiere_blocate_sursa -
                                                Me.sincronizare_noua.nr_fisiere_succes_vss = 0 And
                                              Me.sincronizare_noua.nr_fisiere_fail_vss = 0 And Not Me.sincronizare_noua.eroare_la_montare_vss And
                                              Me.sincronizare_noua.numarator_operatii.conflicte = 0 And
                                              Me.sincronizare_noua.numarator_operatii.schimbari_neaplicate = 0 And
                                              Me.sincronizare_noua.numarator_operatii.nr_exceptii_generale = 0 And
                                              Me.sincronizare_noua.exceptii.eroare_timeout_fisier = 0 Then
                                            Me.SetStatus(Backup.tip_status.Ok)
                                            Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                        ElseIf Not Me.sincronizare_noua.numarator_operatii.fisiere_blocate +
                                                Me.sincronizare_noua.exceptii.eroare_fisiere_blocate_sursa -
                                                Me.sincronizare_noua.nr_fisiere_succes_vss = 0 Or Not Me.sincronizare_noua.nr_fisiere_fail_vss = 0 Or
                                               Me.sincronizare_noua.eroare_la_montare_vss Or Not Me.sincronizare_noua.numarator_operatii.conflicte = 0 Or
                                               Not Me.sincronizare_noua.exceptii.eroare_timeout_fisier = 0 Or
                                               Not Me.sincronizare_noua.numarator_operatii.schimbari_neaplicate = 0 Or Not Me.sincronizare_noua.numarator_operatii.nr_exceptii_generale = 0 Then

                                            Me.SetStatus(Backup.tip_status.Eroare)
                                            Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                        End If

                                    ElseIf Me.sincronizare_noua.numarator_operatii.conflicte = 0 And
                                         Me.sincronizare_noua.numarator_operatii.schimbari_neaplicate = 0 And Me.sincronizare_noua.numarator_operatii.nr_exceptii_generale = 0 And
                                         Me.sincronizare_noua.exceptii.eroare_timeout_fisier = 0 Then
                                        Me.SetStatus(Backup.tip_status.Ok)
                                        Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))

                                    ElseIf Not Me.sincronizare_noua.numarator_operatii.conflicte = 0 Or
                                        Not Me.sincronizare_noua.numarator_operatii.schimbari_neaplicate = 0 Or Not Me.sincronizare_noua.numarator_operatii.nr_exceptii_generale = 0 Or
                                        Not Me.sincronizare_noua.exceptii.eroare_timeout_fisier = 0 Then
                                        Me.SetStatus(Backup.tip_status.Eroare)
                                        Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                    End If

                                    ' The counts come from the real pass, one per line, and are
                                    ' joined before the status line.
                                    operatii_executate = "Noi: " & Me.sincronizare_noua.numarator_operatii.NewFiles.ToString & vbCrLf &
                                        "Stergeri: " & Me.sincronizare_noua.numarator_operatii.stergeri.ToString & vbCrLf &
                                        "Redenumiri: " & Me.sincronizare_noua.numarator_operatii.redenumiri.ToString & vbCrLf &
                                        "Suprascrieri: " & Me.sincronizare_noua.numarator_operatii.suprascrieri.ToString & vbCrLf &
                                        "Fisiere blocate: " & Me.sincronizare_noua.numarator_operatii.fisiere_blocate.ToString & vbCrLf &
                                        "Fisiere copiate cu succes prin metoda VSS: " & Me.sincronizare_noua.nr_fisiere_succes_vss.ToString & vbCrLf &
                                        "Fisiere care nu au putut fi copiate cu succes prin metoda VSS: " & Me.sincronizare_noua.nr_fisiere_fail_vss.ToString & vbCrLf &
                                        "Schimbari care nu au fost aplicate: " & Me.sincronizare_noua.numarator_operatii.schimbari_neaplicate.ToString & vbCrLf &
                                        "Timeout fisier: " & Me.sincronizare_noua.exceptii.eroare_timeout_fisier & vbCrLf

                                    ' Only the Ok status adds the elapsed time; the Eroare status
                                    ' adds the status line alone.
                                    Select Case Me.GetStatus

                                        Case Backup.tip_status.Ok
                                            mesaj_status = "Ore: " & interval.Hours & vbCrLf & "Minute: " & interval.minute & vbCrLf & "Secunde: " & interval.secunde & vbCrLf & "Terminat cu status: " & Backup.tip_status.Ok.ToString & vbCrLf

                                        Case Backup.tip_status.Atentionari

                                        Case Backup.tip_status.Eroare
                                            mesaj_status = vbCrLf & "Terminat cu status: " & Backup.tip_status.Eroare.ToString & vbCrLf

                                    End Select
                                Else
                                    ' An out-of-space real pass is Eroare, and its counts are not
                                    ' written.
                                    Me.SetStatus(Backup.tip_status.Eroare)
                                    Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))

                                    mesaj_status = vbCrLf & "Terminat cu status: " & Backup.tip_status.Eroare.ToString & vbCrLf

                                End If

                            Else
                                Me.SetStatus(Backup.tip_status.Eroare)
                                Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                                Exit Sub

                            End If
                        End If
                    Else
                        ' Preview failure: the report is still written and raised, with empty
                        ' counts, because the real pass never ran.
                        Me.SetStatus(Backup.tip_status.Eroare)
                        Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))

                        'nu facem backup, nu a suportat sa ruleze in simulare
                        raport_final = "Actiuni efectuate de către backup-ul: " & Me._sursa.FullName & "_Guid_" &
                                  Me.param_backup.parametrii_sincronizare.guid_sursa & " cu " &
                                   Me.GetBackupType.ToString & " catre " & Me._destinatie.FullName & "_Guid_" & Me.param_backup.parametrii_sincronizare.guid_destinatie & " data: " &
                                   My.Computer.Clock.LocalTime.ToLongDateString & " ora_start: " & DateTime.Now.ToString("HH:mm:ss", CultureInfo.GetCultureInfo("en-US")) & " ora_inceput: " & data_inceput & " ora_sfarsit: " & data_end & ": " & vbCrLf & vbCrLf

                        mesaj_status = vbCrLf & "Terminat cu status: " & Backup.tip_status.Eroare.ToString & vbCrLf

                        ' Written to the log and raised as an event, then the method ends. The
                        ' common tail below, including the log upload, is skipped on this path.
                        Me.scrie_mesaj_in_log(raport_final &
                                   operatii_executate &
                                    mesaj_status &
                                    mesaj_fara_operatii)

                        RaiseEvent raport_final_backup(raport_final &
                                   operatii_executate &
                                    mesaj_status &
                                    mesaj_fara_operatii)

                        Exit Sub
                    End If

                    ' The header names the source and destination with their sync GUIDs, the long
                    ' date, the time of writing and the start and end readings.
                    raport_final = "Actiuni efectuate de către backup-ul: " & Me._sursa.FullName & "_Guid_" &
                            Me.param_backup.parametrii_sincronizare.guid_sursa & " cu " & Me.GetBackupType.ToString &
                            " catre " & Me._destinatie.FullName & "_Guid_" & Me.param_backup.parametrii_sincronizare.guid_destinatie & " data: " &
                            My.Computer.Clock.LocalTime.ToLongDateString & " ora_start: " & DateTime.Now.ToString("HH:mm:ss", CultureInfo.GetCultureInfo("en-US")) & " ora_inceput: " & data_inceput & " ora_sfarsit: " & data_end & ": " & vbCrLf & vbCrLf

                    Me.scrie_mesaj_in_log(raport_final &
                                   operatii_executate &
                                    mesaj_status &
                                    mesaj_fara_operatii)

                    ' This event carries the sync report. The common tail below raises
                    ' raport_final_backup a second time, with the empty text that
                    ' ConstruiesteMesajFinal returns for Sincronizare.
                    RaiseEvent raport_final_backup(raport_final &
                                   operatii_executate &
                                    mesaj_status &
                                    mesaj_fara_operatii)

                Else
                    Me.SetStatus(Backup.tip_status.Eroare)
                    Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                    Exit Sub
                End If

            End If


            ' Built in the current language. For Sincronizare, or for any language other than Ro,
            ' the result is an empty string.
            Dim mesaj_final As String = Me.ConstruiesteMesajFinal(limba.GetCurrentLanguage())

            If Me.param_backup.scrie_log Then
                log.WriteLine(mesaj_final)

                ' System details are gathered only for the log. A failure while gathering them is
                ' written as one line and does not change the backup status.
                If Me.param_backup.include_in_log_info_sistem Then
                    Try
                        Dim inventar_unitati As New DriveInventory
                        Dim info_sistem As New SettingsHolder

                        info_sistem.sistem_info = SystemReports.BuildSystemReport()

                        info_sistem.info_disk = inventar_unitati.ToString

                        info_sistem.network_info = SystemReports.BuildNetworkReport()

                        log.WriteLine()
                        log.WriteLine("LOCATIE CALCULATOR")
                        log.WriteLine("-------------------------------------------")
                        ' The system, disk and network reports are joined with a backslash between
                        ' them.
                        log.WriteLine(info_sistem.sistem_info & "\" & info_sistem.info_disk & "\" & info_sistem.network_info)

                    Catch ex As Exception
                        log.WriteLine()
                        log.WriteLine("INFORMATII SISTEM CALCULATOR NU POT FI ACCESATE!")
                    End Try
                End If

                ' Closed here so the file is complete before the optional upload below. The
                ' Finally closes it again, which a closed StreamWriter accepts.
                If Me.log IsNot Nothing Then
                    log.Close()
                End If
            End If


            ' The log is uploaded with the program-wide FTP settings held by Form1, after its
            ' length is written into them. The handlers added by executa_backup are already
            ' removed and the log is closed, so nothing from this upload reaches the file.
            If Me.param_backup.upload_fisier_log_ftp Then
                RaiseEvent trimite_info_ftp("Upload fisier log")

                Form1.setari_backup_general.parametrii_ftp.info_sursa.dimensiune = Me.GetLogFile.Length

                ftp_nou_log = New FTP(Me.GetLogFile, Form1.setari_backup_general.parametrii_ftp)

            End If

            ' Raised after the log is closed, with the same text that was written to it.
            RaiseEvent raport_final_backup(mesaj_final)

            ' For non-sync runs the performed date is the end snapshot's timestamp. The en-US
            ' culture keeps '/' and ':' as separators whatever the machine's locale. Sync runs
            ' already set the date when their status was decided.
            If Me.GetBackupType <> Backup.BackupType.Sincronizare Then
                If Me.IsDirectory Then
                    Me.SetPerformedDate(Me.info_sursa_sfarsit.Timestamp.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                Else
                    Me.SetPerformedDate(Me.info_sursa_sfarsit_fisier.Timestamp.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                End If
            End If

            Exit Sub

        Catch ex As System.Threading.ThreadAbortException

        Catch ex As PathTooLongException
            ' PathTooLongException derives from IOException, so this Catch has to stay above the
            ' IOException Catch. If it were moved below, it would never be reached, and paths that
            ' are too long would end the run without this message, like any other I/O error.
            MessageBox.Show("Acesta nu a putut fi salvat, deoarece unul dintre numele de fisiere/cai, este prea lung. Mesaj eroare: " & ex.Message, "Eroare backup!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.SetStatus(Backup.tip_status.Eroare)
            Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))

        Catch ex As IOException
            ' Other IOExceptions, such as a log that cannot be opened, end the run in Eroare with
            ' its date set, and raport_final_backup carries the exception's message.
            Me.SetStatus(Backup.tip_status.Eroare)
            Me.SetFtpUploadStatus(Backup.tip_status.Eroare)
            Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
            RaiseEvent raport_final_backup(ex.Message)

        Catch ex As Exception
            ' Thread aborts end the run without any message; the status keeps whatever value it
            ' had when the exception was raised. A ThreadAbortException is raised again by the
            ' runtime at the end of its empty Catch, and the Finally below still runs.
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Eroare backup!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.SetStatus(Backup.tip_status.Eroare)
            Me.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))

        Finally

            ' Runs after every path, early Exit Sub included. Dropping the engine references means
            ' a later run starts from Nothing, which the status tests rely on to detect a
            ' constructor that threw.
            If Me.log IsNot Nothing Then
                log.Close()
            End If

            If Me.copiere_noua IsNot Nothing Then
                copiere_noua = Nothing
            End If

            If Me.zip_nou IsNot Nothing Then
                zip_nou = Nothing
            End If

            If Me.ftp_nou IsNot Nothing Then
                ftp_nou = Nothing
            End If

            If Me.ftp_nou_log IsNot Nothing Then
                ftp_nou_log = Nothing
            End If

            If Me.simulare_noua IsNot Nothing Then
                Me.simulare_noua = Nothing
            End If

            If Me.sincronizare_noua IsNot Nothing Then
                Me.sincronizare_noua = Nothing
            End If

            If Me.sincronizare_noua_preview IsNot Nothing Then
                Me.sincronizare_noua_preview = Nothing
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Runs the selected engine in simulation mode for a directory source and raises
    ''' raport_final_simulare with the collected text. For the length of the call, Simulare's Shared
    ''' warning, error and info events are routed to this instance. Warnings and errors are appended
    ''' to log_simulare; info messages are appended and also shown in a message box. The target is a
    ''' subfolder of the destination named by directoare.GetTimestampedName.
    ''' </summary>
    Public Sub SimulateBackup(ByVal tip_backup As BackupType)
        Dim timer_simulare As New DataTimp
        ' Default parameter objects are passed for the engine kind that is not simulated: a copy
        ' simulation gets a default zip set, and a zip simulation a default copy set.
        Dim parametrii_simulare_zip As New ZIP.Parametrii
        Dim parametrii_simulare_copiere As New Copiere.parametrii

        Try
            Simulare.AddWarningHandler(New Simulare.WarningHandler(AddressOf Me.AfiseazaMesajeSimulare))
            Simulare.AddErrorHandler(New Simulare.ErrorHandler(AddressOf Me.AfiseazaMesajeSimulare))
            Simulare.AddInfoHandler(New Simulare.InfoHandler(AddressOf Me.transmite_atentionare_simulare))

            ' The start snapshot is taken before the engine runs. Its timestamp begins the
            ' reported duration, and its counts are compared with the end snapshot.
            Me.info_sursa_inceput = directoare.GetDirectorySummary(Me._sursa.FullName)

            Me.SetLocalDestination(New DirectoryInfo(Path.Combine(Me.DestinationDirectory.FullName, directoare.GetTimestampedName())))

            If tip_backup = Backup.BackupType.Copiere Then
                simulare_noua = New Simulare(Me.SourceDirectory, Me.GetLocalDestination, Me.param_backup.parametrii_copiere, parametrii_simulare_zip, tip_backup)

            ElseIf tip_backup = Backup.BackupType.Zip Or tip_backup = Backup.BackupType.FTP Then
                ' FTP is given the zip settings as for Zip; no FTP settings are passed to
                ' Simulare.
                simulare_noua = New Simulare(Me.SourceDirectory, Me.GetLocalDestination, parametrii_simulare_copiere, Me.param_backup.parametrii_zip, tip_backup)

            ElseIf tip_backup = Backup.BackupType.Sincronizare Then
                ' The simulare flag on the sync settings is raised only around this constructor,
                ' so a later real sync sees it False again.
                Me.param_backup.parametrii_sincronizare.simulare = True

                simulare_noua = New Simulare(Me._sursa, Me._destinatie, Me.param_backup.parametrii_sincronizare)

                Me.param_backup.parametrii_sincronizare.simulare = False

            End If

            ' Only non-sync simulations build and raise a report here; Sincronizare raises no
            ' raport_final_simulare from this method.
            If tip_backup <> Backup.BackupType.Sincronizare Then
                Me.info_sursa_sfarsit = directoare.GetDirectorySummary(Me._sursa.FullName)

                ' Differences are start minus end. A source that grew from 800 to 1000 bytes
                ' during the simulation shows -200, and the report in ConstruiesteMesajFinal shows
                ' the same change as 200.
                log_simulare.Append("REZULTATE SIMULARE DIRECTORUL " & Me._sursa.FullName &
                    " CU " & tip_backup.ToString & " " & My.Computer.Clock.LocalTime.ToLongDateString & " " & My.Computer.Clock.LocalTime.ToShortDateString &
                    vbCrLf & "Ora inceput simulare: " & Me.info_sursa_inceput.Timestamp.ToLongTimeString & " " & Me.info_sursa_inceput.ToDetailedString &
                    " ora sfarsit simulare: " & Me.info_sursa_sfarsit.Timestamp.ToLongTimeString & " " & Me.info_sursa_sfarsit.ToDetailedString &
                    " diferenta bytes: " & (Me.info_sursa_inceput.dimensiune - Me.info_sursa_sfarsit.dimensiune) &
                    " " & directoare.FormatSize(Me.info_sursa_inceput.dimensiune - Me.info_sursa_sfarsit.dimensiune) & vbCrLf &
                    " Fisiere: " & (Me.info_sursa_inceput.numar_fisiere - Me.info_sursa_sfarsit.numar_fisiere) &
                    " Directoare: " & (Me.info_sursa_inceput.numar_directoare - Me.info_sursa_sfarsit.numar_directoare) & vbCrLf)
                log_simulare.AppendLine()

                log_simulare.AppendLine("Director simulare salvari: " + Me._destinatie_local_improvizatie.FullName).AppendLine()

                ' The duration runs from the start snapshot to the end snapshot, so it covers the
                ' simulation itself.
                interval = timer_simulare.GetInterval(Me.info_sursa_inceput.Timestamp, Me.info_sursa_sfarsit.Timestamp)

                log_simulare.Append("Simularea a durat: " & interval.Hours & " ore, " & interval.minute & " minute, " & interval.secunde & " secunde.")

                RaiseEvent raport_final_simulare(log_simulare.ToString)
                ' Cleared after the event is raised so the next simulation starts with empty text.
                log_simulare.Remove(0, log_simulare.Length)

            End If
            Exit Sub

        Catch ex As System.Threading.ThreadAbortException

        Catch ex As Exception
            ' On failure, the exception message is appended to whatever the handlers collected,
            ' the text is raised, and then cleared.
            RaiseEvent raport_final_simulare(log_simulare.Append(ex.Message).ToString)
            log_simulare.Remove(0, log_simulare.Length)

        Finally
            ' Removal passes new delegate instances. Delegates with the same target and method
            ' compare equal, and that equality is what matches them to the handlers added at the
            ' start. An exception in the simulation is reported, and the handlers are still
            ' removed.
            Simulare.RemoveWarningHandler(New Simulare.WarningHandler(AddressOf Me.AfiseazaMesajeSimulare))
            Simulare.RemoveErrorHandler(New Simulare.ErrorHandler(AddressOf Me.AfiseazaMesajeSimulare))
            Simulare.RemoveInfoHandler(New Simulare.InfoHandler(AddressOf Me.transmite_atentionare_simulare))

        End Try
    End Sub

    ''' <summary>
    ''' Runs the optional pre-action, the engine for the backup type, then the optional post-action.
    ''' No method is called on an engine after it is constructed; RunBackup reads its result
    ''' counters as soon as this returns. Log handlers are attached only when scrie_log is set and
    ''' are removed in each Finally. An exception thrown while constructing an engine is swallowed
    ''' and leaves its field Nothing.
    ''' </summary>
    Private Sub executa_backup()

        If Me.param_backup.ruleaza_inainte Then
            ' Runs after the log header is written, so the message that the action started lands
            ' in the log.
            Me.ruleaza_ceva_programat(Me.param_backup.actiunea_care_ruleaza_inainte, Me.param_backup.ruleaza_inainte_WaitForExit)
        End If

        If Me.GetBackupType = Backup.BackupType.Copiere Then
            Try
                If Me.param_backup.scrie_log Then
                    ' Every engine handler points at transmite_mesaj_log, so errors, warnings and
                    ' VSS messages all become plain log lines in arrival order.
                    Copiere.AddErrorHandler(New Copiere.ErrorHandler(AddressOf Me.transmite_mesaj_log))
                    Copiere.AddWarningHandler(New Copiere.WarningHandler(AddressOf Me.transmite_mesaj_log))

                    Copiere.AlphaVSS.AddVssWarningHandler(New Copiere.AlphaVSS.VssWarningHandler(AddressOf Me.transmite_mesaj_log))
                    Copiere.AlphaVSS.AddVssErrorHandler(New Copiere.AlphaVSS.VssErrorHandler(AddressOf Me.transmite_mesaj_log))
                    Copiere.AlphaVSS.AddVssInfoHandler(New Copiere.AlphaVSS.VssInfoHandler(AddressOf Me.transmite_mesaj_log))
                End If

                If Me.IsDirectory Then
                    Me.copiere_noua = New Copiere(Me.SourceDirectory, Me.GetLocalDestination, Me.param_backup.parametrii_copiere, Me.param_backup.foloseste_VSS, Me.param_backup.numai_prin_vss)
                Else
                    ' The single-file copy is given only the VSS flag, not numai_prin_vss.
                    Me.copiere_noua = New Copiere(Me.SourceFile, Me.GetLocalDestination, Me.param_backup.parametrii_copiere, Me.param_backup.foloseste_VSS)
                End If

            Catch ex As Exception

            Finally
                ' Removal runs even when scrie_log is False and nothing was added; a removal only
                ' takes away a handler equal to one that is present.
                Copiere.RemoveErrorHandler(New Copiere.ErrorHandler(AddressOf Me.transmite_mesaj_log))
                Copiere.RemoveWarningHandler(New Copiere.WarningHandler(AddressOf Me.transmite_mesaj_log))

                Copiere.AlphaVSS.RemoveVssWarningHandler(New Copiere.AlphaVSS.VssWarningHandler(AddressOf Me.transmite_mesaj_log))
                Copiere.AlphaVSS.RemoveVssErrorHandler(New Copiere.AlphaVSS.VssErrorHandler(AddressOf Me.transmite_mesaj_log))
                Copiere.AlphaVSS.RemoveVssInfoHandler(New Copiere.AlphaVSS.VssInfoHandler(AddressOf Me.transmite_mesaj_log))
            End Try

        ElseIf Me.GetBackupType = Backup.BackupType.Sincronizare Then
            Try
                If Me.param_backup.scrie_log Then
                    Sincronizare.AddErrorListener(New Sincronizare.ErrorNotifier(AddressOf Me.transmite_mesaj_log))
                    Sincronizare.AddWarningListener(New Sincronizare.WarningNotifier(AddressOf Me.transmite_mesaj_log))
                    Sincronizare.AddInfoListener(New Sincronizare.InfoNotifier(AddressOf Me.transmite_mesaj_log))

                    Copiere.AlphaVSS.AddVssWarningHandler(New Copiere.AlphaVSS.VssWarningHandler(AddressOf Me.transmite_mesaj_log))
                    Copiere.AlphaVSS.AddVssErrorHandler(New Copiere.AlphaVSS.VssErrorHandler(AddressOf Me.transmite_mesaj_log))
                    Copiere.AlphaVSS.AddVssInfoHandler(New Copiere.AlphaVSS.VssInfoHandler(AddressOf Me.transmite_mesaj_log))
                End If

                'faza preview
                Me.param_backup.parametrii_sincronizare.simulare = True

                ' Preview pass, built with the simulare flag set. Its change count and byte totals
                ' become the progress totals of the real pass.
                Me.sincronizare_noua_preview = New Sincronizare(Me._sursa, Me._destinatie, Me.param_backup.parametrii_sincronizare, Me.param_backup.foloseste_VSS)

                ' The real pass runs only when the preview found at least one change. Otherwise
                ' sincronizare_noua stays Nothing, which RunBackup reads as nothing to do.
                If Me.sincronizare_noua_preview.numara_de_cate_ori_applyingchange_este_lansat <> 0 Then
                    Me.param_backup.parametrii_sincronizare.total_bytes_de_copiat = Me.sincronizare_noua_preview.total_bytes_de_copiat
                    Me.param_backup.parametrii_sincronizare.total_bytes_de_sters = Me.sincronizare_noua_preview.total_bytes_de_sters
                    Me.param_backup.parametrii_sincronizare.total_progress_bar = Me.sincronizare_noua_preview.numara_de_cate_ori_applyingchange_este_lansat

                    Me.param_backup.parametrii_sincronizare.simulare = False
                    Me.param_backup.parametrii_sincronizare.total_bytes_de_copiat = Me.sincronizare_noua_preview.total_bytes_de_copiat

                    ' Built with the same settings object, now carrying the preview's totals and
                    ' the simulare flag cleared.
                    Me.sincronizare_noua = New Sincronizare(Me._sursa, Me._destinatie, Me.param_backup.parametrii_sincronizare, Me.param_backup.foloseste_VSS)
                End If

            Catch ex As Exception

            Finally
                Sincronizare.RemoveErrorListener(New Sincronizare.ErrorNotifier(AddressOf Me.transmite_mesaj_log))
                Sincronizare.RemoveWarningListener(New Sincronizare.WarningNotifier(AddressOf Me.transmite_mesaj_log))
                Sincronizare.RemoveInfoListener(New Sincronizare.InfoNotifier(AddressOf Me.transmite_mesaj_log))

                Copiere.AlphaVSS.RemoveVssWarningHandler(New Copiere.AlphaVSS.VssWarningHandler(AddressOf Me.transmite_mesaj_log))
                Copiere.AlphaVSS.RemoveVssErrorHandler(New Copiere.AlphaVSS.VssErrorHandler(AddressOf Me.transmite_mesaj_log))
                Copiere.AlphaVSS.RemoveVssInfoHandler(New Copiere.AlphaVSS.VssInfoHandler(AddressOf Me.transmite_mesaj_log))
            End Try

        ElseIf Me.GetBackupType = Backup.BackupType.Zip Then
            Try
                If Me.param_backup.scrie_log Then
                    ZIP.AddErrorHandler(New ZIP.ErrorHandler(AddressOf Me.transmite_mesaj_log))
                    ZIP.AddWarningHandler(New ZIP.WarningHandler(AddressOf Me.transmite_mesaj_log))

                    Copiere.AlphaVSS.AddVssWarningHandler(New Copiere.AlphaVSS.VssWarningHandler(AddressOf Me.transmite_mesaj_log))
                    Copiere.AlphaVSS.AddVssErrorHandler(New Copiere.AlphaVSS.VssErrorHandler(AddressOf Me.transmite_mesaj_log))
                    Copiere.AlphaVSS.AddVssInfoHandler(New Copiere.AlphaVSS.VssInfoHandler(AddressOf Me.transmite_mesaj_log))
                End If

                If Me.IsDirectory Then
                    ' The same ZIP constructor arguments are used for directories and files; only
                    ' the source argument differs.
                    Me.zip_nou = New ZIP(Me.SourceDirectory, Me.GetLocalDestination, Me.param_backup.parametrii_zip, Me.param_backup.foloseste_VSS, Me.param_backup.numai_prin_vss)
                Else
                    Me.zip_nou = New ZIP(Me.SourceFile, Me.GetLocalDestination, Me.param_backup.parametrii_zip, Me.param_backup.foloseste_VSS, Me.param_backup.numai_prin_vss)
                End If

            Catch ex As Exception

            Finally
                ZIP.RemoveErrorHandler(New ZIP.ErrorHandler(AddressOf Me.transmite_mesaj_log))
                ZIP.RemoveWarningHandler(New ZIP.WarningHandler(AddressOf Me.transmite_mesaj_log))

                Copiere.AlphaVSS.RemoveVssWarningHandler(New Copiere.AlphaVSS.VssWarningHandler(AddressOf Me.transmite_mesaj_log))
                Copiere.AlphaVSS.RemoveVssErrorHandler(New Copiere.AlphaVSS.VssErrorHandler(AddressOf Me.transmite_mesaj_log))
                Copiere.AlphaVSS.RemoveVssInfoHandler(New Copiere.AlphaVSS.VssInfoHandler(AddressOf Me.transmite_mesaj_log))
            End Try

        ElseIf Me.GetBackupType = Backup.BackupType.FTP Then
            ' Collects the remote addresses of failed attempts that had started uploading, so
            ' their partial files can be deleted at the end. current_try counts retries only, not
            ' the first attempt.
            Dim lista_fisiere_incercate_ftp As List(Of String)
            Dim current_try As Integer = 0
            lista_fisiere_incercate_ftp = New List(Of String)

            Try
                Dim info_arhiva As directoare.info_fisier
                Dim mesaj_incercare As String

                If Me.param_backup.scrie_log Then
                    ZIP.AddErrorHandler(New ZIP.ErrorHandler(AddressOf Me.transmite_mesaj_log))
                    ZIP.AddWarningHandler(New ZIP.WarningHandler(AddressOf Me.transmite_mesaj_log))

                    FTP.AddInfoHandler(New FTP.InfoHandler(AddressOf Me.transmite_mesaj_log))
                    FTP.AddErrorHandler(New FTP.ErrorHandler(AddressOf Me.transmite_mesaj_log))
                    FTP.AddWarningHandler(New FTP.WarningHandler(AddressOf Me.transmite_mesaj_log))

                    Copiere.AlphaVSS.AddVssWarningHandler(New Copiere.AlphaVSS.VssWarningHandler(AddressOf Me.transmite_mesaj_log))
                    Copiere.AlphaVSS.AddVssErrorHandler(New Copiere.AlphaVSS.VssErrorHandler(AddressOf Me.transmite_mesaj_log))
                    Copiere.AlphaVSS.AddVssInfoHandler(New Copiere.AlphaVSS.VssInfoHandler(AddressOf Me.transmite_mesaj_log))
                End If

                ' Added whether or not scrie_log is set, because this handler decides the upload
                ' status rather than writing a log line.
                FTP.AddSizeHandler(New FTP.SizeHandler(AddressOf Me.verifica_dimens_rezervata_pefileserver))
                RaiseEvent ftp_pas(Backup.BackupType.Zip, String.Empty)

                If Me.IsDirectory Then
                    Me.zip_nou = New ZIP(Me.SourceDirectory, Me.GetLocalDestination, Me.param_backup.parametrii_zip, Me.param_backup.foloseste_VSS, Me.param_backup.numai_prin_vss)
                Else
                    Me.zip_nou = New ZIP(Me.SourceFile, Me.GetLocalDestination, Me.param_backup.parametrii_zip, Me.param_backup.foloseste_VSS, Me.param_backup.numai_prin_vss)
                End If

                ' The upload runs only when archiving had no general error; otherwise the upload
                ' status is set to Eroare.
                If Not Me.zip_nou.exceptii.eroare_generala Then
                    ' Taken before the first upload. It is stored in
                    ' info_destinatie_fisier_arhivare_ftp after all attempts, so the reported
                    ' upload time runs from here to the last verification, retry waits included.
                    info_arhiva = directoare.GetFileSummary(Me.DestinationFile.FullName)

                    Me.incarca_arhiva_ftp()

                    ' Retries follow only a failed first attempt with reincerca_upload set. With
                    ' nr_reincercari_upload = 3 and an interval of 2 minutes, up to three more
                    ' attempts follow, each after a 120-second wait, so at most four uploads. The
                    ' loop stops once an attempt leaves the status other than Eroare.
                    If Me.GetFtpUploadStatus = Backup.tip_status.Eroare And Me.param_backup.parametrii_ftp.reincerca_upload Then

                        Do
                            ' Tested at the top of the loop, so nr_reincercari_upload = 0 gives no
                            ' retry after the first failure.
                            If current_try >= Me.param_backup.parametrii_ftp.nr_reincercari_upload Then
                                Exit Do
                            End If

                            mesaj_incercare = "Astept " & Me.param_backup.parametrii_ftp.interval_astepare_reincercare_upload.ToString &
                                              " minute pana la initierea unei noi tentative de upload numarul " & (current_try + 1).ToString &
                                              " din total " & Me.param_backup.parametrii_ftp.nr_reincercari_upload.ToString & " tentative..."

                            RaiseEvent trimite_info_ftp(mesaj_incercare)

                            ' The wait is logged with its own time stamp, in the same fixed
                            ' pattern as the performed date.
                            Me.scrie_mesaj_in_log(My.Computer.Clock.LocalTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US")) & ": " & mesaj_incercare)

                            ' Minutes are converted to seconds: an interval of 5 gives Dormi(300).
                            Me.Dormi(Me.param_backup.parametrii_ftp.interval_astepare_reincercare_upload * 60)

                            current_try = current_try + 1

                            ' ftp_nou still refers to the attempt that just failed, so its remote
                            ' address is recorded before the next attempt replaces it.
                            If Me.ftp_nou.a_inceput_uploadul Then
                                lista_fisiere_incercate_ftp.Add(Me.ftp_nou.adresa_fisier_ftp)
                            End If

                            Me.incarca_arhiva_ftp()
                        Loop While Me.GetFtpUploadStatus = Backup.tip_status.Eroare

                        ' The last attempt is recorded too when the retries ran out in Eroare
                        ' after it had started uploading.
                        If Me.GetFtpUploadStatus = Backup.tip_status.Eroare And Me.ftp_nou.a_inceput_uploadul Then
                            lista_fisiere_incercate_ftp.Add(Me.ftp_nou.adresa_fisier_ftp)
                        End If

                        ' DeleteRemoteFiles is called only when a failed attempt began uploading. The upload
                        ' that ended Ok is taken off first, as retries often reuse its remote name.
                        If Me.GetFtpUploadStatus <> Backup.tip_status.Eroare Then lista_fisiere_incercate_ftp.RemoveAll(Function(adresa) adresa = Me.ftp_nou.adresa_fisier_ftp)
                        If lista_fisiere_incercate_ftp.Count <> 0 Then
                            Me.ftp_nou.DeleteRemoteFiles(lista_fisiere_incercate_ftp)
                        End If

                    ElseIf Me.GetFtpUploadStatus = Backup.tip_status.Eroare And Me.ftp_nou.a_inceput_uploadul Then
                        ' Without retries, a single failed attempt that had started uploading has
                        ' its remote file deleted at once.
                        lista_fisiere_incercate_ftp.Add(Me.ftp_nou.adresa_fisier_ftp)
                        Me.ftp_nou.DeleteRemoteFiles(lista_fisiere_incercate_ftp)
                    End If

                    ' Overwrites the snapshot set by each incarca_arhiva_ftp call with the one
                    ' taken before the first attempt.
                    Me.info_destinatie_fisier_arhivare_ftp = info_arhiva
                Else
                    Me.SetFtpUploadStatus(Backup.tip_status.Eroare)
                End If

            Catch ex As Exception

            Finally
                ZIP.RemoveErrorHandler(New ZIP.ErrorHandler(AddressOf Me.transmite_mesaj_log))
                ZIP.RemoveWarningHandler(New ZIP.WarningHandler(AddressOf Me.transmite_mesaj_log))

                FTP.RemoveInfoHandler(New FTP.InfoHandler(AddressOf Me.transmite_mesaj_log))
                FTP.RemoveErrorHandler(New FTP.ErrorHandler(AddressOf Me.transmite_mesaj_log))
                FTP.RemoveWarningHandler(New FTP.WarningHandler(AddressOf Me.transmite_mesaj_log))
                FTP.RemoveSizeHandler(New FTP.SizeHandler(AddressOf Me.verifica_dimens_rezervata_pefileserver))

                Copiere.AlphaVSS.RemoveVssWarningHandler(New Copiere.AlphaVSS.VssWarningHandler(AddressOf Me.transmite_mesaj_log))
                Copiere.AlphaVSS.RemoveVssErrorHandler(New Copiere.AlphaVSS.VssErrorHandler(AddressOf Me.transmite_mesaj_log))
                Copiere.AlphaVSS.RemoveVssInfoHandler(New Copiere.AlphaVSS.VssInfoHandler(AddressOf Me.transmite_mesaj_log))
            End Try

        End If

        ' Runs even when the engine failed, because engine exceptions are caught inside each
        ' branch above.
        If Me.param_backup.ruleaza_la_final Then
            Me.ruleaza_ceva_programat(Me.param_backup.actiunea_care_ruleaza_la_final, Me.param_backup.ruleza_la_final_WaitForExit)
        End If
    End Sub

    ''' <summary>
    ''' Starts the configured program or file through the shell and logs whether it started. With
    ''' UseShellExecute the shell chooses how to open the path, so a document opens in its
    ''' associated program. Files ending in .bat or .cmd get the runas verb, which asks Windows to
    ''' run them elevated; EndsWith compares case-sensitively, so RUN.BAT does not get it. Any
    ''' failure is written to the log and does not stop the backup.
    ''' </summary>
    Private Sub ruleaza_ceva_programat(ByVal ceva_programat As String, ByVal WaitForExit As Boolean)
        Try
            Dim proces As System.Diagnostics.Process
            Dim startInfo As New System.Diagnostics.ProcessStartInfo()

            If ceva_programat.EndsWith(".bat") Or ceva_programat.EndsWith(".cmd") Then
                startInfo.Verb = "runas"
            End If

            startInfo.UseShellExecute = True
            startInfo.FileName = ceva_programat
            ' Process.Start can return Nothing when the shell hands the path to an already running
            ' process. With WaitForExit set, that ends in the Catch below and is logged as a start
            ' error.
            proces = System.Diagnostics.Process.Start(startInfo)
            If WaitForExit Then
                proces.WaitForExit()
            End If

            ' Logged only while the log writer is open, which is the case during executa_backup
            ' when scrie_log is set.
            Me.scrie_mesaj_in_log("Actiunea " + ceva_programat + " a fost initiata!")
            Me.scrie_mesaj_in_log(String.Empty)
        Catch ex As Exception
            Me.scrie_mesaj_in_log("Eroare la initierea unei actiuni cu comanda: " + ceva_programat + vbCrLf & "Eroare: " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' One upload attempt of the archive at DestinationFile. The archive size is measured again and
    ''' written into parametrii_ftp.info_sursa before the FTP engine is built. The upload status is
    ''' then reset to Eroare, so only a matching size check in
    ''' verifica_dimens_rezervata_pefileserver can turn it Ok. VerifyUploadedFile then checks the
    ''' remote copy.
    ''' </summary>
    Private Sub incarca_arhiva_ftp()
        Me.info_destinatie_fisier_arhivare_ftp = directoare.GetFileSummary(Me.DestinationFile.FullName)
        Me.param_backup.parametrii_ftp.info_sursa.dimensiune = Me.info_destinatie_fisier_arhivare_ftp.dimensiune

        ' Listeners see the FTP phase together with the archive size formatted by
        ' directoare.FormatSize.
        RaiseEvent ftp_pas(Backup.BackupType.FTP, directoare.FormatSize(Me.param_backup.parametrii_ftp.info_sursa.dimensiune))

        Me.SetFtpUploadStatus(Backup.tip_status.Eroare)
        Me.ftp_nou = New FTP(Me.DestinationFile, Me.param_backup.parametrii_ftp)

        RaiseEvent trimite_info_ftp("Verificare fisier incarcat pe ftp...")

        Me.ftp_nou.VerifyUploadedFile(Me.param_backup.parametrii_ftp)
        ' This summary is taken after the remote file was verified. Its timestamp ends the upload
        ' interval printed by ConstruiesteMesajFinal, and a retry replaces it.
        Me.info_Destinatie_fisier_ftp = directoare.GetFileSummary(Me.DestinationFile.FullName)
    End Sub

    ''' <summary>
    ''' Waits about nr_secunde seconds without freezing the window. It loops on the current time and
    ''' calls Application.DoEvents on every pass, so the UI keeps handling messages, including other
    ''' event handlers, during the wait. The loop does not sleep between checks.
    ''' </summary>
    Private Sub Dormi(ByVal nr_secunde As Integer)
        Dim data_final As DateTime
        Dim data_curenta As DateTime = Now

        data_curenta.AddSeconds(1.1574074074074073E-05)
        data_curenta = Now
        ' The end time is the current time plus a small fixed offset plus nr_secunde, so
        ' nr_secunde = 120 ends the loop just over two minutes later.
        data_final = data_curenta.AddSeconds(1.1574074074074073E-05).AddSeconds(nr_secunde)

        Do While Now <= data_final
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Receives the remote file size reported through FTP and sets the upload status. The local
    ''' archive length is compared as a Double: 1048576 local against 1048576 remote passes, while
    ''' any difference gives Eroare and skips the CRC step. With VerifyCrc32 set, a matching size
    ''' stays Ok only when the CRC32 values held by ftp_nou agree.
    ''' </summary>
    Private Sub verifica_dimens_rezervata_pefileserver(ByVal dimens_fisier_pefileserver_ftp As Double)
        If Me.DestinationFile.Length = dimens_fisier_pefileserver_ftp Then
            Me.SetFtpUploadStatus(Backup.tip_status.Ok)
        Else
            Me.SetFtpUploadStatus(Backup.tip_status.Eroare)
            Exit Sub
        End If

        If Me.param_backup.parametrii_ftp.VerifyCrc32 Then
            If ftp_nou.valoare_Crc32_sursa = ftp_nou.valoare_crc32_destinatie_Ftp Then
                Me.SetFtpUploadStatus(Backup.tip_status.Ok)
            Else
                Me.SetFtpUploadStatus(Backup.tip_status.Eroare)
            End If
        End If
    End Sub

    Private Sub transmite_dimensiune_fisier_pe_server_ftp(ByVal dimens_fisier_pefileserver_ftp As Double)
        Me.var_delegat_dimensiune_fisier_pe_server_ftp.Invoke(dimens_fisier_pefileserver_ftp)
    End Sub

    ''' <summary>
    ''' Builds the report text from the statuses, snapshots and counters left by RunBackup.
    ''' copiere_noua and zip_nou are read without Nothing checks; RunBackup calls this only after
    ''' its status tests confirmed the engine exists. Text is produced only for the Ro language and
    ''' non-sync types; in every other case each part stays empty. The parts are joined in a fixed
    ''' order: heading, structure check, exception list, timing and status, then the upload lines.
    ''' </summary>
    Private Function ConstruiesteMesajFinal(ByVal limba_selectata As limba.limbi_disponibile) As String
        Dim bld As New StringBuilder
        Dim timer_backup As New DataTimp

        Dim mesaj_final As String = String.Empty
        Dim info1 As String = String.Empty
        Dim info_structura_aditional As String = String.Empty
        Dim operatii_executate As String = String.Empty
        Dim aditional_info As String = String.Empty
        Dim info2 As String = String.Empty
        Dim locatia As String = String.Empty
        Dim info3 As String = String.Empty
        Dim info_upload As String = String.Empty

        If Me.GetBackupType <> Backup.BackupType.Sincronizare Then

            If Me.IsDirectory Then
                ' The backup time comes from the source snapshots taken before and after the
                ' engine run, so it measures the engine and not the writing of the log.
                interval = timer_backup.GetInterval(Me.info_sursa_inceput.Timestamp, Me.info_sursa_sfarsit.Timestamp)

                If limba_selectata = limba.limbi_disponibile.Ro Then
                    info1 = "DIRECTORUL " & Me._sursa.FullName & " CU " & Me.GetBackupType.ToString & " " & My.Computer.Clock.LocalTime.ToLongDateString & " " & DateTime.Now.ToString("HH:mm:ss", CultureInfo.GetCultureInfo("en-US")) & vbCrLf &
                            "Ora inceput salvare: " & Me.info_sursa_inceput.Timestamp.ToLongTimeString & " " & Me.info_sursa_inceput.ToDetailedString &
                            " ora sfarsit salvare: " & Me.info_sursa_sfarsit.Timestamp.ToLongTimeString & " " & Me.info_sursa_sfarsit.ToDetailedString &
                            " Diferenta bytes: " & Math.Abs(Me.info_sursa_inceput.dimensiune - Me.info_sursa_sfarsit.dimensiune) &
                            " " & directoare.FormatSize(Math.Abs(Me.info_sursa_inceput.dimensiune - Me.info_sursa_sfarsit.dimensiune)) & " " &
                            "Diferenta fisiere: " & Math.Abs(Me.info_sursa_inceput.numar_fisiere - Me.info_sursa_sfarsit.numar_fisiere) & " " &
                            "Diferenta directoare: " & Math.Abs(Me.info_sursa_inceput.numar_directoare - Me.info_sursa_sfarsit.numar_directoare) & vbCrLf

                    Select Case Me.GetBackupType

                        Case Backup.BackupType.Copiere
                            If Me.GetStatus = Backup.tip_status.Ok Then
                                info_structura_aditional = "Double check structura: " & Path.Combine(Me._destinatie_local_improvizatie.FullName, Me._sursa.Name) &
                                                           ": " & Me.info_Destinatie.ToDetailedString & " fara eroare!"

                                info2 = "Iar timpul efectuare backup:" & interval.Hours & "_ore_" & interval.minute & "_minute_" & interval.secunde & "_secunde   " &
                                        "Terminat cu status: " & Backup.tip_status.Ok.ToString & vbCrLf

                                ' The blocked-files heading is always written, and a count line
                                ' follows only when some files were blocked. For example, 5
                                ' blocked files with 4 VSS successes and 1 failure give one line
                                ' with 5, 4 and 1.
                                bld.AppendLine("Eroare Fisiere Blocate: ")
                                If copiere_noua.exceptii.eroare_fisiere_blocate_total <> 0 Then
                                    bld.AppendLine(copiere_noua.exceptii.eroare_fisiere_blocate_total.ToString & ", din care fisierele copiate cu succes prin VSS: " & copiere_noua.nr_fisiere_succes_vss.ToString & "; si fisierele care nu au putut fi copiate cu succes prin VSS: " & copiere_noua.nr_fisiere_fail_vss.ToString)
                                End If

                                operatii_executate = String.Concat(bld.ToString, vbCrLf)

                            ElseIf Me.GetStatus = Backup.tip_status.Atentionari Then
                                info_structura_aditional = "Double check structura: " & Path.Combine(Me._destinatie_local_improvizatie.FullName, Me._sursa.Name) &
                                                           ": " & Me.info_Destinatie.ToDetailedString & " cu fisiere exceptate din diverse motive!"

                                info2 = "Iar timpul efectuare backup:" & interval.Hours & "_ore_" & interval.minute & "_minute_" & interval.secunde & "_secunde   " &
                                        "Terminat cu status: " & Backup.tip_status.Atentionari.ToString & vbCrLf

                                bld.AppendLine("Eroare Fisier Blocat: ")
                                If copiere_noua.exceptii.eroare_fisiere_blocate_total <> 0 Then
                                    bld.AppendLine(copiere_noua.exceptii.eroare_fisiere_blocate_total.ToString & ", din care fisierele copiate cu succes prin VSS: " & copiere_noua.nr_fisiere_succes_vss.ToString & "; si fisierele care nu au putut fi copiate cu succes prin VSS: " & copiere_noua.nr_fisiere_fail_vss.ToString)
                                End If

                                If copiere_noua.exceptii.eroare_fisier_sursa_nu_exista <> 0 Then
                                    bld.AppendLine(copiere_noua.exceptii.eroare_fisier_sursa_nu_exista.ToString & " Excepții Fisier sursa nu exista")
                                End If

                                If copiere_noua.exceptii.eroare_cale_sursa_prea_lunga <> 0 Then
                                    bld.AppendLine(copiere_noua.exceptii.eroare_cale_sursa_prea_lunga.ToString & " Excepții Calea Sursa prea lunga")
                                End If

                                If copiere_noua.exceptii.eroare_cale_destinatie_prea_lunga <> 0 Then
                                    bld.AppendLine(copiere_noua.exceptii.eroare_cale_destinatie_prea_lunga.ToString & " Excepții Calea Destinatie prea lunga")
                                End If

                                If copiere_noua.exceptii.eroare_calea_destinatie_sursa_invalida <> 0 Then
                                    bld.AppendLine(copiere_noua.exceptii.eroare_calea_destinatie_sursa_invalida.ToString & " Excepții Calea Destinatie_Sursa Invalida")
                                End If

                                operatii_executate = String.Concat(bld.ToString, vbCrLf)

                            ElseIf Me.GetStatus = Backup.tip_status.Eroare Then
                                info2 = "Terminat cu status: " & Backup.tip_status.Eroare.ToString & vbCrLf

                                ' The detailed list is written only when the copied folder exists
                                ' and there was no general error. When the relative path was too
                                ' long, the list and the cause note are skipped and only the
                                ' status line remains.
                                If New DirectoryInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, Me._sursa.Name)).Exists And Not copiere_noua.exceptii.eroare_generala Then

                                    info_structura_aditional = "Double check structura: " & Path.Combine(Me._destinatie_local_improvizatie.FullName, Me._sursa.Name) &
                                                               ": " & Me.info_Destinatie.ToDetailedString & " cu posibile erori! "
                                    info2 = "Terminat cu status: " & Backup.tip_status.Eroare.ToString & vbCrLf

                                    If Not copiere_noua.exceptii.eroare_cale_relativa_prea_lunga Then
                                        bld.AppendLine("Eroare Fisier Blocat: ")
                                        If copiere_noua.exceptii.eroare_fisiere_blocate_total <> 0 Then
                                            bld.AppendLine(copiere_noua.exceptii.eroare_fisiere_blocate_total.ToString & ", din care fisierele copiate cu succes prin VSS: " & copiere_noua.nr_fisiere_succes_vss.ToString & "; si fisierele care nu au putut fi copiate cu succes prin VSS: " & copiere_noua.nr_fisiere_fail_vss.ToString)
                                        End If

                                        If copiere_noua.exceptii.eroare_fisier_sursa_nu_exista <> 0 Then
                                            bld.AppendLine(copiere_noua.exceptii.eroare_fisier_sursa_nu_exista.ToString & " Excepții Fisier sursa nu exista")
                                        End If
                                        If copiere_noua.exceptii.eroare_cale_sursa_prea_lunga <> 0 Then
                                            bld.AppendLine(copiere_noua.exceptii.eroare_cale_sursa_prea_lunga.ToString & " Erori Calea Sursa prea lunga")
                                        End If
                                        If copiere_noua.exceptii.eroare_cale_destinatie_prea_lunga <> 0 Then
                                            bld.AppendLine(copiere_noua.exceptii.eroare_cale_destinatie_prea_lunga.ToString & " Erori Calea Destinatie prea lunga")
                                        End If
                                        If copiere_noua.exceptii.eroare_calea_destinatie_sursa_invalida <> 0 Then
                                            bld.AppendLine(copiere_noua.exceptii.eroare_calea_destinatie_sursa_invalida.ToString & " Excepții Calea Destinatie_Sursa Invalida")
                                        End If
                                        If copiere_noua.exceptii.eroare_fisiere_calea_destinatie_blocata <> 0 Then
                                            bld.AppendLine(copiere_noua.exceptii.eroare_fisiere_calea_destinatie_blocata.ToString & " Erori Fisiere Destinatie Blocata")
                                        End If
                                        If copiere_noua.exceptii.eroare_calea_destinatie_existenta <> 0 Then
                                            bld.AppendLine(copiere_noua.exceptii.eroare_calea_destinatie_existenta.ToString & " Erori Calea Destinatie existenta")
                                        End If
                                        If copiere_noua.exceptii.eroare_fisier_sursa_blocat <> 0 Then
                                            bld.AppendLine(copiere_noua.exceptii.eroare_fisier_sursa_blocat.ToString & " Erori Fisier sursa blocat")
                                        End If
                                        If copiere_noua.exceptii.eroare_fisiere_fail_vss_canceled <> 0 Then
                                            bld.AppendLine(copiere_noua.exceptii.eroare_fisiere_fail_vss_canceled.ToString & " Erori Fisiere VSS anulate")
                                        End If

                                        operatii_executate = String.Concat(bld.ToString, vbCrLf)

                                        ' Cause note: a blocked source together with a blocked or
                                        ' existing destination reads as a VSS failure. Otherwise
                                        ' the first non-zero of these is named: blocked source,
                                        ' blocked destination, existing destination. For example,
                                        ' 2 locked source files and 1 existing destination give
                                        ' the VSS failure note.
                                        If (Not copiere_noua.exceptii.eroare_calea_destinatie_existenta = 0 Or Not copiere_noua.exceptii.eroare_fisiere_calea_destinatie_blocata = 0) And
                                           Not copiere_noua.exceptii.eroare_fisier_sursa_blocat = 0 Then
                                            info2 &= ", Metoda VSS din Windows a esuat!"
                                        ElseIf copiere_noua.exceptii.eroare_fisier_sursa_blocat <> 0 Then
                                            info2 &= ", Exceptie Fisier blocat."
                                        ElseIf copiere_noua.exceptii.eroare_fisiere_calea_destinatie_blocata <> 0 Then
                                            info2 &= ", Eroare in copiere structură directoare!"
                                        ElseIf copiere_noua.exceptii.eroare_calea_destinatie_existenta <> 0 Then
                                            info2 &= ", Eroare la montarea unită?ii VSSADMIN!"
                                        End If
                                    End If
                                End If
                            End If

                        ' The archive size is read again from the file on disk, in bytes and
                        ' formatted, not taken from a stored snapshot.
                        Case Backup.BackupType.Zip
                            If Not zip_nou.exceptii.eroare_generala Then
                                info_structura_aditional = "Double check structura: " & Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._sursa.Name, ".zip")) &
                                                           ": " & New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._sursa.Name, ".zip"))).Length.ToString &
                                                           " data " & directoare.FormatSize(New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._sursa.Name, ".zip"))).Length) & " fara eroare!"
                            End If

                            If Me.GetStatus = Backup.tip_status.Ok Then
                                info2 = "Iar timpul efectuare backup:" & interval.Hours & "_ore_" & interval.minute & "_minute_" & interval.secunde & "_secunde   " &
                                        "Terminat cu status: " & Backup.tip_status.Ok.ToString & vbCrLf

                                bld.AppendLine("Eroare Fisier Blocat: ")
                                If zip_nou.exceptii.eroare_fisiere_blocate_total <> 0 Then
                                    bld.AppendLine(zip_nou.exceptii.eroare_fisiere_blocate_total.ToString & ", din care copiate cu succes: " & zip_nou.nr_fisiere_succes_vss.ToString & "; si fisierele cu eroare: " & zip_nou.nr_fisiere_fail_vss.ToString)
                                End If
                                operatii_executate = String.Concat(bld.ToString, vbCrLf)

                            ElseIf Me.GetStatus = Backup.tip_status.Atentionari Then
                                info2 = "Iar timpul efectuare backup:" & interval.Hours & "_ore_" & interval.minute & "_minute_" & interval.secunde & "_secunde   " &
                                        "Terminat cu status: " & Backup.tip_status.Atentionari.ToString & vbCrLf

                                bld.AppendLine("Eroare Fisier Blocat: ")
                                If zip_nou.exceptii.eroare_fisiere_blocate_total <> 0 Then
                                    bld.AppendLine(zip_nou.exceptii.eroare_fisiere_blocate_total.ToString & ", din care copiate cu succes: " & zip_nou.nr_fisiere_succes_vss.ToString & "; si fisierele cu eroare: " & zip_nou.nr_fisiere_fail_vss.ToString)
                                End If

                                If zip_nou.exceptii.eroare_fisier_sursa_nu_exista <> 0 Then
                                    bld.AppendLine(zip_nou.exceptii.eroare_fisier_sursa_nu_exista.ToString & " Excepții Fisier sursa nu exista")
                                End If
                                If zip_nou.exceptii.eroare_cale_sursa_prea_lunga <> 0 Then
                                    bld.AppendLine(zip_nou.exceptii.eroare_cale_sursa_prea_lunga.ToString & " Erori Calea Sursa prea lunga")
                                End If
                                If zip_nou.exceptii.eroare_cale_destinatie_prea_lunga <> 0 Then
                                    bld.AppendLine(zip_nou.exceptii.eroare_cale_destinatie_prea_lunga.ToString & " Erori Calea Destinatie prea lunga")
                                End If
                                If zip_nou.exceptii.eroare_calea_destinatie_sursa_invalida <> 0 Then
                                    bld.AppendLine(zip_nou.exceptii.eroare_calea_destinatie_sursa_invalida.ToString & " Excepții Calea Destinatie_Sursa Invalida")
                                End If

                                operatii_executate = String.Concat(bld.ToString, vbCrLf)

                            ElseIf Me.GetStatus = Backup.tip_status.Eroare Then
                                info2 = "Terminat cu status: " & Backup.tip_status.Eroare.ToString & vbCrLf

                                If New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._sursa.Name, ".zip"))).Exists And Not zip_nou.exceptii.eroare_generala Then

                                    info_structura_aditional = "Double check structura: " & Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._sursa.Name, ".zip")) &
                                                               ": " & New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._sursa.Name, ".zip"))).Length.ToString &
                                                               " data " & directoare.FormatSize(New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._sursa.Name, ".zip"))).Length) & " fara eroare!"

                                    ' When the archive exists without a general error, the Eroare
                                    ' report still shows the time and the full counter list.
                                    info2 = "Iar timpul efectuare backup:" & interval.Hours & "_ore_" & interval.minute & "_minute_" & interval.secunde & "_secunde   " &
                                            "Terminat cu status: " & Backup.tip_status.Eroare.ToString & vbCrLf

                                    bld.AppendLine("Eroare Fisier Blocat: ")
                                    If zip_nou.exceptii.eroare_fisiere_blocate_total <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_fisiere_blocate_total.ToString & ", din care copiate cu succes: " & zip_nou.nr_fisiere_succes_vss.ToString & "; si fisierele cu eroare: " & zip_nou.nr_fisiere_fail_vss.ToString)
                                    End If
                                    If zip_nou.exceptii.eroare_fisier_sursa_nu_exista <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_fisier_sursa_nu_exista.ToString & " Excepții Fisier sursa nu exista")
                                    End If
                                    If zip_nou.exceptii.eroare_cale_sursa_prea_lunga <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_cale_sursa_prea_lunga.ToString & " Erori Calea Sursa prea lunga")
                                    End If
                                    If zip_nou.exceptii.eroare_cale_destinatie_prea_lunga <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_cale_destinatie_prea_lunga.ToString & " Erori Calea Destinatie prea lunga")
                                    End If
                                    If zip_nou.exceptii.eroare_calea_destinatie_sursa_invalida <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_calea_destinatie_sursa_invalida.ToString & " Excepții Calea Destinatie_Sursa Invalida")
                                    End If
                                    If zip_nou.exceptii.eroare_fisiere_calea_destinatie_blocata <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_fisiere_calea_destinatie_blocata.ToString & " Erori Fisiere Destinatie Blocata")
                                    End If
                                    If zip_nou.exceptii.eroare_calea_destinatie_existenta <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_calea_destinatie_existenta.ToString & " Excepții Calea Destinatie existenta")
                                    End If
                                    If zip_nou.exceptii.eroare_fisier_sursa_blocat <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_fisier_sursa_blocat.ToString & " Erori Fisier sursa blocat")
                                    End If

                                    operatii_executate = String.Concat(bld.ToString, vbCrLf)

                                    ' Uses the same cause-note order as the copy branch, applied
                                    ' to the zip counters.
                                    If (Not zip_nou.exceptii.eroare_calea_destinatie_existenta = 0 Or Not zip_nou.exceptii.eroare_fisiere_calea_destinatie_blocata = 0) And
                                       Not zip_nou.exceptii.eroare_fisier_sursa_blocat = 0 Then
                                        info2 &= ", Metoda VSS din Windows a esuat!"
                                    ElseIf zip_nou.exceptii.eroare_fisier_sursa_blocat <> 0 Then
                                        info2 &= ", Exceptie Fisier blocat."
                                    ElseIf zip_nou.exceptii.eroare_fisiere_calea_destinatie_blocata <> 0 Then
                                        info2 &= ", Eroare in copiere structură directoare!"
                                    ElseIf zip_nou.exceptii.eroare_calea_destinatie_existenta <> 0 Then
                                        info2 &= ", Eroare la montarea unită?ii VSSADMIN!"
                                    End If
                                End If
                            End If

                        ' For FTP the backup time ends at the archive snapshot left by
                        ' executa_backup, so it covers archiving only; the upload gets its own
                        ' interval further down.
                        Case Backup.BackupType.FTP
                            interval = timer_backup.GetInterval(Me.info_sursa_inceput.Timestamp, Me.info_destinatie_fisier_arhivare_ftp.Timestamp)

                            info_structura_aditional = "Fisier arhiva: " & Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._sursa.Name, ".zip")) &
                                                       ": " & New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._sursa.Name, ".zip"))).Length.ToString &
                                                       " data " & directoare.FormatSize(New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._sursa.Name, ".zip"))).Length) & ", "

                            If Me.GetStatus = Backup.tip_status.Ok Then
                                info2 = "Iar timpul efectuare backup:" & interval.Hours & "_ore_" & interval.minute & "_minute_" & interval.secunde & "_secunde   " &
                                        "Terminat cu status: " & Backup.tip_status.Ok.ToString & " " & vbCrLf

                                If zip_nou.exceptii.eroare_fisiere_blocate_total <> 0 Then
                                    bld.AppendLine(zip_nou.exceptii.eroare_fisiere_blocate_total.ToString & ", din care copiate cu succes: " & zip_nou.nr_fisiere_succes_vss.ToString & "; si fisierele cu eroare: " & zip_nou.nr_fisiere_fail_vss.ToString)
                                End If
                                operatii_executate = String.Concat(bld.ToString, vbCrLf)

                            ElseIf Me.GetStatus = Backup.tip_status.Atentionari Then
                                info2 = "Iar timpul efectuare backup:" & interval.Hours & "_ore_" & interval.minute & "_minute_" & interval.secunde & "_secunde   " &
                                        "Terminat cu status: " & Backup.tip_status.Atentionari.ToString & " " & vbCrLf

                                If zip_nou.exceptii.eroare_fisiere_blocate_total <> 0 Then
                                    bld.AppendLine(zip_nou.exceptii.eroare_fisiere_blocate_total.ToString & ", din care copiate cu succes: " & zip_nou.nr_fisiere_succes_vss.ToString & "; si fisierele cu eroare: " & zip_nou.nr_fisiere_fail_vss.ToString)
                                End If

                                If zip_nou.exceptii.eroare_fisier_sursa_nu_exista <> 0 Then
                                    bld.AppendLine(zip_nou.exceptii.eroare_fisier_sursa_nu_exista.ToString & " Excepții Fisier sursa nu exista")
                                End If
                                If zip_nou.exceptii.eroare_cale_sursa_prea_lunga <> 0 Then
                                    bld.AppendLine(zip_nou.exceptii.eroare_cale_sursa_prea_lunga.ToString & " Erori Calea Sursa prea lunga")
                                End If
                                If zip_nou.exceptii.eroare_cale_destinatie_prea_lunga <> 0 Then
                                    bld.AppendLine(zip_nou.exceptii.eroare_cale_destinatie_prea_lunga.ToString & " Erori Calea Destinatie prea lunga")
                                End If
                                If zip_nou.exceptii.eroare_calea_destinatie_sursa_invalida <> 0 Then
                                    bld.AppendLine(zip_nou.exceptii.eroare_calea_destinatie_sursa_invalida.ToString & " Excepții Calea Destinatie_Sursa Invalida")
                                End If

                                operatii_executate = String.Concat(bld.ToString, vbCrLf)

                            ElseIf Me.GetStatus = Backup.tip_status.Eroare Then
                                info2 = "Terminat cu status: " & Backup.tip_status.Eroare.ToString & " " & vbCrLf

                                If New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._sursa.Name, ".zip"))).Exists And Not zip_nou.exceptii.eroare_generala Then

                                    info_structura_aditional = "Fisier arhiva: " & Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._sursa.Name, ".zip")) &
                                                               ": " & New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._sursa.Name, ".zip"))).Length.ToString &
                                                               " data " & directoare.FormatSize(New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._sursa.Name, ".zip"))).Length) & ", "

                                    info2 = "Iar timpul efectuare backup:" & interval.Hours & "_ore_" & interval.minute & "_minute_" & interval.secunde & "_secunde   " &
                                            "Terminat cu status: " & Backup.tip_status.Eroare.ToString & vbCrLf

                                    If zip_nou.exceptii.eroare_fisiere_blocate_total <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_fisiere_blocate_total.ToString & ", din care copiate cu succes: " & zip_nou.nr_fisiere_succes_vss.ToString & "; si fisierele cu eroare: " & zip_nou.nr_fisiere_fail_vss.ToString)
                                    End If
                                    If zip_nou.exceptii.eroare_fisier_sursa_nu_exista <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_fisier_sursa_nu_exista.ToString & " Excepții Fisier sursa nu exista")
                                    End If
                                    If zip_nou.exceptii.eroare_cale_sursa_prea_lunga <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_cale_sursa_prea_lunga.ToString & " Erori Calea Sursa prea lunga")
                                    End If
                                    If zip_nou.exceptii.eroare_cale_destinatie_prea_lunga <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_cale_destinatie_prea_lunga.ToString & " Erori Calea Destinatie prea lunga")
                                    End If
                                    If zip_nou.exceptii.eroare_calea_destinatie_sursa_invalida <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_calea_destinatie_sursa_invalida.ToString & " Excepții Calea Destinatie_Sursa Invalida")
                                    End If
                                    If zip_nou.exceptii.eroare_fisiere_calea_destinatie_blocata <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_fisiere_calea_destinatie_blocata.ToString & " Erori Fisiere Destinatie Blocata")
                                    End If
                                    If zip_nou.exceptii.eroare_calea_destinatie_existenta <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_calea_destinatie_existenta.ToString & " Excepții Calea Destinatie existenta")
                                    End If
                                    If zip_nou.exceptii.eroare_fisier_sursa_blocat <> 0 Then
                                        bld.AppendLine(zip_nou.exceptii.eroare_fisier_sursa_blocat.ToString & " Erori Fisier sursa blocat")
                                    End If

                                    operatii_executate = String.Concat(bld.ToString, vbCrLf)

                                    If (Not zip_nou.exceptii.eroare_calea_destinatie_existenta = 0 Or Not zip_nou.exceptii.eroare_fisiere_calea_destinatie_blocata = 0) And
                                       Not zip_nou.exceptii.eroare_fisier_sursa_blocat = 0 Then
                                        info2 &= ", Metoda VSS din Windows a esuat!"
                                    ElseIf zip_nou.exceptii.eroare_fisier_sursa_blocat <> 0 Then
                                        info2 &= ", Exceptie Fisier blocat."
                                    ElseIf zip_nou.exceptii.eroare_fisiere_calea_destinatie_blocata <> 0 Then
                                        info2 &= ", Eroare in copiere structură directoare!"
                                    ElseIf zip_nou.exceptii.eroare_calea_destinatie_existenta <> 0 Then
                                        info2 &= ", Eroare la montarea unită?ii VSSADMIN!"
                                    End If
                                End If
                            End If

                            If Not zip_nou.exceptii.eroare_generala Then
                                ' Upload time runs from the archive snapshot taken before the
                                ' first attempt to the snapshot taken after the last verification,
                                ' so retry waits are included. Failed uploads print zero time
                                ' instead.
                                interval = timer_backup.GetInterval(Me.info_destinatie_fisier_arhivare_ftp.Timestamp, Me.info_Destinatie_fisier_ftp.Timestamp)

                                info3 = "Upload arhiva: " & Me.DestinationFile.FullName & ": " & directoare.FormatSize(Me.DestinationFile.Length) & " data in " & Me.ftp_nou.adresa_fisier_ftp & " "

                                ' The tests run in this order: both statuses in Eroare, then an Ok
                                ' upload, then an Atentionari upload, then an Eroare upload after
                                ' a usable archive. An Ok upload prints Ok as the source status,
                                ' since RunBackup keeps an upload Ok only when the archive was Ok.
                                If Me.GetFtpUploadStatus = Backup.tip_status.Eroare And Me.GetStatus = Backup.tip_status.Eroare Then

                                    info_upload = "iar timpul efectuarii uploadului: " & "0_ore_0_minute_0_secunde   " &
                                                  "Terminat cu status sursa backup:" & Backup.tip_status.Eroare.ToString & "  Terminat cu status upload:" & Backup.tip_status.Eroare.ToString & " " & vbCrLf

                                ElseIf Me.GetFtpUploadStatus = Backup.tip_status.Ok Then

                                    info_upload = "iar timpul efectuarii uploadului: " & interval.Hours & "_ore_" & interval.minute & "_minute_" & interval.secunde & "_secunde   " &
                                                  "Terminat cu status sursa backup:" & Backup.tip_status.Ok.ToString & "  Terminat cu status upload:" & Backup.tip_status.Ok.ToString & " " & vbCrLf

                                ElseIf Me.GetFtpUploadStatus = Backup.tip_status.Atentionari Then

                                    info_upload = "iar timpul efectuarii uploadului: " & interval.Hours & "_ore_" & interval.minute & "_minute_" & interval.secunde & "_secunde   " &
                                                  "Terminat cu status sursa backup:" & Backup.tip_status.Ok.ToString & "  Terminat cu status upload:" & Backup.tip_status.Atentionari.ToString & " " & vbCrLf

                                ElseIf Me.GetFtpUploadStatus = Backup.tip_status.Eroare And (Me.GetStatus = Backup.tip_status.Ok Or Me.GetStatus = Backup.tip_status.Atentionari) Then

                                    info_upload = "iar timpul efectuării uploadului: " & "0_ore_0_minute_0_secunde   " &
                                                  "Terminat cu status sursa backup:" & Me.GetStatus.ToString & "  Terminat cu status upload:" & Backup.tip_status.Eroare.ToString & " " & vbCrLf

                                End If

                            Else
                                ' With a general archive error no upload took place, so zero time
                                ' is printed.
                                info_upload = "iar timpul efectuării uploadului: " & "0_ore_0_minute_0_secunde   " &
                                              "Terminat cu status sursa backup:" & Backup.tip_status.Eroare.ToString & "  Terminat cu status upload:" & Me.GetStatus.ToString & " " & vbCrLf
                            End If

                    End Select

                End If
            ElseIf Not Me.IsDirectory Then
                'backup fisier in locul sursa directoare
                interval = timer_backup.GetInterval(Me.info_sursa_inceput_fisier.Timestamp, Me.info_sursa_sfarsit_fisier.Timestamp)

                ' For a single file the heading names the file, leaves out the file and folder
                ' count differences, and takes its timing from the file snapshots.
                If limba_selectata = limba.limbi_disponibile.Ro Then
                    info1 = "FISIER " & Me._fisier_sursa.FullName & ", CU " & Me.GetBackupType.ToString & " " & My.Computer.Clock.LocalTime.ToLongDateString & " " & My.Computer.Clock.LocalTime.ToShortDateString & vbCrLf &
                            "Ora inceput salvare: " & Me.info_sursa_inceput_fisier.Timestamp.ToLongTimeString & " " & Me.info_sursa_inceput_fisier.ToDetailedString &
                            " Ora sfarsit salvare: " & Me.info_sursa_sfarsit_fisier.Timestamp.ToLongTimeString & " " & Me.info_sursa_sfarsit_fisier.ToDetailedString &
                            " Diferenta bytes: " & Math.Abs(Me.info_sursa_inceput_fisier.dimensiune - Me.info_sursa_sfarsit_fisier.dimensiune) &
                            " " & directoare.FormatSize(Math.Abs(Me.info_sursa_inceput_fisier.dimensiune - Me.info_sursa_sfarsit_fisier.dimensiune)) & vbCrLf

                    Select Case Me.GetBackupType
                        Case Backup.BackupType.Copiere

                            ' Single-file copies print only Ok or Eroare, matching RunBackup,
                            ' which never gives them Atentionari.
                            If New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, Me._fisier_sursa.Name)).Exists And Not copiere_noua.exceptii.eroare_generala Then
                                info_structura_aditional = " Double check structura: " & Path.Combine(Me._destinatie_local_improvizatie.FullName, Me._fisier_sursa.Name) &
                                                           ": " & Me.info_Destinatie_fisier.ToDetailedString & vbCrLf
                            End If

                            If Me.GetStatus = Backup.tip_status.Ok Then
                                info2 = "Iar timpul efectuare backup:" & interval.Hours & "_ore_" & interval.minute & "_minute_" & interval.secunde & "_secunde    " &
                                        "Terminat cu status: " & Backup.tip_status.Ok.ToString & vbCrLf
                            ElseIf Me.GetStatus = Backup.tip_status.Eroare Then
                                info2 = "Terminat cu status: " & Backup.tip_status.Eroare.ToString & vbCrLf
                            End If

                        Case Backup.BackupType.Zip
                            If Not zip_nou.exceptii.eroare_generala Then
                                info_structura_aditional = " Double check structura: " & Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._fisier_sursa.Name, ".zip")) &
                                                           ": " & New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._fisier_sursa.Name, ".zip"))).Length.ToString &
                                                           " data " & directoare.FormatSize(New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._fisier_sursa.Name, ".zip"))).Length) & vbCrLf
                            End If

                            If Me.GetStatus = Backup.tip_status.Ok Then
                                info2 = "Iar timpul efectuare backup:" & interval.Hours & "_ore_" & interval.minute & "_minute_" & interval.secunde & "_secunde    " &
                                        "Terminat cu status: " & Backup.tip_status.Ok.ToString & vbCrLf

                            ElseIf Me.GetStatus = Backup.tip_status.Eroare Then
                                info2 = "Terminat cu status: " & Backup.tip_status.Eroare.ToString & vbCrLf

                            End If

                        Case Backup.BackupType.FTP

                            ' As for directories, the archive time ends at the archive snapshot
                            ' and the upload time spans all attempts. A general archive error
                            ' leaves only the zero-time upload line after the heading.
                            If Not zip_nou.exceptii.eroare_generala Then

                                interval = timer_backup.GetInterval(Me.info_sursa_inceput_fisier.Timestamp, Me.info_destinatie_fisier_arhivare_ftp.Timestamp)

                                info_structura_aditional = " Double check structura: " & Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._fisier_sursa.Name, ".zip")) &
                                                           ": " & New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._fisier_sursa.Name, ".zip"))).Length.ToString &
                                                           " data " & directoare.FormatSize(New FileInfo(Path.Combine(Me._destinatie_local_improvizatie.FullName, String.Concat(Me._fisier_sursa.Name, ".zip"))).Length) & vbCrLf

                                If Me.GetStatus = Backup.tip_status.Ok Then
                                    info2 = "Iar timpul efectuare backup:" & interval.Hours & "_ore_" & interval.minute & "_minute_" & interval.secunde & "_secunde    " &
                                            "Terminat cu status: " & Backup.tip_status.Ok.ToString & " " & vbCrLf

                                ElseIf Me.GetStatus = Backup.tip_status.Eroare Then
                                    info2 = "Terminat cu status: " & Backup.tip_status.Eroare.ToString & vbCrLf

                                End If

                                interval = timer_backup.GetInterval(Me.info_destinatie_fisier_arhivare_ftp.Timestamp, Me.info_Destinatie_fisier_ftp.Timestamp)

                                info3 = "Upload arhiva: " & Me.DestinationFile.FullName & ": " & directoare.FormatSize(Me.DestinationFile.Length) & " data in " & Me.ftp_nou.adresa_fisier_ftp & " "

                                If Me.GetFtpUploadStatus = Backup.tip_status.Eroare And Me.GetStatus = Backup.tip_status.Eroare Then

                                    info_upload = "iar timpul efectuarii uploadului: " & "0_ore_0_minute_0_secunde   " &
                                                  "Terminat cu status sursa backup:" & Backup.tip_status.Eroare.ToString & "  Terminat cu status upload:" & Backup.tip_status.Eroare.ToString & " " & vbCrLf

                                ElseIf Me.GetFtpUploadStatus = Backup.tip_status.Ok Then

                                    info_upload = "iar timpul efectuarii uploadului: " & interval.Hours & "_ore_" & interval.minute & "_minute_" & interval.secunde & "_secunde   " &
                                                  "Terminat cu status sursa backup:" & Backup.tip_status.Ok.ToString & "  Terminat cu status upload:" & Backup.tip_status.Ok.ToString & " " & vbCrLf

                                ElseIf Me.GetFtpUploadStatus = Backup.tip_status.Eroare And Me.GetStatus = Backup.tip_status.Ok Then

                                    info_upload = "iar timpul efectuării uploadului: " & "0_ore_0_minute_0_secunde   " &
                                                  "Terminat cu status sursa backup:" & Me.GetStatus.ToString & "  Terminat cu status upload:" & Backup.tip_status.Eroare.ToString & " " & vbCrLf

                                End If
                            Else
                                info_upload = "iar timpul efectuării uploadului: " & "0_ore_0_minute_0_secunde   " &
                                              "Terminat cu status sursa backup:" & Backup.tip_status.Eroare.ToString & "  Terminat cu status upload:" & Me.GetStatus.ToString & " " & vbCrLf
                            End If

                    End Select
                End If

            End If
        End If

        ' Empty parts simply vanish from the joined text, so a missing section needs no separator
        ' handling.
        mesaj_final = String.Concat(info1, info_structura_aditional, operatii_executate, aditional_info, info2, locatia, info3, info_upload)
        Return mesaj_final
    End Function

    ''' <summary>
    ''' Target of Simulare's warning and error events during SimulateBackup. It forwards through the
    ''' delegate set by the constructors to afiseaza_info_simulare_salvari, which adds the text as
    ''' one line of log_simulare.
    ''' </summary>
    Private Sub AfiseazaMesajeSimulare(ByVal text_simulare As String)
        Me.var_delegat_mesaje_simulare.Invoke(text_simulare)
    End Sub

    ''' <summary>
    ''' Writes one line to the open log. Nothing happens when no writer exists, and write errors,
    ''' such as writing after the log was closed, are swallowed so logging cannot stop a backup.
    ''' </summary>
    Private Sub scrie_mesaj_in_log(ByVal text As String)
        Try
            If Me.log IsNot Nothing Then
                log.WriteLine(text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    'mesaj pt Simulare
    Private Sub afiseaza_info_simulare_salvari(ByVal text_simulare As String)
        log_simulare.Append(text_simulare).AppendLine()
    End Sub

    ''' <summary>
    ''' Handles simulation info messages. The text is appended to log_simulare and also shown in a
    ''' modal message box with the fixed title ATENTIONARE !, so the simulation waits until the user
    ''' closes the box.
    ''' </summary>
    Private Sub scrie_mesaj_in_log(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As Boolean)
        log_simulare.Append(text).AppendLine()
        MessageBox.Show(text, "ATENTIONARE !", buttons, icon)
    End Sub

    ''' <summary>
    ''' The common target of every engine log handler added in executa_backup. It invokes
    ''' var_delegat_mesaje, which points at the one-argument scrie_mesaj_in_log.
    ''' </summary>
    Private Sub transmite_mesaj_log(ByVal text As String)
        Me.var_delegat_mesaje.Invoke(text)
    End Sub

    ''' <summary>
    ''' Forwards Simulare info events, with all five arguments, to the five-argument
    ''' scrie_mesaj_in_log through var_delegat_mesaje_info_simulare.
    ''' </summary>
    Private Sub transmite_atentionare_simulare(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As Boolean)
        Me.var_delegat_mesaje_info_simulare.Invoke(text, caption, buttons, icon, defaultButton)
    End Sub

End Class
