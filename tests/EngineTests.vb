Imports System.Globalization
Imports System.Runtime.Serialization.Formatters.Binary
Imports ICSharpCode.SharpZipLib.Zip
Imports WindowsApplication1

''' <summary>
''' The backup engines run through Backup.RunBackup and Backup.SimulateBackup the way the main
''' window calls them, on folders and files made in a temporary folder.
''' </summary>
Public Class EngineTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own temporary root, because xUnit builds a new instance of the class for
    ''' every test. Source, destination, FTP home and scripts therefore never meet those of another
    ''' test.
    ''' </summary>
    Private ReadOnly _root As String = NewTempFolder()
    Private ReadOnly _src As String = Path.Combine(_root, "sursa")
    Private ReadOnly _dest As String = Path.Combine(_root, "destinatie")
    ''' <summary>
    ''' Set only by StartFtp. Dispose kills the Python server when a test started one.
    ''' </summary>
    Private _server As Process

    Public Sub New()
        ClearSharedEvents()
        Directory.CreateDirectory(Path.Combine(_src, "sub", "gol"))
        File.WriteAllBytes(Path.Combine(_src, "a.bin"), Bytes(70000, 1))
        File.WriteAllText(Path.Combine(_src, "sub", "b.txt"), "continut b")
        Directory.CreateDirectory(_dest)
        ' The directory structure is shared by all jobs. Setting it to the empty string makes the
        ' tests' jobs write logs and outputs straight into _dest, which is where the path
        ' assertions look. The missing-log-folder test changes it and puts it back in its Finally.
        Backup.SetDirectoryStructure(String.Empty)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill can throw if the server has already exited. Every error here is swallowed so that
        ' the folder deletion below still runs.
        If _server IsNot Nothing Then
            Try
                _server.Kill()
                _server.WaitForExit(5000)
            Catch
            End Try
        End If
        Try
            ' Deletes the whole temporary tree recursively. Any failure is swallowed, so Dispose
            ' itself never fails a test.
            Directory.Delete(_root, True)
        Catch
        End Try
    End Sub

