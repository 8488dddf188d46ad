' Shows the solver's progress values in a two-column grid, with the names in the first column and
' the current values in the second. ProgressValuesTabPageDefine must run first, because
' SetCurrValues and ShowLPOrIPRows index rows that only DefineRows creates. SetCurrValues can be
' called from any thread and marshals onto the UI thread. ShowLPOrIPRows then hides the rows that
' do not apply to an LP or IP run.
Imports System.Windows.Forms

Partial Public Class ProgressValuesTabPage
    Inherits PrinezoTabPage

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub ResizeColWidths()
        ' The name column takes the grid width minus 500, so a 900-pixel grid gives 400; the value
        ' column is fixed at 240.
        DGViewValues.Columns(0).Width = DGViewValues.Width - 500
        DGViewValues.Columns(1).Width = 240
    End Sub

    ''' <summary>
    ''' The rows stand in the order of eProgressValues, whose values SetCurrValues and
    ''' ShowLPOrIPRows use as row indexes.
    ''' </summary>
    Private Sub DefineRows()
        Dim i As Integer = 0
        ' Adds eleven rows, indexes 0 to 10, one for each label set below.
        For i = 0 To 10
            DGViewValues.Rows.Add()
            DGViewValues.Rows(i).Height = 18
        Next
        DGViewValues.Rows(eProgressValues.ei_xnodes).Cells("ColPropertyName").Value = "Nodes processed"
        DGViewValues.Rows(eProgressValues.ei_xipfun).Cells("ColPropertyName").Value = "IP function value"
        DGViewValues.Rows(eProgressValues.ei_xiter).Cells("ColPropertyName").Value = "Iterations"
        DGViewValues.Rows(eProgressValues.ei_xcmgap).Cells("ColPropertyName").Value = "Global gap in % "
        DGViewValues.Rows(eProgressValues.ei_xzlbnd).Cells("ColPropertyName").Value = "Current lower bound of all waiting nodes"
        DGViewValues.Rows(eProgressValues.ei_xzubnd).Cells("ColPropertyName").Value = "Current upper bound of all waiting nodes"
        DGViewValues.Rows(eProgressValues.ei_xnints).Cells("ColPropertyName").Value = "Number of integer solutions"
        DGViewValues.Rows(eProgressValues.ei_xiptim).Cells("ColPropertyName").Value = "IP Time"
        DGViewValues.Rows(eProgressValues.ei_xnif).Cells("ColPropertyName").Value = "Number of infeasibilities"
        DGViewValues.Rows(eProgressValues.ei_xlpfun).Cells("ColPropertyName").Value = "LP function value"
        DGViewValues.Rows(eProgressValues.ei_xlptim).Cells("ColPropertyName").Value = "LP Time"

    End Sub

    Public Sub ProgressValuesTabPageDefine()

        '//-- Instruct associated object to visualize values in itself
        DefineRows()
        ResizeColWidths()

    End Sub

    Public Delegate Sub SetHCurrValues(ByVal RowNr As Integer, ByVal StrValue As String)
    ''' <summary>
    ''' RowNr is expected to be an eProgressValues value, and cell 1 is the value column.
    ''' </summary>
    Public Sub SetCurrValues(ByVal RowNr As Integer, ByVal StrValue As String)
        If Me.InvokeRequired Then
            ' Invoke blocks until the UI thread has written the value.
            Me.Invoke(New SetHCurrValues(AddressOf SetCurrValues), New Object() {RowNr, StrValue})
        Else
            DGViewValues.Rows(RowNr).Cells(1).Value = StrValue
        End If

    End Sub

    ''' <summary>
    ''' True shows the infeasibility and LP function value rows; False shows the node, IP function
    ''' value, gap, bound and integer solution rows.
    ''' </summary>
    Public Sub ShowLPOrIPRows(ByVal IsLPModel As Boolean)

        DGViewValues.Rows(eProgressValues.ei_xnodes).Visible = Not IsLPModel   '//-- Nodes
        DGViewValues.Rows(eProgressValues.ei_xipfun).Visible = Not IsLPModel   '//-- IP function value
        DGViewValues.Rows(eProgressValues.ei_xcmgap).Visible = Not IsLPModel   '//-- Current global gap
        ' The IP and LP time rows are hidden in both cases.
        DGViewValues.Rows(eProgressValues.ei_xiptim).Visible = False            '//-- IP Time
        DGViewValues.Rows(eProgressValues.ei_xiter).Visible = Not IsLPModel   '//-- Iterations
        DGViewValues.Rows(eProgressValues.ei_xzlbnd).Visible = Not IsLPModel   '//-- Current lower bound
        DGViewValues.Rows(eProgressValues.ei_xzubnd).Visible = Not IsLPModel   '//-- Current upper bound
        DGViewValues.Rows(eProgressValues.ei_xnints).Visible = Not IsLPModel   '//-- Number of integer solutions
        DGViewValues.Rows(eProgressValues.ei_xnif).Visible = IsLPModel       '//-- Number of infeasibilities
        DGViewValues.Rows(eProgressValues.ei_xlpfun).Visible = IsLPModel       '//-- LP funcitonvalue
        DGViewValues.Rows(eProgressValues.ei_xlptim).Visible = False           '//-- LP Time
        ' This later assignment overrides the earlier one, so Iterations stays visible for both LP
        ' and IP models.
        DGViewValues.Rows(eProgressValues.ei_xiter).Visible = True             '//-- Iterations

    End Sub

End Class
