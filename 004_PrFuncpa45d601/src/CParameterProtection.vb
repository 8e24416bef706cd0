' Shows a device's access-right bits in a grid and, depending on a mode argument, offers either a
' write-locking toggle or service-password controls. PrivateInit builds the grid from a value
' table, fills the controls from the function arguments and starts a read of the access right.
' Each button handler records the pending step in m_State, disables the panels and writes one
' argument. The completion handler then branches on m_State: every write is followed by a new
' access-right read, and that read refreshes the grid and shows a message. The error handler
' resets the state and re-enables the panels.
Option Strict On
Option Explicit On 

#Region " Option and Import settings "

Imports MIDETRA.DTM.PrivateFunctions
Imports C1.Win.C1FlexGrid
Imports JALDETO.GUI
Imports PrFunc_pa45d601.GeneralUse

#End Region

Public Class CParameterProtection
    Inherits CJaldetoAuxPrivateGUIComm


#Region " private Function Code "

#Region " Definitions "

    ''' <summary>
    ''' BitPos holds a ready mask (1 shifted left by the table's bit number), not the bit number
    ''' itself; Name is the dictionary key used for the grid row label.
    ''' </summary>
    Public Structure T_BitInfo
        Dim BitPos As Int64
        Dim Name As String
    End Structure

    ''' <summary>
    ''' Matched against the integer in the C_ModeOfControl argument; any other value leaves both
    ''' panels hidden.
    ''' </summary>
    Private Enum e_ModeOfControl
        WriteLockingMode = 0
        ServicePasswordMode = 1
    End Enum

    ''' <summary>
    ''' Records which transaction is in progress so the completion and error handlers know what to
    ''' do next.
    ''' </summary>
    Private Enum e_State
        NoAction
        ReadingAccessRight
        WritingWriteLocking
        WritingServicePassword
        WritingFactoryReset
    End Enum

#End Region 'Definitions


#Region " Private Members "

    ''' <summary>
    ''' Filled by InitFlexGrid; entry i describes grid row i.
    ''' </summary>
    Private m_AccessRightInfo() As T_BitInfo

    Private m_State As e_State
    Private m_Mode As e_ModeOfControl
    ''' <summary>
    ''' Stays False until PrivateInit has loaded the controls, so change events raised during setup
    ''' are ignored.
    ''' </summary>
    Private m_ControlInitialized As Boolean = False
    Private m_IsConnectionOpened As Boolean
    ''' <summary>
    ''' Captured at init and put back after a protect write or a failure, so the argument does not
    ''' keep C_FactoryReset_Protect.
    ''' </summary>
    Private m_InitialValueFactoryReset As Integer

#End Region ' Private Members

#Region " Private Constants "

    Private Const C_PasswordString As String = "eeeeeereu"
    ''' <summary>
    ''' Written to the factory-reset argument when service protection is switched on.
    ''' </summary>
    Private Const C_FactoryReset_Protect As Integer = &HDF7A

    ''' <summary>
    ''' Indices into the function argument array; they must follow the order of the arguments the
    ''' caller supplies.
    ''' </summary>
    Private Const C_ModeOfControl As Integer = 0
    Private Const C_AccessRight As Integer = 1
    Private Const C_AccessRightTable As Integer = 2
    Private Const C_WriteLocking As Integer = 3
    Private Const C_WriteLockingTable As Integer = 4
    Private Const C_ServicePassword As Integer = 5
    Private Const C_FactoryReset As Integer = 6
    Private Const C_DTM_AccessLevel As Integer = 7
    Private Const C_SuppressMessages As Integer = 8

#End Region ' Private Constants


#Region "  Constructors "

    Public Sub New(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        MyBase.new(a_args, a_env)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Runs after InitializeComponent because it uses the designer-created controls.
        PrivateInit(a_args, a_env)
    End Sub

    ''' <summary>
    ''' Parameterless constructor skips PrivateInit, so there are no grid rows, no mode and no
    ''' device read.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
    End Sub

#End Region ' Constructors


#Region " Public Function Code "

    Public Overloads Overrides Function Close() As Boolean

        ' The connection is closed before Dispose, while ICommunication is still reachable.
        CloseConnection()
        Dispose(True)
        Return MyBase.Close()

    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)

        Try
            MyBase.SetLanguage(a_lng)

            prmWriteLocking.SetLanguage(Translator)

            With Translator
                lblHeader.Text = "  " & .GetEntry("ParameterProtection_Header")

                Dim i As Integer
                ' Row i of the grid is labelled from the name stored in m_AccessRightInfo(i).
                For i = 0 To m_AccessRightInfo.Length - 1
                    FG_Acc(i, 0) = .GetEntry(m_AccessRightInfo(i).Name)
                Next

                SetTextForButton_WriteLocking()
                lblParameterProtection.Text = .GetEntry("lbl_ParameterProtection")
                lblEnterServicePassword.Text = .GetEntry("lbl_EnterServicePassword")
                btnServiceProtection_On.Text = .GetEntry("btn_ServicePassword_Activate")
                btnServiceProtection_Off.Text = .GetEntry("btn_ServicePassword_Deactivate")
            End With

        Catch ex As Exception
            CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod(), ex, AppEnvironment)
        End Try

    End Sub

#End Region ' Public Function Code

#Region " Private Function Code "

    Private Sub PrivateInit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

        lblHeader.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        Label2.BackColor = CStyleGuideColors.COLOR_NAVIGATION

        With prmWriteLocking
            .AppEnv = a_env
            .FuncArg = a_args(C_WriteLocking)
            .Edit = a_args(C_WriteLockingTable).Value
        End With

        ' Read through the base class FunctionArguments rather than a_args.
        m_Mode = CType(FunctionArguments(C_ModeOfControl).IntValue, e_ModeOfControl)


        'Here it is decided which GUI has to been shown
        pnlServicePassword.Visible = (m_Mode = e_ModeOfControl.ServicePasswordMode)
        pnlWriteLocking.Visible = (m_Mode = e_ModeOfControl.WriteLockingMode)

        ' Both panels share one position; only the one for the current mode is visible.
        pnlWriteLocking.Top = pnlServicePassword.Top

        InitFlexGrid(FG_Acc, a_args(C_AccessRightTable).Value, m_AccessRightInfo, a_env)

        Translator.AddDictionaryFile("PrFunc_pa45d601")
        Translator.AddDictionaryFile("DTMDataModel")

        ' Set before SetLanguage and UpdateGUI, so later user edits are handled by
        ' prmWriteLocking_Changed.
        m_ControlInitialized = True

        SetLanguage(a_env.Language)
        UpdateGUI()

        m_InitialValueFactoryReset = FunctionArguments(C_FactoryReset).IntValue

        ' With no communication item there is nothing to read, and DataToExternalControlUpdated
        ' keeps the panels disabled.
        If FunctionArguments(C_AccessRight).CommunicationItem <> "" Then
            ReadAccessRight()
        Else
            m_State = e_State.NoAction
        End If

    End Sub

    Private Sub SetControlsEnabled(ByVal a_ena As Boolean)
        pnlServicePassword.Enabled = a_ena
        pnlWriteLocking.Enabled = a_ena

    End Sub

    ''' <summary>
    ''' The value list is turned into a two-column array: column 0 holds the bit number and column 1
    ''' holds the name. numOfFields is half the element count, so 3 rows (6 cells) give 3 entries.
    ''' a_Acc is ByRef because it is resized here.
    ''' </summary>
    Private Sub InitFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, _
                             ByVal a_TableName As String, _
                             ByRef a_Acc() As T_BitInfo, _
                             ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        Dim cs As CellStyle
        Dim valueList As String = CUtils.GetValueList(a_TableName, "Value", "Name", a_env)
        Dim TableData(,) As String = CUtils.ValueListToArray(valueList)
        Dim i As Integer
        Dim numOfFields As Integer = TableData.Length \ 2

        ReDim a_Acc(numOfFields - 1)

        a_fg.Rows.Count = numOfFields

        ' Column 1 of every row gets a copy of cell (1,1)'s style with a control-coloured
        ' background.
        Dim cr As CellRange = a_fg.GetCellRange(0, 1, a_fg.Rows.Count - 1, 1)
        cs = a_fg.Styles.Add("Gray", a_fg.GetCellStyle(1, 1))
        cs.BackColor = Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        cr.Style = cs

        For i = 0 To numOfFields - 1
            ' "$" is stripped so the name can be looked up in the dictionary.
            a_Acc(i).Name = TableData(i, 1).Replace("$", "")
            ' Example: bit number "3" gives BitPos = 1L << 3 = 8.
            a_Acc(i).BitPos = 1L << CInt(TableData(i, 0))

        Next

    End Sub


    Private Sub SetTextForButton_WriteLocking()
        ' When the current value equals &H999 the button offers deactivation; any other value
        ' offers activation.
        If prmWriteLocking.IntValue = &H999 Then
            btnWriteLocking.Text = Translator.GetEntry("btn_WriteLocking_Deactivate")
        Else
            btnWriteLocking.Text = Translator.GetEntry("btn_WriteLocking_Activate")
        End If
    End Sub

    ''' <summary>
    ''' Copies the current argument values into the write-locking control and the grid.
    ''' </summary>
    Private Sub UpdateGUI()

        prmWriteLocking.IntValue = FunctionArguments(C_WriteLocking).IntValue
        prmWriteLocking.DataState = JALDETO.GUI.Controls.CParameterControl.e_DataState.OK
        ' The button offers the action for the value just loaded.
        SetTextForButton_WriteLocking()

        Dim AccessRightValue As Integer = FunctionArguments(C_AccessRight).IntValue

        Dim i As Integer
        For i = 0 To m_AccessRightInfo.Length - 1
            Dim BitMask As Int64 = m_AccessRightInfo(i).BitPos
            ' The cell receives the masked value, not a Boolean. Example: AccessRightValue 10 with
            ' BitPos 8 gives 8, and with BitPos 4 gives 0.
            FG_Acc(i, 1) = AccessRightValue And BitMask
        Next

    End Sub

    ''' <summary>
    ''' Returns False when a connection is already open as well as when opening fails, so the result
    ''' alone cannot tell the two apart.
    ''' </summary>
    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean

        If m_IsConnectionOpened Then
            Return False
        End If

        If Not IsNothing(ICommunication) Then
            m_IsConnectionOpened = ICommunication.openConnection(a_type)
        End If

        Return m_IsConnectionOpened

    End Function

    Private Sub CloseConnection()
        If m_IsConnectionOpened = True Then
            If Not IsNothing(ICommunication) Then
                ICommunication.closeConnection()
            End If
            ' The flag is cleared even when ICommunication is Nothing.
            m_IsConnectionOpened = False
        End If
    End Sub

    Private Sub ReadAccessRight()

        ' The state is set before the read starts so the completion handler takes the read branch.
        m_State = e_State.ReadingAccessRight
        If Not m_IsConnectionOpened Then
            ' The result is not checked; the read is attempted either way.
            OpenConnection(TValidateType.Read)
        End If

        ReadFromDevice(FunctionArguments(C_AccessRight))
        
    End Sub

#End Region ' Private Function Code


#Region " Private Event Handler "

    ''' <summary>
    ''' Gives column 0 all but 100 pixels; at widths of 100 or less the columns are left unchanged.
    ''' </summary>
    Private Sub FlexGrid_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FG_Acc.Resize

        Dim sndr As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)

        With sndr
            If .Width > 100 Then
                .Cols(0).Width = .Width - 100
            End If
        End With

    End Sub

    Private Sub prmWriteLocking_Changed(ByVal Sender As JALDETO.GUI.Controls.CParameterControl) Handles prmWriteLocking.DataChangedByUser

        ' Skips events raised while PrivateInit is still loading values.
        If m_ControlInitialized Then
            SetTextForButton_WriteLocking()
            prmWriteLocking.DataState = JALDETO.GUI.Controls.CParameterControl.e_DataState.OK
        End If

    End Sub

    Private Sub btnWriteLocking_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteLocking.Click

        ' The panels stay disabled until a completion or error handler re-enables them.
        SetControlsEnabled(False)
        m_State = e_State.WritingWriteLocking
        FunctionArguments(C_WriteLocking).IntValue = prmWriteLocking.IntValue
        WriteToDevice(FunctionArguments(C_WriteLocking))

    End Sub

    Private Sub btnServiceProtection_Off_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnServiceProtection_Off.Click

        SetControlsEnabled(False)
        m_State = e_State.WritingServicePassword
        ' The typed password is copied into the argument before the text box is cleared, so the
        ' write still sends it.
        FunctionArguments(C_ServicePassword).Value = tbx_ServicePasword.Text
        tbx_ServicePasword.Value = ""
        WriteToDevice(FunctionArguments(C_ServicePassword))

    End Sub

    Private Sub btnServiceProtection_On_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnServiceProtection_On.Click
        SetControlsEnabled(False)
        m_State = e_State.WritingFactoryReset

        ' Sends the fixed protect value; the original value comes back from
        ' m_InitialValueFactoryReset afterwards.
        FunctionArguments(C_FactoryReset).IntValue = C_FactoryReset_Protect
        WriteToDevice(FunctionArguments(C_FactoryReset))
    End Sub

    Private Sub OperationWithDevice_Success() Handles Me.CommTransactionsFinished

        ' Static, so it survives between calls. The write branches set it to 1 or 2, and the
        ' following read branch uses it to pick a message and then resets it to 0. After a
        ' write-locking write, the read that follows reports the state of mask 2; after either
        ' service-password action it reports mask 8. The initial read from PrivateInit shows no
        ' message.
        Static s_CurCommItem As Integer = 0

        Select Case m_State

            Case e_State.ReadingAccessRight
                m_State = e_State.NoAction

                SetControlsEnabled(True)
                UpdateGUI()

                Dim s As String = ""
                Select Case s_CurCommItem
                    Case 1
                        If (FunctionArguments(C_AccessRight).IntValue And 2) <> 0 Then
                            s = "msg_WriteLocking_Activated"
                        Else
                            s = "msg_WriteLocking_Deactivated"
                        End If
                    Case 2
                        If (FunctionArguments(C_AccessRight).IntValue And 8) <> 0 Then
                            s = "msg_ServicePassword_Activated"
                        Else
                            s = "msg_ServicePassword_Deactivated"
                        End If
                End Select

                If s <> "" Then
                    AppEnvironment.ShowMessage(Translator.GetEntry(s), lblHeader.Text, _
                               MessageBoxButtons.OK, MessageBoxIcon.Information, _
                               MessageBoxDefaultButton.Button1)
                End If

                s_CurCommItem = 0
                ' Raised only after a completed read, never directly after a write.
                RaiseUpdateDataEvent()

            Case e_State.WritingWriteLocking
                s_CurCommItem = 1
                ReadAccessRight()

            Case e_State.WritingServicePassword
                s_CurCommItem = 2
                ' Access level becomes 1 once the password write has succeeded.
                FunctionArguments(C_DTM_AccessLevel).IntValue = 1
                ReadAccessRight()

            Case e_State.WritingFactoryReset
                s_CurCommItem = 2
                ' Switching protection on drops the access level to 0, masks the stored password
                ' and restores the factory-reset argument.
                FunctionArguments(C_DTM_AccessLevel).IntValue = 0
                FunctionArguments(C_ServicePassword).Value = "*********"
                FunctionArguments(C_FactoryReset).IntValue = m_InitialValueFactoryReset
                ReadAccessRight()

        End Select
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As MIDETRA.DTM.PrivateFunctions.ICommunicationItemEventArgs) Handles Me.CommTransactionsFinishedWithError

        Select Case m_State

            ' These failures close the connection and restore the factory-reset argument so the
            ' next action starts fresh.
            Case e_State.ReadingAccessRight, e_State.WritingWriteLocking, e_State.WritingFactoryReset
                CloseConnection()
                FunctionArguments(C_FactoryReset).IntValue = m_InitialValueFactoryReset
                m_State = e_State.NoAction
                SetControlsEnabled(True)

            Case e_State.WritingServicePassword
                ' When the password write itself fails, the connection is left open; a message is
                ' shown only for response code pair &H80, &HB7. A failure on any other item closes
                ' the connection.
                If a_args.Item = FunctionArguments(C_ServicePassword).CommunicationItem Then
                    If a_args.ResponseCode(0) = &H80 And a_args.ResponseCode(1) = &HB7 Then
                        AppEnvironment.ShowMessage(Translator.GetEntry("msg_ServicePassword_Failed"), lblHeader.Text, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error, _
                                    MessageBoxDefaultButton.Button1)
                    End If
                Else
                    CloseConnection()
                End If
                m_State = e_State.NoAction
                SetControlsEnabled(True)
        End Select
    End Sub

    Private Sub DataToExternalControlUpdated() Handles Me.UpdateDataToExternalControlFinished
        ' The panels are enabled only when the access right can be read from the device.
        SetControlsEnabled((FunctionArguments(C_AccessRight).CommunicationItem <> ""))
    End Sub

#End Region ' Private Event Handler

#End Region

End Class
