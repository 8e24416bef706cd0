' A diagnostic form that shows eleven long-status entries read from a device, each as a pair of a
' status value and a count of new values, formatted as "0x" text. Reading goes through the base
' class: Read_LongStatus hands the eleven argument pairs to ReadFromDevice and marks m_State, and
' the completion events either start the next read or close the connection. The cyclic-update
' checkbox drives that loop: checking it opens the connection and starts a read, unchecking it
' lets the pending read finish and then stops. The checkbox is enabled only while argument 0 has a
' non-empty CommunicationItem.
Imports PrFunc_pa45d601.GeneralUse


Imports JALDETO.GUI

Public Class CDiagLongStatusGDC
    Inherits CJaldetoAuxPrivateGUIComm

    ''' <summary>
    ''' NoAction means no read started by this form is pending, so completion events are ignored;
    ''' ReadLongStatus means one is in flight.
    ''' </summary>
    Private Enum eStates
        NoAction = 0
        ReadLongStatus = 1
    End Enum

    ''' <summary>
    ''' Argument 0 only gates the checkbox; pair n sits at 2n+1 (status) and 2n+2 (count), e.g. pair
    ''' 10 at 21 and 22.
    ''' </summary>
    Private Const C_VersionPrm As Integer = 0
    Private Const C_Ls0_LongStatus As Integer = 1
    Private Const C_Ls0_NoOfNewValues As Integer = 2
    Private Const C_Ls1_LongStatus As Integer = 3
    Private Const C_Ls1_NoOfNewValues As Integer = 4
    Private Const C_Ls2_LongStatus As Integer = 5
    Private Const C_Ls2_NoOfNewValues As Integer = 6
    Private Const C_Ls3_LongStatus As Integer = 7
    Private Const C_Ls3_NoOfNewValues As Integer = 8
    Private Const C_Ls4_LongStatus As Integer = 9
    Private Const C_Ls4_NoOfNewValues As Integer = 10
    Private Const C_Ls5_LongStatus As Integer = 11
    Private Const C_Ls5_NoOfNewValues As Integer = 12
    Private Const C_Ls6_LongStatus As Integer = 13
    Private Const C_Ls6_NoOfNewValues As Integer = 14
    Private Const C_Ls7_LongStatus As Integer = 15
    Private Const C_Ls7_NoOfNewValues As Integer = 16
    Private Const C_Ls8_LongStatus As Integer = 17
    Private Const C_Ls8_NoOfNewValues As Integer = 18
    Private Const C_Ls9_LongStatus As Integer = 19
    Private Const C_Ls9_NoOfNewValues As Integer = 20
    Private Const C_Ls10_LongStatus As Integer = 21
    Private Const C_Ls10_NoOfNewValues As Integer = 22

    ''' <summary>
    ''' True only after openConnection succeeded here, so CloseConnection never closes a connection
    ''' this form did not open.
    ''' </summary>
    Private m_IsConnectionOpened As Boolean
    Private m_State As eStates


