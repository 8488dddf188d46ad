Imports System.Windows.Forms

Partial Public Class ProgressValuesTabPage
    Inherits PrinezoTabPage

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub ResizeColWidths()
        ' The names column gets the grid width minus 500, for example 290 at the designed width of
        ' 790.
        DGViewValues.Columns(0).Width = DGViewValues.Width - 500
        DGViewValues.Columns(1).Width = 240
    End Sub

    ''' <summary>
    ''' The row order fixes the indexes that SetCurrValues and IsMaximizing use, so the three must
    ''' be kept in step.
    ''' </summary>
    Private Sub DefineRows()
        Dim i As Integer = 0
        For i = 0 To 10
            DGViewValues.Rows.Add()
            DGViewValues.Rows(i).Height = 18
        Next
        DGViewValues.Rows(0).Cells("ColPropertyName").Value = "Nodes processed"
        DGViewValues.Rows(1).Cells("ColPropertyName").Value = "IP function value"
        DGViewValues.Rows(2).Cells("ColPropertyName").Value = "Iterations"
        DGViewValues.Rows(3).Cells("ColPropertyName").Value = "Global gap in % "
        DGViewValues.Rows(4).Cells("ColPropertyName").Value = "Current lower bound of all waiting nodes"
        DGViewValues.Rows(5).Cells("ColPropertyName").Value = "Current upper bound of all waiting nodes"
        DGViewValues.Rows(6).Cells("ColPropertyName").Value = "Number of integer solutions"
        DGViewValues.Rows(7).Cells("ColPropertyName").Value = "IP Time"
        DGViewValues.Rows(8).Cells("ColPropertyName").Value = "Number of infeasibilities"
        DGViewValues.Rows(9).Cells("ColPropertyName").Value = "LP function value"
        DGViewValues.Rows(10).Cells("ColPropertyName").Value = "LP Time"

    End Sub

    Public Sub ProgressValuesTabPageDefine()

        '//-- Instruct associated object to visualize values in itself
        DefineRows()
        ResizeColWidths()

    End Sub

    Public Delegate Sub SetHCurrValues(ByVal RowNr As Integer, ByVal StrValue As String)
    ''' <summary>
    ''' RowNr must be 0 to 10, and DefineRows must have run first. From another thread the call goes
    ''' through Invoke and waits for the UI thread.
    ''' </summary>
    Public Sub SetCurrValues(ByVal RowNr As Integer, ByVal StrValue As String)
        If Me.InvokeRequired Then
            Me.Invoke(New SetHCurrValues(AddressOf SetCurrValues), New Object() {RowNr, StrValue})
        Else
            DGViewValues.Rows(RowNr).Cells(1).Value = StrValue
        End If

    End Sub

    ''' <summary>
    ''' True shows infeasibilities, LP function value and iterations. False shows the IP rows and
    ''' iterations. IP Time and LP Time stay hidden either way.
    ''' </summary>
    Public Sub IsMaximizing(ByVal DoMaximize As Boolean)

        '//-- Minimizing

        DGViewValues.Rows(0).Visible = Not DoMaximize   '//-- Nodes
        DGViewValues.Rows(1).Visible = Not DoMaximize   '//-- IP function value
        DGViewValues.Rows(3).Visible = Not DoMaximize   '//-- Current global gap
        DGViewValues.Rows(7).Visible = False            '//-- IP Time
        DGViewValues.Rows(2).Visible = Not DoMaximize   '//-- Iterations
        DGViewValues.Rows(4).Visible = Not DoMaximize   '//-- Current lower bound
        DGViewValues.Rows(5).Visible = Not DoMaximize   '//-- Current upper bound
        DGViewValues.Rows(6).Visible = Not DoMaximize   '//-- Number of integer solutions
        DGViewValues.Rows(8).Visible = DoMaximize       '//-- Number of infeasibilities
        DGViewValues.Rows(9).Visible = DoMaximize       '//-- LP funcitonvalue
        DGViewValues.Rows(10).Visible = False           '//-- LP Time
        ' This repeats the earlier Iterations setting, so that row is always shown.
        DGViewValues.Rows(2).Visible = True             '//-- Iterations

    End Sub

End Class
