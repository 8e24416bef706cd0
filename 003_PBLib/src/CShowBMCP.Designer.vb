Partial Class CShowBMCP
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUI

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents txtSI_Flag As System.Windows.Forms.TextBox
    Friend WithEvents lblSI_Flag As System.Windows.Forms.Label
    Friend WithEvents txtSlave_Type As System.Windows.Forms.TextBox
    Friend WithEvents lblSlave_Type As System.Windows.Forms.Label
    Friend WithEvents txtMax_Diag_Data_Len As System.Windows.Forms.TextBox
    Friend WithEvents lblMax_Diag_Data_Len As System.Windows.Forms.Label
    Friend WithEvents txtMax_Alarm_Len As System.Windows.Forms.TextBox
    Friend WithEvents lblMax_Alarm_Len As System.Windows.Forms.Label
    Friend WithEvents lblDiag_Update_Delay As System.Windows.Forms.Label
    Friend WithEvents txtMax_Channel_Data_Len As System.Windows.Forms.TextBox
    Friend WithEvents lblMax_Channel_Data_Len As System.Windows.Forms.Label
    Friend WithEvents txtAlarm_Mode As System.Windows.Forms.TextBox
    Friend WithEvents lblAlarm_Mode As System.Windows.Forms.Label
    Friend WithEvents txtAdd_Sl_Flag As System.Windows.Forms.TextBox
    Friend WithEvents lblAdd_Sl_Flag As System.Windows.Forms.Label
    Friend WithEvents txtC1_Timeout As System.Windows.Forms.TextBox
    Friend WithEvents lblC1_Timeout As System.Windows.Forms.Label
    Friend WithEvents txtStationStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblStationStatus As System.Windows.Forms.Label
    Friend WithEvents txtWatchDog2 As System.Windows.Forms.TextBox
    Friend WithEvents lblWatchDog2 As System.Windows.Forms.Label
    Friend WithEvents txtWatchDog1 As System.Windows.Forms.TextBox
    Friend WithEvents lblWatchDog1 As System.Windows.Forms.Label
    Friend WithEvents txtGroup_Ident As System.Windows.Forms.TextBox
    Friend WithEvents lblGroup_Ident As System.Windows.Forms.Label
    Friend WithEvents txtIdent_Number As System.Windows.Forms.TextBox
    Friend WithEvents lblIdent_Number As System.Windows.Forms.Label
    Friend WithEvents txtMinTsdr As System.Windows.Forms.TextBox
    Friend WithEvents lblMinTsdr As System.Windows.Forms.Label
    Friend WithEvents txtDPV1_Status_3 As System.Windows.Forms.TextBox
    Friend WithEvents lblDPV1_Status_3 As System.Windows.Forms.Label
    Friend WithEvents txtDPV1_Status_2 As System.Windows.Forms.TextBox
    Friend WithEvents lblDPV1_Status_2 As System.Windows.Forms.Label
    Friend WithEvents txtDPV1_Status_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblDPV1_Status_1 As System.Windows.Forms.Label
    Friend WithEvents txtDiag_Update_Delay As System.Windows.Forms.TextBox
    Friend WithEvents txtUser_Prm_Data As System.Windows.Forms.TextBox
    Friend WithEvents lblUser_Prm_Data As System.Windows.Forms.Label
    Friend WithEvents txtConfigData As System.Windows.Forms.TextBox
    Friend WithEvents lblConfigData As System.Windows.Forms.Label
    Friend WithEvents txtExt_Prm_Data As System.Windows.Forms.TextBox
    Friend WithEvents lblExt_Prm_Data As System.Windows.Forms.Label
    Friend WithEvents txtBMCP As System.Windows.Forms.TextBox
    Friend WithEvents lblBMCP As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeader = New System.Windows.Forms.Label
        Me.txtSI_Flag = New System.Windows.Forms.TextBox
        Me.lblSI_Flag = New System.Windows.Forms.Label
        Me.txtSlave_Type = New System.Windows.Forms.TextBox
        Me.lblSlave_Type = New System.Windows.Forms.Label
        Me.txtMax_Alarm_Len = New System.Windows.Forms.TextBox
        Me.lblMax_Alarm_Len = New System.Windows.Forms.Label
        Me.txtMax_Diag_Data_Len = New System.Windows.Forms.TextBox
        Me.lblMax_Diag_Data_Len = New System.Windows.Forms.Label
        Me.txtAdd_Sl_Flag = New System.Windows.Forms.TextBox
        Me.lblAdd_Sl_Flag = New System.Windows.Forms.Label
        Me.txtAlarm_Mode = New System.Windows.Forms.TextBox
        Me.lblAlarm_Mode = New System.Windows.Forms.Label
        Me.txtDiag_Update_Delay = New System.Windows.Forms.TextBox
        Me.lblDiag_Update_Delay = New System.Windows.Forms.Label
        Me.txtMax_Channel_Data_Len = New System.Windows.Forms.TextBox
        Me.lblMax_Channel_Data_Len = New System.Windows.Forms.Label
        Me.txtGroup_Ident = New System.Windows.Forms.TextBox
        Me.lblGroup_Ident = New System.Windows.Forms.Label
        Me.txtIdent_Number = New System.Windows.Forms.TextBox
        Me.lblIdent_Number = New System.Windows.Forms.Label
        Me.txtMinTsdr = New System.Windows.Forms.TextBox
        Me.lblMinTsdr = New System.Windows.Forms.Label
        Me.txtWatchDog2 = New System.Windows.Forms.TextBox
        Me.lblWatchDog2 = New System.Windows.Forms.Label
        Me.txtWatchDog1 = New System.Windows.Forms.TextBox
        Me.lblWatchDog1 = New System.Windows.Forms.Label
        Me.txtStationStatus = New System.Windows.Forms.TextBox
        Me.lblStationStatus = New System.Windows.Forms.Label
        Me.txtC1_Timeout = New System.Windows.Forms.TextBox
        Me.lblC1_Timeout = New System.Windows.Forms.Label
        Me.txtConfigData = New System.Windows.Forms.TextBox
        Me.lblConfigData = New System.Windows.Forms.Label
        Me.txtUser_Prm_Data = New System.Windows.Forms.TextBox
        Me.lblUser_Prm_Data = New System.Windows.Forms.Label
        Me.txtDPV1_Status_3 = New System.Windows.Forms.TextBox
        Me.lblDPV1_Status_3 = New System.Windows.Forms.Label
        Me.txtDPV1_Status_2 = New System.Windows.Forms.TextBox
        Me.lblDPV1_Status_2 = New System.Windows.Forms.Label
        Me.txtDPV1_Status_1 = New System.Windows.Forms.TextBox
        Me.lblDPV1_Status_1 = New System.Windows.Forms.Label
        Me.txtExt_Prm_Data = New System.Windows.Forms.TextBox
        Me.lblExt_Prm_Data = New System.Windows.Forms.Label
        Me.txtBMCP = New System.Windows.Forms.TextBox
        Me.lblBMCP = New System.Windows.Forms.Label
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
        Me.lblHeader.Size = New System.Drawing.Size(656, 32)
        Me.lblHeader.TabIndex = 20
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSI_Flag
        '
        Me.txtSI_Flag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSI_Flag.Location = New System.Drawing.Point(320, 98)
        Me.txtSI_Flag.Name = "txtSI_Flag"
        Me.txtSI_Flag.ReadOnly = True
        Me.txtSI_Flag.Size = New System.Drawing.Size(300, 20)
        Me.txtSI_Flag.TabIndex = 27
        Me.txtSI_Flag.Text = "00"
        '
        'lblSI_Flag
        '
        Me.lblSI_Flag.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSI_Flag.Location = New System.Drawing.Point(21, 98)
        Me.lblSI_Flag.Name = "lblSI_Flag"
        Me.lblSI_Flag.Size = New System.Drawing.Size(280, 16)
        Me.lblSI_Flag.TabIndex = 26
        Me.lblSI_Flag.Text = "SI_Flag"
        '
        'txtSlave_Type
        '
        Me.txtSlave_Type.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSlave_Type.Location = New System.Drawing.Point(320, 119)
        Me.txtSlave_Type.Name = "txtSlave_Type"
        Me.txtSlave_Type.ReadOnly = True
        Me.txtSlave_Type.Size = New System.Drawing.Size(300, 20)
        Me.txtSlave_Type.TabIndex = 29
        Me.txtSlave_Type.Text = "00"
        '
        'lblSlave_Type
        '
        Me.lblSlave_Type.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSlave_Type.Location = New System.Drawing.Point(21, 119)
        Me.lblSlave_Type.Name = "lblSlave_Type"
        Me.lblSlave_Type.Size = New System.Drawing.Size(296, 16)
        Me.lblSlave_Type.TabIndex = 28
        Me.lblSlave_Type.Text = "Slave_Type"
        '
        'txtMax_Alarm_Len
        '
        Me.txtMax_Alarm_Len.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMax_Alarm_Len.Location = New System.Drawing.Point(320, 161)
        Me.txtMax_Alarm_Len.Name = "txtMax_Alarm_Len"
        Me.txtMax_Alarm_Len.ReadOnly = True
        Me.txtMax_Alarm_Len.Size = New System.Drawing.Size(300, 20)
        Me.txtMax_Alarm_Len.TabIndex = 33
        Me.txtMax_Alarm_Len.Text = "00"
        '
        'lblMax_Alarm_Len
        '
        Me.lblMax_Alarm_Len.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMax_Alarm_Len.Location = New System.Drawing.Point(21, 161)
        Me.lblMax_Alarm_Len.Name = "lblMax_Alarm_Len"
        Me.lblMax_Alarm_Len.Size = New System.Drawing.Size(296, 16)
        Me.lblMax_Alarm_Len.TabIndex = 32
        Me.lblMax_Alarm_Len.Text = "Max_Alarm_Len"
        '
        'txtMax_Diag_Data_Len
        '
        Me.txtMax_Diag_Data_Len.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMax_Diag_Data_Len.Location = New System.Drawing.Point(320, 140)
        Me.txtMax_Diag_Data_Len.Name = "txtMax_Diag_Data_Len"
        Me.txtMax_Diag_Data_Len.ReadOnly = True
        Me.txtMax_Diag_Data_Len.Size = New System.Drawing.Size(300, 20)
        Me.txtMax_Diag_Data_Len.TabIndex = 31
        Me.txtMax_Diag_Data_Len.Text = "00"
        '
        'lblMax_Diag_Data_Len
        '
        Me.lblMax_Diag_Data_Len.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMax_Diag_Data_Len.Location = New System.Drawing.Point(21, 140)
        Me.lblMax_Diag_Data_Len.Name = "lblMax_Diag_Data_Len"
        Me.lblMax_Diag_Data_Len.Size = New System.Drawing.Size(280, 16)
        Me.lblMax_Diag_Data_Len.TabIndex = 30
        Me.lblMax_Diag_Data_Len.Text = "Max_Diag_Data_Len"
        '
        'txtAdd_Sl_Flag
        '
        Me.txtAdd_Sl_Flag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdd_Sl_Flag.Location = New System.Drawing.Point(320, 245)
        Me.txtAdd_Sl_Flag.Name = "txtAdd_Sl_Flag"
        Me.txtAdd_Sl_Flag.ReadOnly = True
        Me.txtAdd_Sl_Flag.Size = New System.Drawing.Size(300, 20)
        Me.txtAdd_Sl_Flag.TabIndex = 41
        Me.txtAdd_Sl_Flag.Text = "00"
        '
        'lblAdd_Sl_Flag
        '
        Me.lblAdd_Sl_Flag.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdd_Sl_Flag.Location = New System.Drawing.Point(21, 245)
        Me.lblAdd_Sl_Flag.Name = "lblAdd_Sl_Flag"
        Me.lblAdd_Sl_Flag.Size = New System.Drawing.Size(296, 16)
        Me.lblAdd_Sl_Flag.TabIndex = 40
        Me.lblAdd_Sl_Flag.Text = "Add_Sl_Flag"
        '
        'txtAlarm_Mode
        '
        Me.txtAlarm_Mode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAlarm_Mode.Location = New System.Drawing.Point(320, 224)
        Me.txtAlarm_Mode.Name = "txtAlarm_Mode"
        Me.txtAlarm_Mode.ReadOnly = True
        Me.txtAlarm_Mode.Size = New System.Drawing.Size(300, 20)
        Me.txtAlarm_Mode.TabIndex = 39
        Me.txtAlarm_Mode.Text = "00"
        '
        'lblAlarm_Mode
        '
        Me.lblAlarm_Mode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlarm_Mode.Location = New System.Drawing.Point(21, 224)
        Me.lblAlarm_Mode.Name = "lblAlarm_Mode"
        Me.lblAlarm_Mode.Size = New System.Drawing.Size(280, 16)
        Me.lblAlarm_Mode.TabIndex = 38
        Me.lblAlarm_Mode.Text = "Alarm_Mode"
        '
        'txtDiag_Update_Delay
        '
        Me.txtDiag_Update_Delay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDiag_Update_Delay.Location = New System.Drawing.Point(320, 203)
        Me.txtDiag_Update_Delay.Name = "txtDiag_Update_Delay"
        Me.txtDiag_Update_Delay.ReadOnly = True
        Me.txtDiag_Update_Delay.Size = New System.Drawing.Size(300, 20)
        Me.txtDiag_Update_Delay.TabIndex = 37
        Me.txtDiag_Update_Delay.Text = "00"
        '
        'lblDiag_Update_Delay
        '
        Me.lblDiag_Update_Delay.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiag_Update_Delay.Location = New System.Drawing.Point(21, 203)
        Me.lblDiag_Update_Delay.Name = "lblDiag_Update_Delay"
        Me.lblDiag_Update_Delay.Size = New System.Drawing.Size(296, 16)
        Me.lblDiag_Update_Delay.TabIndex = 36
        Me.lblDiag_Update_Delay.Text = "Diag_Update_Delay"
        '
        'txtMax_Channel_Data_Len
        '
        Me.txtMax_Channel_Data_Len.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMax_Channel_Data_Len.Location = New System.Drawing.Point(320, 182)
        Me.txtMax_Channel_Data_Len.Name = "txtMax_Channel_Data_Len"
        Me.txtMax_Channel_Data_Len.ReadOnly = True
        Me.txtMax_Channel_Data_Len.Size = New System.Drawing.Size(300, 20)
        Me.txtMax_Channel_Data_Len.TabIndex = 35
        Me.txtMax_Channel_Data_Len.Text = "00"
        '
        'lblMax_Channel_Data_Len
        '
        Me.lblMax_Channel_Data_Len.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMax_Channel_Data_Len.Location = New System.Drawing.Point(21, 182)
        Me.lblMax_Channel_Data_Len.Name = "lblMax_Channel_Data_Len"
        Me.lblMax_Channel_Data_Len.Size = New System.Drawing.Size(280, 16)
        Me.lblMax_Channel_Data_Len.TabIndex = 34
        Me.lblMax_Channel_Data_Len.Text = "Max_Channel_Data_Len"
        '
        'txtGroup_Ident
        '
        Me.txtGroup_Ident.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGroup_Ident.Location = New System.Drawing.Point(320, 392)
        Me.txtGroup_Ident.Name = "txtGroup_Ident"
        Me.txtGroup_Ident.ReadOnly = True
        Me.txtGroup_Ident.Size = New System.Drawing.Size(300, 20)
        Me.txtGroup_Ident.TabIndex = 57
        Me.txtGroup_Ident.Text = "00"
        '
        'lblGroup_Ident
        '
        Me.lblGroup_Ident.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroup_Ident.Location = New System.Drawing.Point(21, 392)
        Me.lblGroup_Ident.Name = "lblGroup_Ident"
        Me.lblGroup_Ident.Size = New System.Drawing.Size(296, 16)
        Me.lblGroup_Ident.TabIndex = 56
        Me.lblGroup_Ident.Text = "Group_Ident"
        '
        'txtIdent_Number
        '
        Me.txtIdent_Number.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIdent_Number.Location = New System.Drawing.Point(320, 371)
        Me.txtIdent_Number.Name = "txtIdent_Number"
        Me.txtIdent_Number.ReadOnly = True
        Me.txtIdent_Number.Size = New System.Drawing.Size(300, 20)
        Me.txtIdent_Number.TabIndex = 55
        Me.txtIdent_Number.Text = "0000"
        '
        'lblIdent_Number
        '
        Me.lblIdent_Number.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIdent_Number.Location = New System.Drawing.Point(21, 371)
        Me.lblIdent_Number.Name = "lblIdent_Number"
        Me.lblIdent_Number.Size = New System.Drawing.Size(280, 16)
        Me.lblIdent_Number.TabIndex = 54
        Me.lblIdent_Number.Text = "Ident_Number"
        '
        'txtMinTsdr
        '
        Me.txtMinTsdr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMinTsdr.Location = New System.Drawing.Point(320, 350)
        Me.txtMinTsdr.Name = "txtMinTsdr"
        Me.txtMinTsdr.ReadOnly = True
        Me.txtMinTsdr.Size = New System.Drawing.Size(300, 20)
        Me.txtMinTsdr.TabIndex = 53
        Me.txtMinTsdr.Text = "00"
        '
        'lblMinTsdr
        '
        Me.lblMinTsdr.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinTsdr.Location = New System.Drawing.Point(21, 350)
        Me.lblMinTsdr.Name = "lblMinTsdr"
        Me.lblMinTsdr.Size = New System.Drawing.Size(296, 16)
        Me.lblMinTsdr.TabIndex = 52
        Me.lblMinTsdr.Text = "Min Tsdr"
        '
        'txtWatchDog2
        '
        Me.txtWatchDog2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWatchDog2.Location = New System.Drawing.Point(320, 329)
        Me.txtWatchDog2.Name = "txtWatchDog2"
        Me.txtWatchDog2.ReadOnly = True
        Me.txtWatchDog2.Size = New System.Drawing.Size(300, 20)
        Me.txtWatchDog2.TabIndex = 51
        Me.txtWatchDog2.Text = "00"
        '
        'lblWatchDog2
        '
        Me.lblWatchDog2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWatchDog2.Location = New System.Drawing.Point(21, 329)
        Me.lblWatchDog2.Name = "lblWatchDog2"
        Me.lblWatchDog2.Size = New System.Drawing.Size(280, 16)
        Me.lblWatchDog2.TabIndex = 50
        Me.lblWatchDog2.Text = "WatchDog2"
        '
        'txtWatchDog1
        '
        Me.txtWatchDog1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWatchDog1.Location = New System.Drawing.Point(320, 308)
        Me.txtWatchDog1.Name = "txtWatchDog1"
        Me.txtWatchDog1.ReadOnly = True
        Me.txtWatchDog1.Size = New System.Drawing.Size(300, 20)
        Me.txtWatchDog1.TabIndex = 49
        Me.txtWatchDog1.Text = "00"
        '
        'lblWatchDog1
        '
        Me.lblWatchDog1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWatchDog1.Location = New System.Drawing.Point(21, 308)
        Me.lblWatchDog1.Name = "lblWatchDog1"
        Me.lblWatchDog1.Size = New System.Drawing.Size(296, 16)
        Me.lblWatchDog1.TabIndex = 48
        Me.lblWatchDog1.Text = "WatchDog1"
        '
        'txtStationStatus
        '
        Me.txtStationStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStationStatus.Location = New System.Drawing.Point(320, 287)
        Me.txtStationStatus.Name = "txtStationStatus"
        Me.txtStationStatus.ReadOnly = True
        Me.txtStationStatus.Size = New System.Drawing.Size(300, 20)
        Me.txtStationStatus.TabIndex = 47
        Me.txtStationStatus.Text = "00"
        '
        'lblStationStatus
        '
        Me.lblStationStatus.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStationStatus.Location = New System.Drawing.Point(21, 287)
        Me.lblStationStatus.Name = "lblStationStatus"
        Me.lblStationStatus.Size = New System.Drawing.Size(280, 16)
        Me.lblStationStatus.TabIndex = 46
        Me.lblStationStatus.Text = "Station Status"
        '
        'txtC1_Timeout
        '
        Me.txtC1_Timeout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtC1_Timeout.Location = New System.Drawing.Point(320, 266)
        Me.txtC1_Timeout.Name = "txtC1_Timeout"
        Me.txtC1_Timeout.ReadOnly = True
        Me.txtC1_Timeout.Size = New System.Drawing.Size(300, 20)
        Me.txtC1_Timeout.TabIndex = 43
        Me.txtC1_Timeout.Text = "0000"
        '
        'lblC1_Timeout
        '
        Me.lblC1_Timeout.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC1_Timeout.Location = New System.Drawing.Point(21, 266)
        Me.lblC1_Timeout.Name = "lblC1_Timeout"
        Me.lblC1_Timeout.Size = New System.Drawing.Size(280, 16)
        Me.lblC1_Timeout.TabIndex = 42
        Me.lblC1_Timeout.Text = "C1_Timeout"
        '
        'txtConfigData
        '
        Me.txtConfigData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConfigData.Location = New System.Drawing.Point(320, 497)
        Me.txtConfigData.Name = "txtConfigData"
        Me.txtConfigData.ReadOnly = True
        Me.txtConfigData.Size = New System.Drawing.Size(300, 20)
        Me.txtConfigData.TabIndex = 67
        Me.txtConfigData.Text = "...."
        '
        'lblConfigData
        '
        Me.lblConfigData.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigData.Location = New System.Drawing.Point(21, 497)
        Me.lblConfigData.Name = "lblConfigData"
        Me.lblConfigData.Size = New System.Drawing.Size(296, 16)
        Me.lblConfigData.TabIndex = 66
        Me.lblConfigData.Text = "Cfg_Data"
        '
        'txtUser_Prm_Data
        '
        Me.txtUser_Prm_Data.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUser_Prm_Data.Location = New System.Drawing.Point(320, 476)
        Me.txtUser_Prm_Data.Name = "txtUser_Prm_Data"
        Me.txtUser_Prm_Data.ReadOnly = True
        Me.txtUser_Prm_Data.Size = New System.Drawing.Size(300, 20)
        Me.txtUser_Prm_Data.TabIndex = 65
        Me.txtUser_Prm_Data.Text = "...."
        '
        'lblUser_Prm_Data
        '
        Me.lblUser_Prm_Data.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser_Prm_Data.Location = New System.Drawing.Point(21, 476)
        Me.lblUser_Prm_Data.Name = "lblUser_Prm_Data"
        Me.lblUser_Prm_Data.Size = New System.Drawing.Size(280, 16)
        Me.lblUser_Prm_Data.TabIndex = 64
        Me.lblUser_Prm_Data.Text = "User_Prm_Data"
        '
        'txtDPV1_Status_3
        '
        Me.txtDPV1_Status_3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDPV1_Status_3.Location = New System.Drawing.Point(320, 455)
        Me.txtDPV1_Status_3.Name = "txtDPV1_Status_3"
        Me.txtDPV1_Status_3.ReadOnly = True
        Me.txtDPV1_Status_3.Size = New System.Drawing.Size(300, 20)
        Me.txtDPV1_Status_3.TabIndex = 63
        Me.txtDPV1_Status_3.Text = "00"
        '
        'lblDPV1_Status_3
        '
        Me.lblDPV1_Status_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDPV1_Status_3.Location = New System.Drawing.Point(21, 455)
        Me.lblDPV1_Status_3.Name = "lblDPV1_Status_3"
        Me.lblDPV1_Status_3.Size = New System.Drawing.Size(296, 16)
        Me.lblDPV1_Status_3.TabIndex = 62
        Me.lblDPV1_Status_3.Text = "DPV1_Status_3"
        '
        'txtDPV1_Status_2
        '
        Me.txtDPV1_Status_2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDPV1_Status_2.Location = New System.Drawing.Point(320, 434)
        Me.txtDPV1_Status_2.Name = "txtDPV1_Status_2"
        Me.txtDPV1_Status_2.ReadOnly = True
        Me.txtDPV1_Status_2.Size = New System.Drawing.Size(300, 20)
        Me.txtDPV1_Status_2.TabIndex = 61
        Me.txtDPV1_Status_2.Text = "00"
        '
        'lblDPV1_Status_2
        '
        Me.lblDPV1_Status_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDPV1_Status_2.Location = New System.Drawing.Point(21, 434)
        Me.lblDPV1_Status_2.Name = "lblDPV1_Status_2"
        Me.lblDPV1_Status_2.Size = New System.Drawing.Size(280, 16)
        Me.lblDPV1_Status_2.TabIndex = 60
        Me.lblDPV1_Status_2.Text = "DPV1_Status_2"
        '
        'txtDPV1_Status_1
        '
        Me.txtDPV1_Status_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDPV1_Status_1.Location = New System.Drawing.Point(320, 413)
        Me.txtDPV1_Status_1.Name = "txtDPV1_Status_1"
        Me.txtDPV1_Status_1.ReadOnly = True
        Me.txtDPV1_Status_1.Size = New System.Drawing.Size(300, 20)
        Me.txtDPV1_Status_1.TabIndex = 59
        Me.txtDPV1_Status_1.Text = "00"
        '
        'lblDPV1_Status_1
        '
        Me.lblDPV1_Status_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDPV1_Status_1.Location = New System.Drawing.Point(21, 413)
        Me.lblDPV1_Status_1.Name = "lblDPV1_Status_1"
        Me.lblDPV1_Status_1.Size = New System.Drawing.Size(296, 16)
        Me.lblDPV1_Status_1.TabIndex = 58
        Me.lblDPV1_Status_1.Text = "DPV1_Status_1"
        '
        'txtExt_Prm_Data
        '
        Me.txtExt_Prm_Data.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExt_Prm_Data.Location = New System.Drawing.Point(320, 518)
        Me.txtExt_Prm_Data.Name = "txtExt_Prm_Data"
        Me.txtExt_Prm_Data.ReadOnly = True
        Me.txtExt_Prm_Data.Size = New System.Drawing.Size(300, 20)
        Me.txtExt_Prm_Data.TabIndex = 69
        Me.txtExt_Prm_Data.Text = "...."
        '
        'lblExt_Prm_Data
        '
        Me.lblExt_Prm_Data.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExt_Prm_Data.Location = New System.Drawing.Point(21, 518)
        Me.lblExt_Prm_Data.Name = "lblExt_Prm_Data"
        Me.lblExt_Prm_Data.Size = New System.Drawing.Size(280, 16)
        Me.lblExt_Prm_Data.TabIndex = 68
        Me.lblExt_Prm_Data.Text = "Ext_Prm_Data"
        '
        'txtBMCP
        '
        Me.txtBMCP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBMCP.Location = New System.Drawing.Point(320, 41)
        Me.txtBMCP.Multiline = True
        Me.txtBMCP.Name = "txtBMCP"
        Me.txtBMCP.ReadOnly = True
        Me.txtBMCP.Size = New System.Drawing.Size(300, 47)
        Me.txtBMCP.TabIndex = 71
        Me.txtBMCP.Text = ""
        '
        'lblBMCP
        '
        Me.lblBMCP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBMCP.Location = New System.Drawing.Point(21, 59)
        Me.lblBMCP.Name = "lblBMCP"
        Me.lblBMCP.Size = New System.Drawing.Size(280, 16)
        Me.lblBMCP.TabIndex = 70
        Me.lblBMCP.Text = "BMCP"
        '
        'CShowBMCP
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(656, 536)
        Me.Controls.Add(Me.txtBMCP)
        Me.Controls.Add(Me.lblBMCP)
        Me.Controls.Add(Me.txtExt_Prm_Data)
        Me.Controls.Add(Me.lblExt_Prm_Data)
        Me.Controls.Add(Me.txtConfigData)
        Me.Controls.Add(Me.lblConfigData)
        Me.Controls.Add(Me.txtUser_Prm_Data)
        Me.Controls.Add(Me.lblUser_Prm_Data)
        Me.Controls.Add(Me.txtDPV1_Status_3)
        Me.Controls.Add(Me.lblDPV1_Status_3)
        Me.Controls.Add(Me.txtDPV1_Status_2)
        Me.Controls.Add(Me.lblDPV1_Status_2)
        Me.Controls.Add(Me.txtDPV1_Status_1)
        Me.Controls.Add(Me.lblDPV1_Status_1)
        Me.Controls.Add(Me.txtGroup_Ident)
        Me.Controls.Add(Me.lblGroup_Ident)
        Me.Controls.Add(Me.txtIdent_Number)
        Me.Controls.Add(Me.lblIdent_Number)
        Me.Controls.Add(Me.txtMinTsdr)
        Me.Controls.Add(Me.lblMinTsdr)
        Me.Controls.Add(Me.txtWatchDog2)
        Me.Controls.Add(Me.lblWatchDog2)
        Me.Controls.Add(Me.txtWatchDog1)
        Me.Controls.Add(Me.lblWatchDog1)
        Me.Controls.Add(Me.txtStationStatus)
        Me.Controls.Add(Me.lblStationStatus)
        Me.Controls.Add(Me.txtC1_Timeout)
        Me.Controls.Add(Me.lblC1_Timeout)
        Me.Controls.Add(Me.txtAdd_Sl_Flag)
        Me.Controls.Add(Me.lblAdd_Sl_Flag)
        Me.Controls.Add(Me.txtAlarm_Mode)
        Me.Controls.Add(Me.lblAlarm_Mode)
        Me.Controls.Add(Me.txtDiag_Update_Delay)
        Me.Controls.Add(Me.lblDiag_Update_Delay)
        Me.Controls.Add(Me.txtMax_Channel_Data_Len)
        Me.Controls.Add(Me.lblMax_Channel_Data_Len)
        Me.Controls.Add(Me.txtMax_Alarm_Len)
        Me.Controls.Add(Me.lblMax_Alarm_Len)
        Me.Controls.Add(Me.txtMax_Diag_Data_Len)
        Me.Controls.Add(Me.lblMax_Diag_Data_Len)
        Me.Controls.Add(Me.txtSlave_Type)
        Me.Controls.Add(Me.lblSlave_Type)
        Me.Controls.Add(Me.txtSI_Flag)
        Me.Controls.Add(Me.lblSI_Flag)
        Me.Controls.Add(Me.lblHeader)
        Me.Name = "CShowBMCP"
        Me.Size = New System.Drawing.Size(656, 552)
        Me.ResumeLayout(False)

    End Sub

End Class
