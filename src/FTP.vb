' Uploads one local file to an FTP server with FtpWebRequest and reports progress, warnings and
' errors through shared events. The constructor runs the whole upload at once. Along the way
' upload_ftp records the remote URI in adresa_fisier_ftp and, if asked, the source CRC32.
' VerifyUploadedFile, called afterwards on the same instance, reuses both to read the remote size
' and optionally download the file and compare its CRC32. DeleteRemoteFiles removes a
' caller-supplied list of remote URIs with the stored credentials.
Imports System.Net
Imports System.IO
Imports System.Threading
Imports WindowsApplication1.streamuri
Imports WindowsApplication1.directoare
<Serializable()> _
Public NotInheritable Class FTP
    Inherits parametrii_generali
    <Serializable()> _
    Public Class Parametrii
#Region "Parametrii functionare"

        Enum tip
            Upload
            Download
        End Enum

        Public Property server_ftp() As String
        Public Property utilizator() As String
        Public Property parola() As String
        ''' <summary>
        ''' Copied to EnableSsl on every request this class builds.
        ''' </summary>
        Public Property UseSsl() As Boolean = False
        Public Property binar() As Boolean = False
        ''' <summary>
        ''' Sets UsePassive only for the upload request.
        ''' </summary>
        Public Property pasiv() As Boolean = False
        Public Property eticheta_identificare() As String = String.Empty 'fisierele fiind generate in bucla ,sa nu se suprapuna pe server
        ''' <summary>
        ''' When True, upload_ftp puts a yyyy-MM-dd_ prefix on the remote name.
        ''' </summary>
        Public Property eticheta_anlunazi() As Boolean = False
        ''' <summary>
        ''' When True, upload_ftp puts an HH-mm prefix on the remote name, with no separator before
        ''' the file name.
        ''' </summary>
        Public Property eticheta_oraminute() As Boolean = False
        Public Property tipul() As tip = tip.Upload
        Public Property parametrii_stream_sursa() As Parametrii_stream = New Parametrii_stream()
        Public Property info_sursa As info_director = New info_director()
        ''' <summary>
        ''' In seconds; upload and download requests multiply it by 1000, so the default 40 becomes
        ''' 40000 ms.
        ''' </summary>
        Public Property timeout() As Integer = 40
        Public Property VerifyCrc32() As Boolean = False
        Public Property VerifyMd5() As Boolean = False
        Public Property reincerca_upload() As Boolean = True
        Public Property nr_reincercari_upload() As Integer = 1
        Public Property interval_astepare_reincercare_upload() As Integer = 5
#End Region
    End Class
    Public Delegate Sub ErrorHandler(ByVal mesaj As String)
    Public Delegate Sub WarningHandler(ByVal mesaj As String)
    Public Delegate Sub InfoHandler(ByVal mesaj As String)
    Public Delegate Sub SizeHandler(ByVal dimensiune_pe_server As Double)
    ''' <summary>
    ''' The events are Shared, so a handler receives messages from every FTP instance until it is
    ''' removed.
    ''' </summary>
    Public Shared Event erori As ErrorHandler
    Public Shared Event atentionari As WarningHandler
    Public Shared Event info As InfoHandler
    Public Shared Event dimensiune_arhiva_pe_server_ftp As SizeHandler

    ''' <summary>
    ''' These Add/Remove wrappers let other code attach to the shared events without RaiseEvent
    ''' access.
    ''' </summary>
    Public Shared Sub AddInfoHandler(ByVal value As InfoHandler)
        AddHandler info, value
    End Sub
    Public Shared Sub RemoveInfoHandler(ByVal value As InfoHandler)
        RemoveHandler info, value
    End Sub
    Public Shared Sub AddErrorHandler(ByVal value As ErrorHandler)
        AddHandler erori, value
    End Sub
    Public Shared Sub RemoveErrorHandler(ByVal value As ErrorHandler)
        RemoveHandler erori, value
    End Sub
    Public Shared Sub AddWarningHandler(ByVal value As WarningHandler)
        AddHandler atentionari, value
    End Sub
    Public Shared Sub RemoveWarningHandler(ByVal value As WarningHandler)
        RemoveHandler atentionari, value
    End Sub
    Public Shared Sub AddSizeHandler(ByVal value As SizeHandler)
        AddHandler dimensiune_arhiva_pe_server_ftp, value
    End Sub
    Public Shared Sub RemoveSizeHandler(ByVal value As SizeHandler)
        RemoveHandler dimensiune_arhiva_pe_server_ftp, value
    End Sub

#Region "Declarare variabile"
    ''' <summary>
    ''' Set by upload_ftp and read by VerifyUploadedFile, so verification needs an earlier upload on
    ''' this instance.
    ''' </summary>
    Public adresa_fisier_ftp As String
    ''' <summary>
    ''' Becomes True only once the local file is open and the copy is about to start; a failed copy
    ''' leaves it True.
    ''' </summary>
    Public a_inceput_uploadul As Boolean = False
    Dim decriptare_noua As New Decryptor
    ''' <summary>
    ''' upload_ftp has a parameter with the same name that hides this field, which is why the reader
    ''' there uses Me.param_ftp.
    ''' </summary>
    Dim param_ftp As Parametrii
    Dim scoate_crc32 As New CRC32
    ''' <summary>
    ''' Stays 0 unless VerifyCrc32 was on during the upload; VerifyUploadedFile compares it with the
    ''' downloaded value.
    ''' </summary>
    Public valoare_Crc32_sursa As Int32 = 0
    Public valoare_crc32_destinatie_Ftp As Int32 = 0
#End Region
#Region "Constructor"
    Public Sub New(ByVal info_arhiva_sursa As System.IO.FileInfo, ByVal parametri_ftp As Parametrii)
        Me.SourceFile(info_arhiva_sursa)
        param_ftp = parametri_ftp
        'daca nu am dimensiune inseamna ca upload-ul de s-a iterat arhiva tn a fost creat in reincercare
        '(adica valeireadimensiune sunt egale cu 0) ->> sa punem dimensiunea arhivei ca aceste valori (tot nu stim valoarea reala a dimensiunii arhivei tn pana in acest moment)
        If param_ftp.info_sursa.dimensiune = 0 Then param_ftp.info_sursa.dimensiune = Me._fisier_sursa.Length
        copiere_stream.SetTotalSize(param_ftp.info_sursa.dimensiune)
        ' Nothing escapes the constructor; failures arrive only as events, so callers must listen
        ' to learn whether the upload worked.
        Try
            Me.upload_ftp(_fisier_sursa.FullName, parametri_ftp)
        Catch tae As Threading.ThreadAbortException
            ' In .NET Framework a ThreadAbortException is raised again at the end of each catch in
            ' upload_ftp, so an abort ends up reported here as a warning.
            RaiseEvent atentionari("Upload: Thread fortat sa se termine datorita sosire termen limita bkp- ora: " & Now.ToLongDateString & " " & Now.ToLongTimeString)
        Catch fnf_ As IO.FileNotFoundException
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatLabeledMessage(_fisier_sursa.FullName, fnf_.Message))
        Catch uae_ As UnauthorizedAccessException
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatSimpleMessage(uae_.Message))
        Catch ptl_ As IO.PathTooLongException
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatPairMessage(_fisier_sursa.FullName, ptl_.Message))
        Catch ex As Exception
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatAlertMessage(_fisier_sursa.FullName, ex.Message))
        Finally

        End Try
    End Sub
#End Region
#Region "Metode"
#Region "Upload Fisier"
    Private Sub upload_ftp(ByVal locatie_fisier As String, ByVal param_ftp As Parametrii)
        Try
            a_inceput_uploadul = False
            Dim datestr, timestr, identificare_multipla As String
            datestr = String.Empty
            timestr = String.Empty
            identificare_multipla = String.Empty
            ' The fixed "en" culture keeps the digits and separators of the name prefixes the same
            ' on every machine.
            If param_ftp.eticheta_anlunazi Then datestr = DateTime.Now.ToString("yyyy-MM-dd", Globalization.CultureInfo.GetCultureInfo("en")) & "_"
            If param_ftp.eticheta_oraminute Then timestr = DateTime.Now.ToString("HH-mm", Globalization.CultureInfo.GetCultureInfo("en"))
            If param_ftp.eticheta_identificare <> String.Empty Then identificare_multipla = param_ftp.eticheta_identificare & "_"
            adresa_fisier_ftp = "ftp://" & param_ftp.server_ftp.Trim & "/" & identificare_multipla & datestr & timestr & _fisier_sursa.Name
            Dim uriResult As Uri = New Uri(adresa_fisier_ftp)
            ' This check only raises an info message; the request is still built and sent below.
            If param_ftp.server_ftp = String.Empty Or param_ftp.utilizator = String.Empty Then
                RaiseEvent info("Adresa server FTP, utilizatorul si/sau parola pentru acces ftp nu au fost specificati in Configure-> Accounts-> Ftp")
            Else : RaiseEvent info("Conectare la " & My.Computer.Clock.LocalTime.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.GetCultureInfo("en")) & " la serverul ftp... ") : End If
            Dim ftp_serverul_meu As FtpWebRequest = WebRequest.Create(uriResult)
            ftp_serverul_meu.UsePassive = param_ftp.pasiv
            ftp_serverul_meu.EnableSsl = param_ftp.UseSsl
            ftp_serverul_meu.Method = WebRequestMethods.Ftp.UploadFile
            ' The stored password goes through decriptare_noua before use, the same way in every
            ' method here.
            ftp_serverul_meu.Credentials = New NetworkCredential(param_ftp.utilizator, Me.decriptare_noua.Decript_3DES_cu_parola_de_criptare(param_ftp.parola))
            ' False closes the control connection when this request ends instead of keeping it for
            ' reuse.
            ftp_serverul_meu.KeepAlive = False
            ' ReadWriteTimeout stays fixed at 40000 ms whatever timeout is set to.
            ftp_serverul_meu.Timeout = param_ftp.timeout * 1000
            ftp_serverul_meu.ReadWriteTimeout = 40000
            Try
                ' The server connection opens before the local file does, so a missing local file
                ' fails after connecting. Leaving the outer Using closes the request stream, which
                ' completes the upload.
                Using stream_catre_server_ftp As Stream = ftp_serverul_meu.GetRequestStream()
                    Using reader As FileStream = New FileStream(locatie_fisier, FileMode.Open, Me.param_ftp.parametrii_stream_sursa.GetFileAccess(), Me.param_ftp.parametrii_stream_sursa.GetFileShare(), Me.param_ftp.parametrii_stream_sursa.GetBufferSize())
                        If param_ftp.VerifyCrc32 Then
                            ' The CRC opens its own stream while the upload reader is still open,
                            ' so the share mode from parametrii_stream_sursa must allow a second
                            ' reader.
                            Me.valoare_Crc32_sursa = Me.scoate_din_file_crc32(calea_sursa:=locatie_fisier)
                        End If
                        RaiseEvent info(My.Computer.Clock.LocalTime.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.GetCultureInfo("en")) & " Upload Ftp - STARTED")
                        a_inceput_uploadul = True
                        copiere_stream.CopyStream(reader, stream_catre_server_ftp, False)
                    End Using
                End Using
                RaiseEvent info(My.Computer.Clock.LocalTime.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.GetCultureInfo("en")) & " Upload Ftp SUCCEDED")
                Return
            Catch e1 As ThreadAbortException
            Catch e2 As Exception
                ' Errors from the connection or the copy are reported here with a timestamp; an
                ' abort is swallowed silently and raised again.
                RaiseEvent erori(My.Computer.Clock.LocalTime.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.GetCultureInfo("en")) & " " & "Problema in timpul Upload-ului:" & e2.Message & " -- Fisierul nu a putut fi transferat")
            End Try
        Catch e3 As ThreadAbortException
        Catch ex As Exception
            ' Errors before the transfer, such as building the Uri or the request, are reported
            ' here without a timestamp.
            RaiseEvent erori("Problema in timpul Upload-ului: " & ex.Message)
        End Try
    End Sub
#End Region
    Public Sub DeleteRemoteFiles(ByVal lista_fisiere_upld As List(Of String))
        RaiseEvent info("Upload-ul s-a terminat.Se curata anumite fisiere urmand ca fisierele ramase sa fie uploadate pe ftp")
        For Each fisier_vechi As String In lista_fisiere_upld
            Try
                RaiseEvent info(fisier_vechi)
                Dim ftpReq As FtpWebRequest
                ftpReq = WebRequest.Create(fisier_vechi)
                ftpReq.Credentials = New NetworkCredential(param_ftp.utilizator, decriptare_noua.Decript_3DES_cu_parola_de_criptare(param_ftp.parola))
                ftpReq.EnableSsl = param_ftp.UseSsl
                ftpReq.Method = WebRequestMethods.Ftp.DeleteFile
                ' GetResponse sends the DELETE command; closing the response releases the
                ' connection.
                Dim ftpResp As FtpWebResponse = ftpReq.GetResponse()
                ftpResp.Close()
            Catch e As Exception
                RaiseEvent erori("Problema in timpul Stergere-ului: " & e.Message)
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Metoda genereaza un nou stream de date din file-ul local ,in vederea calculului sumei de dispersie
    ''' </summary>
    Private Function scoate_din_file_crc32(ByVal calea_sursa As String) As Int32
        ' FileAccess.Read with FileShare.Read lets this run while the upload reader holds the same
        ' file.
        Using reader_stream_sursa_local As New FileStream(calea_sursa, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
            Return Me.scoate_crc32.ComputeChecksum(reader_stream_sursa_local)
        End Using
    End Function
    ''' <summary>
    ''' Metoda genereaza un nou stream de date din file-ul arhiva in vederea calculului sumei de dispersie
    ''' </summary>
    Public Sub VerifyUploadedFile(ByVal param_ftp As Parametrii)
        Dim response_ftp As FtpWebResponse = Nothing
        Dim request_ftp As FtpWebRequest
        Dim response_descarcare As FtpWebResponse = Nothing
        Dim request_descarcare As FtpWebRequest
        Try
            request_ftp = WebRequest.Create(adresa_fisier_ftp)
            request_ftp.Credentials = New NetworkCredential(param_ftp.utilizator, decriptare_noua.Decript_3DES_cu_parola_de_criptare(param_ftp.parola))
            request_ftp.EnableSsl = param_ftp.UseSsl
            request_ftp.Method = WebRequestMethods.Ftp.GetFileSize
            response_ftp = request_ftp.GetResponse()
            ' For a GetFileSize request, ContentLength is the size of the file on the server.
            RaiseEvent info(My.Computer.Clock.LocalTime.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.GetCultureInfo("en")) & " Dimensiunea arhivei pe server este de: " & response_ftp.ContentLength)
            If param_ftp.VerifyCrc32 Then
                request_descarcare = WebRequest.Create(adresa_fisier_ftp)
                request_descarcare.Credentials = New NetworkCredential(param_ftp.utilizator, decriptare_noua.Decript_3DES_cu_parola_de_criptare(param_ftp.parola))
                request_descarcare.EnableSsl = param_ftp.UseSsl
                request_descarcare.Method = WebRequestMethods.Ftp.DownloadFile
                request_descarcare.Timeout = param_ftp.timeout * 1000
                response_descarcare = request_descarcare.GetResponse()
                ' The whole remote file is streamed through the CRC32 calculation, so verification
                ' costs a full download.
                Me.valoare_crc32_destinatie_Ftp = Me.scoate_crc32.ComputeChecksum(response_descarcare.GetResponseStream())
                RaiseEvent info(My.Computer.Clock.LocalTime.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.GetCultureInfo("en")) & _
                                       " Crc32 Ftp " & String.Format("0x{0:X}", valoare_Crc32_sursa))
                RaiseEvent info(My.Computer.Clock.LocalTime.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.GetCultureInfo("en")) _
                                           & " Valoarea Crc32 a fisierului original copiat in Ftp si Crc32 al arhivei sterse coincid: " & _
                                           String.Format("0x{0:X}", valoare_crc32_destinatie_Ftp))
                ' The warning is raised when the values differ, and also when both are 0, because
                ' 0 is also the value left when no CRC was computed.
                If Me.valoare_Crc32_sursa <> Me.valoare_crc32_destinatie_Ftp Or (Me.valoare_Crc32_sursa = 0 And Me.valoare_crc32_destinatie_Ftp = 0) Then
                    RaiseEvent info("Atentie: Crc32 ul intre fisierul sursa copiat in ftp si arhiva sterse de pe server nu coincid")
                End If
            End If
            ' Raised even after a CRC mismatch; only an exception changes the reported size.
            RaiseEvent dimensiune_arhiva_pe_server_ftp(response_ftp.ContentLength)
        Catch ex As Exception
            ' Size listeners receive 0 for any failure, before the error message is raised.
            RaiseEvent dimensiune_arhiva_pe_server_ftp(0)
            RaiseEvent erori(My.Computer.Clock.LocalTime.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.GetCultureInfo("en")) & " Problema la verificarea fisierului pe serverul ftp: " & ex.Message)
        Finally
            ' Closing each response also closes its stream and frees its connection.
            If response_descarcare IsNot Nothing Then response_descarcare.Close()
            If response_ftp IsNot Nothing Then response_ftp.Close()
        End Try
    End Sub
#End Region

End Class