#Region " Class constructor / destructor "
    Public Sub New(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        MyBase.New(a_args, a_env)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        PrivateInit(a_args, a_env)
    End Sub


    ''' <summary>
    ''' Designer-only constructor: PrivateInit is not run, so no arguments, translations or reads
    ''' are set up.
    ''' </summary>
    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

#End Region


#Region " Default methods "

    Public Overrides Function Close() As Boolean
        ' Unchecking first means a read still pending ends the loop on completion instead of
        ' starting another one.
        If cbxCyclicUpdate.Checked Then
            cbxCyclicUpdate.Checked = False
        End If

        CloseConnection()
        Dispose(True)

        Return (MyBase.Close())
    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        ' Errors are shown through CUtils.ShowException rather than thrown to the caller.
        Try
            'Set the language to the base class and to this class (default implementation):
            MyBase.SetLanguage(a_lng)


            With Me.Translator
                ' The two leading spaces pad the header text inside its coloured label.
                Me.lblHeader.Text = "  " + .GetEntry("DiagnosticGDC_Header")
                Me.lbl_LongStatus.Text = .GetEntry("DiagnosticGDC_LongStatus")
                Me.lbl_NewValuesNum.Text = .GetEntry("DiagnosticGDC_NewValuesNum")

                Me.cbxCyclicUpdate.Text = .GetEntry("cbx_CyclicUpdate")


            End With
        Catch ex As Exception
            CUtils.ShowException(Reflection.MethodBase.GetCurrentMethod, ex, AppEnvironment)
        End Try
    End Sub


#End Region


    Private Sub PrivateInit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

        lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_NAVIGATION
        Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_NAVIGATION


        cbxCyclicUpdate.Enabled = (Not Me.FunctionArguments(C_VersionPrm).CommunicationItem = "")

        ' Dictionaries must be loaded before SetLanguage, or GetEntry would not find these keys.
        Me.Translator.AddDictionaryFile("PrFunc_pa45d601")
        Me.Translator.AddDictionaryFile("DTMDataModel")
        SetLanguage(a_env.Language)

        ' Shows the argument values already held before any device read has returned.
        UpdateGUI()

        ' One read is issued at start even with the checkbox unchecked; when it completes, the
        ' success handler sees the box unchecked and stops.
        If cbxCyclicUpdate.Enabled Then
            Read_LongStatus()
        Else
            m_State = eStates.NoAction
        End If

    End Sub

#Region "GUI updating subroutines"

    ''' <summary>
    ''' Relies on the first box being named "tbx_&lt;n&gt;": for tbx_3 the index is 1 + 3*2 = 7
    ''' (status) and 8 (count); any other name makes CInt throw.
    ''' </summary>
    Private Sub UpdateLS(ByRef a_tbx_x As TextBox, ByRef a_tbx_x_1 As TextBox)
        Dim l_index As Integer

        l_index = 1 + CInt(a_tbx_x.Name.Replace("tbx_", "")) * 2

        a_tbx_x.Text = "0x" + Me.FunctionArguments(l_index).Value
        a_tbx_x_1.Text = "0x" + Me.FunctionArguments(l_index + 1).Value
    End Sub
    Private Sub UpdateGUI()
        UpdateLS(tbx_0, tbx_0_1)
        UpdateLS(tbx_1, tbx_1_1)
        UpdateLS(tbx_2, tbx_2_1)
        UpdateLS(tbx_3, tbx_3_1)
        UpdateLS(tbx_4, tbx_4_1)
        UpdateLS(tbx_5, tbx_5_1)
        UpdateLS(tbx_6, tbx_6_1)
        UpdateLS(tbx_7, tbx_7_1)
        UpdateLS(tbx_8, tbx_8_1)
        UpdateLS(tbx_9, tbx_9_1)
        UpdateLS(tbx_10, tbx_10_1)
    End Sub
#End Region


#Region "Connection establishment/closing subroutines"

    Private Function OpenConnection(ByVal a_type As MIDETRA.DTM.PrivateFunctions.TValidateType) As Boolean

        ' Returns False when already open, so False does not by itself mean the open failed.
        If m_IsConnectionOpened Then
            Return False
        Else
            ' With no communication object the flag stays False and the call returns False.
            If Not IsNothing(ICommunication) Then
                m_IsConnectionOpened = ICommunication.openConnection(a_type)
            End If
            Return m_IsConnectionOpened
        End If
    End Function

    Private Sub CloseConnection()
        If m_IsConnectionOpened Then
            If Not IsNothing(ICommunication) Then
                ICommunication.closeConnection()
            End If
            m_IsConnectionOpened = False
        End If
    End Sub
#End Region

#Region "Cyclic update"

    Private Sub Read_LongStatus()
        ' Upper bound 21 gives 22 slots, one per status and count argument, in pair order.
        Dim l_args(21) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        l_args(0) = FunctionArguments(C_Ls0_LongStatus)
        l_args(1) = FunctionArguments(C_Ls0_NoOfNewValues)
        l_args(2) = FunctionArguments(C_Ls1_LongStatus)
        l_args(3) = FunctionArguments(C_Ls1_NoOfNewValues)
        l_args(4) = FunctionArguments(C_Ls2_LongStatus)
        l_args(5) = FunctionArguments(C_Ls2_NoOfNewValues)
        l_args(6) = FunctionArguments(C_Ls3_LongStatus)
        l_args(7) = FunctionArguments(C_Ls3_NoOfNewValues)
        l_args(8) = FunctionArguments(C_Ls4_LongStatus)
        l_args(9) = FunctionArguments(C_Ls4_NoOfNewValues)
        l_args(10) = FunctionArguments(C_Ls5_LongStatus)
        l_args(11) = FunctionArguments(C_Ls5_NoOfNewValues)
        l_args(12) = FunctionArguments(C_Ls6_LongStatus)
        l_args(13) = FunctionArguments(C_Ls6_NoOfNewValues)
        l_args(14) = FunctionArguments(C_Ls7_LongStatus)
        l_args(15) = FunctionArguments(C_Ls7_NoOfNewValues)
        l_args(16) = FunctionArguments(C_Ls8_LongStatus)
        l_args(17) = FunctionArguments(C_Ls8_NoOfNewValues)
        l_args(18) = FunctionArguments(C_Ls9_LongStatus)
        l_args(19) = FunctionArguments(C_Ls9_NoOfNewValues)
        l_args(20) = FunctionArguments(C_Ls10_LongStatus)
        l_args(21) = FunctionArguments(C_Ls10_NoOfNewValues)

        ' State is set before ReadFromDevice so the completion events recognise this read as their
        ' own.
        m_State = eStates.ReadLongStatus
        ReadFromDevice(l_args)
    End Sub

    Private Sub cbxCyclicUpdate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCyclicUpdate.CheckedChanged
        'Initiate cyclic update.

        If cbxCyclicUpdate.Checked Then
            ' The result is ignored; the read is started even when the open returned False.
            OpenConnection(MIDETRA.DTM.PrivateFunctions.TValidateType.VALIDATE_ON_SET)
            ' A read still pending goes on as the loop when it completes; no second read beside it.
            If m_State = eStates.NoAction Then Read_LongStatus()
        End If

        ' Runs on both check and uncheck, redrawing from the current argument values.
        UpdateGUI()

    End Sub


#End Region

#Region "Callbacks from JaldetoAuxPrivateGUIComm base class"

    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        ' Events arriving while no read of this form is pending are ignored.
        If m_State <> eStates.NoAction Then
            If cbxCyclicUpdate.Checked Then
                ' Each completed read starts the next while the box stays checked, which makes the
                ' cyclic loop.
                Read_LongStatus()
            Else
                CloseConnection()
                m_State = eStates.NoAction
            End If
            ' The values just read are shown after the next read is already issued.
            UpdateGUI()
        End If
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As MIDETRA.DTM.PrivateFunctions.ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        If m_State <> eStates.NoAction Then
            ' The state is cleared before unchecking, so the CheckedChanged handler and any later
            ' success event see no pending read.
            m_State = eStates.NoAction
            cbxCyclicUpdate.Checked = False
            CloseConnection()
        End If
    End Sub

    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        ' Re-evaluated whenever the base class updates data; losing the communication item also
        ' unchecks the box, ending the loop after the current read.
        cbxCyclicUpdate.Enabled = (Not Me.FunctionArguments(C_VersionPrm).CommunicationItem = "")
        If Not cbxCyclicUpdate.Enabled Then
            cbxCyclicUpdate.Checked = False
        End If
    End Sub

#End Region


End Class
