Partial Class ReportBugForm
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents LinkPeter As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkUwe As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelPeter As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents LabelIntro As System.Windows.Forms.Label
    Friend WithEvents LabelUwe As System.Windows.Forms.Label
    Friend WithEvents LabelLast As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ReportBugForm))
        Me.LabelIntro = New System.Windows.Forms.Label
        Me.LinkPeter = New System.Windows.Forms.LinkLabel
        Me.LinkUwe = New System.Windows.Forms.LinkLabel
        Me.LabelPeter = New System.Windows.Forms.Label
        Me.LabelUwe = New System.Windows.Forms.Label
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.LabelLast = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LabelIntro
        '
        Me.LabelIntro.Location = New System.Drawing.Point(16, 16)
        Me.LabelIntro.Name = "LabelIntro"
        Me.LabelIntro.Size = New System.Drawing.Size(400, 48)
        Me.LabelIntro.TabIndex = 0
        Me.LabelIntro.Text = "PRINEZO Studio is still in ..."
        '
        'LinkPeter
        '
        Me.LinkPeter.ActiveLinkColor = System.Drawing.Color.Black
        Me.LinkPeter.LinkArea = New System.Windows.Forms.LinkArea(0, 18)
        Me.LinkPeter.LinkColor = System.Drawing.Color.Black
        Me.LinkPeter.Location = New System.Drawing.Point(16, 78)
        Me.LinkPeter.Name = "LinkPeter"
        Me.LinkPeter.Size = New System.Drawing.Size(112, 16)
        Me.LinkPeter.TabIndex = 1
        Me.LinkPeter.TabStop = True
        Me.LinkPeter.Text = "support@ab.example"
        '
        'LinkUwe
        '
        Me.LinkUwe.ActiveLinkColor = System.Drawing.Color.Black
        Me.LinkUwe.LinkColor = System.Drawing.Color.Black
        Me.LinkUwe.Location = New System.Drawing.Point(16, 136)
        Me.LinkUwe.Name = "LinkUwe"
        Me.LinkUwe.Size = New System.Drawing.Size(136, 16)
        Me.LinkUwe.TabIndex = 2
        Me.LinkUwe.TabStop = True
        Me.LinkUwe.Text = "core@numerics.example"
        '
        'LabelPeter
        '
        Me.LabelPeter.Location = New System.Drawing.Point(152, 78)
        Me.LabelPeter.Name = "LabelPeter"
        Me.LabelPeter.Size = New System.Drawing.Size(264, 48)
        Me.LabelPeter.TabIndex = 3
        Me.LabelPeter.Text = "for bugs in..."
        '
        'LabelUwe
        '
        Me.LabelUwe.Location = New System.Drawing.Point(152, 136)
        Me.LabelUwe.Name = "LabelUwe"
        Me.LabelUwe.Size = New System.Drawing.Size(264, 16)
        Me.LabelUwe.TabIndex = 4
        Me.LabelUwe.Text = "for bugs in numeric core of PRINEZO."
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonOK.Location = New System.Drawing.Point(176, 208)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(72, 24)
        Me.ButtonOK.TabIndex = 0
        Me.ButtonOK.Text = "OK"
        '
        'LabelLast
        '
        Me.LabelLast.Location = New System.Drawing.Point(16, 176)
        Me.LabelLast.Name = "LabelLast"
        Me.LabelLast.Size = New System.Drawing.Size(400, 16)
        Me.LabelLast.TabIndex = 6
        Me.LabelLast.Text = "We appreciate any of your comments!"
        '
        'ReportBugForm
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(252, Byte), CType(252, Byte), CType(252, Byte))
        Me.CancelButton = Me.ButtonOK
        Me.ClientSize = New System.Drawing.Size(424, 247)
        Me.Controls.Add(Me.LabelLast)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.LabelUwe)
        Me.Controls.Add(Me.LabelPeter)
        Me.Controls.Add(Me.LinkUwe)
        Me.Controls.Add(Me.LinkPeter)
        Me.Controls.Add(Me.LabelIntro)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReportBugForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report Bug"
        Me.ResumeLayout(False)

    End Sub

End Class
