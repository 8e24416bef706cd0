' Shows one I&M block of a device, chosen at construction from the index held in function argument
' 0, and refreshes it from the device on demand. The argument constructor binds the block's
' parameter controls to function arguments from position 3 onward, shows the matching panel, sizes
' the control, and then starts an update at once. An update opens a connection and writes a
' selector built from a flag constant plus the block index. It then reads the block's arguments on
' the first CommTransactionsFinished event, and closes the connection and redraws on the second.
' m_State carries the step between those events, while m_BlockNo and m_ActualIcon are shared by
' the language, display and read methods.
Option Explicit On
Option Strict On

Imports MIDETRA.DTM.PrivateFunctions
Imports JALDETO.GUI
Imports JALDETO.GUI.Controls

<System.CLSCompliantAttribute(False)> _
Public Class CIdentAndMaintenance
    Inherits CJaldetoAuxPrivateGUIComm

#Region "Private enums"
    ''' <summary>
    ''' The types of I&M block 0, 1, 2, 3, 
    ''' </summary>
    Private Enum e_IM_BlockType
        ''' <summary>
        ''' These numbers are not the device indices. PrivateInit maps indices 65000 to 65003 and
        ''' 65016 onto these members, and every Select Case on m_BlockNo branches on them.
        ''' </summary>
        IM0 = 0
        IM1 = 1
        IM2 = 2
        IM3 = 3
        PA_IM0 = 4
    End Enum

    ''' <summary>
    ''' Step of the update sequence, kept in m_State so that each CommTransactionsFinished event can
    ''' tell whether the selector write or the block read has just completed.
    ''' </summary>
    Private Enum eStates
        NoAction = 0
        ReadVersion = 1
        WriteSelector = 2
        ReadBlock = 3
    End Enum
#End Region

#Region "Constants"
    Private Const C_StartVersionNum As Integer = 0

    ''' <summary>
    ''' Added to the block index in WriteSelector. For index 65001 the selector becomes 134217728 +
    ''' 65001 = 134282729.
    ''' </summary>
    Private Const C_0x08000000 As Integer = &H8000000

    ' Positions of the functional arguments of each I&M block
    ' I&M 0
    Private Const C_IM_INDEX As Integer = 0
    ''' <summary>
    ''' Argument 1 receives the computed selector value before it is written. If its
    ''' CommunicationItem is empty, the update button stays disabled.
    ''' </summary>
    Private Const C_IM_Selector As Integer = 1
    ''' <summary>
    ''' Argument 2 supplies the header label text directly, without a dictionary lookup.
    ''' </summary>
    Private Const C_HeaderText As Integer = 2
    ''' <summary>
    ''' First argument position of every block's data. The read methods subtract it to build
    ''' zero-based arrays, and GetIconFromDTMMaster reads the DataSource of the argument at this
    ''' position.
    ''' </summary>
    Private Const C_StartIndexBlock As Integer = 3
    ''' <summary>
    ''' IM0 data occupies arguments 3 to 18, sixteen in all, starting with the header that is bound
    ''' but hidden.
    ''' </summary>
    Private Const C_PHYS_BLK_IM0_Header As Integer = 3
    Private Const C_PHYS_BLK_IM0_ManufacturerID As Integer = 4
    Private Const C_PHYS_BLK_IM0_OrderID As Integer = 5
    Private Const C_PHYS_BLK_IM0_SerialNumber As Integer = 6
    Private Const C_PHYS_BLK_IM0_HardwareRevision As Integer = 7
    ''' <summary>
    ''' TypeRecognition through InternalChange feed the four prmIM0_SoftwareRevision controls, in
    ''' order 1 to 4.
    ''' </summary>
    Private Const C_PHYS_BLK_IM0_TypeRecognition As Integer = 8
    Private Const C_PHYS_BLK_IM0_FunctionalEnhancement As Integer = 9
    Private Const C_PHYS_BLK_IM0_BugFix As Integer = 10
    Private Const C_PHYS_BLK_IM0_InternalChange As Integer = 11
    Private Const C_PHYS_BLK_IM0_RevCounter As Integer = 12
    Private Const C_PHYS_BLK_IM0_ProfileID As Integer = 13
    ''' <summary>
    ''' BlockObject and ParentClass feed prmIM0_ProfileSpecType_1 and _2.
    ''' </summary>
    Private Const C_PHYS_BLK_IM0_BlockObject As Integer = 14
    Private Const C_PHYS_BLK_IM0_ParentClass As Integer = 15
    Private Const C_PHYS_BLK_IM0_IMVersionMajor As Integer = 16
    Private Const C_PHYS_BLK_IM0_IMVersionMinor As Integer = 17
    Private Const C_PHYS_BLK_IM0_IMSupported As Integer = 18

    ' I&M 1
    Private Const C_PHYS_BLK_IM1_Header As Integer = 3
    ''' <summary>
    ''' IM1 data occupies arguments 3 to 5: a hidden header and two tag texts.
    ''' </summary>
    Private Const C_PHYS_BLK_IM1_TagFunction As Integer = 4
    Private Const C_PHYS_BLK_IM1_TagLocation As Integer = 5

    ' I&M 2
    Private Const C_PHYS_BLK_IM2_Header As Integer = 3
    ''' <summary>
    ''' IM2 data occupies arguments 3 and 4: a hidden header and the installation date.
    ''' </summary>
    Private Const C_PHYS_BLK_IM2_InstallationDate As Integer = 4

    ' I&M 3
    Private Const C_PHYS_BLK_IM3_Header As Integer = 3
    ''' <summary>
    ''' IM3 data occupies arguments 3 and 4: a hidden header and the descriptor.
    ''' </summary>
    Private Const C_PHYS_BLK_IM3_Descriptor As Integer = 4

    'PA I&M 0
    Private Const C_PHYS_BLK_PA_IM0_Header As Integer = 3
    ''' <summary>
    ''' PA IM0 data occupies arguments 3 to 8. Unlike IM0, the version fields come before the
    ''' revisions here.
    ''' </summary>
    Private Const C_PHYS_BLK_PA_IM0_IMVersionMajor As Integer = 4
    Private Const C_PHYS_BLK_PA_IM0_IMVersionMinor As Integer = 5
    Private Const C_PHYS_BLK_PA_IM0_HardwareRevision As Integer = 6
    Private Const C_PHYS_BLK_PA_IM0_SoftwareRevision As Integer = 7
    Private Const C_PHYS_BLK_PA_IM0_IMSupported As Integer = 8

#End Region

#Region "Private members"
    ''' <summary>
    ''' Starts at NoAction. btnUpdate_Click sets WriteSelector, OperationWithDevice_Success advances
    ''' it, and the success path or an error returns it to NoAction.
    ''' </summary>
    Private m_State As eStates
    ''' <summary>
    ''' Tracks whether this control opened the connection, so that OpenConnection refuses a second
    ''' open and CloseConnection only closes what was opened.
    ''' </summary>
    Private m_IsConnectionOpened As Boolean
    ''' <summary>
    ''' Set once in PrivateInit. If the index matches no case there, it keeps its default value IM0.
    ''' </summary>
    Private m_BlockNo As e_IM_BlockType
    ''' <summary>
    ''' Icon state applied to every displayed control by UpdateGUI. It is taken from the data source
    ''' at init and becomes e_Online after a successful device read.
    ''' </summary>
    Private m_ActualIcon As CParameterControl.e_DataState = CParameterControl.e_DataState.e_Show_No_Icon

