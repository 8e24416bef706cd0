<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CParameterProtection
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
    Friend WithEvents FG_Acc As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblParameterProtection As System.Windows.Forms.Label
    Friend WithEvents pnlServicePassword As System.Windows.Forms.Panel
    Friend WithEvents tbx_ServicePasword As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblEnterServicePassword As System.Windows.Forms.Label
    Friend WithEvents btnServiceProtection_Off As System.Windows.Forms.Button
    Friend WithEvents btnWriteLocking As System.Windows.Forms.Button
    Friend WithEvents lblWriteLocking As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents btnServiceProtection_On As System.Windows.Forms.Button
    Friend WithEvents pnlWriteLocking As System.Windows.Forms.Panel
    Friend WithEvents prmWriteLocking As JALDETO.GUI.Controls.CParameterControl

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CParameterProtection))
      Me.lblHeader = New System.Windows.Forms.Label
      Me.Label2 = New System.Windows.Forms.Label
      Me.FG_Acc = New C1.Win.C1FlexGrid.C1FlexGrid
      Me.lblParameterProtection = New System.Windows.Forms.Label
      Me.pnlServicePassword = New System.Windows.Forms.Panel
      Me.btnServiceProtection_On = New System.Windows.Forms.Button
      Me.btnServiceProtection_Off = New System.Windows.Forms.Button
      Me.tbx_ServicePasword = New C1.Win.C1Input.C1TextBox
      Me.lblEnterServicePassword = New System.Windows.Forms.Label
      Me.pnlWriteLocking = New System.Windows.Forms.Panel
      Me.prmWriteLocking = New JALDETO.GUI.Controls.CParameterControl
      Me.ComboBox1 = New System.Windows.Forms.ComboBox
      Me.lblWriteLocking = New System.Windows.Forms.Label
      Me.btnWriteLocking = New System.Windows.Forms.Button
      CType(Me.FG_Acc, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.pnlServicePassword.SuspendLayout()
      CType(Me.tbx_ServicePasword, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.pnlWriteLocking.SuspendLayout()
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
      Me.lblHeader.Size = New System.Drawing.Size(658, 32)
      Me.lblHeader.TabIndex = 17
      Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'Label2
      '
      Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
      Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label2.Location = New System.Drawing.Point(0, 344)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(658, 80)
      Me.Label2.TabIndex = 18
      Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'FG_Acc
      '
      Me.FG_Acc.ColumnInfo = resources.GetString("FG_Acc.ColumnInfo")
      Me.FG_Acc.ExtendLastCol = True
      Me.FG_Acc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.FG_Acc.Location = New System.Drawing.Point(226, 56)
      Me.FG_Acc.Name = "FG_Acc"
      Me.FG_Acc.Rows.Count = 4
      Me.FG_Acc.Rows.DefaultSize = 18
      Me.FG_Acc.Rows.Fixed = 0
      Me.FG_Acc.Rows.MinSize = 24
      Me.FG_Acc.Size = New System.Drawing.Size(368, 100)
      Me.FG_Acc.StyleInfo = resources.GetString("FG_Acc.StyleInfo")
      Me.FG_Acc.TabIndex = 20
      '
      'lblParameterProtection
      '
      Me.lblParameterProtection.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
      Me.lblParameterProtection.Location = New System.Drawing.Point(21, 98)
      Me.lblParameterProtection.Name = "lblParameterProtection"
      Me.lblParameterProtection.Size = New System.Drawing.Size(176, 48)
      Me.lblParameterProtection.TabIndex = 23
      Me.lblParameterProtection.Text = "Parameter Protection"
      '
      'pnlServicePassword
      '
      Me.pnlServicePassword.Controls.Add(Me.btnServiceProtection_On)
      Me.pnlServicePassword.Controls.Add(Me.btnServiceProtection_Off)
      Me.pnlServicePassword.Controls.Add(Me.tbx_ServicePasword)
      Me.pnlServicePassword.Controls.Add(Me.lblEnterServicePassword)
      Me.pnlServicePassword.Enabled = False
      Me.pnlServicePassword.Location = New System.Drawing.Point(21, 200)
      Me.pnlServicePassword.Name = "pnlServicePassword"
      Me.pnlServicePassword.Size = New System.Drawing.Size(584, 99)
      Me.pnlServicePassword.TabIndex = 27
      '
      'btnServiceProtection_On
      '
      Me.btnServiceProtection_On.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.btnServiceProtection_On.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.btnServiceProtection_On.Location = New System.Drawing.Point(206, 67)
      Me.btnServiceProtection_On.Name = "btnServiceProtection_On"
      Me.btnServiceProtection_On.Size = New System.Drawing.Size(364, 21)
      Me.btnServiceProtection_On.TabIndex = 30
      Me.btnServiceProtection_On.Text = "Deactivate Service Password"
      '
      'btnServiceProtection_Off
      '
      Me.btnServiceProtection_Off.BackColor = System.Drawing.SystemColors.Control
      Me.btnServiceProtection_Off.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.btnServiceProtection_Off.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.btnServiceProtection_Off.Location = New System.Drawing.Point(205, 35)
      Me.btnServiceProtection_Off.Name = "btnServiceProtection_Off"
      Me.btnServiceProtection_Off.Size = New System.Drawing.Size(364, 21)
      Me.btnServiceProtection_Off.TabIndex = 29
      Me.btnServiceProtection_Off.Text = "Deactivate Service Password"
      Me.btnServiceProtection_Off.UseVisualStyleBackColor = False
      '
      'tbx_ServicePasword
      '
      Me.tbx_ServicePasword.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.tbx_ServicePasword.Location = New System.Drawing.Point(205, 0)
      Me.tbx_ServicePasword.MaxLength = 9
      Me.tbx_ServicePasword.Name = "tbx_ServicePasword"
      Me.tbx_ServicePasword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
      Me.tbx_ServicePasword.Size = New System.Drawing.Size(364, 28)
      Me.tbx_ServicePasword.TabIndex = 28
      Me.tbx_ServicePasword.Tag = Nothing
      '
      'lblEnterServicePassword
      '
      Me.lblEnterServicePassword.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
      Me.lblEnterServicePassword.Location = New System.Drawing.Point(0, 0)
      Me.lblEnterServicePassword.Name = "lblEnterServicePassword"
      Me.lblEnterServicePassword.Size = New System.Drawing.Size(176, 65)
      Me.lblEnterServicePassword.TabIndex = 27
      Me.lblEnterServicePassword.Text = "Enter Service Password"
      '
      'pnlWriteLocking
      '
      Me.pnlWriteLocking.Controls.Add(Me.prmWriteLocking)
      Me.pnlWriteLocking.Controls.Add(Me.ComboBox1)
      Me.pnlWriteLocking.Controls.Add(Me.lblWriteLocking)
      Me.pnlWriteLocking.Controls.Add(Me.btnWriteLocking)
      Me.pnlWriteLocking.Enabled = False
      Me.pnlWriteLocking.Location = New System.Drawing.Point(21, 200)
      Me.pnlWriteLocking.Name = "pnlWriteLocking"
      Me.pnlWriteLocking.Size = New System.Drawing.Size(584, 111)
      Me.pnlWriteLocking.TabIndex = 28
      '
      'prmWriteLocking
      '
      Me.prmWriteLocking.Caption = "WriteLocking"
      Me.prmWriteLocking.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.Combo
      Me.prmWriteLocking.Conversion = 1.0R
      Me.prmWriteLocking.Edit = ""
      Me.prmWriteLocking.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
      Me.prmWriteLocking.Location = New System.Drawing.Point(0, 3)
      Me.prmWriteLocking.Name = "prmWriteLocking"
      Me.prmWriteLocking.Size = New System.Drawing.Size(616, 28)
      Me.prmWriteLocking.Splitter1Pos = 26
      Me.prmWriteLocking.Splitter2Pos = 6
      Me.prmWriteLocking.StringLength = 2147483647
      Me.prmWriteLocking.TabIndex = 30
      Me.prmWriteLocking.Unit = "Unit"
      '
      'ComboBox1
      '
      Me.ComboBox1.Location = New System.Drawing.Point(205, 56)
      Me.ComboBox1.Name = "ComboBox1"
      Me.ComboBox1.Size = New System.Drawing.Size(364, 28)
      Me.ComboBox1.TabIndex = 29
      Me.ComboBox1.Text = "cbxWriteLocking"
      Me.ComboBox1.Visible = False
      '
      'lblWriteLocking
      '
      Me.lblWriteLocking.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
      Me.lblWriteLocking.Location = New System.Drawing.Point(0, 56)
      Me.lblWriteLocking.Name = "lblWriteLocking"
      Me.lblWriteLocking.Size = New System.Drawing.Size(176, 21)
      Me.lblWriteLocking.TabIndex = 28
      Me.lblWriteLocking.Text = "Write Locking"
      Me.lblWriteLocking.Visible = False
      '
      'btnWriteLocking
      '
      Me.btnWriteLocking.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.btnWriteLocking.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.btnWriteLocking.Location = New System.Drawing.Point(208, 33)
      Me.btnWriteLocking.Name = "btnWriteLocking"
      Me.btnWriteLocking.Size = New System.Drawing.Size(364, 24)
      Me.btnWriteLocking.TabIndex = 23
      Me.btnWriteLocking.Text = "btnWriteLocking"
      '
      'CParameterProtection
      '
      Me.AutoScroll = True
      Me.AutoScrollMinSize = New System.Drawing.Size(654, 424)
      Me.Controls.Add(Me.pnlWriteLocking)
      Me.Controls.Add(Me.pnlServicePassword)
      Me.Controls.Add(Me.lblParameterProtection)
      Me.Controls.Add(Me.FG_Acc)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.lblHeader)
      Me.Name = "CParameterProtection"
      Me.Size = New System.Drawing.Size(654, 424)
      CType(Me.FG_Acc, System.ComponentModel.ISupportInitialize).EndInit()
      Me.pnlServicePassword.ResumeLayout(False)
      CType(Me.tbx_ServicePasword, System.ComponentModel.ISupportInitialize).EndInit()
      Me.pnlWriteLocking.ResumeLayout(False)
      Me.ResumeLayout(False)

    End Sub
End Class
