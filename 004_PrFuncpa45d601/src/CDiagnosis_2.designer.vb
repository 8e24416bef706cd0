Partial Class CDiagnosis_2
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CDiagnosis_2))
        Me.FG_Std = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lblHeader = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.FG_Ext = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lblStdDiag = New System.Windows.Forms.Label
        Me.lblDiagExt = New System.Windows.Forms.Label
        Me.cbxCyclicUpdate = New System.Windows.Forms.CheckBox
        Me.CJaldetoButton1 = New JALDETO.GUI.Controls.CJaldetoButton
        CType(Me.FG_Std, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FG_Ext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FG_Std
        '
        Me.FG_Std.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FG_Std.ColumnInfo = resources.GetString("FG_Std.ColumnInfo")
        Me.FG_Std.ExtendLastCol = True
        Me.FG_Std.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FG_Std.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.FG_Std.Location = New System.Drawing.Point(46, 64)
        Me.FG_Std.Name = "FG_Std"
        Me.FG_Std.Rows.DefaultSize = 18
        Me.FG_Std.Rows.MinSize = 24
        Me.FG_Std.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FG_Std.Size = New System.Drawing.Size(610, 152)
        Me.FG_Std.StyleInfo = resources.GetString("FG_Std.StyleInfo")
        Me.FG_Std.TabIndex = 0
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(696, 32)
        Me.lblHeader.TabIndex = 16
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 456)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(696, 80)
        Me.Label2.TabIndex = 17
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FG_Ext
        '
        Me.FG_Ext.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FG_Ext.ColumnInfo = resources.GetString("FG_Ext.ColumnInfo")
        Me.FG_Ext.ExtendLastCol = True
        Me.FG_Ext.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FG_Ext.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.FG_Ext.Location = New System.Drawing.Point(46, 253)
        Me.FG_Ext.Name = "FG_Ext"
        Me.FG_Ext.Rows.DefaultSize = 18
        Me.FG_Ext.Rows.MinSize = 24
        Me.FG_Ext.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FG_Ext.Size = New System.Drawing.Size(610, 195)
        Me.FG_Ext.StyleInfo = resources.GetString("FG_Ext.StyleInfo")
        Me.FG_Ext.TabIndex = 19
        '
        'lblStdDiag
        '
        Me.lblStdDiag.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStdDiag.Location = New System.Drawing.Point(46, 41)
        Me.lblStdDiag.Name = "lblStdDiag"
        Me.lblStdDiag.Size = New System.Drawing.Size(392, 17)
        Me.lblStdDiag.TabIndex = 20
        Me.lblStdDiag.Text = "Label1"
        '
        'lblDiagExt
        '
        Me.lblDiagExt.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiagExt.Location = New System.Drawing.Point(46, 231)
        Me.lblDiagExt.Name = "lblDiagExt"
        Me.lblDiagExt.Size = New System.Drawing.Size(392, 17)
        Me.lblDiagExt.TabIndex = 21
        Me.lblDiagExt.Text = "Label1"
        '
        'cbxCyclicUpdate
        '
        Me.cbxCyclicUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbxCyclicUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.cbxCyclicUpdate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxCyclicUpdate.Location = New System.Drawing.Point(124, 491)
        Me.cbxCyclicUpdate.Name = "cbxCyclicUpdate"
        Me.cbxCyclicUpdate.Size = New System.Drawing.Size(250, 21)
        Me.cbxCyclicUpdate.TabIndex = 22
        Me.cbxCyclicUpdate.Text = "Cyclic update"
        Me.cbxCyclicUpdate.UseVisualStyleBackColor = False
        '
        'CJaldetoButton1
        '
        Me.CJaldetoButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CJaldetoButton1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.CJaldetoButton1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CJaldetoButton1.Location = New System.Drawing.Point(384, 488)
        Me.CJaldetoButton1.Name = "CJaldetoButton1"
        Me.CJaldetoButton1.ParentBackColorWhite = False
        Me.CJaldetoButton1.Size = New System.Drawing.Size(144, 24)
        Me.CJaldetoButton1.TabIndex = 23
        Me.CJaldetoButton1.Text = "Update"
        Me.CJaldetoButton1.TranslatorKey = Nothing
        Me.CJaldetoButton1.UseVisualStyleBackColor = False
        '
        'CDiagnosis_2
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(696, 536)
        Me.Controls.Add(Me.cbxCyclicUpdate)
        Me.Controls.Add(Me.lblDiagExt)
        Me.Controls.Add(Me.lblStdDiag)
        Me.Controls.Add(Me.FG_Ext)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.FG_Std)
        Me.Controls.Add(Me.CJaldetoButton1)
        Me.Name = "CDiagnosis_2"
        Me.Size = New System.Drawing.Size(696, 536)
        CType(Me.FG_Std, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FG_Ext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblStdDiag As System.Windows.Forms.Label
    Friend WithEvents lblDiagExt As System.Windows.Forms.Label
    Friend WithEvents FG_Std As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents FG_Ext As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cbxCyclicUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents CJaldetoButton1 As JALDETO.GUI.Controls.CJaldetoButton

#End Region

End Class
