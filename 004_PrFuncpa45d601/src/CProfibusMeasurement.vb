' Shows one device measurement (value, quality, limit and unit, plus an optional low/high range
' with a bar graph) by reading function arguments through the inherited communication base class.
' PrivateInit binds arguments from index 3 upward to display controls. ReadMeasurement passes the
' same arguments to ReadFromDevice, and the base class's finished events return to
' OperationWithDevice_Success or OperationWithDevice_Error. m_State records whether a read started
' here is outstanding, so the handlers ignore finished events this control did not start. While
' cyclic update is checked, each successful read starts the next one; once it is unchecked, the
' pending read completes and the connection closes.
Imports MIDETRA.DTM.PrivateFunctions

Public Class CProfibusMeasurement
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    Private Enum eStates
        NoAction = 0
        ReadMeasurement = 1
    End Enum

    Private Const C_UnitTableName = 0
    Private Const C_QualityTableName = 1
    Private Const C_LimitTableName = 2

    'FunctionArguments index
    Private Const C_OutValue = 3

    Private Const C_OutQuality = 4
    Private Const C_OutLimit = 5
    Private Const C_OutUnit = 6
    Private Const C_LowRange = 7
    Private Const C_HighRange = 8

    Private m_ShowBarGraph As Boolean ' = True when function arguments has CPM_LOW_RANGE, CPM_HIGH_RANGE
    ''' <summary>
    ''' Set only from openConnection's result and cleared in CloseConnection, so a connection is
    ''' opened and closed once.
    ''' </summary>
    Private m_IsConnectionOpened As Boolean
    ''' <summary>
    ''' NoAction means no read from this control is outstanding.
    ''' </summary>
    Private m_State As eStates

    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)

        InitializeComponent()
        PrivateInit(a_args, a_env)
    End Sub

    ''' <summary>
    ''' Runs no PrivateInit, so no arguments are bound to the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overrides Function Close() As Boolean
        ' Clearing the box first means a read still pending will not start another when it
        ' completes.
        If cbxCyclicUpdate.Checked Then
            cbxCyclicUpdate.Checked = False
        End If

        CloseConnection()
        Dispose(True)

        Return MyBase.Close()
    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        ' Failures while translating are shown to the user rather than thrown to the caller.
        Try
            MyBase.SetLanguage(a_lng)
            pcOutVal.SetLanguage(Translator)
            cpOutQuality.SetLanguage(Translator)
            cpOutLimit.SetLanguage(Translator)
            cpHighRange.SetLanguage(Translator)
            cpLowRange.SetLanguage(Translator)
            With Translator
                lblHeader.Text = "  " & .GetEntry("Measurement_Header")
                cbxCyclicUpdate.Text = .GetEntry("cbx_CyclicUpdate")
            End With
        Catch ex As Exception
            GeneralUse.CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod(), ex, AppEnvironment)
        End Try
    End Sub

    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        Dim lb_IsInverted As Boolean = False

        lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_NAVIGATION
        Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_NAVIGATION
        cbxCyclicUpdate.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_NAVIGATION

        ' Cyclic update is offered only when the value argument has a communication item.
        cbxCyclicUpdate.Enabled = (FunctionArguments(C_OutValue).CommunicationItem <> "")

        ' Eight or more arguments mean index 7 exists, and the range arguments are bound.
        m_ShowBarGraph = a_args.Length > 7

        ' If the control is used to configure the values in the opposite direction of the Bar Graph.
        If a_args.Length > 9 Then
            lb_IsInverted = True
        End If

        pcOutVal.AppEnv = a_env
        pcOutVal.FuncArg = a_args(C_OutValue)
        pcOutVal.Locked = True

        cpOutQuality.AppEnv = a_env
        cpOutQuality.FuncArg = a_args(C_OutQuality)
        cpOutQuality.Locked = True

        cpOutLimit.AppEnv = a_env
        cpOutLimit.FuncArg = a_args(C_OutLimit)
        cpOutLimit.Locked = True

        cpUnit.AppEnv = a_env
        cpUnit.FuncArg = a_args(C_OutUnit)
        cpUnit.Visible = False

        ' With ten or more arguments the range fields stay but the bar is hidden.
        If m_ShowBarGraph Then
            If lb_IsInverted Then
                ValueBar.Visible = False
            End If

            cpHighRange.AppEnv = a_env
            cpHighRange.FuncArg = a_args(C_HighRange)
            cpHighRange.Locked = True

            cpLowRange.AppEnv = a_env
            cpLowRange.FuncArg = a_args(C_LowRange)
            cpLowRange.Locked = True

        Else
            ValueBar.Visible = False
            cpHighRange.Visible = False
            cpLowRange.Visible = False
        End If

        ' The dictionaries must be loaded before SetLanguage looks up entries.
        Translator.AddDictionaryFile("PrFunc_pa45d601")
        Translator.AddDictionaryFile("DTMDataModel")
        SetLanguage(a_env.Language)

        ' GUI update
        UpdateGUI()
        ' Clears the unit texts that UpdateGUI just wrote; the next UpdateGUI after a read writes
        ' them again.
        pcOutVal.Unit = ""

        cpHighRange.Unit = ""
        cpLowRange.Unit = ""

        ' A single read runs at start even though the box is unchecked; the success handler then
        ' closes and returns to NoAction.
        If cbxCyclicUpdate.Enabled Then
            ReadMeasurement()
        Else
            m_State = eStates.NoAction
        End If
    End Sub

    Private Sub UpdateGUI()
        ' -1 is cast to the enum and given to every control alike.
        Dim le_State As JALDETO.GUI.Controls.CParameterControl.e_DataState = -1

        ' The hidden cpUnit control turns the integer unit code into text via Proc, which the
        ' value and range fields then share.
        cpUnit.IntValue = FunctionArguments(C_OutUnit).IntValue
        Dim ls_Unit As String = cpUnit.Proc

        pcOutVal.DblValue = FunctionArguments(C_OutValue).DoubleValue
        pcOutVal.Unit = ls_Unit
        pcOutVal.DataState = le_State

        cpOutQuality.IntValue = FunctionArguments(C_OutQuality).IntValue
        cpOutQuality.DataState = le_State

        cpOutLimit.IntValue = FunctionArguments(C_OutLimit).IntValue
        cpOutLimit.DataState = le_State

        If m_ShowBarGraph Then
            cpHighRange.DblValue = FunctionArguments(C_HighRange).DoubleValue()
            cpHighRange.DataState = le_State
            cpHighRange.Unit = ls_Unit

            cpLowRange.DblValue = FunctionArguments(C_LowRange).DoubleValue()
            cpLowRange.DataState = le_State
            cpLowRange.Unit = ls_Unit

            ' With low 0, high 100 and value 40, the bar spans 0 to 100 and shows 40.
            ValueBar.ScaleMax = FunctionArguments(C_HighRange).DoubleValue()
            ValueBar.ScaleMin = FunctionArguments(C_LowRange).DoubleValue()
            ValueBar.Value = FunctionArguments(C_OutValue).DoubleValue()
        End If
    End Sub

    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean
        ' If already open, returns False without calling openConnection again; the flag stays
        ' True.
        If m_IsConnectionOpened Then
            Return False
        End If

        ' Without a communication object the flag stays False and the call returns False.
        If Not IsNothing(ICommunication) Then
            m_IsConnectionOpened = ICommunication.openConnection(a_type)
        End If

        Return m_IsConnectionOpened
    End Function

    Private Sub CloseConnection()
        ' Only closes a connection whose open succeeded here.
        If m_IsConnectionOpened Then
            If Not IsNothing(ICommunication) Then
                ICommunication.closeConnection()
            End If
            m_IsConnectionOpened = False
        End If
    End Sub

    Private Sub ReadMeasurement()
        ' C_OutUnit - C_OutValue is 3, giving indexes 0 to 3 for value, quality, limit and unit.
        Dim la_commItems(C_OutUnit - C_OutValue) As IFunctionArgument
        la_commItems(0) = FunctionArguments(C_OutValue)
        la_commItems(1) = FunctionArguments(C_OutQuality)
        la_commItems(2) = FunctionArguments(C_OutLimit)
        la_commItems(3) = FunctionArguments(C_OutUnit)

        If m_ShowBarGraph Then
            ' Preserve keeps the four items; low and high range follow at 4 and 5.
            ReDim Preserve la_commItems(0 To 5)
            la_commItems(4) = FunctionArguments(C_LowRange)
            la_commItems(5) = FunctionArguments(C_HighRange)
        End If

        ' Set before the read so the finished handlers treat the result as their own.
        m_State = eStates.ReadMeasurement

        ReadFromDevice(la_commItems)
    End Sub

    Private Sub cbxCyclicUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxCyclicUpdate.CheckedChanged
        ' Unchecking starts nothing here; the pending read sees the cleared box on completion and
        ' closes the connection.
        If cbxCyclicUpdate.Checked Then
            OpenConnection(TValidateType.vtOpenCommunicationBySelectAddress)
            ' A read still pending goes on as the loop when it completes; no second read beside it.
            If m_State = eStates.NoAction Then ReadMeasurement()
        End If
        UpdateGUI()
    End Sub

    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        ' Finished events for transactions this control did not start are ignored.
        If m_State = eStates.NoAction Then
            Exit Sub
        End If

        ' Re-reading on each success is what makes the update cyclic.
        If cbxCyclicUpdate.Checked Then
            ReadMeasurement()
        Else
            CloseConnection()
            m_State = eStates.NoAction
        End If

        UpdateGUI()
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        If m_State = eStates.NoAction Then
            Exit Sub
        End If

        ' Resetting the state first makes the CheckedChanged raised by unchecking start no new
        ' read.
        m_State = eStates.NoAction
        CloseConnection()
        cbxCyclicUpdate.Checked = False
    End Sub

    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        ' The communication item can change after external data updates; losing it stops any
        ' cyclic loop.
        cbxCyclicUpdate.Enabled = (FunctionArguments(C_OutValue).CommunicationItem <> "")
        If Not cbxCyclicUpdate.Enabled Then
            cbxCyclicUpdate.Checked = False
        End If
    End Sub

    Private Sub ValueBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValueBar.Load

    End Sub
End Class
