Partial Class CIdentAndMaintenance
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    'UserControl1 overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Required method for Designer support - do not modify
    'the contents of this method with the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.lblFooter = New System.Windows.Forms.Label()
        Me.pnlIM0 = New System.Windows.Forms.Panel()
        Me.prm_IM0_IMSupported = New JALDETO.GUI.Controls.CParameterControl()
        Me.pnlIM0_IMVersion = New System.Windows.Forms.Panel()
        Me.lbllIM0_IMVersion = New System.Windows.Forms.Label()
        Me.prmIM0_IMVersion_2 = New JALDETO.GUI.Controls.CParameterControl()
        Me.prmIM0_IMVersion_1 = New JALDETO.GUI.Controls.CParameterControl()
        Me.pnlIM0_ProfileSpecType = New System.Windows.Forms.Panel()
        Me.lblIM0_ProfileSpecType = New System.Windows.Forms.Label()
        Me.prmIM0_ProfileSpecType_2 = New JALDETO.GUI.Controls.CParameterControl()
        Me.prmIM0_ProfileSpecType_1 = New JALDETO.GUI.Controls.CParameterControl()
        Me.prm_IM0_ProfileID = New JALDETO.GUI.Controls.CParameterControl()
        Me.prm_IM0_RevCounter = New JALDETO.GUI.Controls.CParameterControl()
        Me.pnlIM0_SoftwareRevision = New System.Windows.Forms.Panel()
        Me.prmIM0_SoftwareRevision_4 = New JALDETO.GUI.Controls.CParameterControl()
        Me.prmIM0_SoftwareRevision_3 = New JALDETO.GUI.Controls.CParameterControl()
        Me.lblIM0_SoftwareRevision = New System.Windows.Forms.Label()
        Me.prmIM0_SoftwareRevision_2 = New JALDETO.GUI.Controls.CParameterControl()
        Me.prmIM0_SoftwareRevision_1 = New JALDETO.GUI.Controls.CParameterControl()
        Me.prm_IM0_HardwareRevision = New JALDETO.GUI.Controls.CParameterControl()
        Me.prm_IM0_SerialNumber = New JALDETO.GUI.Controls.CParameterControl()
        Me.prm_IM0_OrderID = New JALDETO.GUI.Controls.CParameterControl()
        Me.prm_IM0_ManufacturerID = New JALDETO.GUI.Controls.CParameterControl()
        Me.prm_IM0_Header = New JALDETO.GUI.Controls.CParameterControl()
        Me.btnUpdate = New JALDETO.GUI.Controls.CJaldetoButton()
        Me.pnlIM1 = New System.Windows.Forms.Panel()
        Me.prm_IM1_TagLocation = New JALDETO.GUI.Controls.CParameterControl()
        Me.prm_IM1_TagFunction = New JALDETO.GUI.Controls.CParameterControl()
        Me.prm_IM1_Header = New JALDETO.GUI.Controls.CParameterControl()
        Me.pnlIM2 = New System.Windows.Forms.Panel()
        Me.prm_IM2_InstallationDate = New JALDETO.GUI.Controls.CParameterControl()
        Me.prm_IM2_Header = New JALDETO.GUI.Controls.CParameterControl()
        Me.pnlIM3 = New System.Windows.Forms.Panel()
        Me.prm_IM3_Descriptor = New JALDETO.GUI.Controls.CParameterControl()
        Me.prm_IM3_Header = New JALDETO.GUI.Controls.CParameterControl()
        Me.pnlPA_IM0 = New System.Windows.Forms.Panel()
        Me.prmPA_IM0_IMSupported = New JALDETO.GUI.Controls.CParameterControl()
        Me.pnlPA_IM0_IMVersion = New System.Windows.Forms.Panel()
        Me.lblPA_IM0_IMVersion = New System.Windows.Forms.Label()
        Me.prmPA_IM0_IMVersion_2 = New JALDETO.GUI.Controls.CParameterControl()
        Me.prmPA_IM0_IMVersion_1 = New JALDETO.GUI.Controls.CParameterControl()
        Me.prmPA_IM0_SoftwareRevision = New JALDETO.GUI.Controls.CParameterControl()
        Me.prmPA_IM0_HardwareRevision = New JALDETO.GUI.Controls.CParameterControl()
        Me.prmPA_IM0_Header = New JALDETO.GUI.Controls.CParameterControl()
        Me.pnlIM0.SuspendLayout()
        Me.pnlIM0_IMVersion.SuspendLayout()
        Me.pnlIM0_ProfileSpecType.SuspendLayout()
        Me.pnlIM0_SoftwareRevision.SuspendLayout()
        Me.pnlIM1.SuspendLayout()
        Me.pnlIM2.SuspendLayout()
        Me.pnlIM3.SuspendLayout()
        Me.pnlPA_IM0.SuspendLayout()
        Me.pnlPA_IM0_IMVersion.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(872, 32)
        Me.lblHeader.TabIndex = 17
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFooter
        '
        Me.lblFooter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFooter.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.lblFooter.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFooter.Location = New System.Drawing.Point(0, 616)
        Me.lblFooter.Name = "lblFooter"
        Me.lblFooter.Size = New System.Drawing.Size(872, 80)
        Me.lblFooter.TabIndex = 18
        Me.lblFooter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlIM0
        '
        Me.pnlIM0.Controls.Add(Me.prm_IM0_IMSupported)
        Me.pnlIM0.Controls.Add(Me.pnlIM0_IMVersion)
        Me.pnlIM0.Controls.Add(Me.pnlIM0_ProfileSpecType)
        Me.pnlIM0.Controls.Add(Me.prm_IM0_ProfileID)
        Me.pnlIM0.Controls.Add(Me.prm_IM0_RevCounter)
        Me.pnlIM0.Controls.Add(Me.pnlIM0_SoftwareRevision)
        Me.pnlIM0.Controls.Add(Me.prm_IM0_HardwareRevision)
        Me.pnlIM0.Controls.Add(Me.prm_IM0_SerialNumber)
        Me.pnlIM0.Controls.Add(Me.prm_IM0_OrderID)
        Me.pnlIM0.Controls.Add(Me.prm_IM0_ManufacturerID)
        Me.pnlIM0.Controls.Add(Me.prm_IM0_Header)
        Me.pnlIM0.Location = New System.Drawing.Point(24, 48)
        Me.pnlIM0.Name = "pnlIM0"
        Me.pnlIM0.Size = New System.Drawing.Size(616, 528)
        Me.pnlIM0.TabIndex = 25
        '
        'prm_IM0_IMSupported
        '
        Me.prm_IM0_IMSupported.Caption = "IM Supported"
        Me.prm_IM0_IMSupported.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prm_IM0_IMSupported.Conversion = 1
        Me.prm_IM0_IMSupported.Edit = ""
        Me.prm_IM0_IMSupported.Enabled = False
        Me.prm_IM0_IMSupported.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM0_IMSupported.Location = New System.Drawing.Point(0, 494)
        Me.prm_IM0_IMSupported.Name = "prm_IM0_IMSupported"
        Me.prm_IM0_IMSupported.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM0_IMSupported.Splitter1Pos = 36
        Me.prm_IM0_IMSupported.Splitter2Pos = 11
        Me.prm_IM0_IMSupported.StringLength = 2147483647
        Me.prm_IM0_IMSupported.TabIndex = 34
        Me.prm_IM0_IMSupported.Unit = ""
        '
        'pnlIM0_IMVersion
        '
        Me.pnlIM0_IMVersion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlIM0_IMVersion.Controls.Add(Me.lbllIM0_IMVersion)
        Me.pnlIM0_IMVersion.Controls.Add(Me.prmIM0_IMVersion_2)
        Me.pnlIM0_IMVersion.Controls.Add(Me.prmIM0_IMVersion_1)
        Me.pnlIM0_IMVersion.Location = New System.Drawing.Point(0, 406)
        Me.pnlIM0_IMVersion.Name = "pnlIM0_IMVersion"
        Me.pnlIM0_IMVersion.Size = New System.Drawing.Size(520, 79)
        Me.pnlIM0_IMVersion.TabIndex = 33
        '
        'lbllIM0_IMVersion
        '
        Me.lbllIM0_IMVersion.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllIM0_IMVersion.Location = New System.Drawing.Point(0, 0)
        Me.lbllIM0_IMVersion.Name = "lbllIM0_IMVersion"
        Me.lbllIM0_IMVersion.Size = New System.Drawing.Size(368, 24)
        Me.lbllIM0_IMVersion.TabIndex = 31
        Me.lbllIM0_IMVersion.Text = "IM Version"
        '
        'prmIM0_IMVersion_2
        '
        Me.prmIM0_IMVersion_2.Caption = "Minor"
        Me.prmIM0_IMVersion_2.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Number
        Me.prmIM0_IMVersion_2.Conversion = 1
        Me.prmIM0_IMVersion_2.Edit = ""
        Me.prmIM0_IMVersion_2.Enabled = False
        Me.prmIM0_IMVersion_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmIM0_IMVersion_2.Location = New System.Drawing.Point(0, 48)
        Me.prmIM0_IMVersion_2.Name = "prmIM0_IMVersion_2"
        Me.prmIM0_IMVersion_2.Size = New System.Drawing.Size(580, 24)
        Me.prmIM0_IMVersion_2.Splitter1Pos = 36
        Me.prmIM0_IMVersion_2.Splitter2Pos = 11
        Me.prmIM0_IMVersion_2.StringLength = 2147483647
        Me.prmIM0_IMVersion_2.TabIndex = 30
        Me.prmIM0_IMVersion_2.Unit = ""
        '
        'prmIM0_IMVersion_1
        '
        Me.prmIM0_IMVersion_1.Caption = "Major"
        Me.prmIM0_IMVersion_1.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Number
        Me.prmIM0_IMVersion_1.Conversion = 1
        Me.prmIM0_IMVersion_1.Edit = ""
        Me.prmIM0_IMVersion_1.Enabled = False
        Me.prmIM0_IMVersion_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmIM0_IMVersion_1.Location = New System.Drawing.Point(0, 24)
        Me.prmIM0_IMVersion_1.Name = "prmIM0_IMVersion_1"
        Me.prmIM0_IMVersion_1.Size = New System.Drawing.Size(580, 24)
        Me.prmIM0_IMVersion_1.Splitter1Pos = 36
        Me.prmIM0_IMVersion_1.Splitter2Pos = 11
        Me.prmIM0_IMVersion_1.StringLength = 2147483647
        Me.prmIM0_IMVersion_1.TabIndex = 29
        Me.prmIM0_IMVersion_1.Unit = ""
        '
        'pnlIM0_ProfileSpecType
        '
        Me.pnlIM0_ProfileSpecType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlIM0_ProfileSpecType.Controls.Add(Me.lblIM0_ProfileSpecType)
        Me.pnlIM0_ProfileSpecType.Controls.Add(Me.prmIM0_ProfileSpecType_2)
        Me.pnlIM0_ProfileSpecType.Controls.Add(Me.prmIM0_ProfileSpecType_1)
        Me.pnlIM0_ProfileSpecType.Location = New System.Drawing.Point(0, 320)
        Me.pnlIM0_ProfileSpecType.Name = "pnlIM0_ProfileSpecType"
        Me.pnlIM0_ProfileSpecType.Size = New System.Drawing.Size(520, 79)
        Me.pnlIM0_ProfileSpecType.TabIndex = 32
        '
        'lblIM0_ProfileSpecType
        '
        Me.lblIM0_ProfileSpecType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIM0_ProfileSpecType.Location = New System.Drawing.Point(0, 0)
        Me.lblIM0_ProfileSpecType.Name = "lblIM0_ProfileSpecType"
        Me.lblIM0_ProfileSpecType.Size = New System.Drawing.Size(368, 24)
        Me.lblIM0_ProfileSpecType.TabIndex = 31
        Me.lblIM0_ProfileSpecType.Text = "Profile Specific Type"
        '
        'prmIM0_ProfileSpecType_2
        '
        Me.prmIM0_ProfileSpecType_2.Caption = "Paranet Class"
        Me.prmIM0_ProfileSpecType_2.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_ListEditCbx
        Me.prmIM0_ProfileSpecType_2.Conversion = 1
        Me.prmIM0_ProfileSpecType_2.Edit = "CBX_PARENT_CLASS"
        Me.prmIM0_ProfileSpecType_2.Enabled = False
        Me.prmIM0_ProfileSpecType_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmIM0_ProfileSpecType_2.Location = New System.Drawing.Point(0, 48)
        Me.prmIM0_ProfileSpecType_2.Name = "prmIM0_ProfileSpecType_2"
        Me.prmIM0_ProfileSpecType_2.Size = New System.Drawing.Size(580, 24)
        Me.prmIM0_ProfileSpecType_2.Splitter1Pos = 36
        Me.prmIM0_ProfileSpecType_2.Splitter2Pos = 11
        Me.prmIM0_ProfileSpecType_2.StringLength = 2147483647
        Me.prmIM0_ProfileSpecType_2.TabIndex = 30
        Me.prmIM0_ProfileSpecType_2.Unit = ""
        '
        'prmIM0_ProfileSpecType_1
        '
        Me.prmIM0_ProfileSpecType_1.Caption = "Block Object"
        Me.prmIM0_ProfileSpecType_1.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_ListEditCbx
        Me.prmIM0_ProfileSpecType_1.Conversion = 1
        Me.prmIM0_ProfileSpecType_1.Edit = "CBX_BLOCK_OBJECT"
        Me.prmIM0_ProfileSpecType_1.Enabled = False
        Me.prmIM0_ProfileSpecType_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmIM0_ProfileSpecType_1.Location = New System.Drawing.Point(0, 24)
        Me.prmIM0_ProfileSpecType_1.Name = "prmIM0_ProfileSpecType_1"
        Me.prmIM0_ProfileSpecType_1.Size = New System.Drawing.Size(580, 24)
        Me.prmIM0_ProfileSpecType_1.Splitter1Pos = 36
        Me.prmIM0_ProfileSpecType_1.Splitter2Pos = 11
        Me.prmIM0_ProfileSpecType_1.StringLength = 2147483647
        Me.prmIM0_ProfileSpecType_1.TabIndex = 29
        Me.prmIM0_ProfileSpecType_1.Unit = ""
        '
        'prm_IM0_ProfileID
        '
        Me.prm_IM0_ProfileID.Caption = "Profile ID"
        Me.prm_IM0_ProfileID.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prm_IM0_ProfileID.Conversion = 1
        Me.prm_IM0_ProfileID.Edit = ""
        Me.prm_IM0_ProfileID.Enabled = False
        Me.prm_IM0_ProfileID.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM0_ProfileID.Location = New System.Drawing.Point(0, 286)
        Me.prm_IM0_ProfileID.Name = "prm_IM0_ProfileID"
        Me.prm_IM0_ProfileID.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM0_ProfileID.Splitter1Pos = 36
        Me.prm_IM0_ProfileID.Splitter2Pos = 11
        Me.prm_IM0_ProfileID.StringLength = 2147483647
        Me.prm_IM0_ProfileID.TabIndex = 31
        Me.prm_IM0_ProfileID.Unit = ""
        '
        'prm_IM0_RevCounter
        '
        Me.prm_IM0_RevCounter.Caption = "Revision Counter "
        Me.prm_IM0_RevCounter.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Number
        Me.prm_IM0_RevCounter.Conversion = 1
        Me.prm_IM0_RevCounter.Edit = ""
        Me.prm_IM0_RevCounter.Enabled = False
        Me.prm_IM0_RevCounter.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM0_RevCounter.Location = New System.Drawing.Point(0, 262)
        Me.prm_IM0_RevCounter.Name = "prm_IM0_RevCounter"
        Me.prm_IM0_RevCounter.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM0_RevCounter.Splitter1Pos = 36
        Me.prm_IM0_RevCounter.Splitter2Pos = 11
        Me.prm_IM0_RevCounter.StringLength = 2147483647
        Me.prm_IM0_RevCounter.TabIndex = 30
        Me.prm_IM0_RevCounter.Unit = ""
        '
        'pnlIM0_SoftwareRevision
        '
        Me.pnlIM0_SoftwareRevision.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlIM0_SoftwareRevision.Controls.Add(Me.prmIM0_SoftwareRevision_4)
        Me.pnlIM0_SoftwareRevision.Controls.Add(Me.prmIM0_SoftwareRevision_3)
        Me.pnlIM0_SoftwareRevision.Controls.Add(Me.lblIM0_SoftwareRevision)
        Me.pnlIM0_SoftwareRevision.Controls.Add(Me.prmIM0_SoftwareRevision_2)
        Me.pnlIM0_SoftwareRevision.Controls.Add(Me.prmIM0_SoftwareRevision_1)
        Me.pnlIM0_SoftwareRevision.Location = New System.Drawing.Point(0, 128)
        Me.pnlIM0_SoftwareRevision.Name = "pnlIM0_SoftwareRevision"
        Me.pnlIM0_SoftwareRevision.Size = New System.Drawing.Size(520, 125)
        Me.pnlIM0_SoftwareRevision.TabIndex = 29
        '
        'prmIM0_SoftwareRevision_4
        '
        Me.prmIM0_SoftwareRevision_4.Caption = "Internal Change"
        Me.prmIM0_SoftwareRevision_4.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Number
        Me.prmIM0_SoftwareRevision_4.Conversion = 1
        Me.prmIM0_SoftwareRevision_4.Edit = ""
        Me.prmIM0_SoftwareRevision_4.Enabled = False
        Me.prmIM0_SoftwareRevision_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmIM0_SoftwareRevision_4.Location = New System.Drawing.Point(0, 96)
        Me.prmIM0_SoftwareRevision_4.Name = "prmIM0_SoftwareRevision_4"
        Me.prmIM0_SoftwareRevision_4.Size = New System.Drawing.Size(580, 24)
        Me.prmIM0_SoftwareRevision_4.Splitter1Pos = 36
        Me.prmIM0_SoftwareRevision_4.Splitter2Pos = 11
        Me.prmIM0_SoftwareRevision_4.StringLength = 2147483647
        Me.prmIM0_SoftwareRevision_4.TabIndex = 33
        Me.prmIM0_SoftwareRevision_4.Unit = ""
        '
        'prmIM0_SoftwareRevision_3
        '
        Me.prmIM0_SoftwareRevision_3.Caption = "Bug Fix"
        Me.prmIM0_SoftwareRevision_3.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Number
        Me.prmIM0_SoftwareRevision_3.Conversion = 1
        Me.prmIM0_SoftwareRevision_3.Edit = ""
        Me.prmIM0_SoftwareRevision_3.Enabled = False
        Me.prmIM0_SoftwareRevision_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmIM0_SoftwareRevision_3.Location = New System.Drawing.Point(0, 72)
        Me.prmIM0_SoftwareRevision_3.Name = "prmIM0_SoftwareRevision_3"
        Me.prmIM0_SoftwareRevision_3.Size = New System.Drawing.Size(580, 24)
        Me.prmIM0_SoftwareRevision_3.Splitter1Pos = 36
        Me.prmIM0_SoftwareRevision_3.Splitter2Pos = 11
        Me.prmIM0_SoftwareRevision_3.StringLength = 2147483647
        Me.prmIM0_SoftwareRevision_3.TabIndex = 32
        Me.prmIM0_SoftwareRevision_3.Unit = ""
        '
        'lblIM0_SoftwareRevision
        '
        Me.lblIM0_SoftwareRevision.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIM0_SoftwareRevision.Location = New System.Drawing.Point(0, 0)
        Me.lblIM0_SoftwareRevision.Name = "lblIM0_SoftwareRevision"
        Me.lblIM0_SoftwareRevision.Size = New System.Drawing.Size(368, 24)
        Me.lblIM0_SoftwareRevision.TabIndex = 31
        Me.lblIM0_SoftwareRevision.Text = "Software Revision"
        '
        'prmIM0_SoftwareRevision_2
        '
        Me.prmIM0_SoftwareRevision_2.Caption = "Functional Enhancement"
        Me.prmIM0_SoftwareRevision_2.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Number
        Me.prmIM0_SoftwareRevision_2.Conversion = 1
        Me.prmIM0_SoftwareRevision_2.Edit = ""
        Me.prmIM0_SoftwareRevision_2.Enabled = False
        Me.prmIM0_SoftwareRevision_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmIM0_SoftwareRevision_2.Location = New System.Drawing.Point(0, 48)
        Me.prmIM0_SoftwareRevision_2.Name = "prmIM0_SoftwareRevision_2"
        Me.prmIM0_SoftwareRevision_2.Size = New System.Drawing.Size(580, 24)
        Me.prmIM0_SoftwareRevision_2.Splitter1Pos = 36
        Me.prmIM0_SoftwareRevision_2.Splitter2Pos = 11
        Me.prmIM0_SoftwareRevision_2.StringLength = 2147483647
        Me.prmIM0_SoftwareRevision_2.TabIndex = 30
        Me.prmIM0_SoftwareRevision_2.Unit = ""
        '
        'prmIM0_SoftwareRevision_1
        '
        Me.prmIM0_SoftwareRevision_1.Caption = "Type Recognition"
        Me.prmIM0_SoftwareRevision_1.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prmIM0_SoftwareRevision_1.Conversion = 1
        Me.prmIM0_SoftwareRevision_1.Edit = ""
        Me.prmIM0_SoftwareRevision_1.Enabled = False
        Me.prmIM0_SoftwareRevision_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmIM0_SoftwareRevision_1.Location = New System.Drawing.Point(0, 24)
        Me.prmIM0_SoftwareRevision_1.Name = "prmIM0_SoftwareRevision_1"
        Me.prmIM0_SoftwareRevision_1.Size = New System.Drawing.Size(580, 24)
        Me.prmIM0_SoftwareRevision_1.Splitter1Pos = 36
        Me.prmIM0_SoftwareRevision_1.Splitter2Pos = 11
        Me.prmIM0_SoftwareRevision_1.StringLength = 2147483647
        Me.prmIM0_SoftwareRevision_1.TabIndex = 29
        Me.prmIM0_SoftwareRevision_1.Unit = ""
        '
        'prm_IM0_HardwareRevision
        '
        Me.prm_IM0_HardwareRevision.Caption = "Hardware Revision"
        Me.prm_IM0_HardwareRevision.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prm_IM0_HardwareRevision.Conversion = 1
        Me.prm_IM0_HardwareRevision.Edit = ""
        Me.prm_IM0_HardwareRevision.Enabled = False
        Me.prm_IM0_HardwareRevision.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM0_HardwareRevision.Location = New System.Drawing.Point(0, 96)
        Me.prm_IM0_HardwareRevision.Name = "prm_IM0_HardwareRevision"
        Me.prm_IM0_HardwareRevision.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM0_HardwareRevision.Splitter1Pos = 36
        Me.prm_IM0_HardwareRevision.Splitter2Pos = 11
        Me.prm_IM0_HardwareRevision.StringLength = 2147483647
        Me.prm_IM0_HardwareRevision.TabIndex = 28
        Me.prm_IM0_HardwareRevision.Unit = ""
        '
        'prm_IM0_SerialNumber
        '
        Me.prm_IM0_SerialNumber.Caption = "Serial Number"
        Me.prm_IM0_SerialNumber.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prm_IM0_SerialNumber.Conversion = 1
        Me.prm_IM0_SerialNumber.Edit = ""
        Me.prm_IM0_SerialNumber.Enabled = False
        Me.prm_IM0_SerialNumber.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM0_SerialNumber.Location = New System.Drawing.Point(0, 72)
        Me.prm_IM0_SerialNumber.Name = "prm_IM0_SerialNumber"
        Me.prm_IM0_SerialNumber.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM0_SerialNumber.Splitter1Pos = 36
        Me.prm_IM0_SerialNumber.Splitter2Pos = 11
        Me.prm_IM0_SerialNumber.StringLength = 2147483647
        Me.prm_IM0_SerialNumber.TabIndex = 27
        Me.prm_IM0_SerialNumber.Unit = ""
        '
        'prm_IM0_OrderID
        '
        Me.prm_IM0_OrderID.Caption = "Order ID"
        Me.prm_IM0_OrderID.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prm_IM0_OrderID.Conversion = 1
        Me.prm_IM0_OrderID.Edit = ""
        Me.prm_IM0_OrderID.Enabled = False
        Me.prm_IM0_OrderID.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM0_OrderID.Location = New System.Drawing.Point(0, 48)
        Me.prm_IM0_OrderID.Name = "prm_IM0_OrderID"
        Me.prm_IM0_OrderID.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM0_OrderID.Splitter1Pos = 36
        Me.prm_IM0_OrderID.Splitter2Pos = 11
        Me.prm_IM0_OrderID.StringLength = 2147483647
        Me.prm_IM0_OrderID.TabIndex = 26
        Me.prm_IM0_OrderID.Unit = ""
        '
        'prm_IM0_ManufacturerID
        '
        Me.prm_IM0_ManufacturerID.Caption = "Manufacturer ID"
        Me.prm_IM0_ManufacturerID.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_ListEditCbx
        Me.prm_IM0_ManufacturerID.Conversion = 1
        Me.prm_IM0_ManufacturerID.Edit = "CBX_MAN_IDS"
        Me.prm_IM0_ManufacturerID.Enabled = False
        Me.prm_IM0_ManufacturerID.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM0_ManufacturerID.Location = New System.Drawing.Point(0, 24)
        Me.prm_IM0_ManufacturerID.Name = "prm_IM0_ManufacturerID"
        Me.prm_IM0_ManufacturerID.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM0_ManufacturerID.Splitter1Pos = 36
        Me.prm_IM0_ManufacturerID.Splitter2Pos = 11
        Me.prm_IM0_ManufacturerID.StringLength = 2147483647
        Me.prm_IM0_ManufacturerID.TabIndex = 25
        Me.prm_IM0_ManufacturerID.Unit = ""
        '
        'prm_IM0_Header
        '
        Me.prm_IM0_Header.Caption = "Header"
        Me.prm_IM0_Header.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prm_IM0_Header.Conversion = 1
        Me.prm_IM0_Header.Edit = ""
        Me.prm_IM0_Header.Enabled = False
        Me.prm_IM0_Header.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM0_Header.Location = New System.Drawing.Point(0, 0)
        Me.prm_IM0_Header.Name = "prm_IM0_Header"
        Me.prm_IM0_Header.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM0_Header.Splitter1Pos = 36
        Me.prm_IM0_Header.Splitter2Pos = 11
        Me.prm_IM0_Header.StringLength = 2147483647
        Me.prm_IM0_Header.TabIndex = 24
        Me.prm_IM0_Header.Unit = ""
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnUpdate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnUpdate.Location = New System.Drawing.Point(288, 635)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.ParentBackColorWhite = False
        Me.btnUpdate.Size = New System.Drawing.Size(122, 24)
        Me.btnUpdate.TabIndex = 26
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.TranslatorKey = "btn_Update"
        '
        'pnlIM1
        '
        Me.pnlIM1.Controls.Add(Me.prm_IM1_TagLocation)
        Me.pnlIM1.Controls.Add(Me.prm_IM1_TagFunction)
        Me.pnlIM1.Controls.Add(Me.prm_IM1_Header)
        Me.pnlIM1.Location = New System.Drawing.Point(232, 32)
        Me.pnlIM1.Name = "pnlIM1"
        Me.pnlIM1.Size = New System.Drawing.Size(616, 80)
        Me.pnlIM1.TabIndex = 27
        '
        'prm_IM1_TagLocation
        '
        Me.prm_IM1_TagLocation.Caption = "Tag Location"
        Me.prm_IM1_TagLocation.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prm_IM1_TagLocation.Conversion = 1
        Me.prm_IM1_TagLocation.Edit = ""
        Me.prm_IM1_TagLocation.Enabled = False
        Me.prm_IM1_TagLocation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM1_TagLocation.Location = New System.Drawing.Point(0, 48)
        Me.prm_IM1_TagLocation.Name = "prm_IM1_TagLocation"
        Me.prm_IM1_TagLocation.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM1_TagLocation.Splitter1Pos = 36
        Me.prm_IM1_TagLocation.Splitter2Pos = 11
        Me.prm_IM1_TagLocation.StringLength = 2147483647
        Me.prm_IM1_TagLocation.TabIndex = 27
        Me.prm_IM1_TagLocation.Unit = ""
        '
        'prm_IM1_TagFunction
        '
        Me.prm_IM1_TagFunction.Caption = "Tag Function"
        Me.prm_IM1_TagFunction.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prm_IM1_TagFunction.Conversion = 1
        Me.prm_IM1_TagFunction.Edit = ""
        Me.prm_IM1_TagFunction.Enabled = False
        Me.prm_IM1_TagFunction.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM1_TagFunction.Location = New System.Drawing.Point(0, 24)
        Me.prm_IM1_TagFunction.Name = "prm_IM1_TagFunction"
        Me.prm_IM1_TagFunction.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM1_TagFunction.Splitter1Pos = 36
        Me.prm_IM1_TagFunction.Splitter2Pos = 11
        Me.prm_IM1_TagFunction.StringLength = 2147483647
        Me.prm_IM1_TagFunction.TabIndex = 26
        Me.prm_IM1_TagFunction.Unit = ""
        '
        'prm_IM1_Header
        '
        Me.prm_IM1_Header.Caption = "Header"
        Me.prm_IM1_Header.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prm_IM1_Header.Conversion = 1
        Me.prm_IM1_Header.Edit = ""
        Me.prm_IM1_Header.Enabled = False
        Me.prm_IM1_Header.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM1_Header.Location = New System.Drawing.Point(0, 0)
        Me.prm_IM1_Header.Name = "prm_IM1_Header"
        Me.prm_IM1_Header.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM1_Header.Splitter1Pos = 36
        Me.prm_IM1_Header.Splitter2Pos = 11
        Me.prm_IM1_Header.StringLength = 2147483647
        Me.prm_IM1_Header.TabIndex = 24
        Me.prm_IM1_Header.Unit = ""
        '
        'pnlIM2
        '
        Me.pnlIM2.Controls.Add(Me.prm_IM2_InstallationDate)
        Me.pnlIM2.Controls.Add(Me.prm_IM2_Header)
        Me.pnlIM2.Location = New System.Drawing.Point(232, 120)
        Me.pnlIM2.Name = "pnlIM2"
        Me.pnlIM2.Size = New System.Drawing.Size(616, 56)
        Me.pnlIM2.TabIndex = 28
        '
        'prm_IM2_InstallationDate
        '
        Me.prm_IM2_InstallationDate.Caption = "Installation Date"
        Me.prm_IM2_InstallationDate.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prm_IM2_InstallationDate.Conversion = 1
        Me.prm_IM2_InstallationDate.Edit = ""
        Me.prm_IM2_InstallationDate.Enabled = False
        Me.prm_IM2_InstallationDate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM2_InstallationDate.Location = New System.Drawing.Point(0, 24)
        Me.prm_IM2_InstallationDate.Name = "prm_IM2_InstallationDate"
        Me.prm_IM2_InstallationDate.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM2_InstallationDate.Splitter1Pos = 36
        Me.prm_IM2_InstallationDate.Splitter2Pos = 11
        Me.prm_IM2_InstallationDate.StringLength = 2147483647
        Me.prm_IM2_InstallationDate.TabIndex = 26
        Me.prm_IM2_InstallationDate.Unit = ""
        '
        'prm_IM2_Header
        '
        Me.prm_IM2_Header.Caption = "Header"
        Me.prm_IM2_Header.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prm_IM2_Header.Conversion = 1
        Me.prm_IM2_Header.Edit = ""
        Me.prm_IM2_Header.Enabled = False
        Me.prm_IM2_Header.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM2_Header.Location = New System.Drawing.Point(0, 0)
        Me.prm_IM2_Header.Name = "prm_IM2_Header"
        Me.prm_IM2_Header.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM2_Header.Splitter1Pos = 36
        Me.prm_IM2_Header.Splitter2Pos = 11
        Me.prm_IM2_Header.StringLength = 2147483647
        Me.prm_IM2_Header.TabIndex = 24
        Me.prm_IM2_Header.Unit = ""
        '
        'pnlIM3
        '
        Me.pnlIM3.Controls.Add(Me.prm_IM3_Descriptor)
        Me.pnlIM3.Controls.Add(Me.prm_IM3_Header)
        Me.pnlIM3.Location = New System.Drawing.Point(234, 183)
        Me.pnlIM3.Name = "pnlIM3"
        Me.pnlIM3.Size = New System.Drawing.Size(616, 59)
        Me.pnlIM3.TabIndex = 29
        '
        'prm_IM3_Descriptor
        '
        Me.prm_IM3_Descriptor.Caption = "Descriptor"
        Me.prm_IM3_Descriptor.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prm_IM3_Descriptor.Conversion = 1
        Me.prm_IM3_Descriptor.Edit = ""
        Me.prm_IM3_Descriptor.Enabled = False
        Me.prm_IM3_Descriptor.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM3_Descriptor.Location = New System.Drawing.Point(0, 24)
        Me.prm_IM3_Descriptor.Name = "prm_IM3_Descriptor"
        Me.prm_IM3_Descriptor.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM3_Descriptor.Splitter1Pos = 36
        Me.prm_IM3_Descriptor.Splitter2Pos = 11
        Me.prm_IM3_Descriptor.StringLength = 2147483647
        Me.prm_IM3_Descriptor.TabIndex = 26
        Me.prm_IM3_Descriptor.Unit = ""
        '
        'prm_IM3_Header
        '
        Me.prm_IM3_Header.Caption = "Header"
        Me.prm_IM3_Header.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prm_IM3_Header.Conversion = 1
        Me.prm_IM3_Header.Edit = ""
        Me.prm_IM3_Header.Enabled = False
        Me.prm_IM3_Header.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_IM3_Header.Location = New System.Drawing.Point(0, 0)
        Me.prm_IM3_Header.Name = "prm_IM3_Header"
        Me.prm_IM3_Header.Size = New System.Drawing.Size(580, 24)
        Me.prm_IM3_Header.Splitter1Pos = 36
        Me.prm_IM3_Header.Splitter2Pos = 11
        Me.prm_IM3_Header.StringLength = 2147483647
        Me.prm_IM3_Header.TabIndex = 24
        Me.prm_IM3_Header.Unit = ""
        '
        'pnlPA_IM0
        '
        Me.pnlPA_IM0.Controls.Add(Me.prmPA_IM0_IMSupported)
        Me.pnlPA_IM0.Controls.Add(Me.pnlPA_IM0_IMVersion)
        Me.pnlPA_IM0.Controls.Add(Me.prmPA_IM0_SoftwareRevision)
        Me.pnlPA_IM0.Controls.Add(Me.prmPA_IM0_HardwareRevision)
        Me.pnlPA_IM0.Controls.Add(Me.prmPA_IM0_Header)
        Me.pnlPA_IM0.Location = New System.Drawing.Point(232, 248)
        Me.pnlPA_IM0.Name = "pnlPA_IM0"
        Me.pnlPA_IM0.Size = New System.Drawing.Size(616, 210)
        Me.pnlPA_IM0.TabIndex = 30
        '
        'prmPA_IM0_IMSupported
        '
        Me.prmPA_IM0_IMSupported.Caption = "IM Supported"
        Me.prmPA_IM0_IMSupported.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prmPA_IM0_IMSupported.Conversion = 1
        Me.prmPA_IM0_IMSupported.Edit = ""
        Me.prmPA_IM0_IMSupported.Enabled = False
        Me.prmPA_IM0_IMSupported.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmPA_IM0_IMSupported.Location = New System.Drawing.Point(0, 160)
        Me.prmPA_IM0_IMSupported.Name = "prmPA_IM0_IMSupported"
        Me.prmPA_IM0_IMSupported.Size = New System.Drawing.Size(580, 24)
        Me.prmPA_IM0_IMSupported.Splitter1Pos = 36
        Me.prmPA_IM0_IMSupported.Splitter2Pos = 11
        Me.prmPA_IM0_IMSupported.StringLength = 2147483647
        Me.prmPA_IM0_IMSupported.TabIndex = 34
        Me.prmPA_IM0_IMSupported.Unit = ""
        '
        'pnlPA_IM0_IMVersion
        '
        Me.pnlPA_IM0_IMVersion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPA_IM0_IMVersion.Controls.Add(Me.lblPA_IM0_IMVersion)
        Me.pnlPA_IM0_IMVersion.Controls.Add(Me.prmPA_IM0_IMVersion_2)
        Me.pnlPA_IM0_IMVersion.Controls.Add(Me.prmPA_IM0_IMVersion_1)
        Me.pnlPA_IM0_IMVersion.Location = New System.Drawing.Point(0, 29)
        Me.pnlPA_IM0_IMVersion.Name = "pnlPA_IM0_IMVersion"
        Me.pnlPA_IM0_IMVersion.Size = New System.Drawing.Size(520, 79)
        Me.pnlPA_IM0_IMVersion.TabIndex = 33
        '
        'lblPA_IM0_IMVersion
        '
        Me.lblPA_IM0_IMVersion.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPA_IM0_IMVersion.Location = New System.Drawing.Point(0, 0)
        Me.lblPA_IM0_IMVersion.Name = "lblPA_IM0_IMVersion"
        Me.lblPA_IM0_IMVersion.Size = New System.Drawing.Size(368, 24)
        Me.lblPA_IM0_IMVersion.TabIndex = 31
        Me.lblPA_IM0_IMVersion.Text = "PA IM Version"
        '
        'prmPA_IM0_IMVersion_2
        '
        Me.prmPA_IM0_IMVersion_2.Caption = "Minor"
        Me.prmPA_IM0_IMVersion_2.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Number
        Me.prmPA_IM0_IMVersion_2.Conversion = 1
        Me.prmPA_IM0_IMVersion_2.Edit = ""
        Me.prmPA_IM0_IMVersion_2.Enabled = False
        Me.prmPA_IM0_IMVersion_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmPA_IM0_IMVersion_2.Location = New System.Drawing.Point(0, 48)
        Me.prmPA_IM0_IMVersion_2.Name = "prmPA_IM0_IMVersion_2"
        Me.prmPA_IM0_IMVersion_2.Size = New System.Drawing.Size(580, 24)
        Me.prmPA_IM0_IMVersion_2.Splitter1Pos = 36
        Me.prmPA_IM0_IMVersion_2.Splitter2Pos = 11
        Me.prmPA_IM0_IMVersion_2.StringLength = 2147483647
        Me.prmPA_IM0_IMVersion_2.TabIndex = 30
        Me.prmPA_IM0_IMVersion_2.Unit = ""
        '
        'prmPA_IM0_IMVersion_1
        '
        Me.prmPA_IM0_IMVersion_1.Caption = "Major"
        Me.prmPA_IM0_IMVersion_1.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Number
        Me.prmPA_IM0_IMVersion_1.Conversion = 1
        Me.prmPA_IM0_IMVersion_1.Edit = ""
        Me.prmPA_IM0_IMVersion_1.Enabled = False
        Me.prmPA_IM0_IMVersion_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmPA_IM0_IMVersion_1.Location = New System.Drawing.Point(0, 24)
        Me.prmPA_IM0_IMVersion_1.Name = "prmPA_IM0_IMVersion_1"
        Me.prmPA_IM0_IMVersion_1.Size = New System.Drawing.Size(580, 24)
        Me.prmPA_IM0_IMVersion_1.Splitter1Pos = 36
        Me.prmPA_IM0_IMVersion_1.Splitter2Pos = 11
        Me.prmPA_IM0_IMVersion_1.StringLength = 2147483647
        Me.prmPA_IM0_IMVersion_1.TabIndex = 29
        Me.prmPA_IM0_IMVersion_1.Unit = ""
        '
        'prmPA_IM0_SoftwareRevision
        '
        Me.prmPA_IM0_SoftwareRevision.Caption = "Software Revision"
        Me.prmPA_IM0_SoftwareRevision.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prmPA_IM0_SoftwareRevision.Conversion = 1
        Me.prmPA_IM0_SoftwareRevision.Edit = ""
        Me.prmPA_IM0_SoftwareRevision.Enabled = False
        Me.prmPA_IM0_SoftwareRevision.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmPA_IM0_SoftwareRevision.Location = New System.Drawing.Point(0, 136)
        Me.prmPA_IM0_SoftwareRevision.Name = "prmPA_IM0_SoftwareRevision"
        Me.prmPA_IM0_SoftwareRevision.Size = New System.Drawing.Size(580, 24)
        Me.prmPA_IM0_SoftwareRevision.Splitter1Pos = 36
        Me.prmPA_IM0_SoftwareRevision.Splitter2Pos = 11
        Me.prmPA_IM0_SoftwareRevision.StringLength = 2147483647
        Me.prmPA_IM0_SoftwareRevision.TabIndex = 31
        Me.prmPA_IM0_SoftwareRevision.Unit = ""
        '
        'prmPA_IM0_HardwareRevision
        '
        Me.prmPA_IM0_HardwareRevision.Caption = "Hardware Revision"
        Me.prmPA_IM0_HardwareRevision.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prmPA_IM0_HardwareRevision.Conversion = 1
        Me.prmPA_IM0_HardwareRevision.Edit = ""
        Me.prmPA_IM0_HardwareRevision.Enabled = False
        Me.prmPA_IM0_HardwareRevision.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmPA_IM0_HardwareRevision.Location = New System.Drawing.Point(0, 112)
        Me.prmPA_IM0_HardwareRevision.Name = "prmPA_IM0_HardwareRevision"
        Me.prmPA_IM0_HardwareRevision.Size = New System.Drawing.Size(580, 24)
        Me.prmPA_IM0_HardwareRevision.Splitter1Pos = 36
        Me.prmPA_IM0_HardwareRevision.Splitter2Pos = 11
        Me.prmPA_IM0_HardwareRevision.StringLength = 2147483647
        Me.prmPA_IM0_HardwareRevision.TabIndex = 30
        Me.prmPA_IM0_HardwareRevision.Unit = ""
        '
        'prmPA_IM0_Header
        '
        Me.prmPA_IM0_Header.Caption = "Header"
        Me.prmPA_IM0_Header.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.e_Text
        Me.prmPA_IM0_Header.Conversion = 1
        Me.prmPA_IM0_Header.Edit = ""
        Me.prmPA_IM0_Header.Enabled = False
        Me.prmPA_IM0_Header.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmPA_IM0_Header.Location = New System.Drawing.Point(0, 0)
        Me.prmPA_IM0_Header.Name = "prmPA_IM0_Header"
        Me.prmPA_IM0_Header.Size = New System.Drawing.Size(580, 24)
        Me.prmPA_IM0_Header.Splitter1Pos = 36
        Me.prmPA_IM0_Header.Splitter2Pos = 11
        Me.prmPA_IM0_Header.StringLength = 2147483647
        Me.prmPA_IM0_Header.TabIndex = 24
        Me.prmPA_IM0_Header.Unit = ""
        '
        'CIdentAndMaintenance
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(664, 696)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.pnlPA_IM0)
        Me.Controls.Add(Me.pnlIM3)
        Me.Controls.Add(Me.pnlIM2)
        Me.Controls.Add(Me.pnlIM1)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.pnlIM0)
        Me.Controls.Add(Me.lblFooter)
        Me.Name = "CIdentAndMaintenance"
        Me.Size = New System.Drawing.Size(872, 696)
        Me.pnlIM0.ResumeLayout(False)
        Me.pnlIM0_IMVersion.ResumeLayout(False)
        Me.pnlIM0_ProfileSpecType.ResumeLayout(False)
        Me.pnlIM0_SoftwareRevision.ResumeLayout(False)
        Me.pnlIM1.ResumeLayout(False)
        Me.pnlIM2.ResumeLayout(False)
        Me.pnlIM3.ResumeLayout(False)
        Me.pnlPA_IM0.ResumeLayout(False)
        Me.pnlPA_IM0_IMVersion.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents pnlIM0 As System.Windows.Forms.Panel
    Friend WithEvents prm_IM0_HardwareRevision As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prm_IM0_SerialNumber As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prm_IM0_OrderID As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prm_IM0_ManufacturerID As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prm_IM0_Header As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents pnlIM0_SoftwareRevision As System.Windows.Forms.Panel
    Friend WithEvents lblIM0_SoftwareRevision As System.Windows.Forms.Label
    Friend WithEvents prm_IM0_RevCounter As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents pnlIM0_ProfileSpecType As System.Windows.Forms.Panel
    Friend WithEvents lblIM0_ProfileSpecType As System.Windows.Forms.Label
    Friend WithEvents prmIM0_ProfileSpecType_2 As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prmIM0_ProfileSpecType_1 As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents pnlIM0_IMVersion As System.Windows.Forms.Panel
    Friend WithEvents lbllIM0_IMVersion As System.Windows.Forms.Label
    Friend WithEvents prmIM0_IMVersion_2 As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prmIM0_IMVersion_1 As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prmIM0_SoftwareRevision_3 As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prmIM0_SoftwareRevision_2 As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prmIM0_SoftwareRevision_1 As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prm_IM0_IMSupported As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prmIM0_SoftwareRevision_4 As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents lblFooter As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents prm_IM0_ProfileID As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents pnlIM1 As System.Windows.Forms.Panel
    Friend WithEvents prm_IM1_TagLocation As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prm_IM1_TagFunction As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prm_IM1_Header As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents pnlIM2 As System.Windows.Forms.Panel
    Friend WithEvents pnlIM3 As System.Windows.Forms.Panel
    Friend WithEvents prm_IM2_InstallationDate As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prm_IM2_Header As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prm_IM3_Descriptor As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prm_IM3_Header As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents pnlPA_IM0 As System.Windows.Forms.Panel
    Friend WithEvents prmPA_IM0_IMSupported As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents lblPA_IM0_IMVersion As System.Windows.Forms.Label
    Friend WithEvents prmPA_IM0_IMVersion_2 As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prmPA_IM0_IMVersion_1 As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prmPA_IM0_SoftwareRevision As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prmPA_IM0_HardwareRevision As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents prmPA_IM0_Header As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents pnlPA_IM0_IMVersion As System.Windows.Forms.Panel
End Class
