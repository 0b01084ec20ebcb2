Option Strict On
Option Explicit On

Namespace My
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property marcheaza_toate_inregistrarile() As Boolean
            Get
                Return CType(Me("marcheaza_toate_inregistrarile"),Boolean)
            End Get
            Set
                Me("marcheaza_toate_inregistrarile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property destinatie_fixa() As Boolean
            Get
                Return CType(Me("destinatie_fixa"),Boolean)
            End Get
            Set
                Me("destinatie_fixa") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property aplicatie_porneste_Automat() As Boolean
            Get
                Return CType(Me("aplicatie_porneste_Automat"),Boolean)
            End Get
            Set
                Me("aplicatie_porneste_Automat") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("15")>  _
        Public Property aplicatie_nr_Sec_porneste_automat() As Decimal
            Get
                Return CType(Me("aplicatie_nr_Sec_porneste_automat"),Decimal)
            End Get
            Set
                Me("aplicatie_nr_Sec_porneste_automat") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property aplicatie_ecran_complet() As Boolean
            Get
                Return CType(Me("aplicatie_ecran_complet"),Boolean)
            End Get
            Set
                Me("aplicatie_ecran_complet") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property aplicatie_ecran_minimizat() As Boolean
            Get
                Return CType(Me("aplicatie_ecran_minimizat"),Boolean)
            End Get
            Set
                Me("aplicatie_ecran_minimizat") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property aplicatie_ecran_normal() As Boolean
            Get
                Return CType(Me("aplicatie_ecran_normal"),Boolean)
            End Get
            Set
                Me("aplicatie_ecran_normal") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property aplicatie_mod_bara() As Boolean
            Get
                Return CType(Me("aplicatie_mod_bara"),Boolean)
            End Get
            Set
                Me("aplicatie_mod_bara") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property aplicatie_cale_Fisier_Log() As String
            Get
                Return CType(Me("aplicatie_cale_Fisier_Log"),String)
            End Get
            Set
                Me("aplicatie_cale_Fisier_Log") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property aplicatie_scrie_log() As Boolean
            Get
                Return CType(Me("aplicatie_scrie_log"),Boolean)
            End Get
            Set
                Me("aplicatie_scrie_log") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property aplicatie_descriere_locatie() As String
            Get
                Return CType(Me("aplicatie_descriere_locatie"),String)
            End Get
            Set
                Me("aplicatie_descriere_locatie") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property licenta() As String
            Get
                Return CType(Me("licenta"),String)
            End Get
            Set
                Me("licenta") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property detinator_licenta() As String
            Get
                Return CType(Me("detinator_licenta"),String)
            End Get
            Set
                Me("detinator_licenta") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property mail_nu_trimite() As Boolean
            Get
                Return CType(Me("mail_nu_trimite"),Boolean)
            End Get
            Set
                Me("mail_nu_trimite") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property mail_trimite() As Boolean
            Get
                Return CType(Me("mail_trimite"),Boolean)
            End Get
            Set
                Me("mail_trimite") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property mail_eroare() As Boolean
            Get
                Return CType(Me("mail_eroare"),Boolean)
            End Get
            Set
                Me("mail_eroare") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property nume_locatie_mail() As String
            Get
                Return CType(Me("nume_locatie_mail"),String)
            End Get
            Set
                Me("nume_locatie_mail") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property server_mail() As String
            Get
                Return CType(Me("server_mail"),String)
            End Get
            Set
                Me("server_mail") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property port_server_mail() As Integer
            Get
                Return CType(Me("port_server_mail"),Integer)
            End Get
            Set
                Me("port_server_mail") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property utilizator_mail() As String
            Get
                Return CType(Me("utilizator_mail"),String)
            End Get
            Set
                Me("utilizator_mail") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property parola_mail() As String
            Get
                Return CType(Me("parola_mail"),String)
            End Get
            Set
                Me("parola_mail") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property adresa_mail_destinatar() As String
            Get
                Return CType(Me("adresa_mail_destinatar"),String)
            End Get
            Set
                Me("adresa_mail_destinatar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property adresa_mail_expeditor() As String
            Get
                Return CType(Me("adresa_mail_expeditor"),String)
            End Get
            Set
                Me("adresa_mail_expeditor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property mail_eroare_atentionari() As Boolean
            Get
                Return CType(Me("mail_eroare_atentionari"),Boolean)
            End Get
            Set
                Me("mail_eroare_atentionari") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property mail_atas_fis_log() As Boolean
            Get
                Return CType(Me("mail_atas_fis_log"),Boolean)
            End Get
            Set
                Me("mail_atas_fis_log") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property backup_manual() As Boolean
            Get
                Return CType(Me("backup_manual"),Boolean)
            End Get
            Set
                Me("backup_manual") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property rulare_automata() As Integer
            Get
                Return CType(Me("rulare_automata"),Integer)
            End Get
            Set
                Me("rulare_automata") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ora_start() As Date
            Get
                Return CType(Me("ora_start"),Date)
            End Get
            Set
                Me("ora_start") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property este_lansat_la_fiecare() As Decimal
            Get
                Return CType(Me("este_lansat_la_fiecare"),Decimal)
            End Get
            Set
                Me("este_lansat_la_fiecare") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property luni() As Boolean
            Get
                Return CType(Me("luni"),Boolean)
            End Get
            Set
                Me("luni") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property marti() As Boolean
            Get
                Return CType(Me("marti"),Boolean)
            End Get
            Set
                Me("marti") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property miercuri() As Boolean
            Get
                Return CType(Me("miercuri"),Boolean)
            End Get
            Set
                Me("miercuri") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property joi() As Boolean
            Get
                Return CType(Me("joi"),Boolean)
            End Get
            Set
                Me("joi") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property vineri() As Boolean
            Get
                Return CType(Me("vineri"),Boolean)
            End Get
            Set
                Me("vineri") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property sambata() As Boolean
            Get
                Return CType(Me("sambata"),Boolean)
            End Get
            Set
                Me("sambata") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property duminica() As Boolean
            Get
                Return CType(Me("duminica"),Boolean)
            End Get
            Set
                Me("duminica") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Data_start() As Date
            Get
                Return CType(Me("Data_start"),Date)
            End Get
            Set
                Me("Data_start") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Trezeste_calculatorul() As Boolean
            Get
                Return CType(Me("Trezeste_calculatorul"),Boolean)
            End Get
            Set
                Me("Trezeste_calculatorul") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property aplicatie_afis_mesaj_eroare() As Boolean
            Get
                Return CType(Me("aplicatie_afis_mesaj_eroare"),Boolean)
            End Get
            Set
                Me("aplicatie_afis_mesaj_eroare") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property inchide_calculatorul() As Boolean
            Get
                Return CType(Me("inchide_calculatorul"),Boolean)
            End Get
            Set
                Me("inchide_calculatorul") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("30")>  _
        Public Property interval_inchidere() As Decimal
            Get
                Return CType(Me("interval_inchidere"),Decimal)
            End Get
            Set
                Me("interval_inchidere") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property trimite_pe_mail_log_aplicatie() As Boolean
            Get
                Return CType(Me("trimite_pe_mail_log_aplicatie"),Boolean)
            End Get
            Set
                Me("trimite_pe_mail_log_aplicatie") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.WindowsApplication1.My.MySettings
            Get
                Return Global.WindowsApplication1.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
