Partial Class CFileItem
    Inherits PrinezoTabPage

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.PrinezoSyntaxEdit = New PRINEZOEditor.Editor.SyntaxEdit(Me.components)
        Me.SyntaxEditPanel = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'PrinezoSyntaxEdit
        '
        Me.PrinezoSyntaxEdit.BackColor = System.Drawing.SystemColors.Window
        Me.PrinezoSyntaxEdit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.PrinezoSyntaxEdit.Font = New System.Drawing.Font("Courier New", 10.0!)
        Me.PrinezoSyntaxEdit.Location = New System.Drawing.Point(0, 0)
        Me.PrinezoSyntaxEdit.Name = "PrinezoSyntaxEdit"
        Me.PrinezoSyntaxEdit.Size = New System.Drawing.Size(100, 96)
        Me.PrinezoSyntaxEdit.TabIndex = 0
        Me.PrinezoSyntaxEdit.Text = ""
        Me.PrinezoSyntaxEdit.UseDefaultMenu = False
        '
        'SyntaxEditPanel
        '
        Me.SyntaxEditPanel.Location = New System.Drawing.Point(0, 0)
        Me.SyntaxEditPanel.Name = "SyntaxEditPanel"
        Me.SyntaxEditPanel.Size = New System.Drawing.Size(200, 100)
        Me.SyntaxEditPanel.TabIndex = 0
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PrinezoSyntaxEdit As PRINEZOEditor.Editor.SyntaxEdit
    Friend WithEvents SyntaxEditPanel As System.Windows.Forms.Panel

End Class
