<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UpdateForm))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.LabelStudioVer = New System.Windows.Forms.Label
        Me.LabelDLLVer = New System.Windows.Forms.Label
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.LinkLabelPRINEZO = New System.Windows.Forms.LinkLabel
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.LabelNewDLLVer = New System.Windows.Forms.Label
        Me.LabelNewStudioVer = New System.Windows.Forms.Label
        Me.LabelAvail = New System.Windows.Forms.Label
        Me.LabelClick = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 93)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(343, 12)
        Me.ProgressBar1.TabIndex = 0
        Me.ProgressBar1.Value = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Checking online for updates..."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "You are using currently:"
        '
        'LabelStudioVer
        '
        Me.LabelStudioVer.AutoSize = True
        Me.LabelStudioVer.Location = New System.Drawing.Point(45, 31)
        Me.LabelStudioVer.Name = "LabelStudioVer"
        Me.LabelStudioVer.Size = New System.Drawing.Size(79, 13)
        Me.LabelStudioVer.TabIndex = 3
        Me.LabelStudioVer.Text = "LabelStudioVer"
        '
        'LabelDLLVer
        '
        Me.LabelDLLVer.AutoSize = True
        Me.LabelDLLVer.Location = New System.Drawing.Point(45, 50)
        Me.LabelDLLVer.Name = "LabelDLLVer"
        Me.LabelDLLVer.Size = New System.Drawing.Size(69, 13)
        Me.LabelDLLVer.TabIndex = 4
        Me.LabelDLLVer.Text = "LabelDLLVer"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(281, 235)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(74, 23)
        Me.ButtonCancel.TabIndex = 5
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Enabled = False
        Me.ButtonOK.Location = New System.Drawing.Point(12, 239)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(74, 21)
        Me.ButtonOK.TabIndex = 6
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'LinkLabelPRINEZO
        '
        Me.LinkLabelPRINEZO.AutoEllipsis = True
        Me.LinkLabelPRINEZO.AutoSize = True
        Me.LinkLabelPRINEZO.Location = New System.Drawing.Point(12, 197)
        Me.LinkLabelPRINEZO.Name = "LinkLabelPRINEZO"
        Me.LinkLabelPRINEZO.Size = New System.Drawing.Size(84, 13)
        Me.LinkLabelPRINEZO.TabIndex = 8
        Me.LinkLabelPRINEZO.TabStop = True
        Me.LinkLabelPRINEZO.Text = "LinkLabelPRINEZO"
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'LabelNewDLLVer
        '
        Me.LabelNewDLLVer.AutoSize = True
        Me.LabelNewDLLVer.Location = New System.Drawing.Point(45, 157)
        Me.LabelNewDLLVer.Name = "LabelNewDLLVer"
        Me.LabelNewDLLVer.Size = New System.Drawing.Size(91, 13)
        Me.LabelNewDLLVer.TabIndex = 11
        Me.LabelNewDLLVer.Text = "LabelNewDLLVer"
        '
        'LabelNewStudioVer
        '
        Me.LabelNewStudioVer.AutoSize = True
        Me.LabelNewStudioVer.Location = New System.Drawing.Point(45, 138)
        Me.LabelNewStudioVer.Name = "LabelNewStudioVer"
        Me.LabelNewStudioVer.Size = New System.Drawing.Size(101, 13)
        Me.LabelNewStudioVer.TabIndex = 10
        Me.LabelNewStudioVer.Text = "LabelNewStudioVer"
        '
        'LabelAvail
        '
        Me.LabelAvail.AutoSize = True
        Me.LabelAvail.Location = New System.Drawing.Point(12, 116)
        Me.LabelAvail.Name = "LabelAvail"
        Me.LabelAvail.Size = New System.Drawing.Size(56, 13)
        Me.LabelAvail.TabIndex = 9
        Me.LabelAvail.Text = "LabelAvail"
        '
        'LabelClick
        '
        Me.LabelClick.AutoSize = True
        Me.LabelClick.Location = New System.Drawing.Point(12, 181)
        Me.LabelClick.Name = "LabelClick"
        Me.LabelClick.Size = New System.Drawing.Size(56, 13)
        Me.LabelClick.TabIndex = 12
        Me.LabelClick.Text = "LabelClick"
        '
        'UpdateForm
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(374, 271)
        Me.Controls.Add(Me.LabelClick)
        Me.Controls.Add(Me.LabelNewDLLVer)
        Me.Controls.Add(Me.LabelNewStudioVer)
        Me.Controls.Add(Me.LabelAvail)
        Me.Controls.Add(Me.LinkLabelPRINEZO)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.LabelDLLVer)
        Me.Controls.Add(Me.LabelStudioVer)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UpdateForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Update"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelStudioVer As System.Windows.Forms.Label
    Friend WithEvents LabelDLLVer As System.Windows.Forms.Label
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents LinkLabelPRINEZO As System.Windows.Forms.LinkLabel
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents LabelNewDLLVer As System.Windows.Forms.Label
    Friend WithEvents LabelNewStudioVer As System.Windows.Forms.Label
    Friend WithEvents LabelAvail As System.Windows.Forms.Label
    Friend WithEvents LabelClick As System.Windows.Forms.Label
End Class
