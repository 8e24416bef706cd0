''' <summary>
''' A user control for choosing a totalizer action (totalize, reset or preset), entering a preset
''' value, and raising ResetEvent with the chosen action and the argument array. The argument
''' constructor stores the environment and arguments, enables Execute only when the environment has
''' a Communication object, fills the combo from the data table named in args(1), and selects
''' args(0).IntValue. UpdateCtrl refreshes the labels and the list but keeps the current selection
''' and the typed preset text. The combo index is cast straight to eResetAction, so the table's row
''' order must follow the enum order.
''' </summary>
Public Class CCtrlResetTot

#Region " enums "


#End Region

#Region " local members "
    ''' <summary>
    ''' CreateCbxValues and the preset check read AppPath and Language from this, so it is assigned
    ''' before the list is built.
    ''' </summary>
    Private m_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment
    ''' <summary>
    ''' Held by reference, so the values written here by btn_Execute_Click show up in the caller's
    ''' array.
    ''' </summary>
    Private m_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

#End Region


#Region " eventargs "
    Public Class ResetEventArg
        Inherits EventArgs

        Public ResetAction As eResetAction
        Public args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        Public Sub New(ByVal a_ResetAction As eResetAction, ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument)
            MyBase.New()
            ResetAction = a_ResetAction
            args = a_args
        End Sub

    End Class
#End Region

#Region " delegates "
    ''' <summary>
    ''' The selection handler compares these values with the combo index, and Execute casts the
    ''' index to them, so index 2 means Preset.
    ''' </summary>
    Public Enum eResetAction
        Totalize = 0
        Reset = 1
        Preset = 2
    End Enum

#End Region

#Region " events "
    Public Event ResetEvent(ByVal sender As Object, ByVal e As ResetEventArg)
#End Region

#Region " sub new "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' The args array needs at least three entries. Entry 0 gives the function label and the first
    ''' selection (Execute stores the selection there), entry 1 names the data table, and entry 2
    ''' gives the preset name, value and unit.
    ''' </summary>
    Public Sub New(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        MyBase.New()
        InitializeComponent()
        MyInitialize(a_args, a_env)
    End Sub
#End Region

#Region " private mehtods "
    Private Sub MyInitialize(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

        m_env = a_env
        If m_env.Communication Is Nothing Then
            btn_Execute.Enabled = False
        Else
            btn_Execute.Enabled = True
        End If
        
        m_args = a_args

        lbl_Function.Text = a_args(0).Name
        CreateCbxValues(a_args(1))
        ' Setting the index after the list is filled raises SelectedIndexChanged, which sizes the
        ' preset panel.
        cbx_Function.SelectedIndex = a_args(0).IntValue

        lbl_PresetVal.Text = a_args(2).Name
        tbx_PresetVal.Text = a_args(2).Value
        lbl_Unit.Text = a_args(2).Unit

    End Sub

#End Region

#Region " public methods "
    Public Sub SetLanguage(ByVal a_Translator As JALDETO.GUI.CJaldetoPrivateGUITranslator)
        btn_Execute.Text = a_Translator.GetEntry("btn_Execute")
    End Sub

    Public Sub UpdateCtrl(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

        ' Clearing the items in CreateCbxValues drops the selection. The saved index is restored
        ' afterwards, so the new list needs at least as many rows.
        Dim SelectedIndex As Integer = cbx_Function.SelectedIndex

        m_env = a_env
        If m_env.Communication Is Nothing Then
            btn_Execute.Enabled = False
        Else
            btn_Execute.Enabled = True
        End If

        m_args = a_args

        lbl_Function.Text = a_args(0).Name
        CreateCbxValues(a_args(1))
        cbx_Function.SelectedIndex = SelectedIndex

        lbl_PresetVal.Text = a_args(2).Name
        ' The preset text box is not reset, so a value the user has typed survives a refresh.
        lbl_Unit.Text = a_args(2).Unit

    End Sub

    Public Sub CreateCbxValues(ByVal a_arg As MIDETRA.DTM.PrivateFunctions.IFunctionArgument)
        'Holt die möglichen Positionen aus der xml Datendatei
        Dim myTurboDataSet As IXRIRIO.TurboDataSet.CTurboDataSet = New IXRIRIO.TurboDataSet.CTurboDataSet
        ' Looks up display text for each row's Name in the "DTMDataModel" section, in the
        ' environment's language.
        Dim Translator As JALDETO.GUI.CJaldetoPrivateGUITranslator = New JALDETO.GUI.CJaldetoPrivateGUITranslator(m_env, "DTMDataModel", False)

        Translator.RunTranslation(m_env.Language)

        myTurboDataSet.readXml(m_env.AppPath & "XMLData\DTMDataModel.xml")
        Dim myTurboDataTable As IXRIRIO.TurboDataSet.CTurboDataTable = myTurboDataSet.getTable(a_arg.Value)

        cbx_Function.Items.Clear()
        Dim i As Integer



        For i = 0 To (myTurboDataTable.getRowCount - 1)
            ' "$" is removed before the lookup. Row i becomes combo index i; for example, the
            ' third row (i = 2) is treated as Preset.
            cbx_Function.Items.Add(Translator.GetEntry(myTurboDataTable.getItem("Name", i).Replace("$", "")))
        Next

    End Sub

#End Region

#Region " event handlers "
    Private Sub cbx_Function_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbx_Function.SelectedIndexChanged
        Select Case cbx_Function.SelectedIndex
            Case eResetAction.Preset
                ' The preset row is shown only for Preset. Index -1 matches no case, so the height
                ' stays as it was.
                Panel2.Height = 24
            Case eResetAction.Reset
                Panel2.Height = 0
            Case eResetAction.Totalize
                Panel2.Height = 0
        End Select
    End Sub

    Private Sub tbx_PresetVal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbx_PresetVal.Leave
        ' On a non-numeric entry an error message is shown and focus goes back to the box.
        If Not IsNumeric(tbx_PresetVal.Text) Then
            Dim Translator As JALDETO.GUI.CJaldetoPrivateGUITranslator = New JALDETO.GUI.CJaldetoPrivateGUITranslator(m_env, "PBLib", False)
            Translator.RunTranslation(m_env.Language)
            m_env.ShowMessage(Translator.GetEntry("msg_NoNumericalValue"), Translator.GetEntry("cap_NoNumericalValue"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            tbx_PresetVal.Focus()
        End If
    End Sub

    Private Sub btn_Execute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Execute.Click

        ' The selection and preset text are written into the shared arguments before the event, so
        ' the handlers see the values just chosen.
        m_args(0).IntValue = cbx_Function.SelectedIndex
        m_args(2).Value = tbx_PresetVal.Text

        RaiseEvent ResetEvent(Me, New ResetEventArg(CType(cbx_Function.SelectedIndex, eResetAction), m_args))

    End Sub
#End Region

End Class
