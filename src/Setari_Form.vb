' Declares the controls of a settings window as Friend WithEvents fields. It holds two
' Backup.Parametrii instances and a change flag that outside code can read, plus private fields
' used by the rest of the class. Construction runs the field initializers first and then
' InitializeComponent, so the Parametrii objects exist before the controls are built. Dispose
' releases the component container and then always hands off to the base Form. Option Strict Off
' applies to the code in this file, so narrowing conversions and late-bound calls are accepted
' without explicit casts.
Option Strict Off

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Setari_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods with Handles clauses bind to these controls. When a field is
    ''' reassigned, those handlers move from the old instance to the new one. Friend scope lets any
    ''' code in the same assembly reach the controls directly.
    ''' </summary>
    Friend WithEvents Salveaza_Button As System.Windows.Forms.Button
    Friend WithEvents Revocare_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Aplicatie_TabPage As System.Windows.Forms.TabPage
    Friend WithEvents porneste_automat_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Backup_TabPage As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, and setting it outside Minimum..Maximum throws
    ''' ArgumentOutOfRangeException, so a stored value must be in range before it is loaded here.
    ''' Under Option Strict Off, reading Value into an Integer narrows silently with banker's
    ''' rounding, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Friend WithEvents mai_vechi_de_NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents zile_Label As System.Windows.Forms.Label
    Friend WithEvents mai_vechi_Label As System.Windows.Forms.Label
    Friend WithEvents sterge_salvari_automat_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Copiere_TabPage As System.Windows.Forms.TabPage
    Friend WithEvents Arhivare_TabPage As System.Windows.Forms.TabPage
    Friend WithEvents FTP_TabPage As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Avansat_Copiere_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents partajare_fisier_copiere_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Acces_fisier_copiere_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' AutoCheck radio buttons clear each other only when they share the same parent container, so
    ''' which of these fields are mutually exclusive depends on where each one is added, not on the
    ''' order they are declared here.
    ''' </summary>
    Friend WithEvents Windows_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Zalrerel_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Avansat_Arhivare_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents partajare_fisier_arhivare_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Acces_fisier_arhivare_ComboBox As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' TrackBar.Value is an Integer and throws ArgumentOutOfRangeException when set outside
    ''' Minimum..Maximum, so a saved level has to be clamped or checked before it is assigned.
    ''' </summary>
    Friend WithEvents nivel_Compresie_TrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents eticheta_fisier_ftp_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents eticheta_fisier_ftp_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents utilizator_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents secunde_Label As System.Windows.Forms.Label
    Friend WithEvents secunde_NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents help_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Server_ftp_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Fara_parola_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents seteaza_parola_zip_Button As System.Windows.Forms.Button
    Friend WithEvents paroleaza_arhiva_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents status_protejat_Label As System.Windows.Forms.Label
    Friend WithEvents marja_copiere_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents marja_arhivare_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents seteaza_parola_ftp_Button As System.Windows.Forms.Button
    Friend WithEvents status_parola_setata_ftp_Label As System.Windows.Forms.Label
    Friend WithEvents minimizat_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents aspect_normal_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ecran_complet_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents tip_bara_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Sterge_toate_Button As System.Windows.Forms.Button
    Friend WithEvents Intarziere_Label As System.Windows.Forms.Label
    Friend WithEvents Deschide_Conexiune_Button As System.Windows.Forms.Button
    Friend WithEvents OraMinute_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AnLunaZi_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Sel_Dir_fis_log_Button As System.Windows.Forms.Button
    Friend WithEvents cale_Fisier_log_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents fisier_log_aplicatie_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Deschide_Button As System.Windows.Forms.Button
    Friend WithEvents Sterge_continut_log_Button As System.Windows.Forms.Button
    Friend WithEvents Mesaje_Avertizare_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents mesaj_avertizare_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents fisier_log_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Upload_fisier_log_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents scrie_fisier_log_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Verificare_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Conectare_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Info_Sistem_Log_CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Aplicatie_Descriere_locatie_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Descriere_locatie_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Timeout_ftp_Label As System.Windows.Forms.Label
    Friend WithEvents CRC32_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Email_TabPage As System.Windows.Forms.TabPage
    Friend WithEvents Destinatar_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents destinatar_email_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents conectare_email_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents port_conectare_Server_mail_TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents parola_server_mail_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents utilizator_Server_mail_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents server_mail_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Expeditor_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents nume_locatie_mail_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Pasiv_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents expeditor_mail_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents email_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Trimite_Eroare_Atentionari_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Sterge_toate_mail_Button As System.Windows.Forms.Button
    Friend WithEvents Testeaza_Button As System.Windows.Forms.Button
    Friend WithEvents Nu_trimite_mail_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Trimite_Eroare_Mail_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Trimite_mail_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents cale_fisier_temp_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents cale_fisier_temp_arhivare_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents implicit_cale_Fisier_temp_arhivare_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents verificare_copiere_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CRC32_COPIERE_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Sync_TabPage As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents citire_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents sistem_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ascunse_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Timeout_ftp_NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents int_asteptare_minute_Label As System.Windows.Forms.Label
    Friend WithEvents Interval_asteptare_Label As System.Windows.Forms.Label
    Friend WithEvents numar_incercari_Label As System.Windows.Forms.Label
    Friend WithEvents Nr_Incercari_Upload_NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Interval_asteptare_upload_NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Reincearca_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents marja_sincronizare_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Trimite_atasat_pe_mail_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Log_aplicatie_mail_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents mesaj_eroare_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents VSS_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents VSSBackup_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Actiuni_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RuleazaLaFinal_Button As System.Windows.Forms.Button
    Friend WithEvents RuleazaLaFinal_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents RuleazaInainte_Button As System.Windows.Forms.Button
    Friend WithEvents RuleazaInainte_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents RuleazaFinal_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RuleazaInainte_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FinalizareFinal_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FinalizareInainte_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents numai_prin_vss_CheckBox As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Field initializers run before the constructor body, so both objects already exist when
    ''' InitializeComponent is called and neither starts as Nothing. They are two separate objects
    ''' created independently, not two references to one.
    ''' </summary>
    Public setari_backup_parametrii_initiali As New Backup.Parametrii
    Public setari_backup_buffer As New Backup.Parametrii
    ''' <summary>
    ''' Starts False and is Public, so a caller can read it after the form has been shown and
    ''' closed.
    ''' </summary>
    Public au_fost_modificari As Boolean = False

    ''' <summary>
    ''' Several private fields share one declaration. The Hashtable stores untyped keys and values,
    ''' so reading an entry needs a conversion that Option Strict Off performs implicitly. The
    ''' Boolean starts False, and the two Guid strings stay Nothing until something assigns them.
    ''' _passwordCipher is created together with the form.
    ''' </summary>
    Private _changedControls As New Hashtable, _closeWithoutPrompt As Boolean = False, _passwordCipher As New Decryptor, _sourceGuid As String, _destinationGuid As String

    ''' <summary>
    ''' The control fields hold Nothing until they are assigned, so any setup code that touches a
    ''' control belongs after the InitializeComponent call, never before it, or it would throw
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees that MyBase.Dispose runs even if disposing the container throws,
        ' so the base Form still releases its own resources.
        Try
            ' When disposing is False the call comes from finalization, where other managed
            ' objects may already have been finalized, so the container is left alone. The Nothing
            ' check covers a form whose container was never created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
