Partial Class ProgressValuesTabPage
    Inherits PrinezoTabPage

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DGViewValues As System.Windows.Forms.DataGridView
    Friend WithEvents ColPropertyName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColPropValue As System.Windows.Forms.DataGridViewTextBoxColumn

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DGViewValues = New System.Windows.Forms.DataGridView()
        Me.ColPropertyName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColPropValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGViewValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGViewValues
        '
        Me.DGViewValues.AllowUserToAddRows = False
        Me.DGViewValues.AllowUserToDeleteRows = False
        Me.DGViewValues.AllowUserToResizeRows = False
        Me.DGViewValues.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGViewValues.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DGViewValues.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGViewValues.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DGViewValues.ColumnHeadersHeight = 18
        Me.DGViewValues.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DGViewValues.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColPropertyName, Me.ColPropValue})
        Me.DGViewValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGViewValues.GridColor = System.Drawing.SystemColors.ButtonFace
        Me.DGViewValues.Location = New System.Drawing.Point(0, 0)
        Me.DGViewValues.Name = "DGViewValues"
        Me.DGViewValues.ReadOnly = True
        Me.DGViewValues.RowHeadersVisible = False
        Me.DGViewValues.RowHeadersWidth = 25
        Me.DGViewValues.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGViewValues.Size = New System.Drawing.Size(790, 182)
        Me.DGViewValues.TabIndex = 0
        '
        'ColPropertyName
        '
        Me.ColPropertyName.FillWeight = 194.9239!
        Me.ColPropertyName.HeaderText = "Property"
        Me.ColPropertyName.Name = "ColPropertyName"
        Me.ColPropertyName.ReadOnly = True
        Me.ColPropertyName.ToolTipText = "Name of Property"
        '
        'ColPropValue
        '
        Me.ColPropValue.FillWeight = 161.3!
        Me.ColPropValue.HeaderText = "Value"
        Me.ColPropValue.Name = "ColPropValue"
        Me.ColPropValue.ReadOnly = True
        '
        'ProgressValuesTab
        '
        Me.AllowDrop = True
        Me.Controls.Add(Me.DGViewValues)
        Me.Name = "ProgressValuesTab"
        Me.Size = New System.Drawing.Size(790, 182)
        Me.Text = "Progress Values"
        CType(Me.DGViewValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
