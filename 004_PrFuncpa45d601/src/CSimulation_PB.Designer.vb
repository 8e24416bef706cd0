Partial Class CSimulation_PB
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeader = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CJaldetoButton1 = New JALDETO.GUI.Controls.CJaldetoButton
        Me.prm_SimulationMode = New JALDETO.GUI.Controls.CParameterControl
        Me.btnWriteRead = New JALDETO.GUI.Controls.CJaldetoButton
        Me.btnWrite = New JALDETO.GUI.Controls.CJaldetoButton
        Me.btnRead = New JALDETO.GUI.Controls.CJaldetoButton
        Me.pnlDiagExt = New System.Windows.Forms.Panel
        Me.FG_Sim = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.pnlGDC_Status = New System.Windows.Forms.Panel
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.tbx_10_1 = New System.Windows.Forms.TextBox
        Me.tbx_10 = New System.Windows.Forms.TextBox
        Me.tbx_9_1 = New System.Windows.Forms.TextBox
        Me.tbx_9 = New System.Windows.Forms.TextBox
        Me.tbx_8_1 = New System.Windows.Forms.TextBox
        Me.tbx_8 = New System.Windows.Forms.TextBox
        Me.tbx_7_1 = New System.Windows.Forms.TextBox
        Me.tbx_7 = New System.Windows.Forms.TextBox
        Me.tbx_6_1 = New System.Windows.Forms.TextBox
        Me.tbx_6 = New System.Windows.Forms.TextBox
        Me.tbx_5_1 = New System.Windows.Forms.TextBox
        Me.tbx_5 = New System.Windows.Forms.TextBox
        Me.tbx_4_1 = New System.Windows.Forms.TextBox
        Me.tbx_4 = New System.Windows.Forms.TextBox
        Me.tbx_3_1 = New System.Windows.Forms.TextBox
        Me.tbx_3 = New System.Windows.Forms.TextBox
        Me.tbx_2_1 = New System.Windows.Forms.TextBox
        Me.tbx_2 = New System.Windows.Forms.TextBox
        Me.tbx_1_1 = New System.Windows.Forms.TextBox
        Me.tbx_1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblNewValuesNum = New System.Windows.Forms.Label
        Me.lblLongStatus = New System.Windows.Forms.Label
        Me.tbx_0_1 = New System.Windows.Forms.TextBox
        Me.tbx_0 = New System.Windows.Forms.TextBox
        Me.pnlDiagExt.SuspendLayout()
        CType(Me.FG_Sim, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGDC_Status.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeader.BackColor = System.Drawing.Color.FromArgb(203, 225, 241)
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(656, 32)
        Me.lblHeader.TabIndex = 16
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(203, 225, 241)
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 432)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(656, 80)
        Me.Label2.TabIndex = 17
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CJaldetoButton1
        '
        Me.CJaldetoButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CJaldetoButton1.BackColor = System.Drawing.Color.FromArgb(230, 241, 250)
        Me.CJaldetoButton1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CJaldetoButton1.Location = New System.Drawing.Point(384, 464)
        Me.CJaldetoButton1.Name = "CJaldetoButton1"
        Me.CJaldetoButton1.ParentBackColorWhite = False
        Me.CJaldetoButton1.Size = New System.Drawing.Size(144, 24)
        Me.CJaldetoButton1.TabIndex = 23
        Me.CJaldetoButton1.Text = "Update"
        Me.CJaldetoButton1.TranslatorKey = Nothing
        '
        'prm_SimulationMode
        '
        Me.prm_SimulationMode.Caption = "Simulation Mode"
        Me.prm_SimulationMode.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.ComboBox
        Me.prm_SimulationMode.Conversion = 1.0R
        Me.prm_SimulationMode.Edit = ""
        Me.prm_SimulationMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prm_SimulationMode.Location = New System.Drawing.Point(21, 44)
        Me.prm_SimulationMode.Name = "prm_SimulationMode"
        Me.prm_SimulationMode.Size = New System.Drawing.Size(580, 24)
        Me.prm_SimulationMode.Splitter1Pos = 36
        Me.prm_SimulationMode.Splitter2Pos = 11
        Me.prm_SimulationMode.StringLength = 2147483647
        Me.prm_SimulationMode.TabIndex = 26
        Me.prm_SimulationMode.Unit = ""
        '
        'btnWriteRead
        '
        Me.btnWriteRead.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnWriteRead.BackColor = System.Drawing.Color.FromArgb(230, 241, 250)
        Me.btnWriteRead.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnWriteRead.Location = New System.Drawing.Point(40, 461)
        Me.btnWriteRead.Name = "btnWriteRead"
        Me.btnWriteRead.ParentBackColorWhite = False
        Me.btnWriteRead.Size = New System.Drawing.Size(216, 24)
        Me.btnWriteRead.TabIndex = 29
        Me.btnWriteRead.Text = "Write and then Read"
        Me.btnWriteRead.TranslatorKey = Nothing
        '
        'btnWrite
        '
        Me.btnWrite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnWrite.BackColor = System.Drawing.Color.FromArgb(230, 241, 250)
        Me.btnWrite.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(452, 461)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.ParentBackColorWhite = False
        Me.btnWrite.Size = New System.Drawing.Size(138, 24)
        Me.btnWrite.TabIndex = 28
        Me.btnWrite.Text = "Write"
        Me.btnWrite.TranslatorKey = Nothing
        '
        'btnRead
        '
        Me.btnRead.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRead.BackColor = System.Drawing.Color.FromArgb(230, 241, 250)
        Me.btnRead.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnRead.Location = New System.Drawing.Point(308, 461)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.ParentBackColorWhite = False
        Me.btnRead.Size = New System.Drawing.Size(138, 24)
        Me.btnRead.TabIndex = 27
        Me.btnRead.Text = "Read"
        Me.btnRead.TranslatorKey = Nothing
        '
        'pnlDiagExt
        '
        Me.pnlDiagExt.Controls.Add(Me.FG_Sim)
        Me.pnlDiagExt.Location = New System.Drawing.Point(24, 88)
        Me.pnlDiagExt.Name = "pnlDiagExt"
        Me.pnlDiagExt.Size = New System.Drawing.Size(608, 336)
        Me.pnlDiagExt.TabIndex = 30
        '
        'FG_Sim
        '
        Me.FG_Sim.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FG_Sim.ColumnInfo = "2,0,0,0,0,90,Columns:0{Width:500;AllowSorting:False;Caption:""Name"";AllowDragging:False;AllowMerging:True;AllowEditing:False;}" & vbTab & _
            "1{Width:40;AllowSorting:False;Caption:""Value"";AllowDragging:False;AllowResizing:False;AllowMerging:True;Style:""DataType:System.Boolean;TextAlign:LeftCenter;ImageAlign:CenterCenter;"";}" & vbTab
        Me.FG_Sim.ExtendLastCol = True
        Me.FG_Sim.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FG_Sim.Location = New System.Drawing.Point(0, 0)
        Me.FG_Sim.Name = "FG_Sim"
        Me.FG_Sim.Rows.DefaultSize = 18
        Me.FG_Sim.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FG_Sim.Size = New System.Drawing.Size(600, 328)
        Me.FG_Sim.StyleInfo = "Normal{Font:Arial, 9pt;}" & vbTab & "Alternate{}" & vbTab & _
            "Fixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;BackgroundImageLayout:Hide;}" & vbTab & _
            "Highlight{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & "Focus{}" & vbTab & "Editor{}" & vbTab & _
            "Search{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & "Frozen{BackColor:Beige;}" & vbTab & "NewRow{}" & vbTab & _
            "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & vbTab & "SelectedColumnHeader{}" & vbTab & _
            "SelectedRowHeader{}" & vbTab & "GrandTotal{BackColor:Black;ForeColor:White;}" & vbTab & _
            "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
            "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab
        Me.FG_Sim.TabIndex = 22
        '
        'pnlGDC_Status
        '
        Me.pnlGDC_Status.Controls.Add(Me.Label12)
        Me.pnlGDC_Status.Controls.Add(Me.Label10)
        Me.pnlGDC_Status.Controls.Add(Me.Label11)
        Me.pnlGDC_Status.Controls.Add(Me.Label8)
        Me.pnlGDC_Status.Controls.Add(Me.Label9)
        Me.pnlGDC_Status.Controls.Add(Me.Label6)
        Me.pnlGDC_Status.Controls.Add(Me.Label7)
        Me.pnlGDC_Status.Controls.Add(Me.Label4)
        Me.pnlGDC_Status.Controls.Add(Me.Label5)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_10_1)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_10)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_9_1)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_9)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_8_1)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_8)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_7_1)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_7)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_6_1)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_6)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_5_1)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_5)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_4_1)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_4)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_3_1)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_3)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_2_1)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_2)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_1_1)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_1)
        Me.pnlGDC_Status.Controls.Add(Me.Label3)
        Me.pnlGDC_Status.Controls.Add(Me.Label1)
        Me.pnlGDC_Status.Controls.Add(Me.lblNewValuesNum)
        Me.pnlGDC_Status.Controls.Add(Me.lblLongStatus)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_0_1)
        Me.pnlGDC_Status.Controls.Add(Me.tbx_0)
        Me.pnlGDC_Status.Location = New System.Drawing.Point(24, 88)
        Me.pnlGDC_Status.Name = "pnlGDC_Status"
        Me.pnlGDC_Status.Size = New System.Drawing.Size(608, 336)
        Me.pnlGDC_Status.TabIndex = 31
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(5, 306)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 21)
        Me.Label12.TabIndex = 89
        Me.Label12.Text = "LS 10"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(5, 279)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 21)
        Me.Label10.TabIndex = 88
        Me.Label10.Text = "LS 9"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(5, 252)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 21)
        Me.Label11.TabIndex = 87
        Me.Label11.Text = "LS 8"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(5, 225)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 21)
        Me.Label8.TabIndex = 86
        Me.Label8.Text = "LS 7"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(5, 198)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 21)
        Me.Label9.TabIndex = 85
        Me.Label9.Text = "LS 6"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 171)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.TabIndex = 84
        Me.Label6.Text = "LS 5"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(5, 144)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 83
        Me.Label7.Text = "LS 4"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 21)
        Me.Label4.TabIndex = 82
        Me.Label4.Text = "LS 3"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(5, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 21)
        Me.Label5.TabIndex = 81
        Me.Label5.Text = "LS 2"
        '
        'tbx_10_1
        '
        Me.tbx_10_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_10_1.Location = New System.Drawing.Point(405, 302)
        Me.tbx_10_1.Name = "tbx_10_1"
        Me.tbx_10_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_10_1.TabIndex = 80
        Me.tbx_10_1.Text = "0x0000"
        '
        'tbx_10
        '
        Me.tbx_10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_10.Location = New System.Drawing.Point(250, 302)
        Me.tbx_10.Name = "tbx_10"
        Me.tbx_10.Size = New System.Drawing.Size(104, 21)
        Me.tbx_10.TabIndex = 79
        Me.tbx_10.Text = "0x00000000"
        '
        'tbx_9_1
        '
        Me.tbx_9_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_9_1.Location = New System.Drawing.Point(405, 275)
        Me.tbx_9_1.Name = "tbx_9_1"
        Me.tbx_9_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_9_1.TabIndex = 78
        Me.tbx_9_1.Text = "0x0000"
        '
        'tbx_9
        '
        Me.tbx_9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_9.Location = New System.Drawing.Point(250, 275)
        Me.tbx_9.Name = "tbx_9"
        Me.tbx_9.Size = New System.Drawing.Size(104, 21)
        Me.tbx_9.TabIndex = 77
        Me.tbx_9.Text = "0x00000000"
        '
        'tbx_8_1
        '
        Me.tbx_8_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_8_1.Location = New System.Drawing.Point(405, 248)
        Me.tbx_8_1.Name = "tbx_8_1"
        Me.tbx_8_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_8_1.TabIndex = 76
        Me.tbx_8_1.Text = "0x0000"
        '
        'tbx_8
        '
        Me.tbx_8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_8.Location = New System.Drawing.Point(250, 248)
        Me.tbx_8.Name = "tbx_8"
        Me.tbx_8.Size = New System.Drawing.Size(104, 21)
        Me.tbx_8.TabIndex = 75
        Me.tbx_8.Text = "0x00000000"
        '
        'tbx_7_1
        '
        Me.tbx_7_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_7_1.Location = New System.Drawing.Point(405, 221)
        Me.tbx_7_1.Name = "tbx_7_1"
        Me.tbx_7_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_7_1.TabIndex = 74
        Me.tbx_7_1.Text = "0x0000"
        '
        'tbx_7
        '
        Me.tbx_7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_7.Location = New System.Drawing.Point(250, 221)
        Me.tbx_7.Name = "tbx_7"
        Me.tbx_7.Size = New System.Drawing.Size(104, 21)
        Me.tbx_7.TabIndex = 73
        Me.tbx_7.Text = "0x00000000"
        '
        'tbx_6_1
        '
        Me.tbx_6_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_6_1.Location = New System.Drawing.Point(405, 194)
        Me.tbx_6_1.Name = "tbx_6_1"
        Me.tbx_6_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_6_1.TabIndex = 72
        Me.tbx_6_1.Text = "0x0000"
        '
        'tbx_6
        '
        Me.tbx_6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_6.Location = New System.Drawing.Point(250, 194)
        Me.tbx_6.Name = "tbx_6"
        Me.tbx_6.Size = New System.Drawing.Size(104, 21)
        Me.tbx_6.TabIndex = 71
        Me.tbx_6.Text = "0x00000000"
        '
        'tbx_5_1
        '
        Me.tbx_5_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_5_1.Location = New System.Drawing.Point(405, 167)
        Me.tbx_5_1.Name = "tbx_5_1"
        Me.tbx_5_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_5_1.TabIndex = 70
        Me.tbx_5_1.Text = "0x0000"
        '
        'tbx_5
        '
        Me.tbx_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_5.Location = New System.Drawing.Point(250, 167)
        Me.tbx_5.Name = "tbx_5"
        Me.tbx_5.Size = New System.Drawing.Size(104, 21)
        Me.tbx_5.TabIndex = 69
        Me.tbx_5.Text = "0x00000000"
        '
        'tbx_4_1
        '
        Me.tbx_4_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_4_1.Location = New System.Drawing.Point(405, 140)
        Me.tbx_4_1.Name = "tbx_4_1"
        Me.tbx_4_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_4_1.TabIndex = 68
        Me.tbx_4_1.Text = "0x0000"
        '
        'tbx_4
        '
        Me.tbx_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_4.Location = New System.Drawing.Point(250, 140)
        Me.tbx_4.Name = "tbx_4"
        Me.tbx_4.Size = New System.Drawing.Size(104, 21)
        Me.tbx_4.TabIndex = 67
        Me.tbx_4.Text = "0x00000000"
        '
        'tbx_3_1
        '
        Me.tbx_3_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_3_1.Location = New System.Drawing.Point(405, 113)
        Me.tbx_3_1.Name = "tbx_3_1"
        Me.tbx_3_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_3_1.TabIndex = 66
        Me.tbx_3_1.Text = "0x0000"
        '
        'tbx_3
        '
        Me.tbx_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_3.Location = New System.Drawing.Point(250, 113)
        Me.tbx_3.Name = "tbx_3"
        Me.tbx_3.Size = New System.Drawing.Size(104, 21)
        Me.tbx_3.TabIndex = 65
        Me.tbx_3.Text = "0x00000000"
        '
        'tbx_2_1
        '
        Me.tbx_2_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_2_1.Location = New System.Drawing.Point(405, 86)
        Me.tbx_2_1.Name = "tbx_2_1"
        Me.tbx_2_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_2_1.TabIndex = 64
        Me.tbx_2_1.Text = "0x0000"
        '
        'tbx_2
        '
        Me.tbx_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_2.Location = New System.Drawing.Point(250, 86)
        Me.tbx_2.Name = "tbx_2"
        Me.tbx_2.Size = New System.Drawing.Size(104, 21)
        Me.tbx_2.TabIndex = 63
        Me.tbx_2.Text = "0x00000000"
        '
        'tbx_1_1
        '
        Me.tbx_1_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_1_1.Location = New System.Drawing.Point(405, 59)
        Me.tbx_1_1.Name = "tbx_1_1"
        Me.tbx_1_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_1_1.TabIndex = 62
        Me.tbx_1_1.Text = "0x0000"
        '
        'tbx_1
        '
        Me.tbx_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_1.Location = New System.Drawing.Point(250, 59)
        Me.tbx_1.Name = "tbx_1"
        Me.tbx_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_1.TabIndex = 61
        Me.tbx_1.Text = "0x00000000"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 21)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "LS 1"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 21)
        Me.Label1.TabIndex = 59
        Me.Label1.Text = "LS 0"
        '
        'lblNewValuesNum
        '
        Me.lblNewValuesNum.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewValuesNum.Location = New System.Drawing.Point(405, 8)
        Me.lblNewValuesNum.Name = "lblNewValuesNum"
        Me.lblNewValuesNum.Size = New System.Drawing.Size(160, 21)
        Me.lblNewValuesNum.TabIndex = 58
        Me.lblNewValuesNum.Text = "No. of New Values"
        '
        'lblLongStatus
        '
        Me.lblLongStatus.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLongStatus.Location = New System.Drawing.Point(250, 5)
        Me.lblLongStatus.Name = "lblLongStatus"
        Me.lblLongStatus.Size = New System.Drawing.Size(104, 21)
        Me.lblLongStatus.TabIndex = 57
        Me.lblLongStatus.Text = "Long Status"
        '
        'tbx_0_1
        '
        Me.tbx_0_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_0_1.Location = New System.Drawing.Point(405, 32)
        Me.tbx_0_1.Name = "tbx_0_1"
        Me.tbx_0_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_0_1.TabIndex = 56
        Me.tbx_0_1.Text = "0x0000"
        '
        'tbx_0
        '
        Me.tbx_0.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_0.Location = New System.Drawing.Point(250, 32)
        Me.tbx_0.Name = "tbx_0"
        Me.tbx_0.Size = New System.Drawing.Size(104, 21)
        Me.tbx_0.TabIndex = 55
        Me.tbx_0.Text = "0x00000000"
        '
        'CSimulation_PB
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(656, 512)
        Me.Controls.Add(Me.pnlGDC_Status)
        Me.Controls.Add(Me.btnWriteRead)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.prm_SimulationMode)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.CJaldetoButton1)
        Me.Controls.Add(Me.pnlDiagExt)
        Me.Name = "CSimulation_PB"
        Me.Size = New System.Drawing.Size(656, 512)
        Me.pnlDiagExt.ResumeLayout(False)
        CType(Me.FG_Sim, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGDC_Status.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CJaldetoButton1 As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents prm_SimulationMode As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents btnWriteRead As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents btnWrite As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents btnRead As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents pnlDiagExt As System.Windows.Forms.Panel
    Friend WithEvents pnlGDC_Status As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbx_10_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_10 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_9_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_9 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_8_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_8 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_7_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_7 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_6_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_6 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_5_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_5 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_4_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_4 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_3_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_3 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_2_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_2 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_1_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbx_0_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_0 As System.Windows.Forms.TextBox
    Friend WithEvents FG_Sim As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblNewValuesNum As System.Windows.Forms.Label
    Friend WithEvents lblLongStatus As System.Windows.Forms.Label

End Class
