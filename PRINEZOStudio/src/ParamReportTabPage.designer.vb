Partial Class ParamReportTabPage
    Inherits PrinezoTabPage

    Friend WithEvents DGVParamReport As System.Windows.Forms.DataGridView
    Friend WithEvents colParamDescr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStatistics As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents colLPSol As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents colLPFuncVal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLPTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIPSol As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents colIPFuncVal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIPTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIPSolCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSummaries As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents colTotalTime As System.Windows.Forms.DataGridViewTextBoxColumn
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.DGVParamReport = New System.Windows.Forms.DataGridView
        Me.colParamDescr = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colStatistics = New System.Windows.Forms.DataGridViewLinkColumn
        Me.colLPSol = New System.Windows.Forms.DataGridViewLinkColumn
        Me.colLPFuncVal = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colLPTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colIPSol = New System.Windows.Forms.DataGridViewLinkColumn
        Me.colIPFuncVal = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colIPTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colIPSolCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSummaries = New System.Windows.Forms.DataGridViewLinkColumn
        Me.colTotalTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.DGVParamReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGVParamReport
        '
        Me.DGVParamReport.AllowUserToAddRows = False
        Me.DGVParamReport.AllowUserToDeleteRows = False
        Me.DGVParamReport.AllowUserToResizeRows = False
        Me.DGVParamReport.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DGVParamReport.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGVParamReport.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DGVParamReport.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DGVParamReport.ColumnHeadersHeight = 21
        Me.DGVParamReport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DGVParamReport.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colParamDescr, Me.colStatistics, Me.colLPSol, Me.colLPFuncVal, Me.colLPTime, Me.colIPSol, Me.colIPFuncVal, Me.colIPTime, Me.colIPSolCount, Me.colSummaries, Me.colTotalTime})
        Me.DGVParamReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVParamReport.GridColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DGVParamReport.Location = New System.Drawing.Point(0, 0)
        Me.DGVParamReport.MultiSelect = False
        Me.DGVParamReport.Name = "DGVParamReport"
        Me.DGVParamReport.RowHeadersVisible = False
        Me.DGVParamReport.Size = New System.Drawing.Size(200, 100)
        Me.DGVParamReport.TabIndex = 0
        '
        'colParamDescr
        '
        Me.colParamDescr.Frozen = True
        Me.colParamDescr.HeaderText = "Parameters and values"
        Me.colParamDescr.Name = "colParamDescr"
        Me.colParamDescr.ReadOnly = True
        Me.colParamDescr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colParamDescr.Width = 300
        '
        'colStatistics
        '
        Me.colStatistics.HeaderText = "Statistics"
        Me.colStatistics.Name = "colStatistics"
        Me.colStatistics.ReadOnly = True
        Me.colStatistics.Width = 60
        '
        'colLPSol
        '
        Me.colLPSol.HeaderText = "LP Solution"
        Me.colLPSol.Name = "colLPSol"
        Me.colLPSol.ReadOnly = True
        Me.colLPSol.Width = 72
        '
        'colLPFuncVal
        '
        Me.colLPFuncVal.HeaderText = "LP Func. Value"
        Me.colLPFuncVal.Name = "colLPFuncVal"
        Me.colLPFuncVal.ReadOnly = True
        Me.colLPFuncVal.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLPFuncVal.Width = 90
        '
        'colLPTime
        '
        Me.colLPTime.HeaderText = "LP Time (s)"
        Me.colLPTime.Name = "colLPTime"
        Me.colLPTime.ReadOnly = True
        Me.colLPTime.Width = 70
        '
        'colIPSol
        '
        Me.colIPSol.HeaderText = "IP Solution"
        Me.colIPSol.Name = "colIPSol"
        Me.colIPSol.ReadOnly = True
        Me.colIPSol.Width = 72
        '
        'colIPFuncVal
        '
        Me.colIPFuncVal.HeaderText = "IP Func. Value"
        Me.colIPFuncVal.Name = "colIPFuncVal"
        Me.colIPFuncVal.ReadOnly = True
        Me.colIPFuncVal.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colIPFuncVal.Width = 90
        '
        'colIPTime
        '
        Me.colIPTime.HeaderText = "IP Time (m)"
        Me.colIPTime.Name = "colIPTime"
        Me.colIPTime.ReadOnly = True
        Me.colIPTime.Width = 72
        '
        'colIPSolCount
        '
        Me.colIPSolCount.HeaderText = "IP Sol Count"
        Me.colIPSolCount.Name = "colIPSolCount"
        Me.colIPSolCount.ReadOnly = True
        Me.colIPSolCount.Width = 75
        '
        'colSummaries
        '
        Me.colSummaries.HeaderText = "Sol. summaries"
        Me.colSummaries.Name = "colSummaries"
        Me.colSummaries.ReadOnly = True
        Me.colSummaries.Width = 90
        '
        'colTotalTime
        '
        Me.colTotalTime.HeaderText = "Total time (m)"
        Me.colTotalTime.Name = "colTotalTime"
        Me.colTotalTime.ReadOnly = True
        Me.colTotalTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTotalTime.Width = 82
        '
        'ParamReportTabPage
        '
        Me.Controls.Add(Me.DGVParamReport)
        Me.TabPageType = PRINEZOStudio.eFileTypes.eiOther
        Me.Text = "Parameter Report"

        CType(Me.DGVParamReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
