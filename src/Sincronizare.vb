' Prepares a synchronization between a source and a destination directory: the constructor checks
' that both drives are ready, decides whether the source volume may use a shadow-copy snapshot,
' and checks that the destination has room for the bytes to copy. Problems are not thrown. They
' are reported through shared error, warning, info and progress events and by calling
' SetFatalError(True) on the exceptii object. Settings arrive in a Parametrii instance, and
' operation counts are kept in Raport_final objects. Listeners must subscribe through the static
' Add methods before construction, because the constructor raises its warnings at once.
Imports System.Environment
Imports WindowsApplication1.directoare
Imports System.IO
<Serializable()> Public NotInheritable Class Sincronizare : Inherits parametrii_generali

#Region "EVENIMENTE"
    ''' <summary>
    ''' The events are Shared, so one listener hears every instance, and the event keeps each
    ''' handler reachable until it is removed with the matching Remove method.
    ''' </summary>
    Public Shared Event erori As ErrorNotifier
    Public Shared Event atentionari As WarningNotifier
    Public Shared Event info As InfoNotifier
    Public Shared Event procent_progressbar As ProgressNotifier

    ''' <summary>
    ''' Each Add/Remove pair only wraps AddHandler/RemoveHandler, so adding the same delegate twice
    ''' makes it run twice per event.
    ''' </summary>
    Public Shared Sub AddErrorListener(ByVal value As ErrorNotifier)
        AddHandler erori, value
    End Sub
    Public Shared Sub RemoveErrorListener(ByVal value As ErrorNotifier)
        RemoveHandler erori, value
    End Sub
    Public Shared Sub AddWarningListener(ByVal value As WarningNotifier)
        AddHandler atentionari, value
    End Sub
    Public Shared Sub RemoveWarningListener(ByVal value As WarningNotifier)
        RemoveHandler atentionari, value
    End Sub
    Public Shared Sub AddInfoListener(ByVal value As InfoNotifier)
        AddHandler info, value
    End Sub
    Public Shared Sub RemoveInfoListener(ByVal value As InfoNotifier)
        RemoveHandler info, value
    End Sub
    Public Shared Sub AddProgressListener(ByVal value As ProgressNotifier)
        AddHandler procent_progressbar, value
    End Sub
    Public Shared Sub RemoveProgressListener(ByVal value As ProgressNotifier)
        RemoveHandler procent_progressbar, value
    End Sub
#End Region

#Region "VARIABILE"

    ''' <summary>
    ''' Receives SetFatalError(True) on each path where the constructor decides the synchronization
    ''' cannot go ahead.
    ''' </summary>
    Public exceptii As New directoare.exceptii
    ''' <summary>
    ''' Counters for the run; the constructor itself only increments nr_exceptii_generale here, when
    ''' an unexpected exception is caught.
    ''' </summary>
    Public numarator_operatii As New Raport_final
    Public numarator_operatii_in_curs As New Raport_final
    Public param_progressbar As New streamuri.ProgressBar_EventArgs
    Private sursareplicarootpath, destinatiereplicarootpath As String
    Public total_bytes_de_copiat As Double = 0
    Public total_bytes_de_sters As Double = 0
    Public numara_de_cate_ori_applyingchange_este_lansat As Integer = 0
    Private numara_de_Cate_ori_appliedchange_este_lansat As Integer = 0
    Private numare_de_cate_ori_schimbarineaplicate_este_lansat As Integer = 0
    Private param_sincronizare As Parametrii
    Dim vss As New Copiere.AlphaVSS
    ''' <summary>
    ''' Starts True and is recomputed only outside simulation, so in a simulation it stays True.
    ''' </summary>
    Dim poate_fi_folosit_vss As Boolean = True
    Dim a_Fost_folosit_vss As Boolean = False
    Dim exista_eroare_dimensiune As Boolean = False
    Public nr_fisiere_succes_vss As Integer = 0
    Public nr_fisiere_fail_vss As Integer = 0
    Public eroare_la_montare_vss As Boolean = False

#End Region

#Region "Parametrii sincronizare"
    <Serializable()> Public Class Parametrii
        ''' <summary>
        ''' Defaults to Update (0) unless the caller picks Oglinda.
        ''' </summary>
        Public Property tip_sincronizare As SyncKind = 0
        Public Property exclude_fisiere_ascunse As Boolean = True
        Public Property exclude_fisiere_sistem As Boolean = False
        Public Property exclude_fisiere_readonly As Boolean = False
        Public Property exclude_fisiere As String = String.Empty
        Public Property optiune_foloseste_vss As Boolean = True
        Public Property simulare As Boolean = False
        Public Property total_progress_bar As Integer = 0
        Public Property total_bytes_de_copiat As Double
        Public Property total_bytes_de_sters As Double
        Public Property marja_spatiu_liber_pe_disc_MB As Long = 50
        ''' <summary>
        ''' Initializers run in declaration order, so this uses the 50 MB default: 1024 * 1024 * 50
        ''' = 52,428,800 bytes; setting the MB property later does not update it.
        ''' </summary>
        Public Property marja_spatiu_liber_pe_disc As Long = 1024 * 1024 * marja_spatiu_liber_pe_disc_MB
        ''' <summary>
        ''' Both GUID strings must be valid GUID text: the constructor passes them to New Guid,
        ''' which throws FormatException for the empty default.
        ''' </summary>
        Public Property guid_sursa As String = String.Empty
        Public Property guid_destinatie As String = String.Empty

        Enum SyncKind
            Update = 0
            Oglinda = 1
        End Enum

    End Class
