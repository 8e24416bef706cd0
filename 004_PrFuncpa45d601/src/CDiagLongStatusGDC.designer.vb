Partial Class CDiagLongStatusGDC
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxCyclicUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents tbx_0 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_0_1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_LongStatus As System.Windows.Forms.Label
    Friend WithEvents lbl_NewValuesNum As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbx_1_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_2_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_2 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_3_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_3 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_4_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_4 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_5_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_5 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_6_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_6 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_7_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_7 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_8_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_8 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_9_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_9 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_10_1 As System.Windows.Forms.TextBox
    Friend WithEvents tbx_10 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeader = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbxCyclicUpdate = New System.Windows.Forms.CheckBox
        Me.tbx_0 = New System.Windows.Forms.TextBox
        Me.tbx_0_1 = New System.Windows.Forms.TextBox
        Me.lbl_LongStatus = New System.Windows.Forms.Label
        Me.lbl_NewValuesNum = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.tbx_1_1 = New System.Windows.Forms.TextBox
        Me.tbx_1 = New System.Windows.Forms.TextBox
        Me.tbx_2_1 = New System.Windows.Forms.TextBox
        Me.tbx_2 = New System.Windows.Forms.TextBox
        Me.tbx_3_1 = New System.Windows.Forms.TextBox
        Me.tbx_3 = New System.Windows.Forms.TextBox
        Me.tbx_4_1 = New System.Windows.Forms.TextBox
        Me.tbx_4 = New System.Windows.Forms.TextBox
        Me.tbx_5_1 = New System.Windows.Forms.TextBox
        Me.tbx_5 = New System.Windows.Forms.TextBox
        Me.tbx_6_1 = New System.Windows.Forms.TextBox
        Me.tbx_6 = New System.Windows.Forms.TextBox
        Me.tbx_7_1 = New System.Windows.Forms.TextBox
        Me.tbx_7 = New System.Windows.Forms.TextBox
        Me.tbx_8_1 = New System.Windows.Forms.TextBox
        Me.tbx_8 = New System.Windows.Forms.TextBox
        Me.tbx_9_1 = New System.Windows.Forms.TextBox
        Me.tbx_9 = New System.Windows.Forms.TextBox
        Me.tbx_10_1 = New System.Windows.Forms.TextBox
        Me.tbx_10 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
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
        Me.lblHeader.Size = New System.Drawing.Size(408, 32)
        Me.lblHeader.TabIndex = 17
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 408)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(408, 80)
        Me.Label2.TabIndex = 18
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxCyclicUpdate
        '
        Me.cbxCyclicUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbxCyclicUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.cbxCyclicUpdate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbxCyclicUpdate.Location = New System.Drawing.Point(124, 436)
        Me.cbxCyclicUpdate.Name = "cbxCyclicUpdate"
        Me.cbxCyclicUpdate.Size = New System.Drawing.Size(250, 24)
        Me.cbxCyclicUpdate.TabIndex = 19
        Me.cbxCyclicUpdate.Text = "Cyclic Update"
        '
        'tbx_0
        '
        Me.tbx_0.Enabled = False
        Me.tbx_0.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_0.Location = New System.Drawing.Point(128, 72)
        Me.tbx_0.Name = "tbx_0"
        Me.tbx_0.Size = New System.Drawing.Size(104, 21)
        Me.tbx_0.TabIndex = 20
        Me.tbx_0.Text = "0x00000000"
        '
        'tbx_0_1
        '
        Me.tbx_0_1.Enabled = False
        Me.tbx_0_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_0_1.Location = New System.Drawing.Point(248, 72)
        Me.tbx_0_1.Name = "tbx_0_1"
        Me.tbx_0_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_0_1.TabIndex = 21
        Me.tbx_0_1.Text = "0x0000"
        '
        'lbl_LongStatus
        '
        Me.lbl_LongStatus.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_LongStatus.Location = New System.Drawing.Point(128, 45)
        Me.lbl_LongStatus.Name = "lbl_LongStatus"
        Me.lbl_LongStatus.Size = New System.Drawing.Size(104, 21)
        Me.lbl_LongStatus.TabIndex = 22
        Me.lbl_LongStatus.Text = "Long Status"
        '
        'lbl_NewValuesNum
        '
        Me.lbl_NewValuesNum.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NewValuesNum.Location = New System.Drawing.Point(248, 48)
        Me.lbl_NewValuesNum.Name = "lbl_NewValuesNum"
        Me.lbl_NewValuesNum.Size = New System.Drawing.Size(160, 21)
        Me.lbl_NewValuesNum.TabIndex = 23
        Me.lbl_NewValuesNum.Text = "No. of New Values"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(28, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 21)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "LS 0"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(28, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 21)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "LS 1"
        '
        'tbx_1_1
        '
        Me.tbx_1_1.Enabled = False
        Me.tbx_1_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_1_1.Location = New System.Drawing.Point(248, 99)
        Me.tbx_1_1.Name = "tbx_1_1"
        Me.tbx_1_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_1_1.TabIndex = 27
        Me.tbx_1_1.Text = "0x0000"
        '
        'tbx_1
        '
        Me.tbx_1.Enabled = False
        Me.tbx_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_1.Location = New System.Drawing.Point(128, 99)
        Me.tbx_1.Name = "tbx_1"
        Me.tbx_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_1.TabIndex = 26
        Me.tbx_1.Text = "0x00000000"
        '
        'tbx_2_1
        '
        Me.tbx_2_1.Enabled = False
        Me.tbx_2_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_2_1.Location = New System.Drawing.Point(248, 126)
        Me.tbx_2_1.Name = "tbx_2_1"
        Me.tbx_2_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_2_1.TabIndex = 29
        Me.tbx_2_1.Text = "0x0000"
        '
        'tbx_2
        '
        Me.tbx_2.Enabled = False
        Me.tbx_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_2.Location = New System.Drawing.Point(128, 126)
        Me.tbx_2.Name = "tbx_2"
        Me.tbx_2.Size = New System.Drawing.Size(104, 21)
        Me.tbx_2.TabIndex = 28
        Me.tbx_2.Text = "0x00000000"
        '
        'tbx_3_1
        '
        Me.tbx_3_1.Enabled = False
        Me.tbx_3_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_3_1.Location = New System.Drawing.Point(248, 153)
        Me.tbx_3_1.Name = "tbx_3_1"
        Me.tbx_3_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_3_1.TabIndex = 31
        Me.tbx_3_1.Text = "0x0000"
        '
        'tbx_3
        '
        Me.tbx_3.Enabled = False
        Me.tbx_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_3.Location = New System.Drawing.Point(128, 153)
        Me.tbx_3.Name = "tbx_3"
        Me.tbx_3.Size = New System.Drawing.Size(104, 21)
        Me.tbx_3.TabIndex = 30
        Me.tbx_3.Text = "0x00000000"
        '
        'tbx_4_1
        '
        Me.tbx_4_1.Enabled = False
        Me.tbx_4_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_4_1.Location = New System.Drawing.Point(248, 180)
        Me.tbx_4_1.Name = "tbx_4_1"
        Me.tbx_4_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_4_1.TabIndex = 33
        Me.tbx_4_1.Text = "0x0000"
        '
        'tbx_4
        '
        Me.tbx_4.Enabled = False
        Me.tbx_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_4.Location = New System.Drawing.Point(128, 180)
        Me.tbx_4.Name = "tbx_4"
        Me.tbx_4.Size = New System.Drawing.Size(104, 21)
        Me.tbx_4.TabIndex = 32
        Me.tbx_4.Text = "0x00000000"
        '
        'tbx_5_1
        '
        Me.tbx_5_1.Enabled = False
        Me.tbx_5_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_5_1.Location = New System.Drawing.Point(248, 207)
        Me.tbx_5_1.Name = "tbx_5_1"
        Me.tbx_5_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_5_1.TabIndex = 35
        Me.tbx_5_1.Text = "0x0000"
        '
        'tbx_5
        '
        Me.tbx_5.Enabled = False
        Me.tbx_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_5.Location = New System.Drawing.Point(128, 207)
        Me.tbx_5.Name = "tbx_5"
        Me.tbx_5.Size = New System.Drawing.Size(104, 21)
        Me.tbx_5.TabIndex = 34
        Me.tbx_5.Text = "0x00000000"
        '
        'tbx_6_1
        '
        Me.tbx_6_1.Enabled = False
        Me.tbx_6_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_6_1.Location = New System.Drawing.Point(248, 234)
        Me.tbx_6_1.Name = "tbx_6_1"
        Me.tbx_6_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_6_1.TabIndex = 37
        Me.tbx_6_1.Text = "0x0000"
        '
        'tbx_6
        '
        Me.tbx_6.Enabled = False
        Me.tbx_6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_6.Location = New System.Drawing.Point(128, 234)
        Me.tbx_6.Name = "tbx_6"
        Me.tbx_6.Size = New System.Drawing.Size(104, 21)
        Me.tbx_6.TabIndex = 36
        Me.tbx_6.Text = "0x00000000"
        '
        'tbx_7_1
        '
        Me.tbx_7_1.Enabled = False
        Me.tbx_7_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_7_1.Location = New System.Drawing.Point(248, 261)
        Me.tbx_7_1.Name = "tbx_7_1"
        Me.tbx_7_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_7_1.TabIndex = 39
        Me.tbx_7_1.Text = "0x0000"
        '
        'tbx_7
        '
        Me.tbx_7.Enabled = False
        Me.tbx_7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_7.Location = New System.Drawing.Point(128, 261)
        Me.tbx_7.Name = "tbx_7"
        Me.tbx_7.Size = New System.Drawing.Size(104, 21)
        Me.tbx_7.TabIndex = 38
        Me.tbx_7.Text = "0x00000000"
        '
        'tbx_8_1
        '
        Me.tbx_8_1.Enabled = False
        Me.tbx_8_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_8_1.Location = New System.Drawing.Point(248, 288)
        Me.tbx_8_1.Name = "tbx_8_1"
        Me.tbx_8_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_8_1.TabIndex = 41
        Me.tbx_8_1.Text = "0x0000"
        '
        'tbx_8
        '
        Me.tbx_8.Enabled = False
        Me.tbx_8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_8.Location = New System.Drawing.Point(128, 288)
        Me.tbx_8.Name = "tbx_8"
        Me.tbx_8.Size = New System.Drawing.Size(104, 21)
        Me.tbx_8.TabIndex = 40
        Me.tbx_8.Text = "0x00000000"
        '
        'tbx_9_1
        '
        Me.tbx_9_1.Enabled = False
        Me.tbx_9_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_9_1.Location = New System.Drawing.Point(248, 315)
        Me.tbx_9_1.Name = "tbx_9_1"
        Me.tbx_9_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_9_1.TabIndex = 43
        Me.tbx_9_1.Text = "0x0000"
        '
        'tbx_9
        '
        Me.tbx_9.Enabled = False
        Me.tbx_9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_9.Location = New System.Drawing.Point(128, 315)
        Me.tbx_9.Name = "tbx_9"
        Me.tbx_9.Size = New System.Drawing.Size(104, 21)
        Me.tbx_9.TabIndex = 42
        Me.tbx_9.Text = "0x00000000"
        '
        'tbx_10_1
        '
        Me.tbx_10_1.Enabled = False
        Me.tbx_10_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_10_1.Location = New System.Drawing.Point(248, 342)
        Me.tbx_10_1.Name = "tbx_10_1"
        Me.tbx_10_1.Size = New System.Drawing.Size(104, 21)
        Me.tbx_10_1.TabIndex = 45
        Me.tbx_10_1.Text = "0x0000"
        '
        'tbx_10
        '
        Me.tbx_10.Enabled = False
        Me.tbx_10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbx_10.Location = New System.Drawing.Point(128, 342)
        Me.tbx_10.Name = "tbx_10"
        Me.tbx_10.Size = New System.Drawing.Size(104, 21)
        Me.tbx_10.TabIndex = 44
        Me.tbx_10.Text = "0x00000000"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(28, 157)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 21)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "LS 3"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(28, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 21)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "LS 2"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(28, 211)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.TabIndex = 49
        Me.Label6.Text = "LS 5"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(28, 184)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "LS 4"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(28, 265)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 21)
        Me.Label8.TabIndex = 51
        Me.Label8.Text = "LS 7"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(28, 238)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 21)
        Me.Label9.TabIndex = 50
        Me.Label9.Text = "LS 6"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(28, 319)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 21)
        Me.Label10.TabIndex = 53
        Me.Label10.Text = "LS 9"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(28, 292)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 21)
        Me.Label11.TabIndex = 52
        Me.Label11.Text = "LS 8"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(28, 346)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 21)
        Me.Label12.TabIndex = 54
        Me.Label12.Text = "LS 10"
        '
        'CDiagLongStatusGDC
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(408, 488)
        Me.Controls.Add(Me.cbxCyclicUpdate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tbx_10_1)
        Me.Controls.Add(Me.tbx_10)
        Me.Controls.Add(Me.tbx_9_1)
        Me.Controls.Add(Me.tbx_9)
        Me.Controls.Add(Me.tbx_8_1)
        Me.Controls.Add(Me.tbx_8)
        Me.Controls.Add(Me.tbx_7_1)
        Me.Controls.Add(Me.tbx_7)
        Me.Controls.Add(Me.tbx_6_1)
        Me.Controls.Add(Me.tbx_6)
        Me.Controls.Add(Me.tbx_5_1)
        Me.Controls.Add(Me.tbx_5)
        Me.Controls.Add(Me.tbx_4_1)
        Me.Controls.Add(Me.tbx_4)
        Me.Controls.Add(Me.tbx_3_1)
        Me.Controls.Add(Me.tbx_3)
        Me.Controls.Add(Me.tbx_2_1)
        Me.Controls.Add(Me.tbx_2)
        Me.Controls.Add(Me.tbx_1_1)
        Me.Controls.Add(Me.tbx_1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_NewValuesNum)
        Me.Controls.Add(Me.lbl_LongStatus)
        Me.Controls.Add(Me.tbx_0_1)
        Me.Controls.Add(Me.tbx_0)
        Me.Controls.Add(Me.lblHeader)
        Me.Name = "CDiagLongStatusGDC"
        Me.Size = New System.Drawing.Size(408, 488)
        Me.ResumeLayout(False)

    End Sub

End Class
