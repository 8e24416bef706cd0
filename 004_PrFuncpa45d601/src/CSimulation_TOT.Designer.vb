<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CSimulation_TOT
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub


    'Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeader = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnWriteRead = New JALDETO.GUI.Controls.CJaldetoButton
        Me.btnWrite = New JALDETO.GUI.Controls.CJaldetoButton
        Me.btnRead = New JALDETO.GUI.Controls.CJaldetoButton
        Me.pnlSim = New System.Windows.Forms.Panel
        Me.lblTimeDiffUnit = New System.Windows.Forms.Label
        Me.lblTmeDiff = New System.Windows.Forms.Label
        Me.txtTimeDiff = New System.Windows.Forms.TextBox
        Me.cbxSimEnable = New System.Windows.Forms.ComboBox
        Me.lblSimEnable = New System.Windows.Forms.Label
        Me.lblSimulationData = New System.Windows.Forms.Label
        Me.cbxSimStatus = New System.Windows.Forms.ComboBox
        Me.lblSimStatus = New System.Windows.Forms.Label
        Me.cbxSimQuality = New System.Windows.Forms.ComboBox
        Me.lblSimQuality = New System.Windows.Forms.Label
        Me.lblSimValUnit = New System.Windows.Forms.Label
        Me.txtSimValue = New System.Windows.Forms.TextBox
        Me.lblSimVal = New System.Windows.Forms.Label
        Me.pnlAI_OUT = New System.Windows.Forms.Panel
        Me.lblTOT_OUT = New System.Windows.Forms.Label
        Me.cbxTOT_OUT_Status = New System.Windows.Forms.ComboBox
        Me.lblTOT_OUT_Status = New System.Windows.Forms.Label
        Me.cbxTOT_OUT_Quality = New System.Windows.Forms.ComboBox
        Me.lblTOT_OUT_Quality = New System.Windows.Forms.Label
        Me.lblTOT_OUT_Unit = New System.Windows.Forms.Label
        Me.txtTOT_OUT_Val = New System.Windows.Forms.TextBox
        Me.lblTOT_OUT_Val = New System.Windows.Forms.Label
        Me.pnlTOT_Config = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cbxTotFunction = New System.Windows.Forms.ComboBox
        Me.lblSetTot = New System.Windows.Forms.Label
        Me.cbxModeTot = New System.Windows.Forms.ComboBox
        Me.lblModeTot = New System.Windows.Forms.Label
        Me.lblTOT_Settings = New System.Windows.Forms.Label
        Me.lblFailSafeVal_Unit = New System.Windows.Forms.Label
        Me.txtPresetTotVal = New System.Windows.Forms.TextBox
        Me.lblPresetTot = New System.Windows.Forms.Label
        Me.cbxFailTot = New System.Windows.Forms.ComboBox
        Me.lblFailTot = New System.Windows.Forms.Label
        Me.lblTOT_Config = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblWarning = New System.Windows.Forms.Label
        Me.lblAlarm = New System.Windows.Forms.Label
        Me.txtLoLoVal = New System.Windows.Forms.TextBox
        Me.txtLoVal = New System.Windows.Forms.TextBox
        Me.lblLo_Unit = New System.Windows.Forms.Label
        Me.txtHiVal = New System.Windows.Forms.TextBox
        Me.lblLoLim = New System.Windows.Forms.Label
        Me.lblLimits = New System.Windows.Forms.Label
        Me.lblHiHi_Unit = New System.Windows.Forms.Label
        Me.txtHiHiVal = New System.Windows.Forms.TextBox
        Me.lblHiLim = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.cbxTOT_TargetMode = New System.Windows.Forms.ComboBox
        Me.lblTOT_TargetMode = New System.Windows.Forms.Label
        Me.cbxTOT_ActualMode = New System.Windows.Forms.ComboBox
        Me.lblTOT_ActualMode = New System.Windows.Forms.Label
        Me.lblTOT_Mode = New System.Windows.Forms.Label
        Me.pnlSim.SuspendLayout()
        Me.pnlAI_OUT.SuspendLayout()
        Me.pnlTOT_Config.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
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
        Me.lblHeader.Size = New System.Drawing.Size(734, 32)
        Me.lblHeader.TabIndex = 16
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 592)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(734, 80)
        Me.Label2.TabIndex = 17
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnWriteRead
        '
        Me.btnWriteRead.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnWriteRead.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnWriteRead.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnWriteRead.Location = New System.Drawing.Point(40, 621)
        Me.btnWriteRead.Name = "btnWriteRead"
        Me.btnWriteRead.ParentBackColorWhite = False
        Me.btnWriteRead.Size = New System.Drawing.Size(216, 28)
        Me.btnWriteRead.TabIndex = 29
        Me.btnWriteRead.Text = "Write and then Read"
        Me.btnWriteRead.TranslatorKey = Nothing
        Me.btnWriteRead.UseVisualStyleBackColor = False
        '
        'btnWrite
        '
        Me.btnWrite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnWrite.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnWrite.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(452, 621)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.ParentBackColorWhite = False
        Me.btnWrite.Size = New System.Drawing.Size(138, 28)
        Me.btnWrite.TabIndex = 28
        Me.btnWrite.Text = "Write"
        Me.btnWrite.TranslatorKey = Nothing
        Me.btnWrite.UseVisualStyleBackColor = False
        '
        'btnRead
        '
        Me.btnRead.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRead.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnRead.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnRead.Location = New System.Drawing.Point(308, 621)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.ParentBackColorWhite = False
        Me.btnRead.Size = New System.Drawing.Size(138, 28)
        Me.btnRead.TabIndex = 27
        Me.btnRead.Text = "Read"
        Me.btnRead.TranslatorKey = Nothing
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'pnlSim
        '
        Me.pnlSim.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSim.Controls.Add(Me.lblTimeDiffUnit)
        Me.pnlSim.Controls.Add(Me.lblTmeDiff)
        Me.pnlSim.Controls.Add(Me.txtTimeDiff)
        Me.pnlSim.Controls.Add(Me.cbxSimEnable)
        Me.pnlSim.Controls.Add(Me.lblSimEnable)
        Me.pnlSim.Controls.Add(Me.lblSimulationData)
        Me.pnlSim.Controls.Add(Me.cbxSimStatus)
        Me.pnlSim.Controls.Add(Me.lblSimStatus)
        Me.pnlSim.Controls.Add(Me.cbxSimQuality)
        Me.pnlSim.Controls.Add(Me.lblSimQuality)
        Me.pnlSim.Controls.Add(Me.lblSimValUnit)
        Me.pnlSim.Controls.Add(Me.txtSimValue)
        Me.pnlSim.Controls.Add(Me.lblSimVal)
        Me.pnlSim.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlSim.Location = New System.Drawing.Point(8, 40)
        Me.pnlSim.Name = "pnlSim"
        Me.pnlSim.Size = New System.Drawing.Size(354, 192)
        Me.pnlSim.TabIndex = 40
        '
        'lblTimeDiffUnit
        '
        Me.lblTimeDiffUnit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeDiffUnit.Location = New System.Drawing.Point(241, 127)
        Me.lblTimeDiffUnit.Name = "lblTimeDiffUnit"
        Me.lblTimeDiffUnit.Size = New System.Drawing.Size(96, 16)
        Me.lblTimeDiffUnit.TabIndex = 13
        Me.lblTimeDiffUnit.Text = "mks"
        '
        'lblTmeDiff
        '
        Me.lblTmeDiff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTmeDiff.Location = New System.Drawing.Point(8, 124)
        Me.lblTmeDiff.Name = "lblTmeDiff"
        Me.lblTmeDiff.Size = New System.Drawing.Size(96, 21)
        Me.lblTmeDiff.TabIndex = 12
        Me.lblTmeDiff.Text = "Time Difference"
        '
        'txtTimeDiff
        '
        Me.txtTimeDiff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtTimeDiff.Location = New System.Drawing.Point(113, 124)
        Me.txtTimeDiff.Name = "txtTimeDiff"
        Me.txtTimeDiff.Size = New System.Drawing.Size(119, 21)
        Me.txtTimeDiff.TabIndex = 11
        Me.txtTimeDiff.Text = "Unsigned 32"
        '
        'cbxSimEnable
        '
        Me.cbxSimEnable.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxSimEnable.Location = New System.Drawing.Point(113, 156)
        Me.cbxSimEnable.Name = "cbxSimEnable"
        Me.cbxSimEnable.Size = New System.Drawing.Size(231, 23)
        Me.cbxSimEnable.TabIndex = 10
        '
        'lblSimEnable
        '
        Me.lblSimEnable.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimEnable.Location = New System.Drawing.Point(8, 156)
        Me.lblSimEnable.Name = "lblSimEnable"
        Me.lblSimEnable.Size = New System.Drawing.Size(96, 21)
        Me.lblSimEnable.TabIndex = 9
        Me.lblSimEnable.Text = "Simulation"
        '
        'lblSimulationData
        '
        Me.lblSimulationData.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblSimulationData.Location = New System.Drawing.Point(0, 9)
        Me.lblSimulationData.Name = "lblSimulationData"
        Me.lblSimulationData.Size = New System.Drawing.Size(304, 21)
        Me.lblSimulationData.TabIndex = 8
        Me.lblSimulationData.Text = "Simulation Data"
        Me.lblSimulationData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxSimStatus
        '
        Me.cbxSimStatus.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxSimStatus.Location = New System.Drawing.Point(113, 94)
        Me.cbxSimStatus.Name = "cbxSimStatus"
        Me.cbxSimStatus.Size = New System.Drawing.Size(231, 23)
        Me.cbxSimStatus.TabIndex = 6
        '
        'lblSimStatus
        '
        Me.lblSimStatus.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimStatus.Location = New System.Drawing.Point(8, 94)
        Me.lblSimStatus.Name = "lblSimStatus"
        Me.lblSimStatus.Size = New System.Drawing.Size(96, 21)
        Me.lblSimStatus.TabIndex = 5
        Me.lblSimStatus.Text = "Status"
        '
        'cbxSimQuality
        '
        Me.cbxSimQuality.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxSimQuality.Location = New System.Drawing.Point(113, 64)
        Me.cbxSimQuality.Name = "cbxSimQuality"
        Me.cbxSimQuality.Size = New System.Drawing.Size(231, 23)
        Me.cbxSimQuality.TabIndex = 4
        '
        'lblSimQuality
        '
        Me.lblSimQuality.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimQuality.Location = New System.Drawing.Point(8, 64)
        Me.lblSimQuality.Name = "lblSimQuality"
        Me.lblSimQuality.Size = New System.Drawing.Size(96, 21)
        Me.lblSimQuality.TabIndex = 3
        Me.lblSimQuality.Text = "Quality"
        '
        'lblSimValUnit
        '
        Me.lblSimValUnit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimValUnit.Location = New System.Drawing.Point(241, 38)
        Me.lblSimValUnit.Name = "lblSimValUnit"
        Me.lblSimValUnit.Size = New System.Drawing.Size(96, 21)
        Me.lblSimValUnit.TabIndex = 2
        Me.lblSimValUnit.Text = "kg/mks"
        '
        'txtSimValue
        '
        Me.txtSimValue.Location = New System.Drawing.Point(113, 37)
        Me.txtSimValue.Name = "txtSimValue"
        Me.txtSimValue.Size = New System.Drawing.Size(119, 21)
        Me.txtSimValue.TabIndex = 1
        Me.txtSimValue.Text = "Float"
        '
        'lblSimVal
        '
        Me.lblSimVal.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimVal.Location = New System.Drawing.Point(8, 37)
        Me.lblSimVal.Name = "lblSimVal"
        Me.lblSimVal.Size = New System.Drawing.Size(96, 21)
        Me.lblSimVal.TabIndex = 0
        Me.lblSimVal.Text = "Value"
        '
        'pnlAI_OUT
        '
        Me.pnlAI_OUT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAI_OUT.Controls.Add(Me.lblTOT_OUT)
        Me.pnlAI_OUT.Controls.Add(Me.cbxTOT_OUT_Status)
        Me.pnlAI_OUT.Controls.Add(Me.lblTOT_OUT_Status)
        Me.pnlAI_OUT.Controls.Add(Me.cbxTOT_OUT_Quality)
        Me.pnlAI_OUT.Controls.Add(Me.lblTOT_OUT_Quality)
        Me.pnlAI_OUT.Controls.Add(Me.lblTOT_OUT_Unit)
        Me.pnlAI_OUT.Controls.Add(Me.txtTOT_OUT_Val)
        Me.pnlAI_OUT.Controls.Add(Me.lblTOT_OUT_Val)
        Me.pnlAI_OUT.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlAI_OUT.Location = New System.Drawing.Point(368, 40)
        Me.pnlAI_OUT.Name = "pnlAI_OUT"
        Me.pnlAI_OUT.Size = New System.Drawing.Size(354, 192)
        Me.pnlAI_OUT.TabIndex = 41
        '
        'lblTOT_OUT
        '
        Me.lblTOT_OUT.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblTOT_OUT.Location = New System.Drawing.Point(0, 9)
        Me.lblTOT_OUT.Name = "lblTOT_OUT"
        Me.lblTOT_OUT.Size = New System.Drawing.Size(304, 21)
        Me.lblTOT_OUT.TabIndex = 8
        Me.lblTOT_OUT.Text = "Totalizer OUT"
        Me.lblTOT_OUT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxTOT_OUT_Status
        '
        Me.cbxTOT_OUT_Status.Enabled = False
        Me.cbxTOT_OUT_Status.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxTOT_OUT_Status.Location = New System.Drawing.Point(113, 94)
        Me.cbxTOT_OUT_Status.Name = "cbxTOT_OUT_Status"
        Me.cbxTOT_OUT_Status.Size = New System.Drawing.Size(231, 23)
        Me.cbxTOT_OUT_Status.TabIndex = 6
        '
        'lblTOT_OUT_Status
        '
        Me.lblTOT_OUT_Status.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOT_OUT_Status.Location = New System.Drawing.Point(8, 95)
        Me.lblTOT_OUT_Status.Name = "lblTOT_OUT_Status"
        Me.lblTOT_OUT_Status.Size = New System.Drawing.Size(96, 21)
        Me.lblTOT_OUT_Status.TabIndex = 5
        Me.lblTOT_OUT_Status.Text = "Status"
        '
        'cbxTOT_OUT_Quality
        '
        Me.cbxTOT_OUT_Quality.Enabled = False
        Me.cbxTOT_OUT_Quality.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxTOT_OUT_Quality.Location = New System.Drawing.Point(113, 64)
        Me.cbxTOT_OUT_Quality.Name = "cbxTOT_OUT_Quality"
        Me.cbxTOT_OUT_Quality.Size = New System.Drawing.Size(231, 23)
        Me.cbxTOT_OUT_Quality.TabIndex = 4
        Me.cbxTOT_OUT_Quality.Text = "Good: unacknowledged block alarm"
        '
        'lblTOT_OUT_Quality
        '
        Me.lblTOT_OUT_Quality.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOT_OUT_Quality.Location = New System.Drawing.Point(8, 65)
        Me.lblTOT_OUT_Quality.Name = "lblTOT_OUT_Quality"
        Me.lblTOT_OUT_Quality.Size = New System.Drawing.Size(96, 21)
        Me.lblTOT_OUT_Quality.TabIndex = 3
        Me.lblTOT_OUT_Quality.Text = "Quality"
        '
        'lblTOT_OUT_Unit
        '
        Me.lblTOT_OUT_Unit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOT_OUT_Unit.Location = New System.Drawing.Point(240, 39)
        Me.lblTOT_OUT_Unit.Name = "lblTOT_OUT_Unit"
        Me.lblTOT_OUT_Unit.Size = New System.Drawing.Size(96, 21)
        Me.lblTOT_OUT_Unit.TabIndex = 2
        Me.lblTOT_OUT_Unit.Text = "kg"
        '
        'txtTOT_OUT_Val
        '
        Me.txtTOT_OUT_Val.Enabled = False
        Me.txtTOT_OUT_Val.Location = New System.Drawing.Point(113, 37)
        Me.txtTOT_OUT_Val.Name = "txtTOT_OUT_Val"
        Me.txtTOT_OUT_Val.Size = New System.Drawing.Size(119, 21)
        Me.txtTOT_OUT_Val.TabIndex = 1
        Me.txtTOT_OUT_Val.Text = "Float"
        '
        'lblTOT_OUT_Val
        '
        Me.lblTOT_OUT_Val.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOT_OUT_Val.Location = New System.Drawing.Point(8, 38)
        Me.lblTOT_OUT_Val.Name = "lblTOT_OUT_Val"
        Me.lblTOT_OUT_Val.Size = New System.Drawing.Size(96, 21)
        Me.lblTOT_OUT_Val.TabIndex = 0
        Me.lblTOT_OUT_Val.Text = "Value"
        '
        'pnlTOT_Config
        '
        Me.pnlTOT_Config.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTOT_Config.Controls.Add(Me.Panel1)
        Me.pnlTOT_Config.Controls.Add(Me.lblTOT_Config)
        Me.pnlTOT_Config.Controls.Add(Me.Panel2)
        Me.pnlTOT_Config.Controls.Add(Me.Panel3)
        Me.pnlTOT_Config.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlTOT_Config.Location = New System.Drawing.Point(8, 246)
        Me.pnlTOT_Config.Name = "pnlTOT_Config"
        Me.pnlTOT_Config.Size = New System.Drawing.Size(716, 338)
        Me.pnlTOT_Config.TabIndex = 42
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.cbxTotFunction)
        Me.Panel1.Controls.Add(Me.lblSetTot)
        Me.Panel1.Controls.Add(Me.cbxModeTot)
        Me.Panel1.Controls.Add(Me.lblModeTot)
        Me.Panel1.Controls.Add(Me.lblTOT_Settings)
        Me.Panel1.Controls.Add(Me.lblFailSafeVal_Unit)
        Me.Panel1.Controls.Add(Me.txtPresetTotVal)
        Me.Panel1.Controls.Add(Me.lblPresetTot)
        Me.Panel1.Controls.Add(Me.cbxFailTot)
        Me.Panel1.Controls.Add(Me.lblFailTot)
        Me.Panel1.Location = New System.Drawing.Point(-1, 108)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(716, 144)
        Me.Panel1.TabIndex = 53
        '
        'cbxTotFunction
        '
        Me.cbxTotFunction.Enabled = False
        Me.cbxTotFunction.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxTotFunction.Location = New System.Drawing.Point(234, 27)
        Me.cbxTotFunction.Name = "cbxTotFunction"
        Me.cbxTotFunction.Size = New System.Drawing.Size(231, 23)
        Me.cbxTotFunction.TabIndex = 61
        '
        'lblSetTot
        '
        Me.lblSetTot.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetTot.Location = New System.Drawing.Point(8, 53)
        Me.lblSetTot.Name = "lblSetTot"
        Me.lblSetTot.Size = New System.Drawing.Size(220, 21)
        Me.lblSetTot.TabIndex = 60
        Me.lblSetTot.Text = "Mode"
        '
        'cbxModeTot
        '
        Me.cbxModeTot.Enabled = False
        Me.cbxModeTot.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxModeTot.Location = New System.Drawing.Point(234, 53)
        Me.cbxModeTot.Name = "cbxModeTot"
        Me.cbxModeTot.Size = New System.Drawing.Size(231, 23)
        Me.cbxModeTot.TabIndex = 59
        '
        'lblModeTot
        '
        Me.lblModeTot.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModeTot.Location = New System.Drawing.Point(8, 27)
        Me.lblModeTot.Name = "lblModeTot"
        Me.lblModeTot.Size = New System.Drawing.Size(225, 21)
        Me.lblModeTot.TabIndex = 58
        Me.lblModeTot.Text = "Totalizer Function"
        '
        'lblTOT_Settings
        '
        Me.lblTOT_Settings.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblTOT_Settings.Location = New System.Drawing.Point(10, 0)
        Me.lblTOT_Settings.Name = "lblTOT_Settings"
        Me.lblTOT_Settings.Size = New System.Drawing.Size(128, 21)
        Me.lblTOT_Settings.TabIndex = 57
        Me.lblTOT_Settings.Text = "Settings"
        Me.lblTOT_Settings.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFailSafeVal_Unit
        '
        Me.lblFailSafeVal_Unit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFailSafeVal_Unit.Location = New System.Drawing.Point(481, 106)
        Me.lblFailSafeVal_Unit.Name = "lblFailSafeVal_Unit"
        Me.lblFailSafeVal_Unit.Size = New System.Drawing.Size(75, 21)
        Me.lblFailSafeVal_Unit.TabIndex = 56
        Me.lblFailSafeVal_Unit.Text = "kg"
        '
        'txtPresetTotVal
        '
        Me.txtPresetTotVal.Enabled = False
        Me.txtPresetTotVal.Location = New System.Drawing.Point(234, 105)
        Me.txtPresetTotVal.Name = "txtPresetTotVal"
        Me.txtPresetTotVal.Size = New System.Drawing.Size(231, 21)
        Me.txtPresetTotVal.TabIndex = 55
        Me.txtPresetTotVal.Text = "Float"
        '
        'lblPresetTot
        '
        Me.lblPresetTot.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPresetTot.Location = New System.Drawing.Point(8, 105)
        Me.lblPresetTot.Name = "lblPresetTot"
        Me.lblPresetTot.Size = New System.Drawing.Size(220, 21)
        Me.lblPresetTot.TabIndex = 54
        Me.lblPresetTot.Text = "Preset Value"
        '
        'cbxFailTot
        '
        Me.cbxFailTot.Enabled = False
        Me.cbxFailTot.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxFailTot.Location = New System.Drawing.Point(234, 79)
        Me.cbxFailTot.Name = "cbxFailTot"
        Me.cbxFailTot.Size = New System.Drawing.Size(231, 23)
        Me.cbxFailTot.TabIndex = 53
        Me.cbxFailTot.Text = "MEMORY"
        '
        'lblFailTot
        '
        Me.lblFailTot.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFailTot.Location = New System.Drawing.Point(8, 79)
        Me.lblFailTot.Name = "lblFailTot"
        Me.lblFailTot.Size = New System.Drawing.Size(220, 21)
        Me.lblFailTot.TabIndex = 52
        Me.lblFailTot.Text = "Fail Safe Mode"
        '
        'lblTOT_Config
        '
        Me.lblTOT_Config.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblTOT_Config.Location = New System.Drawing.Point(0, 12)
        Me.lblTOT_Config.Name = "lblTOT_Config"
        Me.lblTOT_Config.Size = New System.Drawing.Size(600, 21)
        Me.lblTOT_Config.TabIndex = 9
        Me.lblTOT_Config.Text = "Totalizer Configuration"
        Me.lblTOT_Config.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblWarning)
        Me.Panel2.Controls.Add(Me.lblAlarm)
        Me.Panel2.Controls.Add(Me.txtLoLoVal)
        Me.Panel2.Controls.Add(Me.txtLoVal)
        Me.Panel2.Controls.Add(Me.lblLo_Unit)
        Me.Panel2.Controls.Add(Me.txtHiVal)
        Me.Panel2.Controls.Add(Me.lblLoLim)
        Me.Panel2.Controls.Add(Me.lblLimits)
        Me.Panel2.Controls.Add(Me.lblHiHi_Unit)
        Me.Panel2.Controls.Add(Me.txtHiHiVal)
        Me.Panel2.Controls.Add(Me.lblHiLim)
        Me.Panel2.Location = New System.Drawing.Point(-1, 255)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(716, 89)
        Me.Panel2.TabIndex = 28
        '
        'lblWarning
        '
        Me.lblWarning.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.Location = New System.Drawing.Point(218, 2)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(166, 21)
        Me.lblWarning.TabIndex = 49
        Me.lblWarning.Text = "Warning"
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAlarm
        '
        Me.lblAlarm.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlarm.Location = New System.Drawing.Point(436, 2)
        Me.lblAlarm.Name = "lblAlarm"
        Me.lblAlarm.Size = New System.Drawing.Size(164, 21)
        Me.lblAlarm.TabIndex = 48
        Me.lblAlarm.Text = "Alarm"
        Me.lblAlarm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLoLoVal
        '
        Me.txtLoLoVal.Enabled = False
        Me.txtLoLoVal.Location = New System.Drawing.Point(412, 50)
        Me.txtLoLoVal.Name = "txtLoLoVal"
        Me.txtLoLoVal.Size = New System.Drawing.Size(200, 21)
        Me.txtLoLoVal.TabIndex = 47
        Me.txtLoLoVal.Text = "Float"
        '
        'txtLoVal
        '
        Me.txtLoVal.Enabled = False
        Me.txtLoVal.Location = New System.Drawing.Point(206, 50)
        Me.txtLoVal.Name = "txtLoVal"
        Me.txtLoVal.Size = New System.Drawing.Size(200, 21)
        Me.txtLoVal.TabIndex = 44
        Me.txtLoVal.Text = "Float"
        '
        'lblLo_Unit
        '
        Me.lblLo_Unit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLo_Unit.Location = New System.Drawing.Point(660, 53)
        Me.lblLo_Unit.Name = "lblLo_Unit"
        Me.lblLo_Unit.Size = New System.Drawing.Size(96, 21)
        Me.lblLo_Unit.TabIndex = 41
        Me.lblLo_Unit.Text = "kg"
        '
        'txtHiVal
        '
        Me.txtHiVal.Enabled = False
        Me.txtHiVal.Location = New System.Drawing.Point(206, 24)
        Me.txtHiVal.Name = "txtHiVal"
        Me.txtHiVal.Size = New System.Drawing.Size(200, 21)
        Me.txtHiVal.TabIndex = 40
        Me.txtHiVal.Text = "Float"
        '
        'lblLoLim
        '
        Me.lblLoLim.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoLim.Location = New System.Drawing.Point(8, 53)
        Me.lblLoLim.Name = "lblLoLim"
        Me.lblLoLim.Size = New System.Drawing.Size(192, 21)
        Me.lblLoLim.TabIndex = 39
        Me.lblLoLim.Text = "Low Limits"
        '
        'lblLimits
        '
        Me.lblLimits.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblLimits.Location = New System.Drawing.Point(10, 0)
        Me.lblLimits.Name = "lblLimits"
        Me.lblLimits.Size = New System.Drawing.Size(118, 21)
        Me.lblLimits.TabIndex = 36
        Me.lblLimits.Text = "Limits"
        Me.lblLimits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHiHi_Unit
        '
        Me.lblHiHi_Unit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHiHi_Unit.Location = New System.Drawing.Point(658, 27)
        Me.lblHiHi_Unit.Name = "lblHiHi_Unit"
        Me.lblHiHi_Unit.Size = New System.Drawing.Size(96, 21)
        Me.lblHiHi_Unit.TabIndex = 26
        Me.lblHiHi_Unit.Text = "kg"
        '
        'txtHiHiVal
        '
        Me.txtHiHiVal.Enabled = False
        Me.txtHiHiVal.Location = New System.Drawing.Point(412, 24)
        Me.txtHiHiVal.Name = "txtHiHiVal"
        Me.txtHiHiVal.Size = New System.Drawing.Size(200, 21)
        Me.txtHiHiVal.TabIndex = 25
        Me.txtHiHiVal.Text = "Float"
        '
        'lblHiLim
        '
        Me.lblHiLim.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHiLim.Location = New System.Drawing.Point(8, 27)
        Me.lblHiLim.Name = "lblHiLim"
        Me.lblHiLim.Size = New System.Drawing.Size(192, 21)
        Me.lblHiLim.TabIndex = 24
        Me.lblHiLim.Text = "High Limits"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.cbxTOT_TargetMode)
        Me.Panel3.Controls.Add(Me.lblTOT_TargetMode)
        Me.Panel3.Controls.Add(Me.cbxTOT_ActualMode)
        Me.Panel3.Controls.Add(Me.lblTOT_ActualMode)
        Me.Panel3.Controls.Add(Me.lblTOT_Mode)
        Me.Panel3.Location = New System.Drawing.Point(-1, 41)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(716, 63)
        Me.Panel3.TabIndex = 26
        '
        'cbxTOT_TargetMode
        '
        Me.cbxTOT_TargetMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxTOT_TargetMode.Location = New System.Drawing.Point(412, 27)
        Me.cbxTOT_TargetMode.Name = "cbxTOT_TargetMode"
        Me.cbxTOT_TargetMode.Size = New System.Drawing.Size(231, 23)
        Me.cbxTOT_TargetMode.TabIndex = 40
        '
        'lblTOT_TargetMode
        '
        Me.lblTOT_TargetMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOT_TargetMode.Location = New System.Drawing.Point(412, 4)
        Me.lblTOT_TargetMode.Name = "lblTOT_TargetMode"
        Me.lblTOT_TargetMode.Size = New System.Drawing.Size(231, 21)
        Me.lblTOT_TargetMode.TabIndex = 39
        Me.lblTOT_TargetMode.Text = "Target"
        Me.lblTOT_TargetMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxTOT_ActualMode
        '
        Me.cbxTOT_ActualMode.Enabled = False
        Me.cbxTOT_ActualMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxTOT_ActualMode.Location = New System.Drawing.Point(144, 27)
        Me.cbxTOT_ActualMode.Name = "cbxTOT_ActualMode"
        Me.cbxTOT_ActualMode.Size = New System.Drawing.Size(231, 23)
        Me.cbxTOT_ActualMode.TabIndex = 38
        '
        'lblTOT_ActualMode
        '
        Me.lblTOT_ActualMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOT_ActualMode.Location = New System.Drawing.Point(133, 4)
        Me.lblTOT_ActualMode.Name = "lblTOT_ActualMode"
        Me.lblTOT_ActualMode.Size = New System.Drawing.Size(231, 21)
        Me.lblTOT_ActualMode.TabIndex = 37
        Me.lblTOT_ActualMode.Text = "Actual "
        Me.lblTOT_ActualMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTOT_Mode
        '
        Me.lblTOT_Mode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblTOT_Mode.Location = New System.Drawing.Point(8, 0)
        Me.lblTOT_Mode.Name = "lblTOT_Mode"
        Me.lblTOT_Mode.Size = New System.Drawing.Size(128, 21)
        Me.lblTOT_Mode.TabIndex = 36
        Me.lblTOT_Mode.Text = "Mode"
        Me.lblTOT_Mode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CSimulation_TOT
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(728, 672)
        Me.Controls.Add(Me.pnlTOT_Config)
        Me.Controls.Add(Me.pnlAI_OUT)
        Me.Controls.Add(Me.pnlSim)
        Me.Controls.Add(Me.btnWriteRead)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblHeader)
        Me.Name = "CSimulation_TOT"
        Me.Size = New System.Drawing.Size(734, 672)
        Me.pnlSim.ResumeLayout(False)
        Me.pnlSim.PerformLayout()
        Me.pnlAI_OUT.ResumeLayout(False)
        Me.pnlAI_OUT.PerformLayout()
        Me.pnlTOT_Config.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnWriteRead As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents btnWrite As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents btnRead As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents pnlSim As System.Windows.Forms.Panel
    Friend WithEvents cbxSimEnable As System.Windows.Forms.ComboBox
    Friend WithEvents lblSimEnable As System.Windows.Forms.Label
    Friend WithEvents lblSimulationData As System.Windows.Forms.Label
    Friend WithEvents cbxSimStatus As System.Windows.Forms.ComboBox
    Friend WithEvents cbxSimQuality As System.Windows.Forms.ComboBox
    Friend WithEvents lblSimQuality As System.Windows.Forms.Label
    Friend WithEvents lblSimValUnit As System.Windows.Forms.Label
    Friend WithEvents lblSimVal As System.Windows.Forms.Label
    Friend WithEvents pnlAI_OUT As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents lblAlarm As System.Windows.Forms.Label
    Friend WithEvents txtLoLoVal As System.Windows.Forms.TextBox
    Friend WithEvents txtLoVal As System.Windows.Forms.TextBox
    Friend WithEvents lblLo_Unit As System.Windows.Forms.Label
    Friend WithEvents txtHiVal As System.Windows.Forms.TextBox
    Friend WithEvents lblLoLim As System.Windows.Forms.Label
    Friend WithEvents lblLimits As System.Windows.Forms.Label
    Friend WithEvents lblHiHi_Unit As System.Windows.Forms.Label
    Friend WithEvents txtHiHiVal As System.Windows.Forms.TextBox
    Friend WithEvents lblHiLim As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblFailSafeVal_Unit As System.Windows.Forms.Label
    Friend WithEvents txtPresetTotVal As System.Windows.Forms.TextBox
    Friend WithEvents lblPresetTot As System.Windows.Forms.Label
    Friend WithEvents cbxFailTot As System.Windows.Forms.ComboBox
    Friend WithEvents lblFailTot As System.Windows.Forms.Label
    Friend WithEvents cbxTOT_OUT_Status As System.Windows.Forms.ComboBox
    Friend WithEvents lblTOT_OUT_Status As System.Windows.Forms.Label
    Friend WithEvents cbxTOT_OUT_Quality As System.Windows.Forms.ComboBox
    Friend WithEvents lblTOT_OUT_Quality As System.Windows.Forms.Label
    Friend WithEvents lblTOT_OUT_Unit As System.Windows.Forms.Label
    Friend WithEvents txtTOT_OUT_Val As System.Windows.Forms.TextBox
    Friend WithEvents lblTOT_OUT_Val As System.Windows.Forms.Label
    Friend WithEvents cbxTOT_TargetMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblTOT_TargetMode As System.Windows.Forms.Label
    Friend WithEvents cbxTOT_ActualMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblTOT_ActualMode As System.Windows.Forms.Label
    Friend WithEvents lblTOT_Mode As System.Windows.Forms.Label
    Friend WithEvents lblTOT_Settings As System.Windows.Forms.Label
    Friend WithEvents lblSetTot As System.Windows.Forms.Label
    Friend WithEvents cbxModeTot As System.Windows.Forms.ComboBox
    Friend WithEvents lblModeTot As System.Windows.Forms.Label
    Friend WithEvents lblTmeDiff As System.Windows.Forms.Label
    Friend WithEvents lblSimStatus As System.Windows.Forms.Label
    Friend WithEvents lblTOT_OUT As System.Windows.Forms.Label
    Friend WithEvents lblTOT_Config As System.Windows.Forms.Label
    Friend WithEvents lblTimeDiffUnit As System.Windows.Forms.Label
    Friend WithEvents pnlTOT_Config As System.Windows.Forms.Panel
    Friend WithEvents txtTimeDiff As System.Windows.Forms.TextBox
    Friend WithEvents txtSimValue As System.Windows.Forms.TextBox
    Friend WithEvents cbxTotFunction As System.Windows.Forms.ComboBox
End Class
