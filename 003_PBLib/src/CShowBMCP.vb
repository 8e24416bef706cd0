' Shows the fields of a slave record parsed from the first function argument as read-only text,
' each with a "0x" prefix. The argument constructor builds the base, then the designer controls,
' then PrivateInit. PrivateInit sets colours, loads the translation dictionaries, applies the
' language and fills the boxes. UpdateGUI runs again whenever the base raises
' UpdateDataToExternalControlFinished, so a changed argument value is shown again.
#Region "Imports"

Imports MIDETRA.DTM.PrivateFunctions
Imports JALDETO.GUI

#End Region

<CLSCompliant(False)>
Public Class CShowBMCP
    Inherits CJaldetoAuxPrivateGUI

#Region "Constructors"

#Region "public"

    ''' <summary>
    ''' PrivateInit must run after InitializeComponent, because it writes to lblHeader and the text
    ''' boxes, which exist only after that call.
    ''' </summary>
    Public Sub New(ByVal a_args() As IFunctionArgument, _
                   ByVal a_env As IAppEnvironment)

        MyBase.New(a_args, a_env)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        PrivateInit(a_args, a_env)
    End Sub

    ''' <summary>
    ''' This designer constructor skips PrivateInit, so no colours, translation or data are applied
    ''' and the controls keep their designer defaults.
    ''' </summary>
    Public Sub New()

        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Disposes this instance before delegating to the base Close and returns the base result.
    ''' </summary>
    Public Overrides Function Close() As Boolean
        'dispose this instance
        Dispose(True)
        Return MyBase.Close()

    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)

        Try
            MyBase.SetLanguage(a_lng)

            With Translator

                ' The two leading spaces indent the header, whose text comes from the dictionaries
                ' added in PrivateInit.
                lblHeader.Text = "  " & .GetEntry("BMCP_Header")


            End With 'Translator


        Catch ex As Exception
            ' The exception is reported rather than rethrown, so a failed lookup leaves the header
            ' text as it was.
            CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod, ex, Me.AppEnvironment)
        End Try

    End Sub


    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, _
                            ByVal a_env As IAppEnvironment)

        Me.BackColor = CStyleGuideColors.COLOR_BACKGROUND
        lblHeader.BackColor = CStyleGuideColors.COLOR_NAVIGATION

        'the language of the DTM should actually be applied on init from the Device Menu 
        With Translator
            .AddDictionaryFile(System.Reflection.Assembly.GetExecutingAssembly.GetName().Name) 'this is the language of this control
            .AddDictionaryFile("DTMDataModel")
        End With
        ' This must follow both AddDictionaryFile calls, or the header key would be looked up
        ' before its dictionaries are loaded.
        SetLanguage(a_env.Language) 'called even if english to trigger a translation
        ' UpdateGUI reads FunctionArguments item 0, so a_args must hold at least one entry.
        UpdateGUI()

    End Sub


    Private Sub UpdateGUI()
        Dim slave As ICS.DTM.Comm_PB.BMCP.CSlaveBMCP
        ' A new slave object is built on every refresh, so no parsed state carries over between
        ' updates.
        slave = New ICS.DTM.Comm_PB.BMCP.CSlaveBMCP(True)
        'FunctionArguments(0) is address string

        If slave.SetBMCP(Me.FunctionArguments.Item(0).Value) = True Then
            ' This block runs only when SetBMCP returns True; otherwise every box keeps its
            ' previous text.
            txtBMCP.Text = Me.FunctionArguments.Item(0).Value

            ' The property string is prefixed as text, not converted, so a value "1A" is shown as
            ' "0x1A".
            txtSI_Flag.Text = "0x" & slave.Std_Sl_Flag
            txtSlave_Type.Text = "0x" & slave.Std_Slave_Type
            txtMax_Diag_Data_Len.Text = "0x" & slave.Std_Max_Diag_Data_Len
            txtMax_Alarm_Len.Text = "0x" & slave.Std_Max_Alarm_Len
            txtMax_Channel_Data_Len.Text = "0x" & slave.Std_Max_Channel_Data_Len

            txtDiag_Update_Delay.Text = "0x" & slave.Std_Diag_Update_Delay
            txtAlarm_Mode.Text = "0x" & slave.Std_Alarm_Mode
            txtAdd_Sl_Flag.Text = "0x" & slave.Std_Add_Sl_Flag
            txtC1_Timeout.Text = "0x" & slave.Std_C1_Timeout
            txtStationStatus.Text = "0x" & slave.Prm_Station_Status
            txtWatchDog1.Text = "0x" & slave.Prm_WD_Fact_1
            txtWatchDog2.Text = "0x" & slave.Prm_WD_Fact_2
            txtMinTsdr.Text = "0x" & slave.Prm_Min_Tsdr
            txtIdent_Number.Text = "0x" & slave.Prm_Ident_Number
            txtGroup_Ident.Text = "0x" & slave.Prm_Group_Ident
            txtDPV1_Status_1.Text = "0x" & slave.Prm_DPV1_Status_1
            txtDPV1_Status_2.Text = "0x" & slave.Prm_DPV1_Status_2
            txtDPV1_Status_3.Text = "0x" & slave.Prm_DPV1_Status_3

            ' Empty user data gives an empty box rather than a bare "0x"; config data below gets
            ' the prefix even when empty.
            If slave.Prm_User_Prm_Data <> "" Then
                txtUser_Prm_Data.Text = "0x" & slave.Prm_User_Prm_Data
            Else
                txtUser_Prm_Data.Text = ""
            End If


            txtConfigData.Text = "0x" & slave.Cfg_Data

            ' When extended data is empty, both its label and its box are hidden instead of being
            ' left blank.
            If slave.Ext_Prm_Data <> "" Then
                txtExt_Prm_Data.Text = "0x" & slave.Ext_Prm_Data
                lblExt_Prm_Data.Visible = True
                txtExt_Prm_Data.Visible = True
            Else
                lblExt_Prm_Data.Visible = False
                txtExt_Prm_Data.Visible = False
            End If

        End If

    End Sub

    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        UpdateGUI()
    End Sub

End Class