#End Region

#Region "Methods"

    ''' <SUMMARY>
    ''' The Constructor
    ''' </SUMMARY>
    Public Sub New()
        ' This constructor only builds the designer controls. Without PrivateInit no block is
        ' chosen, no panel is shown and no read starts.
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <SUMMARY>
    ''' The Constructor
    ''' </SUMMARY>
    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must follow InitializeComponent, because PrivateInit positions and binds controls that
        ' the designer code creates.
        PrivateInit(a_args, a_env)
    End Sub

#Region "Overrides"
    ''' <summary>
    ''' Close the communication
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function Close() As Boolean
        ' The connection is released before the controls are disposed and before the base class
        ' finishes closing.
        CloseConnection()
        Dispose(True)
        Return MyBase.Close
    End Function

    ''' <SUMMARY>
    ''' Sets the language and loads all required strings from the dictionaries.
    ''' </SUMMARY>
    ''' <param name="a_lng"></param>
    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        ' Failures anywhere in this method are reported through CUtils.ShowException rather than
        ' thrown, so PrivateInit carries on after a bad translation.
        Try
            MyBase.SetLanguage(a_lng)
            ' Only the active block's controls get the translator. The other panels are never
            ' bound or shown.
            Select Case m_BlockNo
                Case e_IM_BlockType.IM0
                    prm_IM0_Header.SetLanguage(Me.Translator)
                    prm_IM0_ManufacturerID.SetLanguage(Me.Translator)
                    prm_IM0_OrderID.SetLanguage(Me.Translator)
                    prm_IM0_SerialNumber.SetLanguage(Me.Translator)
                    prm_IM0_HardwareRevision.SetLanguage(Me.Translator)
                    prmIM0_SoftwareRevision_1.SetLanguage(Me.Translator)
                    prmIM0_SoftwareRevision_2.SetLanguage(Me.Translator)
                    prmIM0_SoftwareRevision_3.SetLanguage(Me.Translator)
                    prmIM0_SoftwareRevision_4.SetLanguage(Me.Translator)
                    prm_IM0_RevCounter.SetLanguage(Me.Translator)
                    prm_IM0_ProfileID.SetLanguage(Me.Translator)
                    prmIM0_ProfileSpecType_1.SetLanguage(Me.Translator)
                    prmIM0_ProfileSpecType_2.SetLanguage(Me.Translator)
                    prmIM0_IMVersion_1.SetLanguage(Me.Translator)
                    prmIM0_IMVersion_2.SetLanguage(Me.Translator)
                    prm_IM0_IMSupported.SetLanguage(Me.Translator)
                Case e_IM_BlockType.IM1
                    prm_IM1_Header.SetLanguage(Me.Translator)
                    prm_IM1_TagFunction.SetLanguage(Me.Translator)
                    prm_IM1_TagLocation.SetLanguage(Me.Translator)
                Case e_IM_BlockType.IM2
                    prm_IM2_Header.SetLanguage(Me.Translator)
                    prm_IM2_InstallationDate.SetLanguage(Me.Translator)
                Case e_IM_BlockType.IM3
                    prm_IM3_Header.SetLanguage(Me.Translator)
                    prm_IM3_Descriptor.SetLanguage(Me.Translator)
                Case e_IM_BlockType.PA_IM0
                    prmPA_IM0_Header.SetLanguage(Me.Translator)
                    prmPA_IM0_IMVersion_1.SetLanguage(Me.Translator)
                    prmPA_IM0_IMVersion_2.SetLanguage(Me.Translator)
                    prmPA_IM0_HardwareRevision.SetLanguage(Me.Translator)
                    prmPA_IM0_SoftwareRevision.SetLanguage(Me.Translator)
                    prmPA_IM0_IMSupported.SetLanguage(Me.Translator)
            End Select

            With Me.Translator
                ' The header comes from function argument 2, not from the dictionary, and is
                ' padded with two spaces.
                Me.lblHeader.Text = "  " & FunctionArguments(C_HeaderText).Value
                Me.btnUpdate.Text = .GetEntry("btn_Update")
                Me.lblIM0_SoftwareRevision.Text = .GetEntry("lbl_IM0_SoftwareRevision")
                Me.lblIM0_ProfileSpecType.Text = .GetEntry("lbl_IM0_ProfileSpecType")
                Me.lbllIM0_IMVersion.Text = .GetEntry("lbl_IM0_IMVersion")
                Me.lblPA_IM0_IMVersion.Text = .GetEntry("lbl_PA_IM0_IMVersion")
            End With

            ' Values are pushed again after the language switch so that the controls show current
            ' data with the current icon.
            UpdateGUI()
        Catch ex As Exception
            Call CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod(), ex, AppEnvironment)
        End Try
    End Sub

    ''' <SUMMARY>
    ''' Initializes parameter values with a function argument
    ''' </SUMMARY>
    ''' <param name="a_prm"></param>
    ''' <param name="a_arg"></param>
    ''' <param name="a_env"></param>
    Private Sub InitParameter(ByRef a_prm As CParameterControl, ByVal a_arg As IFunctionArgument, ByVal a_env As IAppEnvironment)
        With a_prm
            .AppEnv = a_env
            .FuncArg = a_arg
        End With
    End Sub

    ''' <SUMMARY>
    ''' Initializes the UserControl with the given arguments
    ''' </SUMMARY>
    ''' <param name="a_args"></param>
    ''' <param name="a_env"></param>
    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        Me.BackColor = CStyleGuideColors.COLOR_BACKGROUND
        Me.lblHeader.BackColor = CStyleGuideColors.COLOR_NAVIGATION
        Me.lblFooter.BackColor = CStyleGuideColors.COLOR_NAVIGATION

        ' pnlIM0 is moved up by 24 pixels, and each other panel is then placed at its position.
        ' Whichever panel becomes visible later therefore sits in the same spot.
        Me.pnlIM0.Visible = False
        ' To show the pnlIM0 over the other panels
        Me.pnlIM0.Top -= 24

        Me.pnlIM1.Visible = False
        Me.pnlIM1.Top = Me.pnlIM0.Top
        Me.pnlIM1.Left = Me.pnlIM0.Left

        Me.pnlIM2.Visible = False
        Me.pnlIM2.Top = Me.pnlIM0.Top
        Me.pnlIM2.Left = Me.pnlIM0.Left

        Me.pnlIM3.Visible = False
        Me.pnlIM3.Top = Me.pnlIM0.Top
        Me.pnlIM3.Left = Me.pnlIM0.Left

        Me.pnlPA_IM0.Visible = False
        Me.pnlPA_IM0.Top = Me.pnlIM0.Top
        Me.pnlPA_IM0.Left = Me.pnlIM0.Left

        Dim l_newSize As System.Drawing.Size
        ' The index selects both the block and the control height. For example, 65002 gives IM2
        ' with height 228, and the width is always 664. An unmatched index leaves the height at 0.
        Select Case a_args(C_IM_INDEX).IntValue
            Case 65000
                m_BlockNo = e_IM_BlockType.IM0
                l_newSize.Height = 696
            Case 65001
                m_BlockNo = e_IM_BlockType.IM1
                l_newSize.Height = 248
            Case 65002
                m_BlockNo = e_IM_BlockType.IM2
                l_newSize.Height = 228
            Case 65003
                m_BlockNo = e_IM_BlockType.IM3
                l_newSize.Height = 228
            Case 65016
                m_BlockNo = e_IM_BlockType.PA_IM0
                l_newSize.Height = 378
        End Select
        l_newSize.Width = 664
        ' Setting the scroll minimum equal to the size means scroll bars appear only when the host
        ' shows the control smaller than this.
        MyBase.AutoScrollMinSize = l_newSize
        MyBase.Size = l_newSize


        ' Updating needs a communication item on the selector argument. Without one, the button is
        ' disabled, although the automatic update at the end of this method still runs.
        Me.btnUpdate.Enabled = FunctionArguments(C_IM_Selector).CommunicationItem <> ""
        ' Each block binds its controls to the arguments at its own positions. The header control
        ' is bound and updated but stays hidden.
        Select Case m_BlockNo
            Case e_IM_BlockType.IM0
                Me.InitParameter(prm_IM0_Header, a_args(C_PHYS_BLK_IM0_Header), a_env)
                prm_IM0_Header.Visible = False
                Me.InitParameter(prm_IM0_ManufacturerID, a_args(C_PHYS_BLK_IM0_ManufacturerID), a_env)
                Me.InitParameter(prm_IM0_OrderID, a_args(C_PHYS_BLK_IM0_OrderID), a_env)
                Me.InitParameter(prm_IM0_SerialNumber, a_args(C_PHYS_BLK_IM0_SerialNumber), a_env)
                Me.InitParameter(prm_IM0_HardwareRevision, a_args(C_PHYS_BLK_IM0_HardwareRevision), a_env)
                Me.InitParameter(prmIM0_SoftwareRevision_1, a_args(C_PHYS_BLK_IM0_TypeRecognition), a_env)
                Me.InitParameter(prmIM0_SoftwareRevision_2, a_args(C_PHYS_BLK_IM0_FunctionalEnhancement), a_env)
                Me.InitParameter(prmIM0_SoftwareRevision_3, a_args(C_PHYS_BLK_IM0_BugFix), a_env)
                Me.InitParameter(prmIM0_SoftwareRevision_4, a_args(C_PHYS_BLK_IM0_InternalChange), a_env)
                Me.InitParameter(prm_IM0_RevCounter, a_args(C_PHYS_BLK_IM0_RevCounter), a_env)
                Me.InitParameter(prm_IM0_ProfileID, a_args(C_PHYS_BLK_IM0_ProfileID), a_env)
                Me.InitParameter(prmIM0_ProfileSpecType_1, a_args(C_PHYS_BLK_IM0_BlockObject), a_env)
                Me.InitParameter(prmIM0_ProfileSpecType_2, a_args(C_PHYS_BLK_IM0_ParentClass), a_env)
                Me.InitParameter(prmIM0_IMVersion_1, a_args(C_PHYS_BLK_IM0_IMVersionMajor), a_env)
                Me.InitParameter(prmIM0_IMVersion_2, a_args(C_PHYS_BLK_IM0_IMVersionMinor), a_env)
                Me.InitParameter(prm_IM0_IMSupported, a_args(C_PHYS_BLK_IM0_IMSupported), a_env)
                Me.pnlIM0.Visible = True

            Case e_IM_BlockType.IM1
                Me.InitParameter(prm_IM1_Header, a_args(C_PHYS_BLK_IM1_Header), a_env)
                prm_IM1_Header.Visible = False
                Me.InitParameter(prm_IM1_TagFunction, a_args(C_PHYS_BLK_IM1_TagFunction), a_env)
                Me.InitParameter(prm_IM1_TagLocation, a_args(C_PHYS_BLK_IM1_TagLocation), a_env)
                Me.pnlIM1.Visible = True

            Case e_IM_BlockType.IM2
                Me.InitParameter(prm_IM2_Header, a_args(C_PHYS_BLK_IM2_Header), a_env)
                prm_IM2_Header.Visible = False
                Me.InitParameter(prm_IM2_InstallationDate, a_args(C_PHYS_BLK_IM2_InstallationDate), a_env)
                Me.pnlIM2.Visible = True

            Case e_IM_BlockType.IM3
                Me.InitParameter(prm_IM3_Header, a_args(C_PHYS_BLK_IM3_Header), a_env)
                prm_IM3_Header.Visible = False
                Me.InitParameter(prm_IM3_Descriptor, a_args(C_PHYS_BLK_IM3_Descriptor), a_env)
                Me.pnlIM3.Visible = True

            Case e_IM_BlockType.PA_IM0
                Me.InitParameter(prmPA_IM0_Header, a_args(C_PHYS_BLK_PA_IM0_Header), a_env)
                prmPA_IM0_Header.Visible = False
                Me.InitParameter(prmPA_IM0_IMVersion_1, a_args(C_PHYS_BLK_PA_IM0_IMVersionMajor), a_env)
                Me.InitParameter(prmPA_IM0_IMVersion_2, a_args(C_PHYS_BLK_PA_IM0_IMVersionMinor), a_env)
                Me.InitParameter(prmPA_IM0_HardwareRevision, a_args(C_PHYS_BLK_PA_IM0_HardwareRevision), a_env)
                Me.InitParameter(prmPA_IM0_SoftwareRevision, a_args(C_PHYS_BLK_PA_IM0_SoftwareRevision), a_env)
                Me.InitParameter(prmPA_IM0_IMSupported, a_args(C_PHYS_BLK_PA_IM0_IMSupported), a_env)
                Me.pnlPA_IM0.Visible = True
        End Select

        ' Both dictionaries must be loaded before SetLanguage, or the GetEntry lookups there
        ' cannot resolve.
        Me.Translator.AddDictionaryFile("PBLib")
        Me.Translator.AddDictionaryFile("DTMDataModel")
        SetLanguage(a_env.Language)
        ' The icon must be known before UpdateGUI, which stamps it on every control.
        m_ActualIcon = GetIconFromDTMMaster()
        UpdateGUI()
        ' Calls the click handler directly so that a device read starts as soon as the control is
        ' built. If the connection cannot be opened, the user sees the failure message right away.
        Me.btnUpdate_Click(btnUpdate, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Get icon variantions from DTM master
    ''' </summary>
    ''' <returns>DataState</returns>
    Private Function GetIconFromDTMMaster() As CParameterControl.e_DataState

        ' Only the first block argument's DataSource is consulted. File maps to e_File, IO to
        ' e_Validated, and a template or any other source shows no icon.
        Select Case FunctionArguments(C_StartIndexBlock).DataSource
            Case TDataSource.e_DeviceFromFile
                Return CParameterControl.e_DataState.e_File
            Case TDataSource.e_DeviceFromIO
                Return CParameterControl.e_DataState.e_Validated
            Case TDataSource.e_Template
                Return CParameterControl.e_DataState.e_Show_No_Icon
            Case Else
                Return CParameterControl.e_DataState.e_Show_No_Icon
        End Select

    End Function

    ''' <summary>
    ''' Updates the parameter controls from function arguments
    ''' </summary>
    Private Sub UpdateGUI()
        ' Copies argument values into the active block's controls. Fields shown in hex get a
        ' literal "0x" prefix on the raw text, so a value "1A" appears as "0x1A". Numeric fields
        ' go through IntValue instead.
        Select Case m_BlockNo
            Case e_IM_BlockType.IM0
                prm_IM0_Header.Value = "0x" & FunctionArguments(C_PHYS_BLK_IM0_Header).Value
                prm_IM0_Header.DataState = m_ActualIcon
                prm_IM0_ManufacturerID.IntValue = FunctionArguments(C_PHYS_BLK_IM0_ManufacturerID).IntValue
                prm_IM0_ManufacturerID.DataState = m_ActualIcon
                prm_IM0_OrderID.Value = FunctionArguments(C_PHYS_BLK_IM0_OrderID).Value
                prm_IM0_OrderID.DataState = m_ActualIcon
                prm_IM0_SerialNumber.Value = FunctionArguments(C_PHYS_BLK_IM0_SerialNumber).Value
                prm_IM0_SerialNumber.DataState = m_ActualIcon
                prm_IM0_HardwareRevision.Value = "0x" & FunctionArguments(C_PHYS_BLK_IM0_HardwareRevision).Value
                prm_IM0_HardwareRevision.DataState = m_ActualIcon
                prmIM0_SoftwareRevision_1.Value = FunctionArguments(C_PHYS_BLK_IM0_TypeRecognition).Value
                prmIM0_SoftwareRevision_1.DataState = m_ActualIcon
                prmIM0_SoftwareRevision_2.IntValue = FunctionArguments(C_PHYS_BLK_IM0_FunctionalEnhancement).IntValue
                prmIM0_SoftwareRevision_2.DataState = m_ActualIcon
                prmIM0_SoftwareRevision_3.IntValue = FunctionArguments(C_PHYS_BLK_IM0_BugFix).IntValue
                prmIM0_SoftwareRevision_3.DataState = m_ActualIcon
                prmIM0_SoftwareRevision_4.IntValue = FunctionArguments(C_PHYS_BLK_IM0_InternalChange).IntValue
                prmIM0_SoftwareRevision_4.DataState = m_ActualIcon
                prm_IM0_RevCounter.IntValue = FunctionArguments(C_PHYS_BLK_IM0_RevCounter).IntValue
                prm_IM0_RevCounter.DataState = m_ActualIcon
                prm_IM0_ProfileID.Value = "0x" & FunctionArguments(C_PHYS_BLK_IM0_ProfileID).Value
                prm_IM0_ProfileID.DataState = m_ActualIcon
                prmIM0_ProfileSpecType_1.IntValue = FunctionArguments(C_PHYS_BLK_IM0_BlockObject).IntValue
                prmIM0_ProfileSpecType_1.DataState = m_ActualIcon
                prmIM0_ProfileSpecType_2.IntValue = FunctionArguments(C_PHYS_BLK_IM0_ParentClass).IntValue
                prmIM0_ProfileSpecType_2.DataState = m_ActualIcon
                prmIM0_IMVersion_1.IntValue = FunctionArguments(C_PHYS_BLK_IM0_IMVersionMajor).IntValue
                prmIM0_IMVersion_1.DataState = m_ActualIcon
                prmIM0_IMVersion_2.IntValue = FunctionArguments(C_PHYS_BLK_IM0_IMVersionMinor).IntValue
                prmIM0_IMVersion_2.DataState = m_ActualIcon
                prm_IM0_IMSupported.Value = "0x" & FunctionArguments(C_PHYS_BLK_IM0_IMSupported).Value
                prm_IM0_IMSupported.DataState = m_ActualIcon

            Case e_IM_BlockType.IM1
                prm_IM1_Header.Value = "0x" & FunctionArguments(C_PHYS_BLK_IM1_Header).Value
                prm_IM1_TagFunction.Value = FunctionArguments(C_PHYS_BLK_IM1_TagFunction).Value
                prm_IM1_TagLocation.Value = FunctionArguments(C_PHYS_BLK_IM1_TagLocation).Value
                prm_IM1_Header.DataState = m_ActualIcon
                prm_IM1_TagFunction.DataState = m_ActualIcon
                prm_IM1_TagLocation.DataState = m_ActualIcon

            Case e_IM_BlockType.IM2
                prm_IM2_Header.Value = "0x" & FunctionArguments(C_PHYS_BLK_IM2_Header).Value
                prm_IM2_InstallationDate.Value = FunctionArguments(C_PHYS_BLK_IM2_InstallationDate).Value
                prm_IM2_Header.DataState = m_ActualIcon
                prm_IM2_InstallationDate.DataState = m_ActualIcon

            Case e_IM_BlockType.IM3
                prm_IM3_Header.Value = "0x" & FunctionArguments(C_PHYS_BLK_IM3_Header).Value
                prm_IM3_Descriptor.Value = FunctionArguments(C_PHYS_BLK_IM3_Descriptor).Value
                prm_IM3_Header.DataState = m_ActualIcon
                prm_IM3_Descriptor.DataState = m_ActualIcon

            Case e_IM_BlockType.PA_IM0
                prmPA_IM0_Header.Value = "0x" & FunctionArguments(C_PHYS_BLK_PA_IM0_Header).Value
                prmPA_IM0_IMVersion_1.IntValue = FunctionArguments(C_PHYS_BLK_PA_IM0_IMVersionMajor).IntValue
                prmPA_IM0_IMVersion_2.IntValue = FunctionArguments(C_PHYS_BLK_PA_IM0_IMVersionMinor).IntValue
                ' Unlike IM0, the PA hardware and software revisions are shown as plain text,
                ' without the "0x" prefix.
                prmPA_IM0_HardwareRevision.Value = FunctionArguments(C_PHYS_BLK_PA_IM0_HardwareRevision).Value
                prmPA_IM0_SoftwareRevision.Value = FunctionArguments(C_PHYS_BLK_PA_IM0_SoftwareRevision).Value
                prmPA_IM0_IMSupported.Value = "0x" & FunctionArguments(C_PHYS_BLK_PA_IM0_IMSupported).Value
                prmPA_IM0_Header.DataState = m_ActualIcon
                prmPA_IM0_IMVersion_1.DataState = m_ActualIcon
                prmPA_IM0_IMVersion_2.DataState = m_ActualIcon
                prmPA_IM0_HardwareRevision.DataState = m_ActualIcon
                prmPA_IM0_SoftwareRevision.DataState = m_ActualIcon
                prmPA_IM0_IMSupported.DataState = m_ActualIcon
        End Select
    End Sub

    ''' <SUMMARY>
    ''' Opens the connection
    ''' </SUMMARY>
    ''' <param name="a_type"></param>
    ''' <returns></returns>
    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean
        ' Returns False when already open. btnUpdate_Click treats that the same as a refused open
        ' and shows the message.
        If m_IsConnectionOpened Then
            Return False
        End If
        ' With no ICommunication the flag stays False, so the open counts as failed.
        If Not IsNothing(ICommunication) Then
            m_IsConnectionOpened = ICommunication.openConnection(a_type)
        End If

        Return m_IsConnectionOpened
    End Function

    ''' <SUMMARY>
    ''' Closes the connection
    ''' </SUMMARY>
    Private Sub CloseConnection()
        ' The flag is cleared even when ICommunication is missing, so a later OpenConnection can
        ' try again.
        If m_IsConnectionOpened Then
            If Not IsNothing(ICommunication) Then
                ICommunication.closeConnection()
            End If
            m_IsConnectionOpened = False
        End If
    End Sub

    ''' <SUMMARY>
    ''' Writes the selector bit and the index of the I&M block to the device
    ''' </SUMMARY>
    Private Sub WriteSelector()
        ' Overwrites argument 1 with the flag constant plus the block index. For index 65000 this
        ' gives 134282728. The write completes asynchronously and is signalled by
        ' CommTransactionsFinished.
        Me.FunctionArguments(C_IM_Selector).IntValue = C_0x08000000 + Me.FunctionArguments(C_IM_INDEX).IntValue
        MyBase.WriteToDevice(FunctionArguments(C_IM_Selector))
    End Sub

    Private Sub Read_IM_Block0()
        ' VB array bounds are inclusive, so 18 - 3 = 15 gives sixteen slots. Each argument lands
        ' at its position minus 3, which keeps the block order.
        Dim l_args(C_PHYS_BLK_IM0_IMSupported - C_StartIndexBlock) As IFunctionArgument
        l_args(C_PHYS_BLK_IM0_Header - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_Header)
        l_args(C_PHYS_BLK_IM0_ManufacturerID - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_ManufacturerID)
        l_args(C_PHYS_BLK_IM0_OrderID - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_OrderID)
        l_args(C_PHYS_BLK_IM0_SerialNumber - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_SerialNumber)
        l_args(C_PHYS_BLK_IM0_HardwareRevision - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_HardwareRevision)
        l_args(C_PHYS_BLK_IM0_TypeRecognition - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_TypeRecognition)
        l_args(C_PHYS_BLK_IM0_FunctionalEnhancement - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_FunctionalEnhancement)
        l_args(C_PHYS_BLK_IM0_BugFix - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_BugFix)
        l_args(C_PHYS_BLK_IM0_InternalChange - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_InternalChange)
        l_args(C_PHYS_BLK_IM0_RevCounter - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_RevCounter)
        l_args(C_PHYS_BLK_IM0_ProfileID - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_ProfileID)
        l_args(C_PHYS_BLK_IM0_BlockObject - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_BlockObject)
        l_args(C_PHYS_BLK_IM0_ParentClass - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_ParentClass)
        l_args(C_PHYS_BLK_IM0_IMVersionMajor - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_IMVersionMajor)
        l_args(C_PHYS_BLK_IM0_IMVersionMinor - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_IMVersionMinor)
        l_args(C_PHYS_BLK_IM0_IMSupported - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM0_IMSupported)
        ' The result arrives through CommTransactionsFinished or
        ' CommTransactionsFinishedWithError, not as a return value.
        Me.ReadFromDevice(l_args)
    End Sub

    Private Sub Read_IM_Block1()
        ' 5 - 3 = 2 gives three slots, for the header and the two tags.
        Dim l_args(C_PHYS_BLK_IM1_TagLocation - C_StartIndexBlock) As IFunctionArgument

        l_args(C_PHYS_BLK_IM1_Header - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM1_Header)
        l_args(C_PHYS_BLK_IM1_TagFunction - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM1_TagFunction)
        l_args(C_PHYS_BLK_IM1_TagLocation - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM1_TagLocation)
        Me.ReadFromDevice(l_args)
    End Sub

    Private Sub Read_IM_Block2()
        ' 4 - 3 = 1 gives two slots, for the header and the installation date.
        Dim l_args(C_PHYS_BLK_IM2_InstallationDate - C_StartIndexBlock) As IFunctionArgument

        l_args(C_PHYS_BLK_IM2_Header - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM2_Header)
        l_args(C_PHYS_BLK_IM2_InstallationDate - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM2_InstallationDate)
        Me.ReadFromDevice(l_args)
    End Sub

    Private Sub Read_IM_Block3()
        ' 4 - 3 = 1 gives two slots, for the header and the descriptor.
        Dim l_args(C_PHYS_BLK_IM3_Descriptor - C_StartIndexBlock) As IFunctionArgument

        l_args(C_PHYS_BLK_IM3_Header - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM3_Header)
        l_args(C_PHYS_BLK_IM3_Descriptor - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_IM3_Descriptor)
        Me.ReadFromDevice(l_args)
    End Sub

    Private Sub Read_PA_IM_Block0()
        ' 8 - 3 = 5 gives six slots, in the PA argument order.
        Dim l_args(C_PHYS_BLK_PA_IM0_IMSupported - C_StartIndexBlock) As IFunctionArgument
        l_args(C_PHYS_BLK_PA_IM0_Header - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_PA_IM0_Header)
        l_args(C_PHYS_BLK_PA_IM0_IMVersionMajor - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_PA_IM0_IMVersionMajor)
        l_args(C_PHYS_BLK_PA_IM0_IMVersionMinor - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_PA_IM0_IMVersionMinor)
        l_args(C_PHYS_BLK_PA_IM0_HardwareRevision - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_PA_IM0_HardwareRevision)
        l_args(C_PHYS_BLK_PA_IM0_SoftwareRevision - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_PA_IM0_SoftwareRevision)
        l_args(C_PHYS_BLK_PA_IM0_IMSupported - C_StartIndexBlock) = FunctionArguments(C_PHYS_BLK_PA_IM0_IMSupported)
        Me.ReadFromDevice(l_args)
    End Sub

    ''' <SUMMARY>
    ''' Read all parameters depending on the type of block
    ''' </SUMMARY>
    Private Sub Read_IM_Block()
        ' Called only from OperationWithDevice_Success once the selector write has finished, so
        ' the device answers for the block that was selected.
        Select Case m_BlockNo
            Case e_IM_BlockType.IM0
                Me.Read_IM_Block0()
            Case e_IM_BlockType.IM1
                Me.Read_IM_Block1()
            Case e_IM_BlockType.IM2
                Me.Read_IM_Block2()
            Case e_IM_BlockType.IM3
                Me.Read_IM_Block3()
            Case e_IM_BlockType.PA_IM0
                Me.Read_PA_IM_Block0()
        End Select
    End Sub

    ''' <SUMMARY>
    ''' Updates the values
    ''' </SUMMARY>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        ' A forced validation is requested. The button stays disabled until the sequence ends
        ' through either the success or the error handler.
        If OpenConnection(TValidateType.e_ForceValidate) Then
            Me.btnUpdate.Enabled = False
            m_State = eStates.WriteSelector
            WriteSelector()
        Else
            ' Shown when the open fails for any reason: already open, no communication interface,
            ' or refused by the communication layer.
            AppEnvironment.ShowMessage( _
                Translator.GetEntry("msg_CannotOpenConnection"), _
                Translator.GetEntry("cpt_I&M"), _
                System.Windows.Forms.MessageBoxButtons.OK, _
                System.Windows.Forms.MessageBoxIcon.Information, _
                System.Windows.Forms.MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <SUMMARY>
    ''' Handels the communication if it is successful
    ''' </SUMMARY>
    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        ' A two-step sequence. The first finished event follows the selector write and starts the
        ' block read. The second follows the read, closes the connection and refreshes the
        ' display. Events arriving in NoAction are ignored.
        Select Case m_State
            Case eStates.WriteSelector
                m_State = eStates.ReadBlock
                Read_IM_Block()

            Case eStates.ReadBlock
                CloseConnection()
                m_State = eStates.NoAction
                Me.btnUpdate.Enabled = True
                ' Freshly read values replace the data-source icon with the online icon before
                ' UpdateGUI stamps it on every control.
                m_ActualIcon = CParameterControl.e_DataState.e_Online
                UpdateGUI()
                ' Raised only after the controls show the new values.
                RaiseUpdateDataEvent()
        End Select
    End Sub

    ''' <SUMMARY>
    ''' Handles the communication if an error occured during communication
    ''' </SUMMARY>
    ''' <param name="a_args"></param>
    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        Me.btnUpdate.Enabled = FunctionArguments(C_IM_Selector).CommunicationItem <> ""
        ' The button follows the same selector rule as at init. An error that arrives with no
        ' sequence running does nothing else. The connection is closed only when this panel
        ' opened it for a sequence.
        If m_State <> eStates.NoAction Then
            CloseConnection()
            m_State = eStates.NoAction
        End If
    End Sub

    ''' <SUMMARY>
    ''' Gets the message to update the device
    ''' </SUMMARY>
    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        ' The update button is re-enabled by the same selector rule used at init and after errors.
        Me.btnUpdate.Enabled = FunctionArguments(C_IM_Selector).CommunicationItem <> ""
    End Sub

#End Region
#End Region

End Class