#End Region

#Region "Metode"
    ''' <summary>
    ''' The drive, VSS and free-space checks read _sursa and _destinatie, set by the two calls
    ''' below, while the marker-file step uses the arguments directly. Failed checks warn and set
    ''' the fatal flag instead of throwing. Only the code before the Try, such as GUID parsing and
    ''' drive queries, can throw out of the constructor.
    ''' </summary>
    Public Sub New(ByVal sursa As DirectoryInfo, ByVal destinatie As DirectoryInfo, ByVal param_sinc As Parametrii, ByVal foloseste_vss As Boolean)
        SourceDirectory(sursa)
        DestinationDirectory(destinatie)
        param_sincronizare = param_sinc
        Dim guid_sursa As Guid = New System.Guid(Me.param_sincronizare.guid_sursa)
        Dim guid_destinatie = New System.Guid(Me.param_sincronizare.guid_destinatie)
        ' Overwrites the flag on the caller's own Parametrii object, so the argument wins over any
        ' earlier value.
        param_sincronizare.optiune_foloseste_vss = foloseste_vss
        Dim exclude_fisiere_ascunse As Boolean = param_sincronizare.exclude_fisiere_ascunse
        Dim exclude_fisiere_sistem As Boolean = Me.param_sincronizare.exclude_fisiere_sistem
        Dim exclude_fisiere_readonly As Boolean = Me.param_sincronizare.exclude_fisiere_readonly


        ' The source drive is checked first; if it is not ready, the constructor ends with a
        ' warning and the fatal flag and never looks at the destination.
        If New System.IO.DriveInfo(_sursa.Root.ToString).IsReady = True Then
            If New System.IO.DriveInfo(_destinatie.Root.ToString).IsReady = True Then

                If param_sincronizare.simulare = False Then
                    ' VB And evaluates every operand, so DriveFormat and IsVssAvailable are
                    ' queried even for a non-fixed drive; a snapshot is allowed only for a fixed
                    ' drive whose upper-cased format matches the table entry while VSS is
                    ' available.
                    If New System.IO.DriveInfo(_sursa.Root.ToString).DriveType = System.IO.DriveType.Fixed And New System.IO.DriveInfo(_sursa.Root.ToString).DriveFormat.ToUpper = StringTable.LookupString(382333506) And vss.IsVssAvailable() = True Then
                        poate_fi_folosit_vss = True
                    Else
                        poate_fi_folosit_vss = False
                        ' The warning separates VSS being unavailable from an unsuitable drive; in
                        ' the second case it names the root, the drive type and the format.
                        If vss.IsVssAvailable() = False Then
                            RaiseEvent atentionari(StringTable.LookupString(382333527))
                        Else
                            RaiseEvent atentionari(String.Concat(StringTable.LookupString(382333929), _sursa.Root.ToString, StringTable.LookupString(382329062), New System.IO.DriveInfo(_sursa.Root.ToString).DriveType.ToString, StringTable.LookupString(382333729), New System.IO.DriveInfo(_sursa.Root.ToString).DriveFormat, StringTable.LookupString(382333737)))

                        End If

                    End If
                End If

                Try
                    ' Outside simulation, the destination copy of this file is removed whenever
                    ' the source has none; a simulation deletes nothing.
                    If Not File.Exists(Path.Combine(sursa.FullName, StringTable.LookupString(382290483))) And param_sinc.simulare = False Then
                        File.Delete(Path.Combine(destinatie.FullName, StringTable.LookupString(382290483)))
                    End If

                    ' Exit Sub inside the Try still runs the Finally block, so a simulation skips
                    ' the free-space check but still releases the snapshot.
                    If param_sinc.simulare = True Then
                        Exit Sub
                    End If

                    ' Continues only if the bytes to copy are strictly below free space minus the
                    ' margin. Example: 1,000 MB free, 50 MB margin and 960 MB to copy gives 960 <
                    ' 950, which is false, so three warnings are raised and the fatal flag is set.
                    If param_sinc.total_bytes_de_copiat < New System.IO.DriveInfo(_destinatie.Root.ToString).AvailableFreeSpace - Me.param_sincronizare.marja_spatiu_liber_pe_disc Then
                    Else
                        RaiseEvent atentionari(directoare.exceptii.mesaje.FormatDetailedMessage(_destinatie.Root.ToString, String.Empty, String.Empty))
                        RaiseEvent atentionari(StringTable.LookupString(382209775) + directoare.FormatSize(New System.IO.DriveInfo(_destinatie.Root.ToString).AvailableFreeSpace) + StringTable.LookupString(382282868))
                        RaiseEvent atentionari(StringTable.LookupString(382209540) + directoare.FormatSize(Me.param_sincronizare.marja_spatiu_liber_pe_disc) + StringTable.LookupString(382282868))
                        exceptii.SetFatalError(True)

                        Exit Sub
                    End If
                Catch ex As System.Threading.ThreadAbortException
                    ' In .NET Framework the runtime re-raises ThreadAbortException when this
                    ' handler ends, so the handler only adds a timestamped warning.
                    RaiseEvent atentionari(StringTable.LookupString(382209081) & Now.ToLongDateString & StringTable.LookupString(382333729) & Now.ToLongTimeString & StringTable.LookupString(382209109))
                Catch ex As System.Exception
                    ' Any other failure is counted, sent to error listeners with only its message,
                    ' and written in full to the console.
                    numarator_operatii.nr_exceptii_generale += 1
                    RaiseEvent erori(StringTable.LookupString(382206378) & ex.Message & StringTable.LookupString(382334437))
                    Console.WriteLine(StringTable.LookupString(382206453) & ex.ToString)
                Finally
                    ' Runs on every exit from the Try; afterwards vss is Nothing, so this instance
                    ' can no longer reach the snapshot object.
                    vss.ReleaseSnapshot()
                    If vss IsNot Nothing Then vss = Nothing
                End Try
            Else
                RaiseEvent atentionari(StringTable.LookupString(382294756) & _destinatie.Root.ToString & StringTable.LookupString(382294781))
                exceptii.SetFatalError(True)
            End If
        Else
            RaiseEvent atentionari(StringTable.LookupString(382294756) & _sursa.Root.ToString & StringTable.LookupString(382294781))
            exceptii.SetFatalError(True)
        End If


    End Sub
#End Region

    ''' <summary>
    ''' Plain counters in public fields; dimensiune_total is kept as text rather than as a number.
    ''' </summary>
    <Serializable()> Public NotInheritable Class Raport_final

#Region "Proprietati"
        Public stergeri As Integer
        Public suprascrieri As Integer
        Public redenumiri As Integer
        Public NewFiles As Integer
        Public schimbari_neaplicate As Integer
        Public conflicte As Integer
        Public fisiere_blocate As Integer
        Public nr_exceptii_generale As Integer
        Public dimensiune_total As String
#End Region

    End Class

    ''' <summary>
    ''' Delegate shapes for the shared events; progress handlers also receive the sender and a
    ''' ProgressBar_EventArgs.
    ''' </summary>
    Public Delegate Sub ErrorNotifier(ByVal mesaj As String)
    Public Delegate Sub WarningNotifier(ByVal mesaj As String)
    Public Delegate Sub InfoNotifier(ByVal mesaj As String)
    Public Delegate Sub ProgressNotifier(ByVal sender As Object, ByVal e As streamuri.ProgressBar_EventArgs)

End Class
