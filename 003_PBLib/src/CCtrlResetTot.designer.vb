<Global.System.CLSCompliant(False)> _
Partial Class CCtrlResetTot
    Inherits System.Windows.Forms.UserControl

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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Function As System.Windows.Forms.Label
    Friend WithEvents lbl_PresetVal As System.Windows.Forms.Label
    Friend WithEvents btn_Execute As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cbx_Function As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Unit As System.Windows.Forms.Label
    Friend WithEvents tbx_PresetVal As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cbx_Function = New System.Windows.Forms.ComboBox()
        Me.lbl_Function = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbl_Unit = New System.Windows.Forms.Label()
        Me.tbx_PresetVal = New System.Windows.Forms.TextBox()
        Me.lbl_PresetVal = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btn_Execute = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cbx_Function)
        Me.Panel1.Controls.Add(Me.lbl_Function)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(504, 24)
        Me.Panel1.TabIndex = 0
        '
        'cbx_Function
        '
        Me.cbx_Function.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbx_Function.Location = New System.Drawing.Point(192, 1)
        Me.cbx_Function.Name = "cbx_Function"
        Me.cbx_Function.Size = New System.Drawing.Size(232, 21)
        Me.cbx_Function.TabIndex = 1
        '
        'lbl_Function
        '
        Me.lbl_Function.Location = New System.Drawing.Point(0, 0)
        Me.lbl_Function.Name = "lbl_Function"
        Me.lbl_Function.Size = New System.Drawing.Size(176, 23)
        Me.lbl_Function.TabIndex = 0
        Me.lbl_Function.Text = "Label1"
        Me.lbl_Function.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lbl_Unit)
        Me.Panel2.Controls.Add(Me.tbx_PresetVal)
        Me.Panel2.Controls.Add(Me.lbl_PresetVal)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(504, 24)
        Me.Panel2.TabIndex = 1
        '
        'lbl_Unit
        '
        Me.lbl_Unit.Location = New System.Drawing.Point(432, 0)
        Me.lbl_Unit.Name = "lbl_Unit"
        Me.lbl_Unit.Size = New System.Drawing.Size(72, 23)
        Me.lbl_Unit.TabIndex = 2
        Me.lbl_Unit.Text = "Label1"
        Me.lbl_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbx_PresetVal
        '
        Me.tbx_PresetVal.Location = New System.Drawing.Point(192, 1)
        Me.tbx_PresetVal.Name = "tbx_PresetVal"
        Me.tbx_PresetVal.Size = New System.Drawing.Size(232, 20)
        Me.tbx_PresetVal.TabIndex = 1
        Me.tbx_PresetVal.Text = "TextBox1"
        '
        'lbl_PresetVal
        '
        Me.lbl_PresetVal.Location = New System.Drawing.Point(0, 0)
        Me.lbl_PresetVal.Name = "lbl_PresetVal"
        Me.lbl_PresetVal.Size = New System.Drawing.Size(176, 23)
        Me.lbl_PresetVal.TabIndex = 0
        Me.lbl_PresetVal.Text = "Label2"
        Me.lbl_PresetVal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btn_Execute)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 48)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(504, 24)
        Me.Panel3.TabIndex = 2
        '
        'btn_Execute
        '
        Me.btn_Execute.Location = New System.Drawing.Point(192, 1)
        Me.btn_Execute.Name = "btn_Execute"
        Me.btn_Execute.Size = New System.Drawing.Size(232, 23)
        Me.btn_Execute.TabIndex = 0
        Me.btn_Execute.Text = "Button1"
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 72)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(504, 8)
        Me.Panel4.TabIndex = 3
        '
        'CCtrlResetTot
        '
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CCtrlResetTot"
        Me.Size = New System.Drawing.Size(504, 80)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
