Partial Class TestParamsTabPage
    Inherits PrinezoTabPage

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PrinezoTestParamsDGVEditor = New PRINEZOStudio.PrinezoProfileDGVEditor()
        Me.PanelButtons = New System.Windows.Forms.Panel()
        Me.PanelMinMax = New System.Windows.Forms.Panel()
        Me.PanelChBoxMinMax = New System.Windows.Forms.Panel()
        Me.CbBoxMinOrMax = New System.Windows.Forms.ComboBox()
        Me.PanelHint = New System.Windows.Forms.Panel()
        Me.LabelHint = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelXMXTLP = New System.Windows.Forms.Label()
        Me.LabelXMXMIN = New System.Windows.Forms.Label()
        Me.TextBoxXMXTLP = New System.Windows.Forms.TextBox()
        Me.TextBoxXMXMIN = New System.Windows.Forms.TextBox()
        Me.PanelBtnRunTests = New System.Windows.Forms.Panel()
        Me.BtnRunTests = New System.Windows.Forms.Button()
        CType(Me.PrinezoTestParamsDGVEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelButtons.SuspendLayout()
        Me.PanelMinMax.SuspendLayout()
        Me.PanelChBoxMinMax.SuspendLayout()
        Me.PanelHint.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelBtnRunTests.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrinezoTestParamsDGVEditor
        '
        Me.PrinezoTestParamsDGVEditor.AllowUserToResizeColumns = False
        Me.PrinezoTestParamsDGVEditor.AllowUserToResizeRows = False
        Me.PrinezoTestParamsDGVEditor.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PrinezoTestParamsDGVEditor.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PrinezoTestParamsDGVEditor.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.PrinezoTestParamsDGVEditor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrinezoTestParamsDGVEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrinezoTestParamsDGVEditor.GridColor = System.Drawing.SystemColors.ButtonFace
        Me.PrinezoTestParamsDGVEditor.Location = New System.Drawing.Point(0, 0)
        Me.PrinezoTestParamsDGVEditor.Name = "PrinezoTestParamsDGVEditor"
        Me.PrinezoTestParamsDGVEditor.RowHeadersVisible = False
        Me.PrinezoTestParamsDGVEditor.RowHeadersWidth = 18
        Me.PrinezoTestParamsDGVEditor.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.RowHeaderSelect
        Me.PrinezoTestParamsDGVEditor.Size = New System.Drawing.Size(790, 182)
        Me.PrinezoTestParamsDGVEditor.TabIndex = 0
        '
        'PanelButtons
        '
        Me.PanelButtons.BackColor = System.Drawing.SystemColors.Control
        Me.PanelButtons.Controls.Add(Me.PanelMinMax)
        Me.PanelButtons.Controls.Add(Me.Panel1)
        Me.PanelButtons.Controls.Add(Me.PanelBtnRunTests)
        Me.PanelButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButtons.Location = New System.Drawing.Point(0, 488)
        Me.PanelButtons.Name = "PanelButtons"
        Me.PanelButtons.Size = New System.Drawing.Size(855, 74)
        Me.PanelButtons.TabIndex = 2
        '
        'PanelMinMax
        '
        Me.PanelMinMax.Controls.Add(Me.PanelChBoxMinMax)
        Me.PanelMinMax.Controls.Add(Me.PanelHint)
        Me.PanelMinMax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMinMax.Location = New System.Drawing.Point(366, 0)
        Me.PanelMinMax.Name = "PanelMinMax"
        Me.PanelMinMax.Size = New System.Drawing.Size(489, 74)
        Me.PanelMinMax.TabIndex = 0
        '
        'PanelChBoxMinMax
        '
        Me.PanelChBoxMinMax.Controls.Add(Me.CbBoxMinOrMax)
        Me.PanelChBoxMinMax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelChBoxMinMax.Location = New System.Drawing.Point(52, 0)
        Me.PanelChBoxMinMax.Name = "PanelChBoxMinMax"
        Me.PanelChBoxMinMax.Size = New System.Drawing.Size(437, 74)
        Me.PanelChBoxMinMax.TabIndex = 2
        '
        'CbBoxMinOrMax
        '
        Me.CbBoxMinOrMax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbBoxMinOrMax.FormattingEnabled = True
        Me.CbBoxMinOrMax.Items.AddRange(New Object() {"Minimize", "Maximize"})
        Me.CbBoxMinOrMax.Location = New System.Drawing.Point(7, 26)
        Me.CbBoxMinOrMax.Name = "CbBoxMinOrMax"
        Me.CbBoxMinOrMax.Size = New System.Drawing.Size(97, 21)
        Me.CbBoxMinOrMax.TabIndex = 0
        '
        'PanelHint
        '
        Me.PanelHint.Controls.Add(Me.LabelHint)
        Me.PanelHint.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelHint.Location = New System.Drawing.Point(0, 0)
        Me.PanelHint.Name = "PanelHint"
        Me.PanelHint.Size = New System.Drawing.Size(52, 74)
        Me.PanelHint.TabIndex = 1
        '
        'LabelHint
        '
        Me.LabelHint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelHint.Location = New System.Drawing.Point(0, 0)
        Me.LabelHint.Name = "LabelHint"
        Me.LabelHint.Size = New System.Drawing.Size(52, 74)
        Me.LabelHint.TabIndex = 0
        Me.LabelHint.Text = "Direction:"
        Me.LabelHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.LabelXMXTLP)
        Me.Panel1.Controls.Add(Me.LabelXMXMIN)
        Me.Panel1.Controls.Add(Me.TextBoxXMXTLP)
        Me.Panel1.Controls.Add(Me.TextBoxXMXMIN)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(130, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(236, 74)
        Me.Panel1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(179, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "minutes"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(179, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "minutes"
        '
        'LabelXMXTLP
        '
        Me.LabelXMXTLP.AutoSize = True
        Me.LabelXMXTLP.Location = New System.Drawing.Point(3, 44)
        Me.LabelXMXTLP.Name = "LabelXMXTLP"
        Me.LabelXMXTLP.Size = New System.Drawing.Size(103, 13)
        Me.LabelXMXTLP.TabIndex = 3
        Me.LabelXMXTLP.Text = "Max LP time (xmxtlp)"
        '
        'LabelXMXMIN
        '
        Me.LabelXMXMIN.AutoSize = True
        Me.LabelXMXMIN.Location = New System.Drawing.Point(3, 13)
        Me.LabelXMXMIN.Name = "LabelXMXMIN"
        Me.LabelXMXMIN.Size = New System.Drawing.Size(105, 13)
        Me.LabelXMXMIN.TabIndex = 2
        Me.LabelXMXMIN.Text = "Max IP time (xmxmin)"
        '
        'TextBoxXMXTLP
        '
        Me.TextBoxXMXTLP.Location = New System.Drawing.Point(108, 41)
        Me.TextBoxXMXTLP.Name = "TextBoxXMXTLP"
        Me.TextBoxXMXTLP.Size = New System.Drawing.Size(70, 20)
        Me.TextBoxXMXTLP.TabIndex = 1
        Me.TextBoxXMXTLP.Text = "120"
        '
        'TextBoxXMXMIN
        '
        Me.TextBoxXMXMIN.Location = New System.Drawing.Point(108, 10)
        Me.TextBoxXMXMIN.Name = "TextBoxXMXMIN"
        Me.TextBoxXMXMIN.Size = New System.Drawing.Size(70, 20)
        Me.TextBoxXMXMIN.TabIndex = 0
        Me.TextBoxXMXMIN.Text = "120"
        '
        'PanelBtnRunTests
        '
        Me.PanelBtnRunTests.Controls.Add(Me.BtnRunTests)
        Me.PanelBtnRunTests.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelBtnRunTests.Location = New System.Drawing.Point(0, 0)
        Me.PanelBtnRunTests.Name = "PanelBtnRunTests"
        Me.PanelBtnRunTests.Size = New System.Drawing.Size(130, 74)
        Me.PanelBtnRunTests.TabIndex = 0
        '
        'BtnRunTests
        '
        Me.BtnRunTests.Location = New System.Drawing.Point(2, 13)
        Me.BtnRunTests.Name = "BtnRunTests"
        Me.BtnRunTests.Size = New System.Drawing.Size(125, 44)
        Me.BtnRunTests.TabIndex = 0
        Me.BtnRunTests.Text = "Run Parameter Test"
        Me.BtnRunTests.UseVisualStyleBackColor = True
        '
        'TestParamsTabPage
        '
        Me.AllowDrop = True
        Me.Controls.Add(Me.PrinezoTestParamsDGVEditor)
        Me.Controls.Add(Me.PanelButtons)
        Me.Size = New System.Drawing.Size(790, 182)
        Me.TabPageType = eFileTypes.eiOther
        Me.Text = "Parameter Test"
        CType(Me.PrinezoTestParamsDGVEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelButtons.ResumeLayout(False)
        Me.PanelMinMax.ResumeLayout(False)
        Me.PanelChBoxMinMax.ResumeLayout(False)
        Me.PanelHint.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelBtnRunTests.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PrinezoTestParamsDGVEditor As PRINEZOStudio.PrinezoProfileDGVEditor
    Friend WithEvents PanelButtons As System.Windows.Forms.Panel
    Friend WithEvents PanelMinMax As System.Windows.Forms.Panel
    Friend WithEvents PanelChBoxMinMax As System.Windows.Forms.Panel
    Friend WithEvents CbBoxMinOrMax As System.Windows.Forms.ComboBox
    Friend WithEvents PanelHint As System.Windows.Forms.Panel
    Friend WithEvents LabelHint As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelXMXTLP As System.Windows.Forms.Label
    Friend WithEvents LabelXMXMIN As System.Windows.Forms.Label
    Friend WithEvents TextBoxXMXTLP As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxXMXMIN As System.Windows.Forms.TextBox
    Friend WithEvents PanelBtnRunTests As System.Windows.Forms.Panel
    Friend WithEvents BtnRunTests As System.Windows.Forms.Button
End Class
