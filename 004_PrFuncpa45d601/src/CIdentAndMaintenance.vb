''' <summary>
''' Shows one identification block read from a device. The index in argument 1 picks which of five
''' panels (IM0, IM1, IM2, IM3, PA_IM0) to fill, and that panel's parameter controls are bound to
''' the function arguments from position 4 on. A read runs as a chain driven by m_State:
''' btnUpdate_Click opens the connection and reads the version argument, and each
''' CommTransactionsFinished event then moves on to writing the selector argument, then to reading
''' the block's arguments, and finally closes the connection and refreshes the controls. A
''' communication error during the chain resets the state and closes the connection. m_BlockNo is
''' set only in PrivateInit and steers SetLanguage, UpdateGUI and Read_IM_Block alike, while
''' m_ActualIcon supplies the data-state icon shown by every bound control.
''' </summary>
Public Class CIdentAndMaintenance
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm


#Region " Definitions "

    ''' <summary>
    ''' Chooses which panel, which controls and which read routine are used. PrivateInit sets it
    ''' from the numeric index in argument 1. The enum values 0 to 4 are never used as indices here,
    ''' only as Select Case labels.
    ''' </summary>
    Private Enum e_IM_BlockType
        IM0 = 0
        IM1 = 1
        IM2 = 2
        IM3 = 3
        PA_IM0 = 4
    End Enum

    ''' <summary>
    ''' Steps of the read chain. OperationWithDevice_Success uses the current value to decide what
    ''' to do when the pending transaction finishes, so each step must be stored before its device
    ''' call starts.
    ''' </summary>
    Private Enum eStates
        NoAction
        ReadVersion
        WriteSelector
        ReadBlock
    End Enum

#End Region


#Region " Constants "

    ''' <summary>
    ''' Lowest accepted value of the byte parsed from the version argument. Anything below it ends
    ''' the chain with a message before the selector is written.
    ''' </summary>
    Private Const C_StartVersionNum As Integer = 1
    ''' <summary>
    ''' Added to the block index from argument 1 to form the value written to the selector argument.
    ''' </summary>
    Private Const C_0x08000000 As Integer = &H8000000

    ''' <summary>
    ''' Positions in the function argument array: 0 holds the version read first, 1 the block index,
    ''' 2 the selector written before the block read, and 3 the header label text.
    ''' </summary>
    Private Const C_VersionPrm As Integer = 0
    Private Const C_IM_INDEX As Integer = 1
    Private Const C_IM_Selector As Integer = 2

    Private Const C_HeaderText As Integer = 3 'header text for block

    ''' <summary>
    ''' First argument position of the block data. Every block lays out its arguments from this
    ''' position, so the same array slots hold different data depending on the active block.
    ''' </summary>
    Private Const C_StartIndexBlock As Integer = 4

    ''' <summary>
    ''' Per-block field positions begin at 4. Each read in the code goes through C_StartIndexBlock +
    ''' constant - 4, which equals the constant itself while C_StartIndexBlock is 4. For example,
    ''' ManufacturerID gives 4 + 5 - 4 = 5. The blocks reuse the same positions, so the IM1
    ''' TagFunction and the IM0 ManufacturerID both point at argument 5.
    ''' </summary>
    Private Const C_PHYS_BLK_IM0_Header As Integer = 4
    Private Const C_PHYS_BLK_IM0_ManufacturerID As Integer = 5
    Private Const C_PHYS_BLK_IM0_OrderID As Integer = 6
    Private Const C_PHYS_BLK_IM0_SerialNumber As Integer = 7
    Private Const C_PHYS_BLK_IM0_HardwareRevision As Integer = 8
    Private Const C_PHYS_BLK_IM0_TypeRecognition As Integer = 9
    Private Const C_PHYS_BLK_IM0_FunctionalEnhancement As Integer = 10
    Private Const C_PHYS_BLK_IM0_BugFix As Integer = 11
    Private Const C_PHYS_BLK_IM0_InternalChange As Integer = 12
    Private Const C_PHYS_BLK_IM0_RevCounter As Integer = 13
    Private Const C_PHYS_BLK_IM0_ProfileID As Integer = 14
    Private Const C_PHYS_BLK_IM0_BlockObject As Integer = 15
    Private Const C_PHYS_BLK_IM0_ParentClass As Integer = 16
    Private Const C_PHYS_BLK_IM0_IMVersionMajor As Integer = 17
    Private Const C_PHYS_BLK_IM0_IMVersionMinor As Integer = 18
    Private Const C_PHYS_BLK_IM0_IMSupported As Integer = 19
    ' IM BLOCK 1
    Private Const C_PHYS_BLK_IM1_Header As Integer = 4
    Private Const C_PHYS_BLK_IM1_TagFunction As Integer = 5
    Private Const C_PHYS_BLK_IM1_TagLocation As Integer = 6
    ' IM BLOCK 2
    Private Const C_PHYS_BLK_IM2_Header As Integer = 4
    Private Const C_PHYS_BLK_IM2_InstallationDate As Integer = 5
    ' IM BLOCK 3
    Private Const C_PHYS_BLK_IM3_Header As Integer = 4
    Private Const C_PHYS_BLK_IM3_Descriptor As Integer = 5
    ' PA IM BLOCK 0
    Private Const C_PHYS_BLK_PA_IM0_Header As Integer = 4
    Private Const C_PHYS_BLK_PA_IM0_IMVersionMajor As Integer = 5
    Private Const C_PHYS_BLK_PA_IM0_IMVersionMinor As Integer = 6
    Private Const C_PHYS_BLK_PA_IM0_HardwareRevision As Integer = 7
    Private Const C_PHYS_BLK_PA_IM0_SoftwareRevision As Integer = 8
    Private Const C_PHYS_BLK_PA_IM0_IMSupported As Integer = 9

