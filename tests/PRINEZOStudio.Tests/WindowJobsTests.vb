Imports System.Reflection
Imports PRINEZOStudio
Imports TD.SandDock

''' <summary>
''' The jobs on windows and tabs: documents and the active one, the output window, Semi-Maximize,
''' the dock tab menu, and inside a model window the split panes, tab drags and the tab menu.
''' Each test closes what it opens; models are new and clean, so closing asks nothing.
''' </summary>
Public Class WindowJobsTests
    Private ReadOnly f As MainForm = Studio.Main

    <Fact>
    Public Sub ModelAndDebugWindowsAreDocuments_TheActiveOneDrivesTheMainWindow_CtrlF4Closes()
        Dim dbg As String = DebugFile()
        Dim m As CModel = NewModel(f.MINewModelMPS)
        Studio.UI(Sub() f.OpenFileOrNewModel(dbg))
        Dim d As DebugFileForm = Studio.UI(Function() CType(f.sdManager.ActiveTabbedDocument, DebugFileForm))
        Assert.Equal("Debug " & dbg, Studio.UI(Function() d.TabText))
        ' The model window gets the model items and its file in the status bar.
        Studio.UI(Sub() m.ModelForm.Activate())
        Assert.True(Studio.UI(Function() f.MIMOPSCheckModelSyntax.Enabled And f.sdManager.ActiveTabbedDocument Is m.ModelForm))
        Studio.UI(Sub() m.ActiveFileItem.sFileName = "plan.mps")
        Studio.UI(Sub() d.Activate())
        Studio.UI(Sub() m.ModelForm.Activate())
        Assert.Equal("plan.mps", Studio.UI(Function() f.SBPFileName.Text))
        ' Ctrl+F4 in the model's editor closes the model through the studio's closing checks.
        Studio.UI(Sub() Studio.Raise(m.ActiveFileItem.PrinezoSyntaxEdit, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.F4)))
        Assert.Equal(0, Studio.UI(Function() Helper.Models.Count))
        Assert.Equal("", Studio.UI(Function() f.SBPFileName.Text))
        Assert.Same(d, Studio.UI(Function() f.sdManager.ActiveTabbedDocument))
        Studio.UI(Sub() d.Close())
        Assert.Empty(Studio.UI(Function() Documents()))
    End Sub

    <Fact>
    Public Sub ShowOutputWindowHidesAndShowsIt()
        Assert.True(Studio.UI(Function() f.MIViewShowOutputWindow.Checked))
        Studio.UI(Sub() f.MIViewShowOutputWindow.PerformClick())
        Assert.False(Studio.UI(Function() f.PrinezoSyntaxEditOutput.Visible Or f.MIViewShowOutputWindow.Checked))
        Studio.UI(Sub() f.MIViewShowOutputWindow.PerformClick())
        Assert.True(Studio.UI(Function() f.PrinezoSyntaxEditOutput.Visible And f.MIViewShowOutputWindow.Checked))
    End Sub

    <Fact>
    Public Sub ClearOutputWindowEmptiesItToReady()
        ' More lines than the window shows, the last ones selected, as a user leaves them after copying.
        Studio.UI(Sub()
                      For i As Integer = 1 To 40
                          Helper.OutputWriteLn("Something to clear")
                      Next
                      f.PrinezoSyntaxEditOutput.Focus()
                      Dim box As RichTextBox = CType(f.PrinezoSyntaxEditOutput.Controls(0), RichTextBox)
                      box.Select(box.TextLength - 40, 40)
                  End Sub)
        Studio.UI(Sub() f.MIClearOutputWindow.PerformClick())
        Assert.Equal("Ready.", Studio.Output().TrimEnd())
    End Sub

    <Fact>
    Public Sub DroppingAFileOnTheOutputWindowOpensIt()
        Dim dbg As String = DebugFile()
        ' What a file drop hands over on this platform: FileDrop holds the names, FileNameW only one string.
        Dim data As New DataObject()
        data.SetData(DataFormats.FileDrop, New String() {dbg})
        data.SetData("FileNameW", dbg)
        Dim over As New DragEventArgs(data, 0, 10, 10, DragDropEffects.Copy, DragDropEffects.None)
        Studio.UI(Sub() Studio.Raise(f.PrinezoSyntaxEditOutput, "OnDragOver", over))
        Assert.Equal(DragDropEffects.Copy, over.Effect)
        Studio.UI(Sub() Studio.Raise(f.PrinezoSyntaxEditOutput, "OnDragDrop", New DragEventArgs(data, 0, 10, 10, DragDropEffects.Copy, DragDropEffects.Copy)))
        Dim d As DebugFileForm = Studio.UI(Function() CType(f.sdManager.ActiveTabbedDocument, DebugFileForm))
        Assert.Equal(dbg, d.DebugFileName)
        Studio.UI(Sub() d.Close())
    End Sub

    <Fact>
    Public Sub SemiMaximizeGathersTheDocumentsAndGivesTheOutputAQuarter()
        ' A debug viewer opened first is the first document.
        Studio.UI(Sub() f.OpenFileOrNewModel(DebugFile()))
        Dim m As CModel = NewModel(f.MINewModelMPS)
        DockMenu(m.ModelForm, "MICWindowNewVerticalTabGroup")
        Assert.Equal(1, Studio.UI(Function() m.ModelForm.LayoutSystem.Controls.Count))
        Studio.UI(Sub() f.MISemiMaximize.PerformClick())
        Assert.Equal(2, Studio.UI(Function() m.ModelForm.LayoutSystem.Controls.Count))
        Assert.Same(m.ModelForm, Studio.UI(Function() f.sdManager.ActiveTabbedDocument))
        Assert.Equal(Studio.UI(Function() CInt(0.25 * f.PanelMain.Height)), Studio.UI(Function() OutputWindow().Parent.Height))
        Studio.CloseAll()
    End Sub

    <Fact>
    Public Sub DocumentTabMenuMakesTabGroupsAndCloses()
        Dim m1 As CModel = NewModel(f.MINewModelMPS)
        Dim m2 As CModel = NewModel(f.MINewModelMPS)
        DockMenu(m2.ModelForm, "MICWindowNewHorizontalTabGroup")
        Assert.Equal(1, Studio.UI(Function() m2.ModelForm.LayoutSystem.Controls.Count))
        Assert.NotSame(m1.ModelForm.LayoutSystem, m2.ModelForm.LayoutSystem)
        ' A window alone in its group offers no new group.
        Assert.False(DockMenu(m2.ModelForm, Nothing).Items("MICWindowNewVerticalTabGroup").Enabled)
        Studio.UI(Sub() f.MISemiMaximize.PerformClick())
        DockMenu(m2.ModelForm, "MICWindowNewVerticalTabGroup")
        Assert.Equal(1, Studio.UI(Function() m2.ModelForm.LayoutSystem.Controls.Count))
        ' Close closes the model through the studio's closing checks; the next tab shows.
        Studio.UI(Sub() f.MISemiMaximize.PerformClick())
        DockMenu(m1.ModelForm, "MICWindowClose")
        Assert.Same(m2, Studio.UI(Function() Helper.Models(1)))
        Assert.Equal(1, Studio.UI(Function() Helper.Models.Count))
        Assert.True(Studio.UI(Function() m2.ModelForm.Visible And f.sdManager.ActiveTabbedDocument Is m2.ModelForm))
        Studio.CloseAll()
    End Sub

    <Fact>
    Public Sub OutputWindowMenuFloatsDocksAndAutoHides()
        Dim w As DockControl = OutputWindow()
        DockMenu(w, "MICWindowFloat")
        Assert.Equal(DockSituation.Floating, Studio.UI(Function() w.DockSituation))
        DockMenu(w, "MICWindowDock")
        Assert.Equal(DockSituation.Docked, Studio.UI(Function() w.DockSituation))
        DockMenu(w, "MICWindowAutoHide")
        Assert.True(Studio.UI(Function() w.Collapsed And Not f.PrinezoSyntaxEditOutput.Visible))
        Assert.True(CType(DockMenu(w, "MICWindowAutoHide").Items("MICWindowAutoHide"), ToolStripMenuItem).Checked)
        Assert.True(Studio.UI(Function() Not w.Collapsed And f.PrinezoSyntaxEditOutput.Visible))
    End Sub

    <Fact>
    Public Sub SplitButtonsOpenASecondPaneAndTabsDragBetweenThePanes()
        Dim m As CModel = NewModel(f.MINewModelAMPL)
        Dim mf As ModelForm = m.ModelForm
        Studio.UI(Sub() mf.TabCtrlModel1.Focus())
        Studio.UI(Sub() mf.TSMItemAddNewDataFile.PerformClick())
        AddDataTab(mf)
        ClickToolBar(f.ToolBarButtonSplitVert)
        Assert.True(Studio.UI(Function() mf.m_bVSplitOn And f.ToolBarButtonSplitVert.Pushed And mf.TabCtrlModel2.Visible))
        ' The new pane shows its placeholder.
        Assert.Same(Studio.UI(Function() mf.TabCtrlModel2.TabPageEmpty), Studio.UI(Function() mf.TabCtrlModel2.SelectedTab))
        ' The data tab dragged from the left pane into the right one.
        Dim data As CFileItem = Studio.UI(Function() CType(mf.TabCtrlModel1.TabPages(1), CFileItem))
        Studio.UI(Sub() mf.TabCtrlModel1.SelectedTab = data)
        Studio.UI(Sub() DropTab(mf.TabCtrlModel2, data))
        ' The left pane, which lost its selected tab, shows the tab it selects now.
        Assert.True(Studio.UI(Function() mf.TabCtrlModel1.SelectedTab.Visible))
        Assert.Same(mf.TabCtrlModel2, Studio.UI(Function() data.Parent))
        Assert.False(Studio.UI(Function() mf.TabCtrlModel2.TabPages.Contains(mf.TabCtrlModel2.TabPageEmpty)))
        Assert.True(Studio.UI(Function() mf.TabCtrlModel2.SelectedTab Is data And data.Visible))
        ' Horizontal takes over from vertical and keeps the panes, the lower one below a thin
        ' splitter; vertical again and horizontal again; pressed again, the tabs gather.
        ClickToolBar(f.ToolBarButtonSplitHor)
        Assert.True(Studio.UI(Function() mf.m_bHSplitOn And Not mf.m_bVSplitOn And f.ToolBarButtonSplitHor.Pushed And Not f.ToolBarButtonSplitVert.Pushed))
        Assert.Same(mf.TabCtrlModel2, Studio.UI(Function() data.Parent))
        Dim below As Drawing.Rectangle = Studio.UI(Function() New Drawing.Rectangle(0, mf.TabCtrlModel1.Height + 4, mf.PanelCommon.Width, mf.PanelCommon.Height - mf.TabCtrlModel1.Height - 4))
        Assert.Equal(below, Studio.UI(Function() mf.TabCtrlModel2.Bounds))
        ClickToolBar(f.ToolBarButtonSplitVert)
        Dim beside As Drawing.Rectangle = Studio.UI(Function() New Drawing.Rectangle(mf.TabCtrlModel1.Width + 4, 0, mf.PanelCommon.Width - mf.TabCtrlModel1.Width - 4, mf.PanelCommon.Height))
        Assert.Equal(beside, Studio.UI(Function() mf.TabCtrlModel2.Bounds))
        ClickToolBar(f.ToolBarButtonSplitHor)
        Studio.UI(Sub() DropTab(mf.TabCtrlModel1, data))
        Assert.Same(mf.TabCtrlModel1, Studio.UI(Function() data.Parent))
        ' A pane whose last tab was dragged out shows its placeholder again.
        Assert.Same(Studio.UI(Function() mf.TabCtrlModel2.TabPageEmpty), Studio.UI(Function() mf.TabCtrlModel2.SelectedTab))
        ' Both data tabs in the lower pane: the button gathers every one of them.
        Studio.UI(Sub() DropTab(mf.TabCtrlModel2, data))
        Studio.UI(Sub() DropTab(mf.TabCtrlModel2, mf.TabCtrlModel1.TabPages(1)))
        ClickToolBar(f.ToolBarButtonSplitHor)
        Assert.Equal(New String() {"Model", "Data1", "Data2"}, Studio.UI(Function() TabTexts(mf)))
        Assert.False(Studio.UI(Function() mf.m_bHSplitOn Or f.ToolBarButtonSplitHor.Pushed))
        Studio.CloseAll()
    End Sub

    <Fact>
    Public Sub TabMenuAddsExcludesAndClosesTabs()
        Dim dir As String = Studio.NewFolder()
        Dim m As CModel = NewModel(f.MINewModelAMPL)
        Dim mf As ModelForm = m.ModelForm
        Studio.UI(Sub() mf.TabCtrlModel1.Focus())
        Studio.UI(Sub() mf.TSMItemAddNewDataFile.PerformClick())
        Assert.Equal("Data1", Studio.UI(Function() mf.TabCtrlModel1.TabPages(1).Text))
        Assert.Equal("Data2", Studio.UI(Function() AddDataTab(mf)))
        ' Exclude from Model drops the selected tab from the model; the pane shows the tab it
        ' selects next.
        TabMenu(mf, 1, mf.TSMItemRemoveFromModel)
        Assert.Equal(New String() {"Model", "Data2"}, Studio.UI(Function() TabTexts(mf)))
        Assert.False(Studio.UI(Function() m.colFileItems.Contains("Data1")))
        Assert.True(Studio.UI(Function() mf.TabCtrlModel1.SelectedTab.Visible))
        ' Exclude and Delete also deletes the tab's file.
        Dim dat As String = Path.Combine(dir, "prices.dat")
        File.WriteAllText(dat, "data;" & vbLf)
        Studio.UI(Function() New CFileItem(eFileTypes.eiDat, mf, "prices", dat))
        TabMenu(mf, 2, mf.TSMIRemoveFromModelAndDeleteFile)
        Assert.False(File.Exists(dat))
        Assert.Equal(New String() {"Model", "Data2"}, Studio.UI(Function() TabTexts(mf)))
        ' Close Tab closes the Parameter Report tab, and the pane shows the tab after it, then
        ' the Parameter Test tab.
        Studio.UI(Sub() mf.ViewParamReportTab = True)
        Studio.UI(Sub() f.MIParamTest.PerformClick())
        Assert.True(Studio.UI(Function() f.MIParamTest.Checked))
        ' The Parameter Test tab, dragged over a pane, is not taken there.
        Dim over As New DragEventArgs(New DataObject(mf.m_fPrinezoTestParamsTabPage), 0, 10, 10, DragDropEffects.Move, DragDropEffects.None)
        Studio.UI(Sub() Studio.Raise(mf.TabCtrlModel1, "OnDragOver", over))
        Assert.Equal(DragDropEffects.None, over.Effect)
        TabMenu(mf, 2, mf.TSMItemCloseTab)
        Assert.True(Studio.UI(Function() mf.TabCtrlModel1.SelectedTab.Visible))
        TabMenu(mf, 2, mf.TSMItemCloseTab)
        Assert.Equal(New String() {"Model", "Data2"}, Studio.UI(Function() TabTexts(mf)))
        Assert.False(Studio.UI(Function() f.MIParamTest.Checked))
        Studio.CloseAll()
    End Sub

    <Fact>
    Public Sub ChangeDescriptionRenamesTheTab_ANameInUseIsRefusedWithTheTabKept()
        Dim dir As String = Studio.NewFolder()
        Dim m As CModel = NewModel(f.MINewModelAMPL)
        Dim mf As ModelForm = m.ModelForm
        Studio.UI(Sub() m.m_sFileNameModel = Path.Combine(dir, "plan.msm"))
        AddDataTab(mf)
        AddDataTab(mf)
        Dim data1 As TabPage = Studio.UI(Function() mf.TabCtrlModel1.TabPages(1))
        ChangeDescription(mf, "Data2", "OK")
        Assert.Equal("Data1", Studio.UI(Function() data1.Text))
        Assert.Same(data1, Studio.UI(Function() m.colFileItems("Data1")))
        ChangeDescription(mf, "Prices")
        Studio.WaitFor(Function() TabTexts(mf)(1) = "Prices")
        Assert.True(Studio.UI(Function() m.colFileItems.Contains("Prices") And Not m.colFileItems.Contains("Data1")))
        Assert.Contains("descr=""Prices""", File.ReadAllText(Path.Combine(dir, "plan.msm")))
        Studio.CloseAll()
    End Sub

    <Fact>
    Public Sub AddNewDataFileToASavedMPLModelNamesItInTheModel()
        Dim m As CModel = NewModel(f.MINewModelMPL)
        Dim mf As ModelForm = m.ModelForm
        Studio.UI(Sub() m.m_sFileNameModel = Path.Combine(Studio.NewFolder(), "plan.msm"))
        Studio.UI(Sub() m.ModelName = "plan")
        AddDataTab(mf)
        Assert.Contains("DATAFILE(""plan.Data1.dat"")", Studio.UI(Function() m.GetModelFItem.PrinezoSyntaxEdit.Text))
        Assert.True(Studio.UI(Function() m.ModelIsDirty))
        Studio.CloseAll()
    End Sub

    ' ---- steps a user takes, through the studio's own controls ----

    Private Function NewModel(ByVal item As MenuItem) As CModel
        Studio.UI(Sub() item.PerformClick())
        Return Studio.UI(Function() Helper.ActiveModel)
    End Function

    ' A right-click on the window's tab: the window is activated, the menu opens; then the item
    ' is clicked. Returns the menu as it was opened.
    Private Function DockMenu(ByVal w As DockControl, ByVal item As String) As ContextMenuStrip
        Dim menu As ContextMenuStrip = CType(GetType(MainForm).GetProperty("ContextMenuDockCtrls", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), ContextMenuStrip)
        Studio.UI(Sub()
                      w.Activate()
                      menu.Show(w, New Drawing.Point(5, 5))
                      If item IsNot Nothing Then menu.Items(item).PerformClick()
                      menu.Close()
                  End Sub)
        Return menu
    End Function

    ' A right-click on a tab of the model window's left pane, then the item.
    Private Sub TabMenu(ByVal mf As ModelForm, ByVal tab As Integer, ByVal item As ToolStripMenuItem)
        Studio.UI(Sub()
                      mf.TabCtrlModel1.SelectedIndex = tab
                      mf.TabCtrlModel1.Focus()
                      mf.CtxtMenuStripPrinezoTCtrl.Show(mf.TabCtrlModel1, New Drawing.Point(5, 5))
                      item.PerformClick()
                      mf.CtxtMenuStripPrinezoTCtrl.Close()
                  End Sub)
    End Sub

    ' Change Description on the first data tab: the dialog is modal, so it is started on the
    ' studio's thread and answered from here.
    Private Sub ChangeDescription(ByVal mf As ModelForm, ByVal Title As String, Optional ByVal Answer As String = Nothing)
        Dim done As Boolean = False
        Studio.UIBegin(Sub()
                           TabMenu(mf, 1, mf.TSMItemChangeTabTitle)
                           done = True
                       End Sub)
        Dim dlg As DlgChangeTabTitle = Studio.UI(Function() PRINEZOStudio.My.MyProject.Forms.DlgChangeTabTitle)
        Studio.WaitFor(Function() dlg.Visible)
        Studio.UI(Sub()
                      dlg.TxtBoxTabTitle.Text = Title
                      dlg.OK_Button.PerformClick()
                  End Sub)
        ' The message box that may follow is answered only once the dialog is gone, and the next
        ' step waits for the menu item to return: Mono may run it inside the closed box's loop.
        Studio.WaitFor(Function() Not dlg.Visible)
        If Answer IsNot Nothing Then Studio.Answer(Answer)
        Studio.WaitFor(Function() done)
    End Sub

    Private Function AddDataTab(ByVal mf As ModelForm) As String
        Studio.UI(Sub()
                      mf.TabCtrlModel1.Focus()
                      mf.TSMItemAddNewDataFile.PerformClick()
                  End Sub)
        Return Studio.UI(Function() mf.TabCtrlModel1.TabPages(mf.TabCtrlModel1.TabCount - 1).Text)
    End Function

    ' What a drop of a dragged tab hands to the pane (DoDragDrop itself waits for the mouse).
    Private Sub DropTab(ByVal pane As PrinezoTabControl, ByVal tab As TabPage)
        Dim data As New DataObject(tab)
        Dim over As New DragEventArgs(data, 0, 10, 10, DragDropEffects.Move, DragDropEffects.None)
        Studio.Raise(pane, "OnDragOver", over)
        Assert.Equal(DragDropEffects.Move, over.Effect)
        Studio.Raise(pane, "OnDragDrop", New DragEventArgs(data, 0, 10, 10, DragDropEffects.Move, DragDropEffects.Move))
    End Sub

    Private Sub ClickToolBar(ByVal b As ToolBarButton)
        Studio.UI(Sub() Studio.Raise(f.ToolBarMain, "OnButtonClick", New ToolBarButtonClickEventArgs(b)))
    End Sub

    Private Function OutputWindow() As DockControl
        Return Studio.UI(Function() f.sdManager.FindControl(New Guid(CStr(f.MIViewShowOutputWindow.Tag))))
    End Function

    Private Function Documents() As DockControl()
        Return Array.FindAll(f.sdManager.GetDockControls, Function(c) TypeOf c Is TabbedDocument)
    End Function

    Private Shared Function TabTexts(ByVal mf As ModelForm) As String()
        Dim s As New List(Of String)
        For Each p As TabPage In mf.TabCtrlModel1.TabPages
            s.Add(p.Text)
        Next
        Return s.ToArray
    End Function

    Private Shared Function DebugFile() As String
        Dim p As String = Path.Combine(Studio.NewFolder(), "plan.debug.txt")
        File.WriteAllText(p, "debug dump" & vbLf)
        Return p
    End Function
End Class
