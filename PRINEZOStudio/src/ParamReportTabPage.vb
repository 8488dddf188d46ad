' Lists a model's optimization profiles in a grid, one row per profile except the default one.
' Each row holds a description built from the profile's name and marked parameters. Profiles
' optimized in this session also get link cells for their result files and the read-back LP and IP
' values. FillGridValues needs ModelOwner set first. A click on a link opens a file tab, or reuses
' the existing one, keyed by "Profile <row number> <link text>".
Imports System.Windows.Forms
Imports System.IO
Imports TD.SandDock
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic

Partial Public Class ParamReportTabPage
    Inherits PrinezoTabPage


    ''' <summary>
    ''' Source of the profiles, the file item collection and the form that both FillGridValues and
    ''' the click handler use.
    ''' </summary>
    Private m_ModelOwner As CModel
    Public Delegate Sub HFillGridValues()

    Public Property ModelOwner() As CModel
        Get
            ModelOwner = m_ModelOwner
        End Get
        Set(ByVal Value As CModel)
            m_ModelOwner = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The IP columns start hidden and only FillGridValues makes them visible, never hiding
        ' them again.
        colIPSol.Visible = False
        colIPTime.Visible = False
        colIPSolCount.Visible = False
        colIPFuncVal.Visible = False
        colTotalTime.Visible = False
        Me.ContextMenuStrip = Nothing
    End Sub

    Public Sub FillGridValues()
        Dim i As Integer = 0
        Dim cCurrProfile As CPrinezoProfile
        Dim strParamText As String = ""

        ' The summaries column follows the main form's flag on each fill.
        colSummaries.Visible = fMainForm.m_bWriteSolSummaries

        For Each cCurrProfile In Me.ModelOwner.colPRINEZOProfiles
            If cCurrProfile.IsDefaultProfile = False Then   'Default Profile will not be shown in paramreport
                ' Every cell write below addresses Rows.Count - 1, which is taken to be the row
                ' just added.
                DGVParamReport.Rows.Add()
                ' Underscores become spaces and each shown parameter adds two spaces, so "Run_A"
                ' with alpha 3 gives "Run A:    alpha = 3".
                strParamText = cCurrProfile.NameOfProfile.Replace("_", " ") & ":  "
                i = 0
                For i = 0 To cCurrProfile.CustomParameters.Count - 1
                    If cCurrProfile.CustomParameters(i).ParamShowInDescriptions = True Then
                        strParamText &= "  " & cCurrProfile.CustomParameters(i).ParamName & " = " & cCurrProfile.CustomParameters(i).ParamValue
                    End If
                Next

                DGVParamReport.Item(Me.colParamDescr.Index, Me.DGVParamReport.Rows.Count - 1).Value = strParamText

                ' Each Tag holds a file path, which the click handler uses both to open the file
                ' and to pick its type; the Value is the link text.
                If cCurrProfile.HadBeenOptimizedWithMe = True Then
                    'Assign STA Filename
                    DGVParamReport.Item(Me.colStatistics.Index, Me.DGVParamReport.Rows.Count - 1).Tag = cCurrProfile.STAFileName
                    'Assign LPS Filename
                    DGVParamReport.Item(Me.colLPSol.Index, Me.DGVParamReport.Rows.Count - 1).Tag = cCurrProfile.LPSFileName
                    'Assign MSS Filename
                    DGVParamReport.Item(Me.colSummaries.Index, Me.DGVParamReport.Rows.Count - 1).Tag = cCurrProfile.MSSFileName

                    'Assign Values
                    DGVParamReport.Item(Me.colStatistics.Index, Me.DGVParamReport.Rows.Count - 1).Value = "Statistics"
                    DGVParamReport.Item(Me.colLPSol.Index, Me.DGVParamReport.Rows.Count - 1).Value = "LP Solution"
                    ' The LP function value is only changed as text, dot to comma: "12.5" becomes
                    ' "12,5".
                    DGVParamReport.Item(Me.colLPFuncVal.Index, Me.DGVParamReport.Rows.Count - 1).Value = cCurrProfile.CustomParameters("xlpfun").ParamValue.ToString.Replace(".", ",")
                    ' The value was written with the current culture, and CDbl reads it back with
                    ' it. The result is rounded to three decimals.
                    DGVParamReport.Item(Me.colLPTime.Index, Me.DGVParamReport.Rows.Count - 1).Value = Math.Round(CDbl(cCurrProfile.CustomParameters("xlptim").ParamValue.ToString), 3).ToString
                    DGVParamReport.Item(Me.colSummaries.Index, Me.DGVParamReport.Rows.Count - 1).Value = "Sol. Summary"
                    ' The first IP profile makes the IP columns visible, and they then stay
                    ' visible for every row; rows of LP-only profiles leave those cells empty.
                    If cCurrProfile.IsIPModel = True Then
                        Me.colIPSol.Visible = True
                        Me.colIPFuncVal.Visible = True
                        Me.colIPTime.Visible = True
                        Me.colIPSolCount.Visible = True
                        Me.colTotalTime.Visible = True

                        DGVParamReport.Item(Me.colIPSol.Index, Me.DGVParamReport.Rows.Count - 1).Tag = cCurrProfile.IPSFileName
                        DGVParamReport.Item(Me.colIPSol.Index, Me.DGVParamReport.Rows.Count - 1).Value = "IP Solution"
                        DGVParamReport.Item(Me.colIPFuncVal.Index, Me.DGVParamReport.Rows.Count - 1).Value = cCurrProfile.CustomParameters("xipfun").ParamValue.ToString.Replace(".", ",")
                        DGVParamReport.Item(Me.colIPTime.Index, Me.DGVParamReport.Rows.Count - 1).Value = Math.Round(CDbl(cCurrProfile.CustomParameters("xsipti").ParamValue.ToString), 3).ToString
                        DGVParamReport.Item(Me.colIPSolCount.Index, Me.DGVParamReport.Rows.Count - 1).Value = cCurrProfile.CustomParameters("xnints").ParamValue.ToString
                        ' The total time is rounded like the LP time, so "4.56789" shows as
                        ' "4.568" where the culture reads the dot as decimal point.
                        DGVParamReport.Item(Me.colTotalTime.Index, Me.DGVParamReport.Rows.Count - 1).Value = Math.Round(CDbl(cCurrProfile.CustomParameters("xctime").ParamValue.ToString), 3).ToString
                    End If
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' A row index below zero is the header row, so header clicks are ignored.
    ''' </summary>
    Private Sub DGVParamReport_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVParamReport.CellContentClick
        If e.RowIndex >= 0 Then
            ' The exact type test passes only link cells; clicks on plain text cells do nothing.
            If DGVParamReport.Item(e.ColumnIndex, e.RowIndex).GetType Is GetType(DataGridViewLinkCell) Then
                Dim DGVLinkCell As DataGridViewLinkCell = CType(DGVParamReport.Item(e.ColumnIndex, e.RowIndex), DataGridViewLinkCell)
                If DGVLinkCell Is Nothing = False Then
                    Dim cCurrFile As CFileItem
                    ' The key uses a one-based row number, so a click on "Statistics" in row 0
                    ' looks up "Profile 1 Statistics".
                    Dim RowNr As Integer = e.RowIndex + 1
                    If ModelOwner.colFileItems.Contains("Profile " & CStr(RowNr) & " " & DGVLinkCell.Value) = True Then
                        cCurrFile = CType(ModelOwner.colFileItems("Profile " & CStr(RowNr) & " " & DGVLinkCell.Value), CFileItem)
                    Else
                        ' The file type comes from the extension of the path in the cell's Tag.
                        cCurrFile = New CFileItem(GeteiFileTypeFromDGVLinkCell(DGVLinkCell), ModelOwner.ModelForm, "Profile " & CStr(RowNr) & " " & DGVLinkCell.Value, DGVLinkCell.Tag.ToString, False)
                        ' The model is marked dirty each time a new file item is created here, but
                        ' not when an existing one is reused.
                        ModelOwner.ModelIsDirty = True
                    End If
                    ' The tab of the found or new file is made the selected tab of its owner.
                    cCurrFile.Owner.SelectedTab = cCurrFile
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both sides are upper-cased, so the test ignores case: "run.LPS" gives eiLPS, while a path
    ''' with no or another extension gives eiOther.
    ''' </summary>
    Private Function GeteiFileTypeFromDGVLinkCell(ByVal LinkCell As DataGridViewLinkCell) As eFileTypes
        Dim strFileExtension As String = System.IO.Path.GetExtension(LinkCell.Tag.ToString)
        Select Case strFileExtension.ToUpper
            Case ".sta".ToUpper
                Return eFileTypes.eiSTA
            Case ".ips".ToUpper
                Return eFileTypes.eiIPS
            Case ".lps".ToUpper
                Return eFileTypes.eiLPS
            Case ".mss".ToUpper
                Return eFileTypes.eiMSS
            Case Else
                Return eFileTypes.eiOther
        End Select
    End Function

End Class
