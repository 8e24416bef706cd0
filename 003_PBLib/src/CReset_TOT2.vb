' Hosts a translated panel whose button raises a write-only request that resets a totalizer. The
' constructor stores the function arguments and the application environment, binds two parameter
' controls to the IDs of the first two arguments, and then sets the button state and the label
' texts. When the host pushes a new environment through UpdateDataToExternalControl, the button is
' enabled again or disabled depending on whether that environment has a communication object. A
' click raises ReadWriteRequestedEvent carrying the value of the third argument; the write itself
' is left to whoever handles the event.
Option Strict On
Option Explicit On 

Imports System.Windows.Forms
Imports MIDETRA.DTM
Imports MIDETRA.DTM.PrivateFunctions
Imports JALDETO.GUI
Imports MIDETRA.DTM.GUI.ParameterControl

Public Class CReset_TOT2
    Implements IExternGUIControl2
    '------------------------------------------------------------------------------
    '   DEFINES
    '------------------------------------------------------------------------------
#Region "DEFINES"

    ''' <summary>
    ''' These are fixed positions in the argument array given to the constructor, so the array needs
    ''' at least three entries or the lookups in MyInitialize and the click handler fail.
    ''' </summary>
    Private Const PARAM_TOTALIZER_FUNCTION As Integer = 0
    Private Const PARAM_PRESET_VALUE As Integer = 1
    Private Const PARAM_RESET_DIR_ID As Integer = 2
    ''' <summary>
    ''' These are translator keys looked up on every language change, not display text.
    ''' </summary>
    Private Const NAME_HEADLINE As String = "ResetTotalizer"
    Private Const NAME_EXECUTE As String = "btn_Execute"

#End Region

    '------------------------------------------------------------------------------
    '   MEMBERS
    '------------------------------------------------------------------------------
#Region "MEMBERS"

    Private m_args As IFunctionArgument()
    Private m_env As IAppEnvironment
    Private m_Translator As CJaldetoPrivateGUITranslator

#End Region

    '------------------------------------------------------------------------------
    '   PRIVATE METHODS
    '------------------------------------------------------------------------------
#Region "PRIVATE FUNCTIONS"

    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        InitializeComponent()

        MyInitialize(a_args, a_env)
    End Sub

    Private Sub MyInitialize(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        m_args = a_args
        m_env = a_env

        ' The translator has to exist before the SetLanguage call at the end of this method.
        m_Translator = New CJaldetoPrivateGUITranslator(a_env, "PBLib", False)
        lbl_HeadLine.BackColor = CStyleGuideColors.COLOR_BACK_ORIENTATION

        ' Each control is bound by the ID found at a fixed index, so reordering the arguments
        ' changes which parameter each control shows.
        Me.pcl_TotalizerFunction.ParameterId = Me.m_args(PARAM_TOTALIZER_FUNCTION).ID
        Me.pcl_PresetValue.ParameterId = Me.m_args(PARAM_PRESET_VALUE).ID


        SetBtnEnabledState()
        SetLanguage(m_env.Language)
    End Sub

    ''' <summary>
    ''' The button is enabled only while the current environment has a communication object, so no
    ''' write request can be raised without one.
    ''' </summary>
    Private Sub SetBtnEnabledState()
        If m_env.Communication Is Nothing Then
            btn_Execute.Enabled = False
        Else
            btn_Execute.Enabled = True
        End If
    End Sub

#End Region

    '------------------------------------------------------------------------------
    '   INTERFACE FUNCTIONS of IExternGUIControl
    '------------------------------------------------------------------------------
#Region "INTERFACE"

    ''' <summary>
    ''' This returns True unconditionally, so the control never blocks its host from closing.
    ''' </summary>
    Public Function Close() As Boolean Implements PrivateFunctions.IExternGUIControl.Close
        Return True
    End Function

    ''' <summary>
    ''' The control itself is the UI the host embeds.
    ''' </summary>
    Public ReadOnly Property ExternControl() As System.Windows.Forms.Control Implements PrivateFunctions.IExternGUIControl2.ExternControl
        Get
            Return Me
        End Get
    End Property

    Public Property Locked As Boolean Implements PrivateFunctions.IExternGUIControl2.Locked
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' Translation runs first so that GetEntry returns entries for the new language.
    ''' </summary>
    Public Sub SetLanguage(ByVal a_strLanguage As String) Implements PrivateFunctions.IExternGUIControl.SetLanguage
        Me.m_Translator.RunTranslation(a_strLanguage)
        lbl_HeadLine.Text = m_Translator.GetEntry(NAME_HEADLINE)
        btn_Execute.Text = m_Translator.GetEntry(NAME_EXECUTE)
    End Sub

    Public Event updateDataEvent(sender As System.Object, e As PrivateFunctions.UpdateDataEventArgs) Implements PrivateFunctions.IExternGUIControl.updateDataEvent

    Public Sub UpdateDataFromExternalControl(ByVal a_parameters() As PrivateFunctions.IFunctionArgument, ByVal a_env As PrivateFunctions.IAppEnvironment) Implements PrivateFunctions.IExternGUIControl.UpdateDataFromExternalControl
        'die daten werden direkt in ART kodiert
    End Sub

    ''' <summary>
    ''' Only the environment is taken over and the parameters are ignored; the button is
    ''' re-evaluated because communication may have appeared or gone since construction.
    ''' </summary>
    Public Sub UpdateDataToExternalControl(ByVal a_parameters() As PrivateFunctions.IFunctionArgument, ByVal a_env As PrivateFunctions.IAppEnvironment) Implements PrivateFunctions.IExternGUIControl.UpdateDataToExternalControl
        Me.m_env = a_env
        SetBtnEnabledState()
    End Sub

#End Region
    '------------------------------------------------------------------------------
    '   INTERFACE
    '------------------------------------------------------------------------------
#Region "INTERFACE"

    Public Event OpenDTMFunctionNodeRequestedEvent(ByVal sender As System.Object, ByVal e As PrivateFunctions.OpenDTMFunctionNodeRequestedEventArgs) Implements PrivateFunctions.IFunctionNodeEvent.OpenDTMFunctionNodeRequestedEvent
    Public Event ReadWriteRequestedEvent(ByVal sender As System.Object, ByVal e As PrivateFunctions.ReadWriteRequestedEventArgs) Implements PrivateFunctions.IFunctionNodeEvent.ReadWriteRequestedEvent

    ''' <summary>
    ''' The request is write-only and carries the Value of the third argument; the values in the
    ''' parameter controls are not read here.
    ''' </summary>
    Private Sub btn_Execute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Execute.Click
        RaiseEvent ReadWriteRequestedEvent(Me, New ReadWriteRequestedEventArgs(ReadWriteRequestedEventArgs.ReadWriteModes.modeWriteOnly, m_args(PARAM_RESET_DIR_ID).Value))
    End Sub

#End Region

End Class
