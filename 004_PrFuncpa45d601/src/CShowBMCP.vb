' Shows a decoded BMCP value on a form. The first function argument's value goes to
' CSlaveBMCP.SetBMCP, and when that succeeds each parsed field is written into its own text box
' with a "0x" prefix. The constructor that takes arguments registers the translation dictionaries,
' sets the language and fills the fields once. The fields are refilled whenever the base raises
' UpdateDataToExternalControlFinished.
Option Strict Off
Option Explicit On

Imports JALDETO.GUI
Imports ICS.DTM.Comm_PB.BMCP
Imports PrFunc_pa45d601.GeneralUse

Public Class CShowBMCP

	Inherits JALDETO.GUI.CJaldetoAuxPrivateGUI

	Public Sub New(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

		MyBase.New(a_args, a_env)

		InitializeComponent()
        PrivateInit(a_args, a_env)
	End Sub

	''' <summary>
	''' Builds the controls only: PrivateInit is not called, so no dictionaries are added and no
	''' fields are filled.
	''' </summary>
	Public Sub New()
		MyBase.New()

		InitializeComponent()
	End Sub

	Public Overrides Function Close() As Boolean

		Me.Dispose(True)

		Return MyBase.Close()
	End Function

	''' <summary>
	''' Errors from the base class or from the dictionary lookup are reported through
	''' CUtils.ShowException instead of reaching the caller.
	''' </summary>
	Public Overrides Sub SetLanguage(ByVal a_lng As String)
		Try
			MyBase.SetLanguage(a_lng)

            With Translator
                Me.lblHeader.Text = "  " & .GetEntry("BMCP_Header")
            End With
		Catch exc As Exception
			CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod(), exc, Me.AppEnvironment)
		End Try
	End Sub

	Private Sub PrivateInit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

		lblHeader.BackColor = CStyleGuideColors.COLOR_NAVIGATION

        ' Both dictionaries are added before SetLanguage below, so the header entry is looked up
        ' only after they are registered.
        Translator.AddDictionaryFile("PrFunc_pa45d601")
		Translator.AddDictionaryFile("DTMDataModel")

		Me.SetLanguage(a_env.Language)

		Me.UpdateGUI()

	End Sub

	Private Sub UpdateGUI()
		Dim bmcp As New CSlaveBMCP(True)

		' When SetBMCP returns False nothing is written, so the text boxes keep whatever they
		' showed before.
		If bmcp.SetBMCP(Me.FunctionArguments(0).Value) = True Then

			With bmcp
				Me.txtBMCP.Text = Me.FunctionArguments(0).Value
				Me.txtSI_Flag.Text = "0x" + .Std_Sl_Flag
				Me.txtSlave_Type.Text = "0x" + .Std_Slave_Type
				Me.txtMax_Diag_Data_Len.Text = "0x" + .Std_Max_Diag_Data_Len
				Me.txtMax_Alarm_Len.Text = "0x" + .Std_Max_Alarm_Len
				Me.txtMax_Channel_Data_Len.Text = "0x" + .Std_Max_Channel_Data_Len
				Me.txtDiag_Update_Delay.Text = "0x" + .Std_Diag_Update_Delay
				Me.txtAlarm_Mode.Text = "0x" + .Std_Alarm_Mode
				Me.txtAdd_Sl_Flag.Text = "0x" + .Std_Add_Sl_Flag
				Me.txtC1_Timeout.Text = "0x" + .Std_C1_Timeout

				Me.txtStationStatus.Text = "0x" + .Prm_Station_Status
				Me.txtWatchDog1.Text = "0x" + .Prm_WD_Fact_1
				Me.txtWatchDog2.Text = "0x" + .Prm_WD_Fact_2
				Me.txtMinTsdr.Text = "0x" + .Prm_Min_Tsdr
				Me.txtIdent_Number.Text = "0x" + .Prm_Ident_Number
				Me.txtGroup_Ident.Text = "0x" + .Prm_Group_Ident
				Me.txtDPV1_Status_1.Text = "0x" + .Prm_DPV1_Status_1
				Me.txtDPV1_Status_2.Text = "0x" + .Prm_DPV1_Status_2
				Me.txtDPV1_Status_3.Text = "0x" + .Prm_DPV1_Status_3
				' An empty optional value leaves the box empty rather than showing a bare "0x".
				If .Prm_User_Prm_Data <> "" Then
					Me.txtUser_Prm_Data.Text = "0x" + .Prm_User_Prm_Data
				Else
					Me.txtUser_Prm_Data.Text = ""
				End If

				Me.txtConfigData.Text = "0x" + .Cfg_Data
				' Without extension data both the label and the box are hidden, so the row
				' disappears instead of showing an empty field.
				If .Ext_Prm_Data <> "" Then
					Me.txtExt_Prm_Data.Text = "0x" + .Ext_Prm_Data
					Me.lblExt_Prm_Data.Visible = True
					Me.txtExt_Prm_Data.Visible = True
				Else
					Me.lblExt_Prm_Data.Visible = False
					Me.txtExt_Prm_Data.Visible = False
				End If
			End With

		End If
	End Sub

	Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished

		Me.UpdateGUI()
	End Sub

End Class
