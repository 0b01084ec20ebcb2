''' <summary>
''' Tracks a 30-day usage period by storing encrypted dates under the current user's registry and
''' reports the result through public fields. The constructor does all the work. It first checks a
''' marker value and stops early if that value decrypts to the finished state. Otherwise it reads
''' the first and last recorded dates from whichever of two date keys exists, and IsExpired judges
''' them against today. The constructor then either refreshes the last-seen date through
''' RefreshDates and WriteDateKey, or writes the finished marker so later runs stop at the first
''' check; the registry helpers all reuse the shared cheie field, and write failures are only
''' flagged in eroare_fatala_la_Scriere.
''' </summary>
<Serializable()>
Public NotInheritable Class proiect
    Dim cheie As Microsoft.Win32.RegistryKey
    Dim cheietop As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
    Dim numar As Integer
    ''' <summary>
    ''' Days left in the period, set by the constructor; it stays at the full 30 when neither date
    ''' key exists.
    ''' </summary>
    Public zile As Long
    ''' <summary>
    ''' Set True when the marker matches or IsExpired reports expiry; callers read it after
    ''' construction.
    ''' </summary>
    Public gata As Boolean = False
    Dim data_curenta As DateTime = DateTime.Today
    Dim decript As New Decryptor
    Dim data1, data2 As DateTime
    Public eroare_fatala_la_Scriere As Boolean = False


    ''' <summary>
    ''' Added to the first recorded date to get the last valid day.
    ''' </summary>
    Dim nr_zile_valabil As Integer = 30
    Public Sub New()

        cheie = cheietop.OpenSubKey(LookupString(382213296))

        If cheie IsNot Nothing Then
            ' A matching marker means an earlier run already ended the period, so no dates are
            ' read or written.
            If decript.cs(My.Computer.Registry.GetValue(LookupString(382213353), LookupString(382213168), LookupString(382298173)).ToString) = LookupString(382213191) Then

                gata = True
                Exit Sub

            End If

        Else
            ' With no marker key yet, one is created holding an encrypted initial value.
            Call WriteMarker(decript.cr(LookupString(382213192)))

        End If

        If KeyExists(StartupConfig.Setting1) Then
            data1 = Convert.ToDateTime(decript.cs(My.Computer.Registry.GetValue(System.IO.Path.Combine(LookupString(382213215), StartupConfig.Setting1 & LookupString(382281184)), StartupConfig.Setting2, LookupString(382298173)).ToString))
            data2 = Convert.ToDateTime(decript.cs(My.Computer.Registry.GetValue(System.IO.Path.Combine(LookupString(382213215), StartupConfig.Setting1 & LookupString(382281184)), StartupConfig.Setting3, LookupString(382298173)).ToString))
            ' Worked number: if data1 was 10 days ago, data1 plus 30 lies 20 days ahead, so zile
            ' is 20; past the end it turns negative.
            zile = DateAndTime.DateDiff(DateInterval.Day, DateTime.Today, CDate(data1.AddDays(nr_zile_valabil)))


            gata = IsExpired()

        Else

            ' The second key is a fallback source for the same two dates when the first is
            ' missing.
            If (KeyExists(AppDefaults.Default1)) Then

                data1 = Convert.ToDateTime(decript.cs(My.Computer.Registry.GetValue(System.IO.Path.Combine(LookupString(382213215), AppDefaults.Default1 & LookupString(382281184)), AppDefaults.Default2, LookupString(382298173)).ToString))
                data2 = Convert.ToDateTime(decript.cs(My.Computer.Registry.GetValue(System.IO.Path.Combine(LookupString(382213215), AppDefaults.Default1 & LookupString(382281184)), AppDefaults.Default3, LookupString(382298173)).ToString))
                zile = DateAndTime.DateDiff(DateInterval.Day, DateTime.Today, CDate(data1.AddDays(nr_zile_valabil)))

                gata = IsExpired()


            Else
                zile = nr_zile_valabil


            End If


        End If

        ' If not expired, today is recorded as the last-seen date; if expired, the finished marker
        ' is stored so the early exit above is taken next time.
        If Not gata Then
            Call RefreshDates()

        Else
            Call WriteMarker(decript.cr(LookupString(382213191)))
        End If

    End Sub

    Private Sub RefreshDates()

        ' When both keys are missing or both exist, both are written; when only one exists, only
        ' that one is updated, and data2 is reread from a key just written.
        If (Not KeyExists(StartupConfig.Setting1) And Not KeyExists(AppDefaults.Default1)) Or (KeyExists(StartupConfig.Setting1) And KeyExists(AppDefaults.Default1)) Then

            WriteDateKey(StartupConfig.Setting1, StartupConfig.Setting2, StartupConfig.Setting3, StartupConfig.Setting5, decript.cr(Date.Now.ToString(LookupString(382213239))))
            WriteDateKey(AppDefaults.Default1, AppDefaults.Default2, AppDefaults.Default3, AppDefaults.Default5, decript.cr(Date.Now.ToString(LookupString(382213239))))
            data2 = Convert.ToDateTime(decript.cs(My.Computer.Registry.GetValue(System.IO.Path.Combine(LookupString(382213215), StartupConfig.Setting1 & LookupString(382281184)), StartupConfig.Setting3, LookupString(382298173)).ToString))


        ElseIf Not KeyExists(StartupConfig.Setting1) And KeyExists(AppDefaults.Default1) Then

            WriteDateKey(AppDefaults.Default1, AppDefaults.Default2, AppDefaults.Default3, AppDefaults.Default5, decript.cr(Date.Now.ToString(LookupString(382213239))))
            data2 = Convert.ToDateTime(decript.cs(My.Computer.Registry.GetValue(System.IO.Path.Combine(LookupString(382213215), AppDefaults.Default1 & LookupString(382281184)), AppDefaults.Default3, LookupString(382298173)).ToString))


        ElseIf KeyExists(StartupConfig.Setting1) And Not KeyExists(AppDefaults.Default1) Then
            WriteDateKey(StartupConfig.Setting1, StartupConfig.Setting2, StartupConfig.Setting3, StartupConfig.Setting5, decript.cr(Date.Now.ToString(LookupString(382213239))))
            data2 = Convert.ToDateTime(decript.cs(My.Computer.Registry.GetValue(System.IO.Path.Combine(LookupString(382213215), StartupConfig.Setting1 & LookupString(382281184)), StartupConfig.Setting3, LookupString(382298173)).ToString))

        End If


    End Sub
    ''' <summary>
    ''' A new key gets the first date and a zero counter; an existing key keeps its first date and
    ''' only the last date is overwritten.
    ''' </summary>
    Private Sub WriteDateKey(ByVal keyPath As String, ByVal firstValueName As String, ByVal lastValueName As String, ByVal counterName As String, ByVal value As String)
        Try

            cheie = cheietop.OpenSubKey(keyPath, True)
            If cheie Is Nothing Then
                cheie = cheietop.CreateSubKey(keyPath)                               'creaza cheia

                cheie.SetValue(firstValueName, value, Microsoft.Win32.RegistryValueKind.String)
                cheie.SetValue(counterName, 0, Microsoft.Win32.RegistryValueKind.DWord)                 'number
            End If
            cheie.SetValue(lastValueName, value, Microsoft.Win32.RegistryValueKind.String)

        Catch ex As Exception
            ' Registry errors are swallowed here and surface only through this flag.
            eroare_fatala_la_Scriere = True
        End Try


    End Sub
    Private Sub WriteMarker(ByVal marker As String)
        Try
            ' CreateSubKey also opens an existing key, so the marker is overwritten in place.
            cheie = cheietop.CreateSubKey(LookupString(382213296))                               'creaza cheia

            cheie.SetValue(LookupString(382213168), marker, Microsoft.Win32.RegistryValueKind.String)
            cheie.SetValue(LookupString(382213534), 0, Microsoft.Win32.RegistryValueKind.DWord)                 'number

        Catch ex As Exception
            eroare_fatala_la_Scriere = True
        End Try

    End Sub

    ''' <summary>
    ''' Leaves the opened key, or Nothing, in the shared cheie field.
    ''' </summary>
    Private Function KeyExists(ByVal keyPath As String) As Boolean             ' daca exista cheia
        cheie = cheietop.OpenSubKey(keyPath)

        If cheie Is Nothing Then
            KeyExists = False
        Else

            KeyExists = True
        End If

    End Function

    Private Function IsExpired() As Boolean
        Dim s1 As Integer


        ' s1 below zero means today is earlier than the last recorded date.
        s1 = DateTime.Compare(data_curenta, data2)

        ' Past the end of the period, the dates are refreshed before expiry is reported.
        If DateTime.Compare(data_curenta, data1.AddDays(nr_zile_valabil)) > 0 Then
            RefreshDates()
            Return True
        End If

        ' Today on or after the last recorded date counts as valid; an earlier today counts as
        ' expired.
        If (s1) >= 0 Then
            'rescriu
            Return False

        Else
            Return True

        End If


    End Function

End Class