#End Region

#Region " Class variables "

    ''' <summary>
    ''' Current step of the read chain. It is NoAction when idle, after a finished chain, or after
    ''' an error.
    ''' </summary>
    Private m_State As eStates
    ''' <summary>
    ''' Tracks whether this class opened the connection, so that CloseConnection only closes what
    ''' OpenConnection opened and a second open is refused.
    ''' </summary>
    Private m_IsConnectionOpened As Boolean
    ''' <summary>
    ''' Active block. It keeps its default of IM0 if the index in argument 1 matches none of the
    ''' known values.
    ''' </summary>
    Private m_BlockNo As e_IM_BlockType
    ''' <summary>
    ''' Data-state icon applied to every visible control. It starts at -1, which matches none of the
    ''' enum values this class checks. PrivateInit then sets it from the data source, and it becomes
    ''' dsOK after each successful block read.
    ''' </summary>
    Private m_ActualIcon As JALDETO.GUI.Controls.CParameterControl.e_DataState = -1

#End Region

#Region " Constructor and destructor "

    ''' <summary>
    ''' Creates an instance of <see cref="CIdentAndMaintenance">CIdentAndMaintenance</see> class.
    ''' </summary>
    ''' <param name="a_args">The function parameters</param>
    ''' <param name="a_env">The application environment</param>
    ''' <remarks>
    ''' Classes which inherit from the <see cref="JALDETO.GUI.CJaldetoAuxPrivateGUIComm">CJaldetoAuxPrivateGUIComm</see> base
    ''' class should have a constructor with the same arguments (parameters) to force using these arguments.
    ''' Otherwise the basic constructor will be used instead, so no arguments will be initialised.
    ''' </remarks>
    Public Sub New(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        ' Runs the base constructor before the designer call, so FunctionArguments, Translator and
        ' AppEnvironment are ready when PrivateInit uses them.
        MyBase.New(a_args, a_env)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Initialize class
        PrivateInit(a_args, a_env)
    End Sub

    ''' <summary>
    ''' Creates an instance of <see cref="CIdentAndMaintenance">CIdentAndMaintenance</see> class.
    ''' </summary>
    ''' <remarks>
    ''' The basic constructor should be used ONLY by the Windows Forms Designer.
    ''' Classes which inherit from the <see cref="JALDETO.GUI.CJaldetoAuxPrivateGUIComm">CJaldetoAuxPrivateGUIComm</see> base
    ''' class should have a constructor with the same arguments (parameters) to force using these arguments.
    ''' </remarks>
    Public Sub New()
        ' Designer-only path. PrivateInit is skipped, so no panel is shown and no control is
        ' bound.
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

#Region " Methods and functions "

    ''' <summary>
    ''' Closes the connection and releases the function.
    ''' </summary>
    Public Overrides Function Close() As Boolean
        ' The connection is closed first, and only if this instance opened it. The form is then
        ' disposed, and the base result is returned as this method's result.
        CloseConnection()
        Dispose(True)
        Return MyBase.Close()
    End Function

    ''' <summary>
    ''' Changes the language for the current selected screen.
    ''' </summary>
    ''' <param name="a_lng">The selected language.</param>
    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        ' Any exception, including one from UpdateGUI, is caught and shown through the shared
        ' helper rather than thrown to the caller.
        Try
            MyBase.SetLanguage(a_lng)

            ' Only the controls of the active block are translated, because the other panels stay
            ' hidden for the life of the form.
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

            'Set the user control texts' according to the selected language here
            With Me.Translator
                ' The header text comes straight from argument 3 and is not passed through the
                ' translator. The two leading spaces pad it inside the navigation-coloured label.
                Me.lblHeader.Text = "  " & Me.FunctionArguments(C_HeaderText).Value

                Me.btnUpdate.Text = .GetEntry("btn_Update")

                Me.lblIM0_SoftwareRevision.Text = .GetEntry("lbl_IM0_SoftwareRevision")
                Me.lblIM0_ProfileSpecType.Text = .GetEntry("lbl_IM0_ProfileSpecType")
                Me.lbllIM0_IMVersion.Text = .GetEntry("lbl_IM0_IMVersion")

                Me.lblPA_IM0_IMVersion.Text = .GetEntry("lbl_PA_IM0_IMVersion")
            End With

            'Update GUI
            UpdateGUI()

        Catch ex As Exception
            PrFunc_pa45d601.GeneralUse.CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod, ex, Me.AppEnvironment)
        End Try
    End Sub


    ''' <summary>
    ''' Binds a parameter control to one function argument and to the application environment.
    ''' UpdateGUI then sets the control's value and icon from the argument.
    ''' </summary>
    Private Sub InitParameter(ByRef a_prm As JALDETO.GUI.Controls.CParameterControl, ByVal a_arg As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        With (a_prm)
            .AppEnv = a_env
            .FuncArg = a_arg
        End With
    End Sub


    ''' <summary>
    ''' Private class initialisation.
    ''' </summary>
    ''' <param name="a_args">The function arguments to be used with the current function.</param>
    ''' <param name="a_env">The application environment.</param>
    ''' <remarks>This function is added based on the Interface Test 3.01.07 version.</remarks>
    Private Sub PrivateInit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

        ' Sets up layout, picks the block, binds its controls, loads dictionaries and language,
        ' and finally starts a read at once if the version argument already has a communication
        ' item.
        Me.lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_NAVIGATION
        Me.lblFooter.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_NAVIGATION

        Me.pnlIM0.Visible = False
        ' Height is set per block below, and width after the Select Case. When the index is
        ' unmatched, the height stays 0.
        Dim l_panelSize As Size
        ' IM0 is moved up 24 pixels, and the other four panels are then placed at its position, so
        ' whichever panel is shown sits in the same spot.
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

        ' Any value not listed here leaves m_BlockNo at IM0, its default, and leaves the height
        ' at 0.
        Select Case a_args(C_IM_INDEX).IntValue
            Case 65000 '0xFDE8
                m_BlockNo = e_IM_BlockType.IM0
                l_panelSize.Height = 696
            Case 65001 '0xFDE9
                m_BlockNo = e_IM_BlockType.IM1
                l_panelSize.Height = 248
            Case 65002 '0xFDEA
                m_BlockNo = e_IM_BlockType.IM2
                l_panelSize.Height = 228
            Case 65003 '0xFDEB
                m_BlockNo = e_IM_BlockType.IM3
                l_panelSize.Height = 228
            Case 65016 '0xFDF8
                m_BlockNo = e_IM_BlockType.PA_IM0
                l_panelSize.Height = 378
        End Select

        ' Width is 616 + 48 = 664 for every block. For example, with the index 65001, the form
        ' becomes 664 x 248.
        l_panelSize.Width = 616 + 2 * 24
        Me.AutoScrollMinSize = l_panelSize
        Me.Size = l_panelSize

        'Disable update button
        Me.btnUpdate.Enabled = (Me.FunctionArguments(C_IM_Selector).CommunicationItem <> "")

        Select Case m_BlockNo
            Case e_IM_BlockType.IM0
                ' Each header control is bound so its argument is read and shown through
                ' UpdateGUI, but the control is hidden on screen.
                InitParameter(Me.prm_IM0_Header, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_Header - 4), a_env)
                Me.prm_IM0_Header.Visible = False

                InitParameter(Me.prm_IM0_ManufacturerID, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_ManufacturerID - 4), a_env)
                InitParameter(Me.prm_IM0_OrderID, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_OrderID - 4), a_env)
                InitParameter(Me.prm_IM0_SerialNumber, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_SerialNumber - 4), a_env)
                InitParameter(Me.prm_IM0_HardwareRevision, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_HardwareRevision - 4), a_env)

                ' The four software revision controls take the arguments at positions 9 to 12,
                ' which the constants name TypeRecognition, FunctionalEnhancement, BugFix and
                ' InternalChange.
                InitParameter(Me.prmIM0_SoftwareRevision_1, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_TypeRecognition - 4), a_env)
                InitParameter(Me.prmIM0_SoftwareRevision_2, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_FunctionalEnhancement - 4), a_env)
                InitParameter(Me.prmIM0_SoftwareRevision_3, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_BugFix - 4), a_env)
                InitParameter(Me.prmIM0_SoftwareRevision_4, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_InternalChange - 4), a_env)

                InitParameter(Me.prm_IM0_RevCounter, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_RevCounter - 4), a_env)
                InitParameter(Me.prm_IM0_ProfileID, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_ProfileID - 4), a_env)

                ' The two profile-specific type controls take positions 15 and 16, named
                ' BlockObject and ParentClass.
                InitParameter(Me.prmIM0_ProfileSpecType_1, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_BlockObject - 4), a_env)
                InitParameter(Me.prmIM0_ProfileSpecType_2, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_ParentClass - 4), a_env)

                InitParameter(Me.prmIM0_IMVersion_1, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_IMVersionMajor - 4), a_env)
                InitParameter(Me.prmIM0_IMVersion_2, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_IMVersionMinor - 4), a_env)
                InitParameter(Me.prm_IM0_IMSupported, a_args(C_StartIndexBlock + C_PHYS_BLK_IM0_IMSupported - 4), a_env)

                Me.pnlIM0.Visible = True
            Case e_IM_BlockType.IM1
                InitParameter(Me.prm_IM1_Header, a_args(C_StartIndexBlock + C_PHYS_BLK_IM1_Header - 4), a_env)
                Me.prm_IM1_Header.Visible = False

                InitParameter(Me.prm_IM1_TagFunction, a_args(C_StartIndexBlock + C_PHYS_BLK_IM1_TagFunction - 4), a_env)
                InitParameter(Me.prm_IM1_TagLocation, a_args(C_StartIndexBlock + C_PHYS_BLK_IM1_TagLocation - 4), a_env)
                Me.pnlIM1.Visible = True
            Case e_IM_BlockType.IM2
                InitParameter(Me.prm_IM2_Header, a_args(C_StartIndexBlock + C_PHYS_BLK_IM2_Header - 4), a_env)
                Me.prm_IM2_Header.Visible = False

                InitParameter(Me.prm_IM2_InstallationDate, a_args(C_StartIndexBlock + C_PHYS_BLK_IM2_InstallationDate - 4), a_env)
                Me.pnlIM2.Visible = True
            Case e_IM_BlockType.IM3
                InitParameter(Me.prm_IM3_Header, a_args(C_StartIndexBlock + C_PHYS_BLK_IM3_Header - 4), a_env)
                Me.prm_IM3_Header.Visible = False

                InitParameter(Me.prm_IM3_Descriptor, a_args(C_StartIndexBlock + C_PHYS_BLK_IM3_Descriptor - 4), a_env)
                Me.pnlIM3.Visible = True
            Case e_IM_BlockType.PA_IM0
                InitParameter(Me.prmPA_IM0_Header, a_args(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_Header - 4), a_env)
                Me.prmPA_IM0_Header.Visible = False

                InitParameter(Me.prmPA_IM0_IMVersion_1, a_args(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_IMVersionMajor - 4), a_env)
                InitParameter(Me.prmPA_IM0_IMVersion_2, a_args(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_IMVersionMinor - 4), a_env)
                InitParameter(Me.prmPA_IM0_HardwareRevision, a_args(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_HardwareRevision - 4), a_env)
                InitParameter(Me.prmPA_IM0_SoftwareRevision, a_args(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_SoftwareRevision - 4), a_env)
                InitParameter(Me.prmPA_IM0_IMSupported, a_args(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_IMSupported - 4), a_env)

                Me.pnlPA_IM0.Visible = True
        End Select

        ' Dictionaries are added before SetLanguage, so the GetEntry lookups there can find the
        ' entries.
        Translator.AddDictionaryFile("PrFunc_pa45d601")
        Translator.AddDictionaryFile("DTMDataModel")

        ' SetLanguage already calls UpdateGUI. At this point m_ActualIcon is still -1, so the call
        ' after the icon is computed is what shows the right icon.
        Me.SetLanguage(a_env.Language)

        'Upgrade the icon to be displayed on screen
        m_ActualIcon = GetIconFromDTMMaster()

        'Update GUI
        UpdateGUI()

        'Check if DTM have already the first communication item
        If (Me.FunctionArguments(C_VersionPrm).CommunicationItem <> "") Then
            'If yes, do the job
            btnUpdate_Click(Me.btnUpdate, EventArgs.Empty)
        Else
            ' No communication item for the version argument means no automatic read. The user can
            ' still start one with the button if it is enabled.
            m_State = eStates.NoAction
        End If
    End Sub

    ''' <summary>
    ''' Gets the icon needed to be shown depending on the DataSource of the first argument
    ''' </summary>
    ''' <returns>The state of the icon</returns>
    Private Function GetIconFromDTMMaster() As JALDETO.GUI.Controls.CParameterControl.e_DataState
        ' Maps the data source of the argument at position 4, the active block's header, to an
        ' icon used for all controls. Device data gives dsIsDeviceData, DTM data gives dsOK, and
        ' any other source gives -1.
        Dim l_result As JALDETO.GUI.Controls.CParameterControl.e_DataState

        Select Case Me.FunctionArguments(C_StartIndexBlock).DataSource
            Case MIDETRA.DTM.PrivateFunctions.TDataSource.dsDevice
                l_result = JALDETO.GUI.Controls.CParameterControl.e_DataState.dsIsDeviceData
            Case MIDETRA.DTM.PrivateFunctions.TDataSource.dsDTM
                l_result = JALDETO.GUI.Controls.CParameterControl.e_DataState.dsOK
            Case Else
                l_result = -1
        End Select

        Return l_result
    End Function

    ''' <summary>
    ''' Updates the values and the icons of the main controls according to the modifications 
    ''' from other linked controls.
    ''' </summary>
    ''' <remarks>MUST be called only at the initialisation of the function. To update the GUI
    ''' just Set the value of the control/argument/signal and the GUI will be updated automaticaly.</remarks>
    Private Sub UpdateGUI()

        ' Copies each bound argument into its control, then sets the control's icon from
        ' m_ActualIcon. Header, hardware revision, profile ID and IMSupported are shown as text
        ' with a "0x" prefix. The numeric fields are copied through IntValue.
        Select Case m_BlockNo
            Case e_IM_BlockType.IM0
                ' The prefix is added to the argument's text as it stands. An argument holding 1A
                ' shows as 0x1A.
                prm_IM0_Header.Value = "0x" & Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_Header - 4).Value
                prm_IM0_Header.DataState = m_ActualIcon

                prm_IM0_ManufacturerID.IntValue = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_ManufacturerID - 4).IntValue
                prm_IM0_ManufacturerID.DataState = m_ActualIcon

                prm_IM0_OrderID.Value = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_OrderID - 4).Value
                prm_IM0_OrderID.DataState = m_ActualIcon

                prm_IM0_SerialNumber.Value = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_SerialNumber - 4).Value
                prm_IM0_SerialNumber.DataState = m_ActualIcon

                prm_IM0_HardwareRevision.Value = "0x" & Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_HardwareRevision - 4).Value
                prm_IM0_HardwareRevision.DataState = m_ActualIcon

                prmIM0_SoftwareRevision_1.Value = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_TypeRecognition - 4).Value
                prmIM0_SoftwareRevision_1.DataState = m_ActualIcon

                prmIM0_SoftwareRevision_2.IntValue = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_FunctionalEnhancement - 4).IntValue
                prmIM0_SoftwareRevision_2.DataState = m_ActualIcon

                prmIM0_SoftwareRevision_3.IntValue = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_BugFix - 4).IntValue
                prmIM0_SoftwareRevision_3.DataState = m_ActualIcon

                prmIM0_SoftwareRevision_4.IntValue = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_InternalChange - 4).IntValue
                prmIM0_SoftwareRevision_4.DataState = m_ActualIcon

                prm_IM0_RevCounter.IntValue = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_RevCounter - 4).IntValue
                prm_IM0_RevCounter.DataState = m_ActualIcon

                prm_IM0_ProfileID.Value = "0x" & Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_ProfileID - 4).Value
                prm_IM0_ProfileID.DataState = m_ActualIcon

                prmIM0_ProfileSpecType_1.IntValue = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_BlockObject - 4).IntValue
                prmIM0_ProfileSpecType_1.DataState = m_ActualIcon

                prmIM0_ProfileSpecType_2.IntValue = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_ParentClass - 4).IntValue
                prmIM0_ProfileSpecType_2.DataState = m_ActualIcon

                prmIM0_IMVersion_1.IntValue = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_IMVersionMajor - 4).IntValue
                prmIM0_IMVersion_1.DataState = m_ActualIcon

                prmIM0_IMVersion_2.IntValue = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_IMVersionMinor - 4).IntValue
                prmIM0_IMVersion_2.DataState = m_ActualIcon

                prm_IM0_IMSupported.Value = "0x" & Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_IMSupported - 4).Value
                prm_IM0_IMSupported.DataState = m_ActualIcon

            Case e_IM_BlockType.IM1
                prm_IM1_Header.Value = "0x" & Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM1_Header - 4).Value
                prm_IM1_TagFunction.Value = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM1_TagFunction - 4).Value
                prm_IM1_TagLocation.Value = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM1_TagLocation - 4).Value

                prm_IM1_Header.DataState = m_ActualIcon
                prm_IM1_TagFunction.DataState = m_ActualIcon
                prm_IM1_TagLocation.DataState = m_ActualIcon
            Case e_IM_BlockType.IM2
                prm_IM2_Header.Value = "0x" & Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM2_Header - 4).Value
                prm_IM2_InstallationDate.Value = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM2_InstallationDate - 4).Value

                prm_IM2_Header.DataState = m_ActualIcon
                prm_IM2_InstallationDate.DataState = m_ActualIcon
            Case e_IM_BlockType.IM3
                prm_IM3_Header.Value = "0x" & Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM3_Header - 4).Value
                prm_IM3_Descriptor.Value = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM3_Descriptor - 4).Value

                prm_IM3_Header.DataState = m_ActualIcon
                prm_IM3_Descriptor.DataState = m_ActualIcon
            Case e_IM_BlockType.PA_IM0
                ' In the PA_IM0 block, only the header and IMSupported get the "0x" prefix.
                ' Hardware and software revision are shown as plain text.
                prmPA_IM0_Header.Value = "0x" & Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_Header - 4).Value

                prmPA_IM0_IMVersion_1.IntValue = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_IMVersionMajor - 4).IntValue
                prmPA_IM0_IMVersion_2.IntValue = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_IMVersionMinor - 4).IntValue
                prmPA_IM0_HardwareRevision.Value = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_HardwareRevision - 4).Value
                prmPA_IM0_SoftwareRevision.Value = Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_SoftwareRevision - 4).Value
                prmPA_IM0_IMSupported.Value = "0x" & Me.FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_IMSupported - 4).Value

                prmPA_IM0_Header.DataState = m_ActualIcon
                prmPA_IM0_IMVersion_1.DataState = m_ActualIcon
                prmPA_IM0_IMVersion_2.DataState = m_ActualIcon
                prmPA_IM0_HardwareRevision.DataState = m_ActualIcon
                prmPA_IM0_SoftwareRevision.DataState = m_ActualIcon
                prmPA_IM0_IMSupported.DataState = m_ActualIcon

        End Select
    End Sub

    ''' <summary>
    ''' Returns False, without calling the communication interface, when a connection is already
    ''' open. It also returns False when the interface is Nothing, so btnUpdate_Click shows its
    ''' error message in both cases.
    ''' </summary>
    Private Function OpenConnection(ByVal a_type As MIDETRA.DTM.PrivateFunctions.TValidateType) As Boolean
        If m_IsConnectionOpened = True Then
            Return False
        End If
        If Not IsNothing(Me.ICommunication) Then
            m_IsConnectionOpened = Me.ICommunication.openConnection(a_type)
        End If
        Return m_IsConnectionOpened
    End Function

    ''' <summary>
    ''' Does nothing unless this class opened the connection. The flag is cleared even if the
    ''' interface has since become Nothing.
    ''' </summary>
    Private Sub CloseConnection()
        If m_IsConnectionOpened = True Then
            If Not IsNothing(Me.ICommunication) Then
                Me.ICommunication.closeConnection()
            End If
            m_IsConnectionOpened = False
        End If
    End Sub

    ''' <summary>
    ''' First step of the chain. Its completion arrives in OperationWithDevice_Success with m_State
    ''' = ReadVersion.
    ''' </summary>
    Private Sub ReadVersion()
        Me.ReadFromDevice(Me.FunctionArguments(C_VersionPrm))
    End Sub

    Private Sub WriteSelector()
        ' The selector gets the fixed offset plus the block index. For the index 65001, that is
        ' 134217728 + 65001 = 134282729. The value is stored in the argument before it is written,
        ' so the argument holds what was sent.
        Me.FunctionArguments(C_IM_Selector).IntValue = C_0x08000000 + Me.FunctionArguments(C_IM_INDEX).IntValue
        Me.WriteToDevice(Me.FunctionArguments(C_IM_Selector))
    End Sub

    ''' <summary>
    ''' All sixteen IM0 arguments go into one ReadFromDevice call. The whole block then finishes as
    ''' a single CommTransactionsFinished event, which the ReadBlock step relies on.
    ''' </summary>
    Private Sub Read_IM_Block0()
        ' Upper bound 19 - 4 = 15 gives 16 slots, one for each constant from Header to
        ' IMSupported. The slots are filled in argument order.
        Dim l_Prms(C_PHYS_BLK_IM0_IMSupported - C_PHYS_BLK_IM0_Header) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        l_Prms(0) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_Header - 4)
        l_Prms(1) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_ManufacturerID - 4)
        l_Prms(2) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_OrderID - 4)
        l_Prms(3) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_SerialNumber - 4)
        l_Prms(4) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_HardwareRevision - 4)
        l_Prms(5) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_TypeRecognition - 4)
        l_Prms(6) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_FunctionalEnhancement - 4)
        l_Prms(7) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_BugFix - 4)
        l_Prms(8) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_InternalChange - 4)
        l_Prms(9) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_RevCounter - 4)
        l_Prms(10) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_ProfileID - 4)
        l_Prms(11) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_BlockObject - 4)
        l_Prms(12) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_ParentClass - 4)
        l_Prms(13) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_IMVersionMajor - 4)
        l_Prms(14) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_IMVersionMinor - 4)
        l_Prms(15) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM0_IMSupported - 4)
        ReadFromDevice(l_Prms)
    End Sub

    Private Sub Read_IM_Block1()
        ' Upper bound 6 - 4 = 2 gives three slots: header, TagFunction and TagLocation.
        Dim l_Prms(C_PHYS_BLK_IM1_TagLocation - 4) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        l_Prms(0) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM1_Header - 4)
        l_Prms(1) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM1_TagFunction - 4)
        l_Prms(2) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM1_TagLocation - 4)

        ReadFromDevice(l_Prms)
    End Sub

    Private Sub Read_IM_Block2()
        ' Upper bound 5 - 4 = 1 gives two slots: header and InstallationDate.
        Dim l_Prms(C_PHYS_BLK_IM2_InstallationDate - 4) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        l_Prms(0) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM2_Header - 4)
        l_Prms(1) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM2_InstallationDate - 4)

        ReadFromDevice(l_Prms)
    End Sub

    Private Sub Read_IM_Block3()
        ' Upper bound 5 - 4 = 1 gives two slots: header and Descriptor.
        Dim l_Prms(C_PHYS_BLK_IM3_Descriptor - 4) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        l_Prms(0) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM3_Header - 4)
        l_Prms(1) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_IM3_Descriptor - 4)

        ReadFromDevice(l_Prms)
    End Sub
    Private Sub Read_PA_IM_Block0()
        ' Upper bound 9 - 4 = 5 gives six slots, Header to IMSupported.
        Dim l_Prms(C_PHYS_BLK_PA_IM0_IMSupported - C_PHYS_BLK_PA_IM0_Header) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        l_Prms(0) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_Header - 4)
        l_Prms(1) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_IMVersionMajor - 4)
        l_Prms(2) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_IMVersionMinor - 4)
        l_Prms(3) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_HardwareRevision - 4)
        l_Prms(4) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_SoftwareRevision - 4)
        l_Prms(5) = FunctionArguments(C_StartIndexBlock + C_PHYS_BLK_PA_IM0_IMSupported - 4)

        ReadFromDevice(l_Prms)
    End Sub

    ''' <summary>
    ''' Dispatches on m_BlockNo. Because an unmatched index leaves IM0, some branch runs for every
    ''' form built through PrivateInit.
    ''' </summary>
    Private Sub Read_IM_Block()
        Select Case m_BlockNo
            Case e_IM_BlockType.IM0
                Read_IM_Block0()
            Case e_IM_BlockType.IM1
                Read_IM_Block1()
            Case e_IM_BlockType.IM2
                Read_IM_Block2()
            Case e_IM_BlockType.IM3
                Read_IM_Block3()
            Case e_IM_BlockType.PA_IM0
                Read_PA_IM_Block0()
        End Select
    End Sub

    ''' <summary>
    ''' Starts the chain. The button stays disabled until the chain ends or fails, which prevents a
    ''' second start while one is running. The state is set before ReadVersion, so the completion
    ''' event finds ReadVersion.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        If OpenConnection(MIDETRA.DTM.PrivateFunctions.TValidateType.vtNone) Then
            btnUpdate.Enabled = False
            m_State = eStates.ReadVersion
            ReadVersion()

        Else
            ' Reached when a connection is already open or could not be opened. m_State is left
            ' unchanged in that case.
            PrFunc_pa45d601.GeneralUse.CUtils.FrameMessage(Me.AppEnvironment, "$msg_CannotOpenConnection", "$cpt_ESK4FlowDTM", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
        End If

    End Sub

#End Region

#Region " Event handlers "

    ''' <summary>
    ''' Advances the chain each time a batch of device transactions completes. Each step sets the
    ''' next state before issuing its own request, because that request's completion re-enters this
    ''' handler.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        Dim l_version As Byte

        Select Case m_State
            Case eStates.ReadVersion
                ' Parses the version argument's text into a byte with the shared helper. A value
                ' of 0 is below C_StartVersionNum (1) and stops the chain, while 1 or more goes on
                ' to the selector write.
                l_version = PrFunc_pa45d601.GeneralUse.CUtils.HexToByte(Me.FunctionArguments(C_VersionPrm).Value, 0)
                If l_version < C_StartVersionNum Then
                    PrFunc_pa45d601.GeneralUse.CUtils.FrameMessage(Me.AppEnvironment, "$msg_TooOldVersion", "$cpt_ESK4FlowDTM", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                    CloseConnection()
                    m_State = eStates.NoAction
                    btnUpdate.Enabled = True
                Else
                    m_State = eStates.WriteSelector
                    WriteSelector()
                End If
            Case eStates.WriteSelector
                ' The selector write has finished, so the block arguments are read next.
                m_State = eStates.ReadBlock
                Read_IM_Block()
            Case eStates.ReadBlock
                ' The block read has finished. The connection is closed, the chain reset and the
                ' button re-enabled before the controls are refreshed.
                CloseConnection()
                m_State = eStates.NoAction
                btnUpdate.Enabled = True
                ' The information from devices comes with ok
                m_ActualIcon = JALDETO.GUI.Controls.CParameterControl.e_DataState.dsOK
                ' With m_ActualIcon now dsOK, every control of the active block shows the freshly
                ' read values with that icon.
                UpdateGUI()
                ' Notifies listeners through the base class that the arguments now hold new data.
                Me.RaiseUpdateDataEvent()
        End Select
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As MIDETRA.DTM.PrivateFunctions.ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        ' On every error, even when no sequence was running, the button follows the selector rule
        ' used at init.
        btnUpdate.Enabled = (Me.FunctionArguments(C_IM_Selector).CommunicationItem <> "")
        ' An error outside a running chain leaves the connection alone. Inside a chain, the
        ' connection is closed, and m_ActualIcon keeps its previous value.
        If m_State <> eStates.NoAction Then
            CloseConnection()
            m_State = eStates.NoAction
        End If
    End Sub

    ''' <summary>
    ''' After the base class pushes data to an external control, the button is enabled again only
    ''' when the selector argument has a non-empty communication item, the same rule used at init.
    ''' </summary>
    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        btnUpdate.Enabled = (Me.FunctionArguments(C_IM_Selector).CommunicationItem <> "")
    End Sub

#End Region


End Class
