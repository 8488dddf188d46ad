Partial Class DebugModelForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TBStartCol As System.Windows.Forms.TextBox
    Friend WithEvents TBEndCol As System.Windows.Forms.TextBox
    Friend WithEvents TBStartRow As System.Windows.Forms.TextBox
    Friend WithEvents TBEndRow As System.Windows.Forms.TextBox
    Friend WithEvents ButtonMOPSAMPLEXE As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxWholeModel As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents LabelStartCol As System.Windows.Forms.Label
    Friend WithEvents LabelEndCol As System.Windows.Forms.Label
    Friend WithEvents LabelStartRow As System.Windows.Forms.Label
    Friend WithEvents LabelEndRow As System.Windows.Forms.Label
    Friend WithEvents TBFileName As System.Windows.Forms.TextBox
    Friend WithEvents LabelHint As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DebugModelForm))
        Me.TBStartCol = New System.Windows.Forms.TextBox
        Me.CheckBoxWholeModel = New System.Windows.Forms.CheckBox
        Me.LabelStartCol = New System.Windows.Forms.Label
        Me.LabelEndCol = New System.Windows.Forms.Label
        Me.LabelStartRow = New System.Windows.Forms.Label
        Me.LabelEndRow = New System.Windows.Forms.Label
        Me.TBEndCol = New System.Windows.Forms.TextBox
        Me.TBStartRow = New System.Windows.Forms.TextBox
        Me.TBEndRow = New System.Windows.Forms.TextBox
        Me.TBFileName = New System.Windows.Forms.TextBox
        Me.ButtonMOPSAMPLEXE = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.LabelHint = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'TBStartCol
        '
        Me.TBStartCol.Enabled = False
        Me.TBStartCol.Location = New System.Drawing.Point(112, 96)
        Me.TBStartCol.Name = "TBStartCol"
        Me.TBStartCol.Size = New System.Drawing.Size(64, 20)
        Me.TBStartCol.TabIndex = 6
        Me.TBStartCol.Text = "TextBox1"
        Me.TBStartCol.WordWrap = False
        '
        'CheckBoxWholeModel
        '
        Me.CheckBoxWholeModel.Checked = True
        Me.CheckBoxWholeModel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxWholeModel.Location = New System.Drawing.Point(8, 69)
        Me.CheckBoxWholeModel.Name = "CheckBoxWholeModel"
        Me.CheckBoxWholeModel.Size = New System.Drawing.Size(240, 16)
        Me.CheckBoxWholeModel.TabIndex = 5
        Me.CheckBoxWholeModel.Text = "Write whole model to debug file"
        '
        'LabelStartCol
        '
        Me.LabelStartCol.Enabled = False
        Me.LabelStartCol.Location = New System.Drawing.Point(8, 96)
        Me.LabelStartCol.Name = "LabelStartCol"
        Me.LabelStartCol.Size = New System.Drawing.Size(88, 16)
        Me.LabelStartCol.TabIndex = 2
        Me.LabelStartCol.Text = "Start column:"
        '
        'LabelEndCol
        '
        Me.LabelEndCol.Enabled = False
        Me.LabelEndCol.Location = New System.Drawing.Point(8, 120)
        Me.LabelEndCol.Name = "LabelEndCol"
        Me.LabelEndCol.Size = New System.Drawing.Size(88, 16)
        Me.LabelEndCol.TabIndex = 3
        Me.LabelEndCol.Text = "End column:"
        '
        'LabelStartRow
        '
        Me.LabelStartRow.Enabled = False
        Me.LabelStartRow.Location = New System.Drawing.Point(8, 152)
        Me.LabelStartRow.Name = "LabelStartRow"
        Me.LabelStartRow.Size = New System.Drawing.Size(88, 16)
        Me.LabelStartRow.TabIndex = 4
        Me.LabelStartRow.Text = "Start row:"
        '
        'LabelEndRow
        '
        Me.LabelEndRow.Enabled = False
        Me.LabelEndRow.Location = New System.Drawing.Point(8, 176)
        Me.LabelEndRow.Name = "LabelEndRow"
        Me.LabelEndRow.Size = New System.Drawing.Size(88, 16)
        Me.LabelEndRow.TabIndex = 5
        Me.LabelEndRow.Text = "End row:"
        '
        'TBEndCol
        '
        Me.TBEndCol.Enabled = False
        Me.TBEndCol.Location = New System.Drawing.Point(112, 120)
        Me.TBEndCol.Name = "TBEndCol"
        Me.TBEndCol.Size = New System.Drawing.Size(64, 20)
        Me.TBEndCol.TabIndex = 7
        Me.TBEndCol.Text = "TextBox2"
        '
        'TBStartRow
        '
        Me.TBStartRow.Enabled = False
        Me.TBStartRow.Location = New System.Drawing.Point(112, 152)
        Me.TBStartRow.Name = "TBStartRow"
        Me.TBStartRow.Size = New System.Drawing.Size(64, 20)
        Me.TBStartRow.TabIndex = 8
        Me.TBStartRow.Text = "TextBox3"
        '
        'TBEndRow
        '
        Me.TBEndRow.Enabled = False
        Me.TBEndRow.Location = New System.Drawing.Point(112, 176)
        Me.TBEndRow.Name = "TBEndRow"
        Me.TBEndRow.Size = New System.Drawing.Size(64, 20)
        Me.TBEndRow.TabIndex = 9
        Me.TBEndRow.Text = "TextBox4"
        '
        'TBFileName
        '
        Me.TBFileName.Location = New System.Drawing.Point(8, 30)
        Me.TBFileName.Name = "TBFileName"
        Me.TBFileName.Size = New System.Drawing.Size(296, 20)
        Me.TBFileName.TabIndex = 3
        Me.TBFileName.Text = "TextBox5"
        '
        'ButtonMOPSAMPLEXE
        '
        Me.ButtonMOPSAMPLEXE.Location = New System.Drawing.Point(312, 30)
        Me.ButtonMOPSAMPLEXE.Name = "ButtonMOPSAMPLEXE"
        Me.ButtonMOPSAMPLEXE.Size = New System.Drawing.Size(24, 20)
        Me.ButtonMOPSAMPLEXE.TabIndex = 4
        Me.ButtonMOPSAMPLEXE.Text = "..."
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 16)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Debug model file name:"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(240, 216)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(96, 24)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "Cancel"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(128, 216)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(96, 24)
        Me.ButtonOK.TabIndex = 1
        Me.ButtonOK.Text = "OK"
        '
        'LabelHint
        '
        Me.LabelHint.Enabled = False
        Me.LabelHint.Location = New System.Drawing.Point(216, 120)
        Me.LabelHint.Name = "LabelHint"
        Me.LabelHint.Size = New System.Drawing.Size(104, 56)
        Me.LabelHint.TabIndex = 24
        Me.LabelHint.Text = "Columns and rows can be specified by their name or their 1-based  index."
        Me.LabelHint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DebugModelForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(344, 245)
        Me.Controls.Add(Me.LabelHint)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ButtonMOPSAMPLEXE)
        Me.Controls.Add(Me.TBFileName)
        Me.Controls.Add(Me.TBEndRow)
        Me.Controls.Add(Me.TBStartRow)
        Me.Controls.Add(Me.TBEndCol)
        Me.Controls.Add(Me.LabelEndRow)
        Me.Controls.Add(Me.LabelStartRow)
        Me.Controls.Add(Me.LabelEndCol)
        Me.Controls.Add(Me.LabelStartCol)
        Me.Controls.Add(Me.CheckBoxWholeModel)
        Me.Controls.Add(Me.TBStartCol)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DebugModelForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Write debug model"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
