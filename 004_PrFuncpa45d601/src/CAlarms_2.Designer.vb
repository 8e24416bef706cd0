Imports C1.Win.C1FlexGrid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CAlarms_2
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxCyclicUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents FG_AlarmSum As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents prmOutUnit As JALDETO.GUI.Controls.CParameterControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CAlarms_2))
        Me.lblHeader = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbxCyclicUpdate = New System.Windows.Forms.CheckBox
        Me.FG_AlarmSum = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.prmOutUnit = New JALDETO.GUI.Controls.CParameterControl
        CType(Me.FG_AlarmSum, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lblHeader.Size = New System.Drawing.Size(770, 32)
        Me.lblHeader.TabIndex = 17
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 200)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(770, 80)
        Me.Label2.TabIndex = 18
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxCyclicUpdate
        '
        Me.cbxCyclicUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbxCyclicUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.cbxCyclicUpdate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbxCyclicUpdate.Location = New System.Drawing.Point(124, 228)
        Me.cbxCyclicUpdate.Name = "cbxCyclicUpdate"
        Me.cbxCyclicUpdate.Size = New System.Drawing.Size(250, 24)
        Me.cbxCyclicUpdate.TabIndex = 19
        Me.cbxCyclicUpdate.Text = "Cyclic Update"
        Me.cbxCyclicUpdate.UseVisualStyleBackColor = False
        '
        'FG_AlarmSum
        '
        Me.FG_AlarmSum.AllowEditing = False
        Me.FG_AlarmSum.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FG_AlarmSum.ColumnInfo = resources.GetString("FG_AlarmSum.ColumnInfo")
        Me.FG_AlarmSum.ExtendLastCol = True
        Me.FG_AlarmSum.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FG_AlarmSum.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.FG_AlarmSum.Location = New System.Drawing.Point(46, 70)
        Me.FG_AlarmSum.Name = "FG_AlarmSum"
        Me.FG_AlarmSum.Rows.Count = 6
        Me.FG_AlarmSum.Rows.DefaultSize = 18
        Me.FG_AlarmSum.Rows.MinSize = 24
        Me.FG_AlarmSum.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FG_AlarmSum.Size = New System.Drawing.Size(680, 121)
        Me.FG_AlarmSum.StyleInfo = resources.GetString("FG_AlarmSum.StyleInfo")
        Me.FG_AlarmSum.TabIndex = 25
        '
        'prmOutUnit
        '
        Me.prmOutUnit.Caption = "Invisible unit"
        Me.prmOutUnit.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.UNIT_LABEL
        Me.prmOutUnit.Conversion = 1
        Me.prmOutUnit.Edit = "CTL_CODES_PROFILE3_UNITS"
        Me.prmOutUnit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.prmOutUnit.Location = New System.Drawing.Point(8, 40)
        Me.prmOutUnit.Name = "prmOutUnit"
        Me.prmOutUnit.Size = New System.Drawing.Size(464, 24)
        Me.prmOutUnit.Splitter1Pos = 45
        Me.prmOutUnit.Splitter2Pos = 14
        Me.prmOutUnit.StringLength = 2147483647
        Me.prmOutUnit.TabIndex = 28
        Me.prmOutUnit.Unit = ""
        Me.prmOutUnit.Visible = False
        '
        'CAlarms_2
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(770, 280)
        Me.Controls.Add(Me.cbxCyclicUpdate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.prmOutUnit)
        Me.Controls.Add(Me.FG_AlarmSum)
        Me.Controls.Add(Me.lblHeader)
        Me.Name = "CAlarms_2"
        Me.Size = New System.Drawing.Size(770, 280)
        CType(Me.FG_AlarmSum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