#Region "Ajutoare"
    Private Shared Function Bytes(ByVal n As Integer, ByVal seed As Integer) As Byte()
        ' Random with a fixed seed yields the same bytes on every run, so copies can be compared
        ' byte for byte and a failure repeats. For n = 70000 the array covers indices 0 to 69999.
        Dim b(n - 1) As Byte
        Dim r As New Random(seed)
        r.NextBytes(b)
        Return b
    End Function

    ''' <summary>A job as the main window builds it: source, type, destination, fresh parameters.</summary>
    Private Function Job(ByVal sursa As String, ByVal tip As Backup.BackupType) As Backup
        Dim p As New Backup.Parametrii
        ' Leaves system information out of the log; the tests check only the job's own lines in
        ' it.
        p.include_in_log_info_sistem = False
        Dim b As Backup
        ' Backup has separate constructors for a folder source and a file source, and the path
        ' decides which one is used. For example, _src builds a DirectoryInfo job and _src/a.bin a
        ' FileInfo job.
        If Directory.Exists(sursa) Then
            b = New Backup(New DirectoryInfo(sursa), p)
        Else
            b = New Backup(New FileInfo(sursa), p)
        End If
        b.SetBackupType(tip)
        ' Every job writes to the same _dest, so all output and log assertions look there.
        b.DestinationDirectory(New DirectoryInfo(_dest))
        Return b
    End Function

    ''' <summary>Runs the job as RunBackups does, answering any message box; returns what was shown.</summary>
    Private Function Run(ByVal b As Backup) As List(Of Form)
        ' Before the run, creates the folder named by the shared directory structure under the
        ' destination, as RunBackups does. Tests that call RunBackup directly skip this step.
        Directory.CreateDirectory(Path.Combine(b.DestinationDirectory.FullName, Backup.GetDirectoryStructure()))
        ' DialogAnswerer answers every form the engine shows, so a run cannot hang waiting on a
        ' message box. An empty Seen list means the job showed nothing.
        Using answerer As New DialogAnswerer()
            b.RunBackup()
            Return answerer.Seen
        End Using
    End Function

    Private Function LogText(ByVal b As Backup) As String
        Return File.ReadAllText(b.GetLogFile.FullName)
    End Function

    Private Shared Sub AssertPerformedNow(ByVal b As Backup)
        ' The performed date is kept as text in dd/MM/yyyy HH:mm:ss form, parsed here with en-US
        ' rules. The five-minute window allows for slow runs while still showing that this run set
        ' the date.
        Dim data As DateTime = DateTime.ParseExact(b.GetPerformedDate, "dd/MM/yyyy HH:mm:ss", CultureInfo.GetCultureInfo("en-US"))
        Assert.True(Math.Abs((DateTime.Now - data).TotalMinutes) < 5, b.GetPerformedDate)
    End Sub

    ''' <summary>
    ''' The archive the zip step leaves in the destination: the one file there besides the job log
    ''' (its name ends in a hidden string, the archive extension).
    ''' </summary>
    Private Function ArchiveIn(ByVal folder As String) As String
        ' Single throws unless exactly one non-log file is present, so this lookup also checks
        ' that the zip step left exactly one archive.
        Return Directory.GetFiles(folder).Single(Function(f) Not Path.GetFileName(f).StartsWith("Log "))
    End Function

    ''' <summary>
    ''' Starts a pyftpdlib server on 127.0.0.1 and a free port, user u / password p, rooted in a
    ''' folder of the temporary folder. mode: normal, truncate-first, truncate-all (the server keeps
    ''' half of the first or of every received file) or corrupt (it flips the first byte). SIZE is
    ''' answered in any transfer type: Mono's FtpWebRequest sends it without TYPE I.
    ''' </summary>
    Private Function StartFtp(ByVal mode As String) As String
        Dim home As String = Path.Combine(_root, "ftp")
        ' The FTP root is an ordinary folder under _root, so tests can read uploaded files
        ' straight from disk.
        Directory.CreateDirectory(home)
        Dim script As String = Path.Combine(_root, "ftp_server.py")
        ' In the script, ftp_SIZE switches to binary type before answering, and on_file_received
        ' counts uploads in seen. By mode, it then cuts the file to half its size or XORs its
        ' first byte with 0xFF. Binding to port 0 lets the OS pick a free port, which is printed
        ' as the first line of output.
        File.WriteAllText(script, String.Join(vbLf, {
            "import os, sys",
            "from pyftpdlib.authorizers import DummyAuthorizer",
            "from pyftpdlib.handlers import FTPHandler",
            "from pyftpdlib.servers import FTPServer",
            "sys.stderr = open(os.devnull, 'w')",
            "home, mode = sys.argv[1], sys.argv[2]",
            "seen = [0]",
            "class H(FTPHandler):",
            "    def ftp_SIZE(self, path):",
            "        self._current_type = 'i'",
            "        return FTPHandler.ftp_SIZE(self, path)",
            "    def on_file_received(self, name):",
            "        seen[0] += 1",
            "        if mode == 'truncate-all' or (mode == 'truncate-first' and seen[0] == 1):",
            "            with open(name, 'r+b') as f: f.truncate(os.path.getsize(name) // 2)",
            "        elif mode == 'corrupt':",
            "            with open(name, 'r+b') as f:",
            "                b = f.read(1); f.seek(0); f.write(bytes([b[0] ^ 0xFF]))",
            "a = DummyAuthorizer()",
            "a.add_user('u', 'p', home, perm='elradfmwMT')",
            "H.authorizer = a",
            "s = FTPServer(('127.0.0.1', 0), H)",
            "print(s.address[1], flush=True)",
            "s.serve_forever()"}))
        ' The script path and home are quoted because they may contain spaces. The mode is a
        ' single word and is passed unquoted as the second argument.
        Dim psi As New ProcessStartInfo("/usr/bin/python3", """" & script & """ """ & home & """ " & mode)
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        _server = Process.Start(psi)
        ' ReadLine blocks until the server prints its port. That happens after FTPServer has bound
        ' its socket, so the job can connect as soon as this returns.
        Dim port As Integer = Integer.Parse(_server.StandardOutput.ReadLine().Trim())
        ' Returned in host:port form, the form FtpJob stores in server_ftp.
        Return "127.0.0.1:" & port.ToString
    End Function

    ''' <summary>
    ''' An FTP job on the source folder. The upload step sends Backup.DestinationFile, the
    ''' source name plus ".zip"; the zip step names its archive with a hidden extension, so the
    ''' test lays that archive (made with SharpZipLib from the source) where the upload takes it.
    ''' </summary>
    Private Function FtpJob(ByVal server As String, ByVal pasiv As Boolean) As Backup
        Dim b As Backup = Job(_src, Backup.BackupType.FTP)
        With b.param_backup.parametrii_ftp
            .server_ftp = server
            .utilizator = "u"
            ' The password is stored in the form Decryptor.cr gives, as the job keeps it, not as
            ' plain text.
            .parola = New Decryptor().cr("p")
            .pasiv = pasiv
            .VerifyCrc32 = True
            ' Retries are off by default here; the retry tests switch them back on and set their
            ' own count.
            .reincerca_upload = False
            .interval_astepare_reincercare_upload = 0
        End With
        Dim fz As New FastZip()
        ' FastZip zips _src recursively into _dest/sursa.zip, the file the upload step sends; the
        ' FTP assertions compare the server copy with it.
        fz.CreateZip(Path.Combine(_dest, "sursa.zip"), _src, True, Nothing)
        Return b
    End Function
#End Region

#Region "Copiere"
    <Fact>
    Public Sub CopyFolderAndFile_WindowsMode_CopiesTreeAndFileWritesLogAndStatus()
        Dim b As Backup = Job(_src, Backup.BackupType.Copiere)
        ' Windows mode on a folder copies it into _dest/sursa, keeping the tree including the
        ' empty gol folder, and names the log after the source folder.
        b.param_backup.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Windows

        Assert.Empty(Run(b))

        Assert.Equal(File.ReadAllBytes(Path.Combine(_src, "a.bin")), File.ReadAllBytes(Path.Combine(_dest, "sursa", "a.bin")))
        Assert.Equal("continut b", File.ReadAllText(Path.Combine(_dest, "sursa", "sub", "b.txt")))
        Assert.True(Directory.Exists(Path.Combine(_dest, "sursa", "sub", "gol")))
        Assert.Equal(Path.Combine(_dest, "Log Copiere - sursa.txt"), b.GetLogFile.FullName)
        Dim log As String = LogText(b)
        Assert.Contains("Metoda de copiere folosita: copiere normala NET", log)
        Assert.Contains("Terminat cu status: Ok", log)
        Assert.Equal(Backup.tip_status.Ok, b.GetStatus)
        AssertPerformedNow(b)

        ' A file job lands directly as _dest/a.bin, not under a folder named after the source.
        Dim fisier As Backup = Job(Path.Combine(_src, "a.bin"), Backup.BackupType.Copiere)
        fisier.param_backup.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Windows
        Assert.Empty(Run(fisier))
        Assert.Equal(File.ReadAllBytes(Path.Combine(_src, "a.bin")), File.ReadAllBytes(Path.Combine(_dest, "a.bin")))
        Assert.Equal(Backup.tip_status.Ok, fisier.GetStatus)
    End Sub

    <Fact>
    Public Sub CopyFile_NormalMode_WithCrc_CopiesTheFile()
        Dim b As Backup = Job(Path.Combine(_src, "a.bin"), Backup.BackupType.Copiere)
        ' No transfer mode is set, so the later assert on Normal checks the default.
        b.param_backup.parametrii_copiere.verifica_crc32_copiere = True

        Assert.Empty(Run(b))

        Assert.Equal(File.ReadAllBytes(Path.Combine(_src, "a.bin")), File.ReadAllBytes(Path.Combine(_dest, "a.bin")))
        Assert.Equal(Copiere.parametrii.TransferMode.Normal, b.param_backup.parametrii_copiere.tip_copiere)
        Dim log As String = File.ReadAllText(Path.Combine(_dest, "Log Copiere - a.bin.txt"))
        Assert.Contains("Verifica fiecare byte copiat de pe DD", log)
        ' The log reports the default free-space margin of 50 MB.
        Assert.Contains("Marja spatiu liber: 50 MB", log)
        Assert.Contains("Terminat cu status: Ok", log)
        Assert.Equal(Backup.tip_status.Ok, b.GetStatus)
        AssertPerformedNow(b)
    End Sub

    <Fact>
    Public Sub CopyFile_CombinedMode_WithoutShadowCopy_CopiesTheFile()
        Dim b As Backup = Job(Path.Combine(_src, "a.bin"), Backup.BackupType.Copiere)
        ' VSS is requested; the test expects the Combinat copy to still succeed and the log to
        ' state that VSS was asked for.
        b.param_backup.foloseste_VSS = True
        b.param_backup.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Combinat

        Assert.Empty(Run(b))

        Assert.Equal(File.ReadAllBytes(Path.Combine(_src, "a.bin")), File.ReadAllBytes(Path.Combine(_dest, "a.bin")))
        Assert.Equal(Copiere.parametrii.TransferMode.Combinat, b.param_backup.parametrii_copiere.tip_copiere)
        Assert.Contains("Foloseste salvari cu protectia VSS din Windows", LogText(b))
        Assert.Equal(Backup.tip_status.Ok, b.GetStatus)
    End Sub

    <Fact>
    Public Sub Copy_RefusedWhenTheFreeSpaceMarginIsNotLeft()
        Dim b As Backup = Job(Path.Combine(_src, "a.bin"), Backup.BackupType.Copiere)
        ' Long.MaxValue \ 2 is a margin no disk can leave free, so the space check refuses the
        ' job. Nothing is copied, yet the status and the performed date are still set.
        b.param_backup.parametrii_copiere.marja_spatiu_liber_pe_disc = Long.MaxValue \ 2

        Run(b)

        Assert.False(File.Exists(Path.Combine(_dest, "a.bin")))
        Assert.Equal(Backup.tip_status.Eroare, b.GetStatus)
        AssertPerformedNow(b)
    End Sub

    <Fact>
    Public Sub Copy_WhoseLogFolderIsMissing_EndsInErrorWithItsDateAndReport()
        Dim raport As String = Nothing
        Dim h As New Backup.BackupReportHandler(Sub(t) raport = t)
        Dim b As Backup = Job(Path.Combine(_src, "a.bin"), Backup.BackupType.Copiere)
        ' RunBackup is called directly below instead of through Run, so the "lipsa" folder under
        ' _dest is never created and the job has nowhere to write its log.
        Backup.SetDirectoryStructure("lipsa")
        Backup.SubscribeFinalBackupReport(h)
        Try
            Using answerer As New DialogAnswerer()
                b.RunBackup()
                Assert.Empty(answerer.Seen)
            End Using
        Finally
            ' Unsubscribing and restoring the structure in Finally keep a failing assert from
            ' leaving the handler or the setting in place.
            Backup.UnsubscribeFinalBackupReport(h)
            Backup.SetDirectoryStructure(String.Empty)
        End Try

        Assert.Equal(Backup.tip_status.Eroare, b.GetStatus)
        AssertPerformedNow(b)
        ' Even though it fails, the job still raises its final report to subscribers, and it shows
        ' no message box.
        Assert.NotNull(raport)
    End Sub
#End Region

#Region "Zip"
    <Fact>
    Public Sub ZipFolder_WithPasswordAtLevel9_WritesAnEncryptedArchive()
        Dim b As Backup = Job(_src, Backup.BackupType.Zip)
        ' The password has surrounding spaces, but the archive opens with "secret", so the test
        ' expects the engine to trim the zip password.
        b.param_backup.parametrii_zip.parola_zip = " secret "
        b.param_backup.parametrii_zip.nivel_compresie = 9

        Assert.Empty(Run(b))

        Dim log As String = File.ReadAllText(Path.Combine(_dest, "Log Zip - sursa.txt"))
        Assert.Contains("Nivel compresie: 9", log)
        Assert.Contains("Parola setata pentru fisier arhiva", log)
        ' The empty folder gets its own entry, named from the source folder on.
        Using arhiva As New ZipFile(ArchiveIn(_dest))
            arhiva.Password = "secret"
            Assert.True(arhiva.TestArchive(True))
            ' The entry name is built with Path.Combine, so on Linux it is sursa/sub/gol, the
            ' separator the archive uses for this entry.
            Dim intrare As ZipEntry = arhiva.GetEntry(Path.Combine("sursa", "sub", "gol"))
            Assert.NotNull(intrare)
            Assert.True(intrare.IsCrypted)
        End Using
    End Sub

    <Fact>
    Public Sub ZipFile_WithoutPasswordAtLevel0_WritesAPlainArchive()
        Dim b As Backup = Job(Path.Combine(_src, "a.bin"), Backup.BackupType.Zip)
        ' Level 0 stores entries uncompressed. With no password set, every entry must be
        ' unencrypted.
        b.param_backup.parametrii_zip.nivel_compresie = 0

        Assert.Empty(Run(b))

        Dim log As String = File.ReadAllText(Path.Combine(_dest, "Log Zip - a.bin.txt"))
        Assert.Contains("Nivel compresie: 0", log)
        Assert.Contains("Nu este setata nici o parola pentru fisier arhiva", log)
        Using arhiva As New ZipFile(ArchiveIn(_dest))
            Assert.True(arhiva.TestArchive(True))
            Assert.All(arhiva.Cast(Of ZipEntry)(), Sub(e) Assert.False(e.IsCrypted))
        End Using
    End Sub
#End Region

#Region "FTP"
    <Fact>
    Public Sub Ftp_Passive_UploadsAndVerifiesSizeAndCrc()
        Dim b As Backup = FtpJob(StartFtp("normal"), True)

        Run(b)

        ' The server copy must equal the local archive byte for byte, so passive mode sent the
        ' whole file.
        Assert.Equal(File.ReadAllBytes(Path.Combine(_dest, "sursa.zip")), File.ReadAllBytes(Path.Combine(_root, "ftp", "sursa.zip")))
        Assert.Equal(Backup.tip_status.Ok, b.GetFtpUploadStatus)
        Dim log As String = LogText(b)
        Assert.Contains("Modul ftp pasiv", log)
        ' Forty seconds is the timeout the job logs for these default FTP parameters.
        Assert.Contains("Timeout: 40 secunde", log)
        Assert.Contains("Upload Ftp SUCCEDED", log)
        Assert.Contains("Valoarea Crc32 a fisierului original copiat in Ftp si Crc32 al arhivei sterse coincid", log)
        Assert.DoesNotContain("nu coincid", log)
    End Sub

    <Fact>
    Public Sub Ftp_Active_UploadsTheArchiveAndTheJobLog()
        Dim server As String = StartFtp("normal")
        Dim b As Backup = FtpJob(server, False)
        b.param_backup.upload_fisier_log_ftp = True
        ' The test expects the log upload to use the general FTP settings in
        ' Form1.setari_backup_general. So it points them at this server and restores them in
        ' Finally, since they are shared.
        Dim general As FTP.Parametrii = Form1.setari_backup_general.parametrii_ftp
        Form1.setari_backup_general.parametrii_ftp = b.param_backup.parametrii_ftp
        Try
            Run(b)
        Finally
            Form1.setari_backup_general.parametrii_ftp = general
        End Try

        Assert.Equal(File.ReadAllBytes(Path.Combine(_dest, "sursa.zip")), File.ReadAllBytes(Path.Combine(_root, "ftp", "sursa.zip")))
        Assert.Equal(Backup.tip_status.Ok, b.GetFtpUploadStatus)
        Assert.Contains("Modul ftp activ", LogText(b))
        ' The uploaded log must equal the local log as it stands after the run.
        Assert.Equal(File.ReadAllText(b.GetLogFile.FullName), File.ReadAllText(Path.Combine(_root, "ftp", "Log FTP - sursa.txt")))
    End Sub

    <Fact>
    Public Sub Ftp_RetriesAfterAFailedUploadAndKeepsTheOneThatSucceeded()
        ' truncate-first halves only the first upload. The first attempt fails verification and
        ' the retry succeeds, so the log shows attempt 1 of 2 and no attempt 2.
        Dim b As Backup = FtpJob(StartFtp("truncate-first"), True)
        b.param_backup.parametrii_ftp.reincerca_upload = True
        b.param_backup.parametrii_ftp.nr_reincercari_upload = 2

        Run(b)

        Assert.Equal(Backup.tip_status.Ok, b.GetFtpUploadStatus)
        Dim log As String = LogText(b)
        Assert.Contains("tentative de upload numarul 1 din total 2", log)
        Assert.DoesNotContain("tentative de upload numarul 2", log)
        Assert.Equal(File.ReadAllBytes(Path.Combine(_dest, "sursa.zip")), File.ReadAllBytes(Path.Combine(_root, "ftp", "sursa.zip")))
    End Sub

    <Fact>
    Public Sub Ftp_DeletesTheFailedUploadsAfterTheLastRetry()
        ' truncate-all halves every upload, so both attempts fail. The job then cleans up on the
        ' server, leaving the FTP home empty.
        Dim b As Backup = FtpJob(StartFtp("truncate-all"), True)
        b.param_backup.parametrii_ftp.reincerca_upload = True
        b.param_backup.parametrii_ftp.nr_reincercari_upload = 1

        Run(b)

        Assert.Equal(Backup.tip_status.Eroare, b.GetFtpUploadStatus)
        Dim log As String = LogText(b)
        Assert.Contains("tentative de upload numarul 1 din total 1", log)
        Assert.Contains("Se curata anumite fisiere", log)
        Assert.Empty(Directory.GetFiles(Path.Combine(_root, "ftp")))
    End Sub

    <Fact>
    Public Sub Ftp_ReportsACrcMismatch()
        ' corrupt mode keeps the size but flips the first byte, so only the Crc32 check catches
        ' it. The source step stays Ok while the upload status becomes Eroare.
        Dim b As Backup = FtpJob(StartFtp("corrupt"), True)

        Run(b)

        Assert.Equal(Backup.tip_status.Eroare, b.GetFtpUploadStatus)
        Dim log As String = LogText(b)
        Assert.Contains("Atentie: Crc32 ul intre fisierul sursa copiat in ftp si arhiva sterse de pe server nu coincid", log)
        Assert.Contains("Terminat cu status sursa backup:Ok  Terminat cu status upload:Eroare", log)
    End Sub

    <Fact>
    Public Sub Ftp_WithSsl_SendsNothingToAServerWithoutTls()
        Dim b As Backup = FtpJob(StartFtp("normal"), True)
        ' The pyftpdlib server here offers no TLS, so with UseSsl the upload fails before any file
        ' is stored.
        b.param_backup.parametrii_ftp.UseSsl = True

        Run(b)

        Assert.Equal(Backup.tip_status.Eroare, b.GetFtpUploadStatus)
        Assert.Empty(Directory.GetFiles(Path.Combine(_root, "ftp")))
    End Sub

    <Fact>
    Public Sub Ftp_WithCrc_LeavesTheLocalArchiveFreeAfterTheUpload()
        Dim b As Backup = FtpJob(StartFtp("normal"), True)

        Run(b)

        Assert.Equal(Backup.tip_status.Ok, b.GetFtpUploadStatus)
        ' FileShare.None throws if any handle to the archive is still open after the upload and
        ' CRC check, so this open is the assertion.
        File.Open(Path.Combine(_dest, "sursa.zip"), FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
    End Sub
#End Region

#Region "Simulare, programe, retentie, lista"
    <Fact>
    Public Sub Simulation_ReportsTheFilesItCannotOpen()
        Dim raport As String = Nothing
        Dim h As New Backup.SimulationReportHandler(Sub(t) raport = t)
        Dim b As Backup = Job(_src, Backup.BackupType.Copiere)
        Backup.SubscribeFinalSimulationReport(h)
        Try
            ' a.bin is held with FileShare.None for the whole simulation. The simulation must
            ' report it as in use and show exactly one message box.
            Using blocat As New FileStream(Path.Combine(_src, "a.bin"), FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                Using answerer As New DialogAnswerer()
                    b.SimulateBackup(Backup.BackupType.Copiere)
                    Assert.Single(answerer.Seen)
                End Using
            End Using
        Finally
            Backup.UnsubscribeFinalSimulationReport(h)
        End Try

        Assert.Contains("REZULTATE SIMULARE DIRECTORUL " & _src & " CU Copiere", raport)
        ' The counts follow the folder: 1 file in use, then 0 for the four other kinds (the labels
        ' between them are hidden strings, empty here).
        Assert.Contains(_src & "10000", raport)
        Assert.Contains(" Fisiere: 0 Directoare: 0", raport)
        ' The simulation writes nothing, so the destination stays empty.
        Assert.Empty(Directory.GetFileSystemEntries(_dest))
    End Sub

    <Fact>
    Public Sub Simulation_OfASync_TriesToDeleteNothing()
        Dim p As New Sincronizare.Parametrii
        ' Random GUIDs for both sides, with simulare on. Constructing Sincronizare runs the sync
        ' at once, and it must raise no general exception and leave _dest in place.
        p.guid_sursa = Guid.NewGuid().ToString()
        p.guid_destinatie = Guid.NewGuid().ToString()
        p.simulare = True

        ' The marker file's name is a hidden string, empty here, so a delete would aim at the
        ' destination folder itself and be counted as an exception.
        Dim s As New Sincronizare(New DirectoryInfo(_src), New DirectoryInfo(_dest), p, False)

        Assert.Equal(0, s.numarator_operatii.nr_exceptii_generale)
        Assert.True(Directory.Exists(_dest))
    End Sub

    <Fact>
    Public Sub Programs_RunBeforeAndAfterTheJob()
        Dim marcaj As String = Path.Combine(_root, "marcaj.txt")
        Dim inainte As String = Path.Combine(_root, "inainte.sh")
        Dim dupa As String = Path.Combine(_root, "dupa.sh")
        ' Each script appends to the marker file the number of lines in the destination listing
        ' that are exactly a.bin. chmod below makes both scripts executable so they can be started
        ' directly.
        File.WriteAllText(inainte, "#!/bin/sh" & vbLf & "ls """ & _dest & """ | grep -cx a.bin >> """ & marcaj & """" & vbLf)
        File.WriteAllText(dupa, "#!/bin/sh" & vbLf & "ls """ & _dest & """ | grep -cx a.bin >> """ & marcaj & """" & vbLf)
        Process.Start("chmod", "+x """ & inainte & """ """ & dupa & """").WaitForExit()
        Dim b As Backup = Job(Path.Combine(_src, "a.bin"), Backup.BackupType.Copiere)
        With b.param_backup
            .ruleaza_inainte = True
            .actiunea_care_ruleaza_inainte = inainte
            ' Waiting on both scripts makes the first finish before the copy and the second before
            ' Run returns, so the marker file is complete when it is read.
            .ruleaza_inainte_WaitForExit = True
            .ruleaza_la_final = True
            .actiunea_care_ruleaza_la_final = dupa
            .ruleza_la_final_WaitForExit = True
        End With

        Run(b)

        ' Before the copy the destination held no a.bin, after it one.
        Assert.Equal({"0", "1"}, File.ReadAllLines(marcaj))
        Dim log As String = LogText(b)
        Assert.Contains("Actiunea " & inainte & " a fost initiata!", log)
        Assert.Contains("Actiunea " & dupa & " a fost initiata!", log)
    End Sub

    <Fact>
    Public Sub Retention_DeletesAnOldBackupFolderWithEverythingInIt()
        Dim vechi As String = Path.Combine(_dest, "vechi")
        Dim nou As String = Path.Combine(_dest, "nou")
        ' The old backup holds a nested folder with a file plus a log, and the sibling "nou" must
        ' survive the deletion.
        Directory.CreateDirectory(Path.Combine(vechi, "sursa", "sub"))
        File.WriteAllText(Path.Combine(vechi, "sursa", "sub", "b.txt"), "b")
        File.WriteAllText(Path.Combine(vechi, "Log Copiere - sursa.txt"), "log")
        Directory.CreateDirectory(nou)

        Dim sterg As New directoare()
        sterg.DeleteDirectoryRecursive(vechi)

        Assert.False(Directory.Exists(vechi))
        Assert.True(Directory.Exists(nou))
        Assert.Equal(0, sterg.excep.GetFileInUseCount())
    End Sub

    <Fact>
    Public Sub Retention_AFileThatCannotBeDeletedDoesNotKeepTheOthersOfItsFolder()
        Dim vechi As String = Path.Combine(_dest, "vechi")
        Directory.CreateDirectory(vechi)
        For i As Integer = 1 To 4
            File.WriteAllText(Path.Combine(vechi, "f" & i.ToString & ".txt"), "x")
        Next
        ' The first file of the listing cannot be deleted, so the deletion meets it first. Mono
        ' deletes a file held open or read-only; Linux refuses to delete an immutable one.
        Dim blocat As String = Directory.GetFiles(vechi)(0)
        ' chattr +i makes the file immutable so Linux refuses to delete it. The Finally clears the
        ' flag so Dispose can remove the temporary tree.
        Process.Start("chattr", "+i """ & blocat & """").WaitForExit()

        Dim sterg As New directoare()
        Try
            sterg.DeleteDirectoryRecursive(vechi)
        Finally
            Process.Start("chattr", "-i """ & blocat & """").WaitForExit()
        End Try

        ' Only the blocked file may remain; the other three files of the folder are still deleted,
        ' and the refusal is counted once as an unauthorized directory.
        Assert.Equal({blocat}, Directory.GetFiles(vechi))
        Assert.Equal(1, sterg.excep.GetUnauthorizedDirectoryCount())
    End Sub

    <Fact>
    Public Sub List_WithARunJobAndAMappedDrive_SavesAndLoads()
        Dim b As Backup = Job(Path.Combine(_src, "a.bin"), Backup.BackupType.Copiere)
        Dim unitate As New Backup.unitatate_retea
        ' On Linux "/" is the only drive name certain to exist; the assertion checks that it
        ' survives the round trip.
        unitate.SetDrive(New DriveInfo("/"))
        b.param_backup.lista_unitati_mapate.Add(unitate)
        Run(b)
        Dim lista As New List(Of Backup) From {b}

        Dim copie As List(Of Backup)
        Using ms As New MemoryStream()
            ' A BinaryFormatter round trip through memory, as the job list is saved and loaded.
            ' The run's status, performed date and mapped drive must come back unchanged.
            Dim bf As New BinaryFormatter()
            bf.Serialize(ms, lista)
            ms.Position = 0
            copie = DirectCast(bf.Deserialize(ms), List(Of Backup))
        End Using

        Assert.Equal(Backup.tip_status.Ok, copie(0).GetStatus)
        Assert.Equal(b.GetPerformedDate, copie(0).GetPerformedDate)
        Assert.Equal("/", copie(0).param_backup.lista_unitati_mapate(0).GetDrive().Name)
    End Sub
#End Region

End Class
