Imports PRINEZOStudio

''' <summary>
''' The parameter test of a model window: the Parameter Test tab, its grid of parameters and values,
''' the run over the profiles it makes and the report of their results.
''' </summary>
Public Class ParameterTestTests
    ' min x1 + 2 x2 - x3, x1 + x2 <= 4, x1 + x3 >= 1, x3 integer <= 3: LP -3, IP -3.
    Private Const Mps As String =
        "NAME          TEST" & vbLf & "ROWS" & vbLf & " N  COST" & vbLf & " L  LIM1" & vbLf & " G  LIM2" & vbLf &
        "COLUMNS" & vbLf &
        "    X1        COST         1.0   LIM1         1.0" & vbLf &
        "    X1        LIM2         1.0" & vbLf &
        "    X2        COST         2.0   LIM1         1.0" & vbLf &
        "    MARKER                 'MARKER'                 'INTORG'" & vbLf &
        "    X3        COST        -1.0   LIM2         1.0" & vbLf &
        "    MARKER                 'MARKER'                 'INTEND'" & vbLf &
        "RHS" & vbLf & "    RHS       LIM1         4.0   LIM2         1.0" & vbLf &
        "BOUNDS" & vbLf & " UP BND       X1           4.0" & vbLf & " UP BND       X3           3.0" & vbLf & "ENDATA" & vbLf

    ''' <summary>Opens a new MPS model in a folder of its own and saves it there (named, so no Save dialog opens), with its Parameter Test tab shown.</summary>
    Private Function OpenModel() As CModel
        Dim sDir As String = Studio.NewFolder()
        Dim sMps As String = Path.Combine(sDir, "t.mps")
        File.WriteAllText(sMps, Mps)
        Return Studio.UI(Function()
                             Studio.Main.OpenFileOrNewModel(sMps)
                             Dim m As CModel = Helper.ActiveModel
                             m.m_sFileNameModel = Path.Combine(sDir, "t.msm")
                             m.SaveModel(False)
                             Studio.Main.MIParamTest.PerformClick()
                             Return m
                         End Function)
    End Function

    Private Function Grid(ByVal m As CModel) As PrinezoProfileDGVEditor
        Return m.ModelForm.m_fPrinezoTestParamsTabPage.PrinezoTestParamsDGVEditor
    End Function

    ''' <summary>Chooses a parameter in a row's name cell as a user does: through the cell's drop-down list.</summary>
    Private Sub Choose(ByVal g As PrinezoProfileDGVEditor, ByVal iRow As Integer, ByVal sParam As String)
        g.CurrentCell = g.Item(0, iRow)
        g.BeginEdit(True)
        Dim cb As ComboBox = DirectCast(g.EditingControl, ComboBox)
        cb.SelectedIndex = cb.Items.IndexOf(sParam)
        g.EndEdit()
    End Sub

    Private Function Ctrl(ByVal g As PrinezoProfileDGVEditor, ByVal iCol As Integer, ByVal iRow As Integer) As CustomDataTypes.PRINEZOCtrl
        Return DirectCast(g.PrinezoCtrlsCol(iCol & " " & iRow), CustomDataTypes.PRINEZOCtrl)
    End Function

    ''' <summary>Makes two profiles (xscale on and off), runs them and waits for the report.</summary>
    Private Sub RunTwoProfiles(ByVal m As CModel)
        Studio.UI(Sub()
                      Choose(Grid(m), 0, "xscale")
                      m.ModelForm.m_fPrinezoTestParamsTabPage.BtnRunTests.PerformClick()
                  End Sub)
        Studio.WaitFor(Function() m.CurrOp = CurrentOp.OpNone AndAlso m.ModelForm.ViewParamReportTab)
    End Sub

    <Fact>
    Public Sub TheMenuShowsAndHidesTheParameterTestTab()
        Dim m As CModel = OpenModel()
        Dim Shown As Func(Of Boolean) = Function() m.ModelForm.TabCtrlModel1.TabPages.Contains(m.ModelForm.m_fPrinezoTestParamsTabPage)
        Try
            Assert.True(Studio.UI(Function() Shown() And Studio.Main.MIParamTest.Checked))
            Studio.UI(Sub() Studio.Main.MIParamTest.PerformClick())
            Assert.False(Studio.UI(Function() Shown() Or Studio.Main.MIParamTest.Checked))
            ' Closed from its tab's menu, the tab comes back at the menu's first click.
            Studio.UI(Sub()
                          Studio.Main.MIParamTest.PerformClick()
                          m.ModelForm.TSMItemCloseTab.PerformClick()
                      End Sub)
            Assert.False(Studio.UI(Function() Shown() Or Studio.Main.MIParamTest.Checked))
            Studio.UI(Sub() Studio.Main.MIParamTest.PerformClick())
            Assert.True(Studio.UI(Function() Shown() And Studio.Main.MIParamTest.Checked))
        Finally
            Studio.CloseModel(m)
        End Try
    End Sub

    <Fact>
    Public Sub TheGridFillsRowsFromTheEngineAndEditsValues()
        Dim m As CModel = OpenModel()
        Try
            Studio.UI(Sub()
                          Dim g As PrinezoProfileDGVEditor = Grid(m)
                          ' A list parameter: one column per option of the engine, each starting at the next option.
                          Choose(g, 0, "xlpmth")
                          Assert.Equal(4, g.ColumnCount)
                          Assert.Equal({"primal simplex", "dual simplex", "interior point"}, {1, 2, 3}.Select(Function(c) CStr(g.Item(c, 0).Value)))
                          Assert.Equal({"0", "1", "2"}, {1, 2, 3}.Select(Function(c) CStr(g.Item(c, 0).Tag)))
                          Assert.Equal("LP method.", g.Item(0, 0).ToolTipText)
                          ' A check box parameter: on, then off; and a new empty row below it.
                          Choose(g, 1, "xscale")
                          Assert.IsType(Of CheckBox)(Ctrl(g, 1, 1).ParamWinControl)
                          Assert.Equal({"1", "0"}, {1, 2}.Select(Function(c) CStr(g.Item(c, 1).Tag)))
                          Assert.Equal(3, g.RowCount)
                          ' An edit box parameter gets its value in the first column only.
                          Choose(g, 2, "xmiter")
                          Assert.IsType(Of TextBox)(Ctrl(g, 1, 2).ParamWinControl)
                          Assert.False(g.PrinezoCtrlsCol.Contains("2 2"))

                          g.TSMIAddValCol.PerformClick()
                          Assert.Equal(5, g.ColumnCount)
                          ' Removing the second value moves the third one left.
                          g.CurrentCell = g.Item(2, 0)
                          g.TSMIRemValCol.PerformClick()
                          Assert.Equal({"0", "2", ""}, {1, 2, 3}.Select(Function(c) CStr(g.Item(c, 0).Tag)))
                          g.CurrentCell = g.Item(0, 1)
                          g.TSMIRemParam.PerformClick()
                          Assert.Equal("", CStr(g.Item(0, 1).Value))
                          Assert.False(g.PrinezoCtrlsCol.Contains("1 1"))
                      End Sub)
        Finally
            Studio.CloseModel(m)
        End Try
    End Sub

    <Fact>
    Public Sub AValueColumnLeftEmptyGoesAndTheValuesRightOfItMoveLeft()
        Dim m As CModel = OpenModel()
        Try
            Studio.UI(Sub()
                          Dim g As PrinezoProfileDGVEditor = Grid(m)
                          ' An edit box parameter with a second value, typed in the third value column.
                          Choose(g, 0, "xmiter")
                          g.TSMIAddValCol.PerformClick()
                          g.TSMIAddValCol.PerformClick()
                          Studio.Raise(g, "OnCellDoubleClick", New DataGridViewCellEventArgs(3, 0))
                          Ctrl(g, 3, 0).ParamWinControl.Text = "50"
                          ' Choosing another parameter drops the empty second column.
                          Choose(g, 1, "xmxnod")
                          Assert.Equal(3, g.ColumnCount)
                          Assert.Equal({"0", "50"}, {1, 2}.Select(Function(c) CStr(g.Item(c, 0).Tag)))
                          Assert.Equal(2, Ctrl(g, 2, 0).ColumnIndex)
                          Assert.Equal("50", Ctrl(g, 2, 0).ParamWinControl.Text)
                      End Sub)
        Finally
            Studio.CloseModel(m)
        End Try
    End Sub

    <Fact>
    Public Sub TheGridMenuActsOnTheValueControlRightClicked()
        Dim m As CModel = OpenModel()
        Try
            Studio.UI(Sub()
                          Dim g As PrinezoProfileDGVEditor = Grid(m)
                          Choose(g, 0, "xlpmth")
                          Choose(g, 1, "xscale")
                          g.CurrentCell = g.Item(1, 1)
                          ' Remove Selected Value from the third xlpmth combo box: that value and its emptied
                          ' column go, xscale's values stay.
                          RightClickMenu(g, Ctrl(g, 3, 0).ParamWinControl, g.TSMIRemValCol)
                          Assert.Equal(3, g.ColumnCount)
                          Assert.Equal({"0", "1"}, {1, 2}.Select(Function(c) CStr(g.Item(c, 0).Tag)))
                          Assert.Equal({"1", "0"}, {1, 2}.Select(Function(c) CStr(g.Item(c, 1).Tag)))
                          ' Remove Parameter from xscale's check box empties its row, not xlpmth's.
                          RightClickMenu(g, Ctrl(g, 2, 1).ParamWinControl, g.TSMIRemParam)
                          Assert.Equal({"xlpmth", ""}, {0, 1}.Select(Function(r) CStr(g.Item(0, r).Value)))
                      End Sub)
        Finally
            Studio.CloseModel(m)
        End Try
    End Sub

    ''' <summary>A right-click on a value control opens the grid's menu there; then the item is clicked.</summary>
    Private Sub RightClickMenu(ByVal g As PrinezoProfileDGVEditor, ByVal c As Control, ByVal item As ToolStripMenuItem)
        Studio.Raise(c, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        g.CMSDgvEditor.Show(c, New Drawing.Point(5, 5))
        item.PerformClick()
        g.CMSDgvEditor.Close()
    End Sub

    <Fact>
    Public Sub EachCombinationOfValuesBecomesAProfile()
        Dim m As CModel = OpenModel()
        Try
            Studio.UI(Sub()
                          Dim g As PrinezoProfileDGVEditor = Grid(m)
                          Dim tp As TestParamsTabPage = m.ModelForm.m_fPrinezoTestParamsTabPage
                          Dim sDir As String = Path.GetDirectoryName(m.m_sFileNameModel)
                          Choose(g, 0, "xlpmth")
                          Choose(g, 1, "xscale")
                          tp.TextBoxXMXTLP.Text = "7"
                          Dim colProfiles As New Collection
                          g.GeneratePRINEZOProfiles(sDir, colProfiles)
                          ' 3 methods x 2 scalings; the empty third xscale value makes no profile.
                          Assert.Equal(6, colProfiles.Count)
                          Dim p As CPrinezoProfile = DirectCast(colProfiles("Profile_6"), CPrinezoProfile)
                          Assert.Equal("xlpmth = 2  xscale = 0", p.CustomParameters.AllParamsValsToString)
                          Dim sPro As String = File.ReadAllText(p.PROFileName)
                          Assert.Contains("xlpmth=2" & vbLf, sPro)
                          Assert.Contains("xscale=0" & vbLf, sPro)
                          Assert.Contains("xmxtlp=7" & vbLf, sPro)
                          ' A parameter taken off the grid is back at the engine's default in the next profiles.
                          g.CurrentCell = g.Item(0, 0)
                          g.TSMIRemParam.PerformClick()
                          colProfiles = New Collection
                          g.GeneratePRINEZOProfiles(sDir, colProfiles)
                          Assert.Equal(2, colProfiles.Count)
                          Assert.Contains("xlpmth=0" & vbLf, File.ReadAllText(DirectCast(colProfiles(2), CPrinezoProfile).PROFileName))
                      End Sub)
        Finally
            Studio.CloseModel(m)
        End Try
    End Sub

    <Fact>
    Public Sub RunTestsOptimizesEachProfileAndReportsItsResults()
        Dim m As CModel = OpenModel()
        Try
            RunTwoProfiles(m)
            Dim sOut As String = Studio.Output()
            Assert.Contains("Preparing profile 'Profile_1'...", sOut)
            Assert.Contains("Preparing profile 'Profile_2'...", sOut)
            Studio.UI(Sub()
                          Dim r As DataGridView = m.ModelForm.m_fParamReportTabPage.DGVParamReport
                          Assert.Equal(2, r.RowCount)
                          Assert.Equal("Profile 2:    xscale = 0", CStr(r.Item(0, 1).Value))
                          Dim p As CPrinezoProfile = DirectCast(m.colPRINEZOProfiles("Profile_2"), CPrinezoProfile)
                          Assert.True(p.HadBeenOptimizedWithMe)
                          Assert.Equal("-3", CStr(r.Item(m.ModelForm.m_fParamReportTabPage.colLPFuncVal.Index, 1).Value))
                          ' Times are shown as the engine gave them, in seconds.
                          Assert.Equal(Math.Round(CDbl(p.CustomParameters("xlptim").ParamValue), 3).ToString, CStr(r.Item(m.ModelForm.m_fParamReportTabPage.colLPTime.Index, 1).Value))
                          Assert.Equal("-3", CStr(r.Item(m.ModelForm.m_fParamReportTabPage.colIPFuncVal.Index, 1).Value))
                      End Sub)
        Finally
            Studio.CloseModel(m)
        End Try
    End Sub

    <Fact>
    Public Sub AResultLinkInTheReportOpensItsFileInATab()
        Dim m As CModel = OpenModel()
        Try
            RunTwoProfiles(m)
            Studio.UI(Sub()
                          Dim rp As ParamReportTabPage = m.ModelForm.m_fParamReportTabPage
                          Dim r As DataGridView = rp.DGVParamReport
                          ' The grid raises CellContentClick when a link is clicked.
                          Studio.Raise(r, "OnCellContentClick", New DataGridViewCellEventArgs(rp.colLPSol.Index, 0))
                          Dim fi As CFileItem = DirectCast(m.colFileItems("Profile 1 LP Solution"), CFileItem)
                          Assert.Same(fi, fi.Owner.SelectedTab)
                          Assert.Equal(File.ReadAllText(DirectCast(m.colPRINEZOProfiles("Profile_1"), CPrinezoProfile).LPSFileName).Replace(vbCr, ""), fi.PrinezoSyntaxEdit.Text.Replace(vbCr, ""))
                      End Sub)
        Finally
            Studio.CloseModel(m)
        End Try
    End Sub
End Class
