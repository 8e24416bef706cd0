Imports System.Windows.Forms


Partial Class CSimulation_TB
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeader = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.prm_SimulationMode = New JALDETO.GUI.Controls.CParameterControl
        Me.btnWriteRead = New JALDETO.GUI.Controls.CJaldetoButton
        Me.btnWrite = New JALDETO.GUI.Controls.CJaldetoButton
        Me.btnRead = New JALDETO.GUI.Controls.CJaldetoButton
        Me.pnlSimData = New System.Windows.Forms.Panel
        Me.lblNoOfNewValues = New System.Windows.Forms.Label
        Me.tbxNoOfNewValues = New System.Windows.Forms.TextBox
        Me.lblInputControl = New System.Windows.Forms.Label
        Me.tbxInputControl = New System.Windows.Forms.TextBox
        Me.lblInputIndex = New System.Windows.Forms.Label
        Me.tbxInputIndex = New System.Windows.Forms.TextBox
        Me.lblTS_GDC = New System.Windows.Forms.Label
        Me.tbxTS_GDC = New System.Windows.Forms.TextBox
        Me.lblTS_Fraction = New System.Windows.Forms.Label
        Me.tbxTS_Fraction = New System.Windows.Forms.TextBox
        Me.lblTS_Seconds = New System.Windows.Forms.Label
        Me.tbxTS_Seconds = New System.Windows.Forms.TextBox
        Me.lblSimStatus = New System.Windows.Forms.Label
        Me.tbxSimStatus = New System.Windows.Forms.TextBox
        Me.lblSimValue = New System.Windows.Forms.Label
        Me.tbxSimValue = New System.Windows.Forms.TextBox
        Me.pnlSimData.SuspendLayout()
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
        Me.lblHeader.Size = New System.Drawing.Size(648, 32)
        Me.lblHeader.TabIndex = 16
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 320)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(648, 80)
        Me.Label2.TabIndex = 17
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'prm_SimulationMode
        '
        Me.prm_SimulationMode.Caption = "Simulation Mode"
        Me.prm_SimulationMode.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.CBO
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
        Me.btnWriteRead.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnWriteRead.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnWriteRead.Location = New System.Drawing.Point(40, 349)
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
        Me.btnWrite.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnWrite.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(452, 349)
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
        Me.btnRead.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btnRead.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnRead.Location = New System.Drawing.Point(308, 349)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.ParentBackColorWhite = False
        Me.btnRead.Size = New System.Drawing.Size(138, 24)
        Me.btnRead.TabIndex = 27
        Me.btnRead.Text = "Read"
        Me.btnRead.TranslatorKey = Nothing
        '
        'pnlSimData
        '
        Me.pnlSimData.Controls.Add(Me.lblNoOfNewValues)
        Me.pnlSimData.Controls.Add(Me.tbxNoOfNewValues)
        Me.pnlSimData.Controls.Add(Me.lblInputControl)
        Me.pnlSimData.Controls.Add(Me.tbxInputControl)
        Me.pnlSimData.Controls.Add(Me.lblInputIndex)
        Me.pnlSimData.Controls.Add(Me.tbxInputIndex)
        Me.pnlSimData.Controls.Add(Me.lblTS_GDC)
        Me.pnlSimData.Controls.Add(Me.tbxTS_GDC)
        Me.pnlSimData.Controls.Add(Me.lblTS_Fraction)
        Me.pnlSimData.Controls.Add(Me.tbxTS_Fraction)
        Me.pnlSimData.Controls.Add(Me.lblTS_Seconds)
        Me.pnlSimData.Controls.Add(Me.tbxTS_Seconds)
        Me.pnlSimData.Controls.Add(Me.lblSimStatus)
        Me.pnlSimData.Controls.Add(Me.tbxSimStatus)
        Me.pnlSimData.Controls.Add(Me.lblSimValue)
        Me.pnlSimData.Controls.Add(Me.tbxSimValue)
        Me.pnlSimData.Location = New System.Drawing.Point(15, 102)
        Me.pnlSimData.Name = "pnlSimData"
        Me.pnlSimData.Size = New System.Drawing.Size(616, 200)
        Me.pnlSimData.TabIndex = 39
        '
        'lblNoOfNewValues
        '
        Me.lblNoOfNewValues.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoOfNewValues.Location = New System.Drawing.Point(0, 173)
        Me.lblNoOfNewValues.Name = "lblNoOfNewValues"
        Me.lblNoOfNewValues.Size = New System.Drawing.Size(232, 20)
        Me.lblNoOfNewValues.TabIndex = 15
        Me.lblNoOfNewValues.Text = "NoOfNewValues"
        '
        'tbxNoOfNewValues
        '
        Me.tbxNoOfNewValues.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbxNoOfNewValues.Location = New System.Drawing.Point(264, 168)
        Me.tbxNoOfNewValues.Name = "tbxNoOfNewValues"
        Me.tbxNoOfNewValues.Size = New System.Drawing.Size(248, 21)
        Me.tbxNoOfNewValues.TabIndex = 14
        Me.tbxNoOfNewValues.Text = "Hex 2bytes"
        '
        'lblInputControl
        '
        Me.lblInputControl.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInputControl.Location = New System.Drawing.Point(0, 149)
        Me.lblInputControl.Name = "lblInputControl"
        Me.lblInputControl.Size = New System.Drawing.Size(232, 20)
        Me.lblInputControl.TabIndex = 13
        Me.lblInputControl.Text = "InputControl"
        '
        'tbxInputControl
        '
        Me.tbxInputControl.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbxInputControl.Location = New System.Drawing.Point(264, 144)
        Me.tbxInputControl.Name = "tbxInputControl"
        Me.tbxInputControl.Size = New System.Drawing.Size(248, 21)
        Me.tbxInputControl.TabIndex = 12
        Me.tbxInputControl.Text = "Hex 2bytes"
        '
        'lblInputIndex
        '
        Me.lblInputIndex.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInputIndex.Location = New System.Drawing.Point(0, 125)
        Me.lblInputIndex.Name = "lblInputIndex"
        Me.lblInputIndex.Size = New System.Drawing.Size(232, 20)
        Me.lblInputIndex.TabIndex = 11
        Me.lblInputIndex.Text = "InputIndex"
        '
        'tbxInputIndex
        '
        Me.tbxInputIndex.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbxInputIndex.Location = New System.Drawing.Point(264, 120)
        Me.tbxInputIndex.Name = "tbxInputIndex"
        Me.tbxInputIndex.Size = New System.Drawing.Size(248, 21)
        Me.tbxInputIndex.TabIndex = 10
        Me.tbxInputIndex.Text = "Hex 1byte"
        '
        'lblTS_GDC
        '
        Me.lblTS_GDC.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTS_GDC.Location = New System.Drawing.Point(0, 101)
        Me.lblTS_GDC.Name = "lblTS_GDC"
        Me.lblTS_GDC.Size = New System.Drawing.Size(232, 20)
        Me.lblTS_GDC.TabIndex = 9
        Me.lblTS_GDC.Text = "TS_GDC"
        '
        'tbxTS_GDC
        '
        Me.tbxTS_GDC.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbxTS_GDC.Location = New System.Drawing.Point(264, 96)
        Me.tbxTS_GDC.Name = "tbxTS_GDC"
        Me.tbxTS_GDC.Size = New System.Drawing.Size(248, 21)
        Me.tbxTS_GDC.TabIndex = 8
        Me.tbxTS_GDC.Text = "Unsigned 32"
        '
        'lblTS_Fraction
        '
        Me.lblTS_Fraction.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTS_Fraction.Location = New System.Drawing.Point(0, 77)
        Me.lblTS_Fraction.Name = "lblTS_Fraction"
        Me.lblTS_Fraction.Size = New System.Drawing.Size(232, 20)
        Me.lblTS_Fraction.TabIndex = 7
        Me.lblTS_Fraction.Text = "TS_Fraction"
        '
        'tbxTS_Fraction
        '
        Me.tbxTS_Fraction.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbxTS_Fraction.Location = New System.Drawing.Point(264, 72)
        Me.tbxTS_Fraction.Name = "tbxTS_Fraction"
        Me.tbxTS_Fraction.Size = New System.Drawing.Size(248, 21)
        Me.tbxTS_Fraction.TabIndex = 6
        Me.tbxTS_Fraction.Text = "Unsigned 32"
        '
        'lblTS_Seconds
        '
        Me.lblTS_Seconds.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTS_Seconds.Location = New System.Drawing.Point(0, 53)
        Me.lblTS_Seconds.Name = "lblTS_Seconds"
        Me.lblTS_Seconds.Size = New System.Drawing.Size(232, 20)
        Me.lblTS_Seconds.TabIndex = 5
        Me.lblTS_Seconds.Text = "TS_Seconds"
        '
        'tbxTS_Seconds
        '
        Me.tbxTS_Seconds.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbxTS_Seconds.Location = New System.Drawing.Point(264, 48)
        Me.tbxTS_Seconds.Name = "tbxTS_Seconds"
        Me.tbxTS_Seconds.Size = New System.Drawing.Size(248, 21)
        Me.tbxTS_Seconds.TabIndex = 4
        Me.tbxTS_Seconds.Text = "Unsigned 32"
        '
        'lblSimStatus
        '
        Me.lblSimStatus.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimStatus.Location = New System.Drawing.Point(0, 29)
        Me.lblSimStatus.Name = "lblSimStatus"
        Me.lblSimStatus.Size = New System.Drawing.Size(232, 20)
        Me.lblSimStatus.TabIndex = 3
        Me.lblSimStatus.Text = "Status"
        '
        'tbxSimStatus
        '
        Me.tbxSimStatus.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbxSimStatus.Location = New System.Drawing.Point(264, 24)
        Me.tbxSimStatus.Name = "tbxSimStatus"
        Me.tbxSimStatus.Size = New System.Drawing.Size(248, 21)
        Me.tbxSimStatus.TabIndex = 2
        Me.tbxSimStatus.Text = "Hex 1byte"
        '
        'lblSimValue
        '
        Me.lblSimValue.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimValue.Location = New System.Drawing.Point(0, 5)
        Me.lblSimValue.Name = "lblSimValue"
        Me.lblSimValue.Size = New System.Drawing.Size(232, 20)
        Me.lblSimValue.TabIndex = 1
        Me.lblSimValue.Text = "Value"
        '
        'tbxSimValue
        '
        Me.tbxSimValue.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbxSimValue.Location = New System.Drawing.Point(264, 0)
        Me.tbxSimValue.Name = "tbxSimValue"
        Me.tbxSimValue.Size = New System.Drawing.Size(248, 21)
        Me.tbxSimValue.TabIndex = 0
        Me.tbxSimValue.Text = "Float"
        '
        'CSimulation_TB
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(648, 394)
        Me.Controls.Add(Me.pnlSimData)
        Me.Controls.Add(Me.btnWriteRead)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.prm_SimulationMode)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblHeader)
        Me.Name = "CSimulation_TB"
        Me.Size = New System.Drawing.Size(648, 400)
        Me.pnlSimData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents prm_SimulationMode As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents btnWriteRead As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents btnWrite As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents btnRead As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents pnlSimData As System.Windows.Forms.Panel
    Friend WithEvents lblInputIndex As System.Windows.Forms.Label
    Friend WithEvents tbxInputIndex As System.Windows.Forms.TextBox
    Friend WithEvents lblTS_GDC As System.Windows.Forms.Label
    Friend WithEvents tbxTS_GDC As System.Windows.Forms.TextBox
    Friend WithEvents lblTS_Fraction As System.Windows.Forms.Label
    Friend WithEvents tbxTS_Fraction As System.Windows.Forms.TextBox
    Friend WithEvents lblTS_Seconds As System.Windows.Forms.Label
    Friend WithEvents tbxTS_Seconds As System.Windows.Forms.TextBox
    Friend WithEvents lblSimStatus As System.Windows.Forms.Label
    Friend WithEvents tbxSimStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblSimValue As System.Windows.Forms.Label
    Friend WithEvents tbxSimValue As System.Windows.Forms.TextBox
    Friend WithEvents lblNoOfNewValues As System.Windows.Forms.Label
    Friend WithEvents tbxNoOfNewValues As System.Windows.Forms.TextBox
    Friend WithEvents lblInputControl As System.Windows.Forms.Label
    Friend WithEvents tbxInputControl As System.Windows.Forms.TextBox
End Class
