Partial Class PrinezoProfileDGVEditor
  Inherits System.Windows.Forms.DataGridView

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  Private components As System.ComponentModel.IContainer

  Private Sub InitializeComponent()
    CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'PrinezoProfileDGVEditor
    '
    CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents CMSDgvEditor As System.Windows.Forms.ContextMenuStrip
  Friend WithEvents TSMIAddValCol As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents TSMIRemValCol As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents TSMIRemParam As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents colParameterName As DataGridViewComboBoxColumn
  Friend WithEvents colParameterID As ComboBox

End Class
