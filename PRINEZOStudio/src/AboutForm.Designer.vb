Partial Class AboutForm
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
    Friend WithEvents LabelTitel As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents LabelCR As System.Windows.Forms.Label
    Friend WithEvents LabelPRINEZO As System.Windows.Forms.Label
    Friend WithEvents LabelAMPL As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkAMPL As System.Windows.Forms.LinkLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutForm))
        Me.LabelTitel = New System.Windows.Forms.Label
        Me.LabelPRINEZO = New System.Windows.Forms.Label
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.LabelAMPL = New System.Windows.Forms.Label
        Me.LabelCR = New System.Windows.Forms.Label
        Me.LinkAMPL = New System.Windows.Forms.LinkLabel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelTitel
        '
        Me.LabelTitel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitel.Location = New System.Drawing.Point(175, 9)
        Me.LabelTitel.Name = "LabelTitel"
        Me.LabelTitel.Size = New System.Drawing.Size(168, 16)
        Me.LabelTitel.TabIndex = 1
        Me.LabelTitel.Text = "LabelTitel"
        '
        'LabelPRINEZO
        '
        Me.LabelPRINEZO.Location = New System.Drawing.Point(175, 98)
        Me.LabelPRINEZO.Name = "LabelPRINEZO"
        Me.LabelPRINEZO.Size = New System.Drawing.Size(312, 54)
        Me.LabelPRINEZO.TabIndex = 2
        Me.LabelPRINEZO.Text = "LabelPRINEZO"
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonOK.Location = New System.Drawing.Point(286, 278)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(88, 24)
        Me.ButtonOK.TabIndex = 3
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'LabelAMPL
        '
        Me.LabelAMPL.Location = New System.Drawing.Point(175, 166)
        Me.LabelAMPL.Name = "LabelAMPL"
        Me.LabelAMPL.Size = New System.Drawing.Size(312, 40)
        Me.LabelAMPL.TabIndex = 4
        Me.LabelAMPL.Text = "LabelAMPL"
        '
        'LabelCR
        '
        Me.LabelCR.Location = New System.Drawing.Point(175, 42)
        Me.LabelCR.Name = "LabelCR"
        Me.LabelCR.Size = New System.Drawing.Size(272, 40)
        Me.LabelCR.TabIndex = 5
        Me.LabelCR.Text = "LabelCR"
        '
        'LinkAMPL
        '
        Me.LinkAMPL.ActiveLinkColor = System.Drawing.Color.Black
        Me.LinkAMPL.LinkColor = System.Drawing.Color.Black
        Me.LinkAMPL.Location = New System.Drawing.Point(175, 224)
        Me.LinkAMPL.Name = "LinkAMPL"
        Me.LinkAMPL.Size = New System.Drawing.Size(136, 16)
        Me.LinkAMPL.TabIndex = 6
        Me.LinkAMPL.TabStop = True
        Me.LinkAMPL.Text = "http://www.ampl.com"
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = Global.PRINEZOStudio.My.Resources.Resources.AboutBitmap
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(499, 314)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'AboutForm
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.CancelButton = Me.ButtonOK
        Me.ClientSize = New System.Drawing.Size(499, 314)
        Me.Controls.Add(Me.LinkAMPL)
        Me.Controls.Add(Me.LabelCR)
        Me.Controls.Add(Me.LabelAMPL)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.LabelPRINEZO)
        Me.Controls.Add(Me.LabelTitel)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About PRINEZO Studio"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
