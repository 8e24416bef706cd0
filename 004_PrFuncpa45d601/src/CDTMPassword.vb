Partial Public Class CDTMPassword
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUI

    Private m_MaintenanceWindowLocked As Boolean
    Private Const SERVICE_PASSWORD As String = "CDF"

    Public Sub New()
        InitializeComponent()
    End Sub

    'Dieser Konstruktor empfängt die Funktionsargumente beim Öffnen der Funktion und führt die Initialisierung aus
    Public Sub New(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        MyBase.New(a_args, a_env)
        InitializeComponent()
        ' Runs after the base constructor, which receives the arguments and environment that
        ' MyInitialize reads.
        MyInitialize()
    End Sub

    'My function specific initializations, called at instantiation of the function form
    Private Sub MyInitialize()
        If Me.FunctionArguments(0).IntValue = 0 Then
            Me.m_MaintenanceWindowLocked = True
        Else
            Me.m_MaintenanceWindowLocked = False
        End If

        ' The dictionary must be loaded before SetLanguage, or GetEntry cannot find the captions.
        Me.Translator.AddDictionaryFile("PrFunc_pa45d601")
        'Panel-Color festsetzen
        Me.Panel1.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_NAVIGATION
        Me.Panel2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_NAVIGATION
        Me.SetLanguage(Me.AppEnvironment.Language)
    End Sub


    'Handles a change in the GUI language (used for display of labels, captions etc.)
    Public Overrides Sub SetLanguage(ByVal a_strLanguage As String)
        MyBase.SetLanguage(a_strLanguage)

        'The translator is localised and the corresponding text string retrieved with the GetEntry method
        Me.lbl_ServicePassword.Text = Me.Translator.GetEntry("cap_ServicePassword")
        ' Both labels share one caption key.
        Me.lbl_ServicePassword2.Text = Me.Translator.GetEntry("cap_ServicePassword")
        Me.btn_ApplyPasswd.Text = Me.Translator.GetEntry("btn_ApplyPasswd")
    End Sub

    Private Sub btn_ApplyPasswd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ApplyPasswd.Click
        ' Comparison is case-insensitive: the entry is upper-cased before matching, so any letter
        ' case of the password is accepted.
        If Me.tbx_ServicePassword.Text.ToUpper = SERVICE_PASSWORD Then
            ' The argument is set before RaiseUpdateDataEvent so the host reads 1 when it updates.
            Me.FunctionArguments(0).IntValue = 1
            Me.tbx_ServicePassword.Text = ""
            Me.RaiseUpdateDataEvent()
            Me.AppEnvironment.ShowMessage(Me.Translator.GetEntry("msg_ServiceAvailable"), Me.Translator.GetEntry("cap_ServiceAvailable"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            ' A wrong entry writes 0, switching service mode off even if an earlier entry had
            ' switched it on.
            Me.FunctionArguments(0).IntValue = 0
            Me.AppEnvironment.ShowMessage(Me.Translator.GetEntry("msg_InvServicePwd"), Me.Translator.GetEntry("cap_InvServicePwd"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Me.tbx_ServicePassword.Text = ""
        End If
    End Sub
End Class
