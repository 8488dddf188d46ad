''' <summary>
''' Hosts one open model in a dockable window: its file items are tab pages spread over one or two
''' tab-control panes (TabCtrlModel1 always, TabCtrlModel2 only when split), plus three custom pages
''' for progress values, parameter testing and parameter reports. Split state lives in m_bHSplitOn
''' and m_bVSplitOn; turning one split on first turns the other off, and turning the last one off
''' gathers every page back into pane 1. Most public members check InvokeRequired and re-run
''' themselves on the form's thread through Me.Invoke with a matching delegate, so the model's
''' processing code can update progress bars, labels, read-only state and tabs from a worker thread.
''' The context menu, tab drag-and-drop and ActiveFileItem act on the pane that ActivePrinezoTabCtrl
''' picks by focus, which TabCtrlModel_MouseDown sets. Closing asks for confirmation while an
''' operation runs, then saves and closes the model and drops it from Helper.Models.
''' </summary>
Public Class ModelForm

    '------------------------------------------------------------
    'Model form
    '------------------------------------------------------------

    'Model data file
    '------------------------------------------------------------
    Public m_cModel As CModel

    ''' <summary>
    ''' Backing store for ShowTabText; it starts as an empty string, so TitelAsterix's Nothing check
    ''' passes and EndsWith works before any title is set.
    ''' </summary>
    Private m_ShowTabText As String = ""

    ''' <summary>
    ''' Visibility is read from and written to the page itself, through m_fParamReportTabPage, which
    ''' CreateCustomTabPages creates during Load; before that the field is Nothing.
    ''' </summary>
    Public Property ViewParamReportTab() As Boolean
        Get
            Return m_fParamReportTabPage.TabVisible
        End Get
        Set(ByVal value As Boolean)
            m_fParamReportTabPage.TabVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Besides the page, the setter mirrors the value into the main form's MIParamTest check mark,
    ''' so hiding the tab through this property, as TSMItemCloseTab_Click does, keeps the menu in
    ''' step.
    ''' </summary>
    Public Property ViewParamTestingTab() As Boolean
        Get
            Return m_fPrinezoTestParamsTabPage.TabVisible
        End Get
        Set(ByVal value As Boolean)
            m_fPrinezoTestParamsTabPage.TabVisible = value
            Helper.fMainForm.MIParamTest.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the title writes one string to both Text and TabText, so the window caption and the
    ''' dock tab match when set through here; TitelAsterix and SetModelFormTabText both go through
    ''' this setter.
    ''' </summary>
    Public Property ShowTabText() As String
        Get
            Return m_ShowTabText
        End Get
        Set(ByVal value As String)
            m_ShowTabText = value
            Me.Text = m_ShowTabText
            Me.TabText = m_ShowTabText
        End Set
    End Property

    'If CModel-Events on class declaration, events are only raised from GUI thread!
    Public Delegate Sub TitelHAsterix(ByVal bSet As Boolean)

    ''' <summary>
    ''' If the model changed, the window title will show an asterix.
    ''' </summary>
    ''' <param name="bSet">If true: Show an asterix.
    ''' If false: Do not show an asterix.</param>
    ''' <remarks>Thread-safe.</remarks>
    Public Sub TitelAsterix(ByVal bSet As Boolean)

        ' Called from a worker thread, the call is re-run synchronously on the form's thread
        ' through a delegate of the same signature, and the Else branch then runs there.
        If Me.InvokeRequired Then
            Me.Invoke(New TitelHAsterix(AddressOf TitelAsterix), bSet)
        Else

            If Not ShowTabText Is Nothing Then
                If bSet = True Then
                    ' EndsWith keeps the marker from stacking: 'Model1' becomes 'Model1 *', and a
                    ' second call with True leaves it unchanged.
                    If Not ShowTabText.EndsWith(" *") Then ShowTabText = ShowTabText & " *"
                Else
                    ' The cut length is taken from Me.Text, which the ShowTabText setter fills
                    ' with the same string; 'Model1 *' (8 characters) keeps its first 6 and
                    ' becomes 'Model1'.
                    If ShowTabText.EndsWith(" *") Then ShowTabText = ShowTabText.Substring(0, Me.Text.Length - 2)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Set Icon.
    ''' </summary>
    Public Sub SetIcon(ByVal eiMT As eModelTypes)

        ' Model types not listed leave the current tab image unchanged. Index 2 is used for
        ' data-file tabs in PrinezoTabCtrl_Selected.
        Select Case eiMT
            Case eModelTypes.eiAMPL
                Me.TabImage = fMainForm.ILModelIcons.Images(4)

            Case eModelTypes.eiLindo
                Me.TabImage = fMainForm.ILModelIcons.Images(3)

            Case eModelTypes.eiMPS
                Me.TabImage = fMainForm.ILModelIcons.Images(0)

            Case eModelTypes.eiTriplet
                Me.TabImage = fMainForm.ILModelIcons.Images(6)

            Case eModelTypes.eiMPL
                Me.TabImage = fMainForm.ILModelIcons.Images(5)
        End Select

    End Sub


    Public Delegate Sub EnableControls(ByVal DoEnable As Boolean)
    ''' <summary>
    ''' Enable or disable all CFileItem's etc.
    ''' </summary>
    ''' <param name="DoEnable">If true: Enable controls.
    ''' If false: Disable controls.</param>
    ''' <remarks>Thread-safe.</remarks>
    Public Sub EnableModelFormControls(ByVal DoEnable As Boolean)

        Dim ThisControl As Windows.Forms.Control
        Dim CurrFileItem As CFileItem

        If Me.InvokeRequired Then
            Me.Invoke(New EnableControls(AddressOf EnableModelFormControls), DoEnable)
        Else

            'Enable or disable all CFileItem's
            For Each CurrFileItem In Me.m_cModel.colFileItems
                ' Read-only is the inverse of DoEnable, so disabling keeps the text visible but
                ' locks editing in every file item of the model.
                CurrFileItem.PrinezoSyntaxEdit.Readonly = Not DoEnable
            Next

            'Enable or disable data file to edit PRINEZO specific values
            Me.m_fPrinezoTestParamsTabPage.PrinezoTestParamsDGVEditor.Enabled = DoEnable
            Me.m_fPrinezoTestParamsTabPage.PanelButtons.Enabled = DoEnable

            'Enable or disable data file to edit PRINEZO specific values
            Me.m_fParamReportTabPage.DGVParamReport.Enabled = DoEnable

            'Enable or disable all Buttons
            For Each ThisControl In Me.Controls
                ' The exact-type test matches plain Button controls that are direct children of
                ' the form; controls nested in panels and subclasses of Button are not touched.
                If ThisControl.GetType Is GetType(Button) Then
                    ThisControl.Enabled = DoEnable
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Two-stage lookup: first the file item whose editor has keyboard focus; failing that, the
    ''' selected tab of the pane chosen by ActivePrinezoTabCtrl, but only if that tab is a
    ''' CFileItem. Custom pages and the empty page give Nothing.
    ''' </summary>
    Public Function ActiveFileItem() As CFileItem

        Dim CurrFItem As CFileItem

        For Each CurrFItem In m_cModel.colFileItems
            If CurrFItem.PrinezoSyntaxEdit.Focused() = True Then
                ActiveFileItem = CurrFItem
                ' Jumps past the fallback with the function's return variable already set to the
                ' focused item.
                GoTo CFilItemFound
            End If
        Next

        'If return value is still nothing and the code cannot determine which control has focus,
        'e.g. if a drop down list is active, try using the selected tab
        If Me.ActivePrinezoTabCtrl.SelectedTab IsNot Nothing Then
            If Me.ActivePrinezoTabCtrl.SelectedTab.GetType Is GetType(CFileItem) Then
                ' The GetType test is exact, so a page of a type derived from CFileItem is not
                ' returned here.
                Return Me.ActivePrinezoTabCtrl.SelectedTab
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If

CFilItemFound:
        Return ActiveFileItem

    End Function

    ''' <summary>
    ''' Editor of the file item in the top-left position, or Nothing when no visible file item sits
    ''' there.
    ''' </summary>
    Private Function VisiblePrinezoSyntaxEdit() As PRINEZOEditor.Editor.SyntaxEdit

        If VisibleFileItem1() IsNot Nothing Then
            Return VisibleFileItem1.PrinezoSyntaxEdit
        Else
            Return Nothing
        End If

    End Function

    Private Function VisibleSyntaxEdit2() As PRINEZOEditor.Editor.SyntaxEdit

        If VisibleFileItem2() IsNot Nothing Then
            Return VisibleFileItem2.PrinezoSyntaxEdit
        Else
            Return Nothing
        End If

    End Function

    Private Function VisibleFileItem1() As CFileItem

        Dim CurrFItem As CFileItem

        For Each CurrFItem In m_cModel.colFileItems
            ' Pane position is inferred from the editor's location: an editor at Top 0 and Left 0
            ' counts as the first pane. And evaluates all three tests; the first match in
            ' collection order wins.
            If CurrFItem.PrinezoSyntaxEdit.Visible = True And CurrFItem.PrinezoSyntaxEdit.Top = 0 And CurrFItem.PrinezoSyntaxEdit.Left = 0 Then
                Return CurrFItem
            End If
        Next

        Return Nothing

    End Function

    Private Function VisibleFileItem2() As CFileItem

        Dim CurrFItem As CFileItem

        For Each CurrFItem In m_cModel.colFileItems
            ' Any visible editor away from the origin counts as the second pane, the complement of
            ' the position test in VisibleFileItem1.
            If CurrFItem.PrinezoSyntaxEdit.Visible = True And (CurrFItem.PrinezoSyntaxEdit.Top <> 0 Or CurrFItem.PrinezoSyntaxEdit.Left <> 0) Then
                Return CurrFItem
            End If
        Next

        Return Nothing

    End Function

    Private Function iCMFullHeigth() As Integer

        iCMFullHeigth = Me.PanelCommon.Height

    End Function

    Private Function iCMHalfHeigth() As Integer

        ' Half of the panel height less the 4-pixel splitter: height 604 gives (604 - 4) / 2 =
        ' 300. CInt rounds halves to even, so height 605 gives 300.5 and then 300.
        Return CInt((iCMFullHeigth() - 4) / 2)

    End Function

    Private Function iCMHalfTop() As Integer

        ' Top of a lower half, just below the splitter: 300 + 4 = 304 for a 604-pixel panel.
        Return iCMHalfHeigth() + 4

    End Function

    Private Function iCMFullWidth() As Integer

        iCMFullWidth = Me.PanelCommon.Width

    End Function

    Private Function iCMHalfWidth() As Integer

        ' Width 604 gives (604 - 4) / 2 = 300, used by SplitVert_Click and ModelForm_SizeChanged
        ' when no operation runs.
        Return CInt((iCMFullWidth() - 4) / 2)

    End Function

    Private Function iCM2To3Width() As Integer

        ' Two thirds of the width less the splitter, used instead of a half while an operation
        ' runs: width 604 gives (600 * 2) / 3 = 400, leaving the rest for the second pane.
        Return CInt((((iCMFullWidth() - 4) * 2) / 3))

    End Function

    Private Function iCMHalfLeft() As Integer

        ' Left edge after the two-thirds pane and the splitter: 400 + 4 = 404 for width 604.
        Return iCM2To3Width() + 4

    End Function

    ''' <summary>
    ''' Runs from ModelForm_Closing once closing goes ahead. Order: save, take the model out of the
    ''' open-model list, close it, then release the progress bars and clear the main form's file
    ''' name and split buttons.
    ''' </summary>
    Private Sub ChangedOnClosing()

        'Save and close model
        m_cModel.SaveBeforeClosingModel()

        'Remove model from the list of open models
        Dim i As Integer
        ' Helper.Models is indexed from 1; the loop stops at the first identical reference, so the
        ' shift caused by Remove never affects an index it still reads.
        For i = 1 To Helper.Models.Count
            If Helper.Models(i) Is m_cModel Then
                Helper.Models.Remove(i)
                Exit For
            End If
        Next

        m_cModel.CloseModel()

        'Dispose
        Me.PrgBarAll.Dispose()
        Me.PrgBarCurrOp.Dispose()

        'Update status bar and toolbar
        fMainForm.SBPFileName.Text = ""
        ' The split buttons belong to the main form and are reset here so they do not stay pushed
        ' for this closed window.
        fMainForm.ToolBarButtonSplitVert.Pushed = False
        fMainForm.ToolBarButtonSplitHor.Pushed = False

    End Sub

    ''' <summary>
    ''' Change Window Title and Status Bar Infos.
    ''' </summary>
    ''' <param name="ValueText">The new string value.</param>
    ''' <param name="TheColor">The color of the new string value.</param>
    ''' <remarks>Thread-safe.</remarks>
    Public Delegate Sub SetHLabelText(ByVal ValueText As String, ByVal TheLabel As Windows.Forms.Label, ByVal TheColor As Color)
    ''' <summary>
    ''' Refresh repaints the label immediately instead of waiting for the next paint message, so the
    ''' new text and colour show at once.
    ''' </summary>
    Public Sub SetLabelText(ByVal ValueText As String, ByVal TheLabel As Windows.Forms.Label, ByVal TheColor As Color)

        If Me.InvokeRequired Then
            Me.Invoke(New SetHLabelText(AddressOf SetLabelText), ValueText, TheLabel, TheColor)
        Else
            TheLabel.Text = ValueText
            TheLabel.ForeColor = TheColor
            TheLabel.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Shows or hides the Prinezo progress bars and the abort-panel at Form bottom.
    ''' </summary>
    ''' <param name="DoShow">If true: Show. If false: Do not show.</param>
    ''' <param name="CurrOp">Determines which operation is currently being processed.</param>
    Public Delegate Sub ShowHPrgAbortPanel(ByVal DoShow As Boolean, ByVal CurrOp As CurrentOp)
    ''' <summary>
    ''' Called with DoShow True when an operation starts and False when it ends. Without visual
    ''' styles the marquee bar is hidden and the label shows '...' in its place.
    ''' </summary>
    Public Sub ShowPrgAbortPanel(ByVal DoShow As Boolean, ByVal CurrOp As CurrentOp)

        If Me.InvokeRequired Then
            Me.Invoke(New ShowHPrgAbortPanel(AddressOf ShowPrgAbortPanel), DoShow, CurrOp)
        Else

            'Progress bar might not work in non-visual styles mode
            Me.PrgBarCurrOp.Visible = True
            Me.LabelNonVStyles.Visible = False
            If System.Windows.Forms.Application.VisualStyleState = Windows.Forms.VisualStyles.VisualStyleState.NoneEnabled Then
                Me.PrgBarCurrOp.Visible = False
                Me.LabelNonVStyles.Visible = True
                Me.LabelNonVStyles.Text = "..."
            End If

            'Calculate stepsize
            If DoShow Then
                'It is already calculated but we need to set the value here to make the animation go again next time it is started
                Me.PrgBarCurrOp.MarqueeAnimationSpeed = 150
                Me.PrgBarCurrOp.ForeColor = Color.Lime
                ' Both bars restart from 1 for each new operation.
                Me.PrgBarCurrOp.Value = 1
                Me.PrgBarAll.Value = 1
            Else
                ' Speed 0 stops the marquee, and setting PrgBarAll to its Maximum leaves the
                ' overall bar full when the panel is hidden.
                Me.PrgBarCurrOp.MarqueeAnimationSpeed = 0
                Me.PrgBarCurrOp.Value = 0
                Me.PrgBarAll.Value = Me.PrgBarAll.Maximum
            End If

            'If syntax is checked, hide PrgBarAll
            If CurrOp = CurrentOp.OpCheckSyntax Then
                Me.PrgBarAll.Visible = False
            Else
                Me.PrgBarAll.Visible = True
            End If

            'Show abort panel
            Me.PanelPrgAbort.Visible = DoShow

        End If

    End Sub

    Private Sub GatherTabPages()

        Dim CurrSel As PrinezoTabPage

        ' The loop goes over a copy: each move takes a page out of TabCtrlModel2.TabPages.
        For Each CurrSel In New ArrayList(TabCtrlModel2.TabPages)
            If CurrSel IsNot TabCtrlModel2.TabPageEmpty Then
                ' Owner is updated together with the parent, since TabCtrlModel_DragDrop compares
                ' Owner to tell which pane a page belongs to; the empty placeholder page stays in
                ' pane 2.
                CurrSel.Owner = TabCtrlModel1
                TabCtrlModel1.Controls.Add(CurrSel)
                TabCtrlModel2.Controls.Remove(CurrSel)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Toggles the top/bottom split. Switching on sets m_bHSplitOn before calling SplitVert_Click
    ''' to undo a vertical split; because the flag is already True there, that call skips
    ''' GatherTabPages and the pages in pane 2 stay where they are.
    ''' </summary>
    Friend Sub SplitHoriz_Click()

        SuspendLayout()
        If m_bHSplitOn = True Then
            'No more splitting
            m_bHSplitOn = False
            Splitter3To4.Hide()
            TabCtrlModel1.Dock = DockStyle.Fill
            ' Pages are gathered back only when no other split remains, and the custom-resize flag
            ' is cleared so the next split starts from computed sizes again.
            If Not m_bVSplitOn Then
                GatherTabPages()
                m_CustResizedOnSplit = False
            End If
            ' With pane 1 at the front and docked Fill, it takes the whole area while pane 2 sits
            ' behind it.
            TabCtrlModel2.SendToBack()
            TabCtrlModel1.BringToFront()
        Else
            'Split horizontal
            m_bHSplitOn = True
            If m_bVSplitOn = True Then SplitVert_Click()
            ' A 604-pixel panel gives a 300-pixel top pane; pane 2, docked Fill, takes what the
            ' splitter and pane 1 leave.
            TabCtrlModel1.Height = iCMHalfHeigth()
            ' The splitter keeps its thickness of 4 whichever way it is docked: Mono's Splitter
            ' keeps its old size when its Dock changes, so the thickness is set first.
            Splitter3To4.Height = 4
            Splitter3To4.Dock = DockStyle.Top
            Splitter3To4.BringToFront()
            Splitter3To4.Show()
            TabCtrlModel1.Dock = DockStyle.Top
            TabCtrlModel2.Dock = DockStyle.Fill
            ' Docking is laid out from the back of the z-order to the front, so the Fill pane must
            ' be frontmost to receive only the remaining space.
            TabCtrlModel2.BringToFront()

            ' Adding a page raises TabCtrlModel2.ControlAdded, so PrinezoTabCtrl_ControlAdded runs;
            ' the page is removed at once and not kept.
            Dim NewTabPage As New PrinezoTabPage
            TabCtrlModel2.Controls.Add(NewTabPage)
            TabCtrlModel2.Controls.Remove(NewTabPage)
            NewTabPage = Nothing
        End If
        ResumeLayout()

    End Sub

    ''' <summary>
    ''' Mirror of SplitHoriz_Click for a left/right split. m_bVSplitOn is set before
    ''' SplitHoriz_Click is called, so undoing a horizontal split from here does not gather the
    ''' pages back.
    ''' </summary>
    Friend Sub SplitVert_Click()

        SuspendLayout()
        If m_bVSplitOn = True Then
            'No more splitting
            m_bVSplitOn = False
            Splitter3To4.Hide()
            TabCtrlModel1.Dock = DockStyle.Fill
            If Not m_bHSplitOn Then
                GatherTabPages()
                m_CustResizedOnSplit = False
            End If
            TabCtrlModel2.SendToBack()
            TabCtrlModel1.BringToFront()
        Else
            'Split vertical
            m_bVSplitOn = True
            If m_bHSplitOn Then SplitHoriz_Click()
            If m_cModel.CurrOp <> CurrentOp.OpNone Then
                ' While an operation runs the left pane takes two thirds, leaving a third on the
                ' right; width 604 gives 400 here against 300 when idle.
                TabCtrlModel1.Width = iCM2To3Width()
            Else
                TabCtrlModel1.Width = iCMHalfWidth()
            End If
            TabCtrlModel1.Dock = DockStyle.Left
            ' Width is set before Dock for the same reason as the height in SplitHoriz_Click, so
            ' the splitter stays 4 pixels wide.
            Splitter3To4.Width = 4
            Splitter3To4.Dock = DockStyle.Left
            Splitter3To4.BringToFront()
            Splitter3To4.Show()
            TabCtrlModel1.Dock = DockStyle.Left
            TabCtrlModel2.Dock = DockStyle.Fill
            TabCtrlModel2.BringToFront()

            ' Adding a page raises TabCtrlModel2.ControlAdded, so PrinezoTabCtrl_ControlAdded runs;
            ' the page is removed at once and not kept.
            Dim NewTabPage As New PrinezoTabPage
            TabCtrlModel2.Controls.Add(NewTabPage)
            TabCtrlModel2.Controls.Remove(NewTabPage)
            NewTabPage = Nothing
        End If
        ResumeLayout()

    End Sub

    ''' <summary>
    ''' Pane owners are set before CreateCustomTabPages runs, and the progress page is defined right
    ''' after it is created; the Abort button shows only when the main form reports the run as
    ''' abortable.
    ''' </summary>
    Private Sub ModelForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        TabCtrlModel1.Owner = Me
        TabCtrlModel2.Owner = Me
        BtnAbort.Visible = fMainForm.IsAbortable

        CreateCustomTabPages()
        m_fProgressValuesPRINEZOTabPage.ProgressValuesTabPageDefine()

    End Sub

    ''' <summary>
    ''' Abort processing.
    ''' </summary>
    ''' <remarks>Thread-safe.</remarks>
    Public Delegate Sub BtnAbort_HClick(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Runs for button clicks and for calls from other threads. The label is tagged and the button
    ''' disabled before AbortOptimizing runs, so a second click cannot ask for the abort again;
    ''' EnableBtnAbort turns the button back on.
    ''' </summary>
    Public Sub BtnAbort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAbort.Click

        If Me.InvokeRequired Then
            Me.Invoke(New BtnAbort_HClick(AddressOf BtnAbort_Click), sender, e)
        Else

            LabelCurrOp.Text &= " (aborting)"

            'Disable button
            BtnAbort.Enabled = False

            m_cModel.AbortOptimizing()

        End If

    End Sub

    ''' <summary>
    ''' Used to access PRINEZO progress bar.
    ''' </summary>
    ''' <remarks>Thread-safe.</remarks>
    Public Delegate Function GetHPrgBarAllMax() As Integer
    Public Function GetPrgBarAllMax() As Integer

        If Me.InvokeRequired Then
            ' Invoke returns the delegate's result as Object, hence the CInt.
            GetPrgBarAllMax = CInt(Me.Invoke(New GetHPrgBarAllMax(AddressOf GetPrgBarAllMax)))
        Else
            GetPrgBarAllMax = Me.PrgBarAll.Maximum
        End If

    End Function

    ''' <summary>
    ''' Used to access PRINEZO progress bar.
    ''' </summary>
    ''' <remarks>Thread-safe.</remarks>
    Public Delegate Sub SetHPrgBarAllMinMax(ByVal MinVal As Integer, ByVal MaxVal As Integer)
    Public Sub SetPrgBarAllMinMax(ByVal MinVal As Integer, ByVal MaxVal As Integer)

        If Me.InvokeRequired Then
            Me.Invoke(New SetHPrgBarAllMinMax(AddressOf SetPrgBarAllMinMax), MinVal, MaxVal)
        Else
            ' MaxVal is multiplied by 60 while MinVal is used as given; SetPrgBarAllValue then
            ' takes seconds, so MaxVal 5 gives Maximum 300 and a value of 150 shows the bar half
            ' full. Step 1 makes PerformPrgAllStep advance one unit per call.
            With Me.PrgBarAll
                .Minimum = MinVal
                .Maximum = MaxVal * 60
                .Step = 1
            End With
        End If

    End Sub

    ''' <summary>
    ''' Used to access PRINEZO progress bar.
    ''' </summary>
    ''' <remarks>Thread-safe.</remarks>
    Public Delegate Sub SetHPrgBarAllValue(ByVal SetValueInSeconds As Integer)
    Public Sub SetPrgBarAllValue(ByVal SetValueInSeconds As Integer)

        If Me.InvokeRequired Then
            Me.Invoke(New SetHPrgBarAllValue(AddressOf SetPrgBarAllValue), SetValueInSeconds)
        Else
            ' Values above Maximum send the bar back to 1, as does exactly 1; other positive
            ' values are shown as given, and 0 or negatives leave the bar unchanged. With Maximum
            ' 300: 450 gives 1, 120 gives 120, 0 keeps the old value.
            If SetValueInSeconds > Me.PrgBarAll.Maximum Or SetValueInSeconds = 1 Then
                Me.PrgBarAll.Value = 1
            ElseIf SetValueInSeconds > 0 Then
                Me.PrgBarAll.Value = SetValueInSeconds
            End If
        End If

    End Sub

    ''' <summary>
    ''' Used to access PRINEZO progress bar.
    ''' </summary>
    ''' <remarks>Thread-safe.</remarks>
    Public Delegate Sub PerformHPrgAllStep()
    Public Sub PerformPrgAllStep()

        If Me.InvokeRequired Then
            Me.Invoke(New PerformHPrgAllStep(AddressOf PerformPrgAllStep))
        Else
            ' Advances by Step, which SetPrgBarAllMinMax sets to 1; the progress bar does not go
            ' past its Maximum.
            Me.PrgBarAll.PerformStep()
        End If

    End Sub

    ''' <summary>
    ''' Set the tab title.
    ''' Cannot use TabText, Text is used instead. Therefore this property is hidden. Text raises a KeyEvent.
    ''' </summary>
    ''' <param name="TheTabText"></param>
    ''' <remarks></remarks>
    Public Delegate Sub SetHModelFormTabText(ByVal TheTabText As String)
    Public Sub SetModelFormTabText(ByVal TheTabText As String)

        If Me.InvokeRequired Then
            Me.Invoke(New SetHModelFormTabText(AddressOf SetModelFormTabText), TheTabText)
        Else
            ' Going through ShowTabText sets Text and TabText together.
            ShowTabText = TheTabText
        End If

    End Sub

    'Options->Show/Create PageOptions->Show/Create
    Public Delegate Sub CheckHIfTPageExists(ByVal pTPType As eFileTypes)
    ''' <summary>
    ''' Creates a page of the given type only when no existing item of that type is bound to the
    ''' default profile; an item of that type that is not bound does not count. The new item goes
    ''' into pane 1 and into colFileItems keyed by its Text.
    ''' </summary>
    Public Sub CheckIfTPageExists(ByVal pTPType As eFileTypes)

        Dim CurrFileItem As CFileItem

        If Me.InvokeRequired Then
            Me.Invoke(New CheckHIfTPageExists(AddressOf CheckIfTPageExists), pTPType)
        Else

            'Check if tab page already exists
            For Each CurrFileItem In m_cModel.colFileItems
                ' And evaluates both sides; the first matching item ends the whole Sub with
                ' nothing added.
                If CurrFileItem.TabPageType = pTPType And CurrFileItem.BindToDefaultProfile = True Then
                    'Exists, do nothing
                    Exit Sub
                End If
            Next

            'Does not exist, add tab page
            CurrFileItem = New CFileItem(pTPType, Me)
            CurrFileItem.Parent = Me.TabCtrlModel1
            ' The key is the tab's Text, which ChangeTabTitleToolStripMenuItem_Click,
            ' RemoveFromModel and RemoveTabFromModel also use to find the entry.
            m_cModel.colFileItems.Add(CurrFileItem, CurrFileItem.Text)

        End If

    End Sub

    'Options->Show tab Paramtest / Output
    Public Delegate Sub SetHTabVisible(ByVal PrinezoTabPage As PrinezoTabPage, ByVal ValTabVisible As Boolean)
    Public Sub SetTabVisible(ByVal PrinezoTabPage As PrinezoTabPage, ByVal ValTabVisible As Boolean)

        If Me.InvokeRequired Then
            Me.Invoke(New SetHTabVisible(AddressOf SetTabVisible), PrinezoTabPage, ValTabVisible)
        Else
            ' A Nothing page is ignored instead of raising an error.
            If Not PrinezoTabPage Is Nothing Then PrinezoTabPage.TabVisible = ValTabVisible
        End If

    End Sub

    Public Delegate Sub SelectHPrinezoTab(ByVal PrinezoTabPage As PrinezoTabPage)
    Public Sub SelectPrinezoTab(ByVal PrinezoTabPage As PrinezoTabPage)

        If Me.InvokeRequired Then
            Me.Invoke(New SelectHPrinezoTab(AddressOf SelectPrinezoTab), PrinezoTabPage)
        Else

            If PrinezoTabPage IsNot Nothing Then
                ' A control has a single parent, so at most one of these two tests selects the
                ' page; a page in neither pane is left as it is.
                If TabCtrlModel1.Contains(PrinezoTabPage) Then
                    TabCtrlModel1.SelectedTab = PrinezoTabPage
                End If

                If TabCtrlModel2.Contains(PrinezoTabPage) Then
                    TabCtrlModel2.SelectedTab = PrinezoTabPage
                End If
            End If

        End If

    End Sub

    Public Delegate Sub RemoveHPrinezoTabFromPrinezoTabCtrl(ByVal PrinezoTabPage As PrinezoTabPage)
    Public Sub RemovePrinezoTabFromPrinezoTabCtrl(ByVal PrinezoTabPage As PrinezoTabPage)

        If Me.InvokeRequired Then
            Me.Invoke(New RemoveHPrinezoTabFromPrinezoTabCtrl(AddressOf RemovePrinezoTabFromPrinezoTabCtrl), PrinezoTabPage)
        Else
            ' Removing from both panes means callers need not know where the page sits.
            TabCtrlModel1.TabPages.Remove(PrinezoTabPage)
            TabCtrlModel2.TabPages.Remove(PrinezoTabPage)
        End If

    End Sub

    Public Delegate Sub SetHAllowClose(ByVal DoAllowClose As Boolean)
    Public Sub SetAllowClose(ByVal DoAllowClose As Boolean)

        If Me.InvokeRequired Then
            Me.Invoke(New SetHAllowClose(AddressOf SetAllowClose), DoAllowClose)
        Else
            Me.AllowClose = DoAllowClose
        End If

    End Sub

    Private Sub AddNewDataFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMItemAddNewDataFile.Click

        Dim i As Integer = 1
        ' Picks the lowest index i for which neither a colFileItems key 'Data<i>' nor a file
        ' '<ModelName>.Data<i>.dat' beside the model file exists: with Data1 in the collection and
        ' ModelX.Data2.dat on disk, i becomes 3 and the tab is named Data3.
        While m_cModel.colFileItems.Contains("Data" & i.ToString) Or System.IO.File.Exists(System.IO.Path.GetDirectoryName(m_cModel.m_sFileNameModel) & "\" & m_cModel.ModelName & ".Data" & i.ToString & ".dat")
            'Move to next free index
            i += 1
        End While

        'Create CFileItem
        Dim NewFI As CFileItem
        ' The branch is chosen by the active model's file name: a saved model gets a named item
        ' with a file name built from the model name and index; an unsaved one gets a titled item
        ' that is added to colFileItems here.
        If Not Helper.ActiveModel.m_sFileNameModel Is Nothing Then
            NewFI = New CFileItem(eFileTypes.eiDat, Me, "Data" & i.ToString)
            NewFI.sFileName = m_cModel.ModelName & ".Data" & i.ToString & NewFI.sSuffix

            If Helper.ActiveModel.ModelType = eModelTypes.eiMPL Then
                'If mpl .dat-file exists add definition to mpl model at the current position
                Helper.ActiveModel.GetModelFItem.PrinezoSyntaxEdit.Lines.Insert(Helper.ActiveModel.GetModelFItem.PrinezoSyntaxEdit.Source.Position.Y, "! = DATAFILE(""" & System.IO.Path.GetFileName(NewFI.sFileName) & """) ! Uncomment and complete line to use newly added .dat file")
            End If

            m_cModel.ModelIsDirty = True
        Else
            'If model was never saved, add it only to colFileItems where the model is only saved to a stream
            NewFI = New CFileItem(eFileTypes.eiDat, Me)
            NewFI.Text = "Data" & i.ToString
            m_cModel.colFileItems.Add(NewFI, NewFI.Text)
        End If
        ' Flagged as fully loaded so ReadOnlyEditorCFileItems lets its editor follow the requested
        ' read-only state instead of forcing it read-only.
        NewFI.bFileLoadedCompletely = True

        NewFI = Nothing

    End Sub

    ''' <summary>
    ''' Focus decides: pane 2 only when the tab control itself has focus, pane 1 in every other
    ''' case, including when an editor inside pane 2 holds the focus.
    ''' </summary>
    Public Function ActivePrinezoTabCtrl() As PrinezoTabControl

        If TabCtrlModel2.Focused = True Then
            ActivePrinezoTabCtrl = TabCtrlModel2
        Else
            ActivePrinezoTabCtrl = TabCtrlModel1
        End If

    End Function

    Private Sub ChangeTabTitleToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMItemChangeTabTitle.Click

        Dim sOldTitle As String = ""
        Try

            ' The old title is kept for the restore in Catch and for renaming the .dat reference
            ' in an MPL model.
            sOldTitle = ActivePrinezoTabCtrl.SelectedTab.Text
            DlgChangeTabTitle.TxtBoxTabTitle.Text = ActivePrinezoTabCtrl.SelectedTab.Text
            If DlgChangeTabTitle.ShowDialog = Windows.Forms.DialogResult.OK Then

                'A title in use by another tab goes to the Catch while the tab is still in the collection
                Dim sNewTitle As String = DlgChangeTabTitle.TxtBoxTabTitle.Text.Trim
                If Me.m_cModel.colFileItems.Contains(sNewTitle) AndAlso Me.m_cModel.colFileItems(sNewTitle) IsNot ActivePrinezoTabCtrl.SelectedTab Then Throw New ArgumentException(sNewTitle)

                'Remove tab from collection
                Me.m_cModel.colFileItems.Remove(ActivePrinezoTabCtrl.SelectedTab.Text)

                'Change tab title
                ActivePrinezoTabCtrl.SelectedTab.Text = DlgChangeTabTitle.TxtBoxTabTitle.Text.Trim

                'Add tab to collection
                Me.m_cModel.colFileItems.Add(ActivePrinezoTabCtrl.SelectedTab, ActivePrinezoTabCtrl.SelectedTab.Text)

                'Save model file
                m_cModel.SaveModelMainFile(False)

                'Update mpl-file
                If m_cModel.ModelType = eModelTypes.eiMPL And ActivePrinezoTabCtrl.SelectedTab.GetType Is GetType(CFileItem) Then
                    ' Only data files are renamed in the MPL model, from '<form title>.<old>.dat'
                    ' to '<form title>.<new>.dat': with form title Model1, renaming tab Data1 to
                    ' Input turns 'Model1.Data1.dat' into 'Model1.Input.dat'.
                    If CType(ActivePrinezoTabCtrl.SelectedTab, CFileItem).eiFileType = eFileTypes.eiDat Then
                        m_cModel.SetDatNameInMPL(m_cModel.GetModelFItem, Me.Text & "." & sOldTitle & ".dat", Me.Text & "." & sNewTitle & ".dat")
                    End If
                End If

            End If

        Catch ex As Exception
            ' Any exception inside the Try ends here with this message, and the selected tab gets
            ' its old title back.
            MsgBox("A tabsheet with the name " & Chr(34) & DlgChangeTabTitle.TxtBoxTabTitle.Text & Chr(34) & " already exists! Please choose another name! ", MsgBoxStyle.Information)
            ActivePrinezoTabCtrl.SelectedTab.Text = sOldTitle
        End Try

        sOldTitle = Nothing

    End Sub

    Public Delegate Sub RemoveHFromModel(ByVal eCFileItem As CFileItem)
    Public Sub RemoveFromModel(ByVal eCFileItem As CFileItem)

        Dim CurrFIt As CFileItem

        If Me.InvokeRequired Then
            Me.Invoke(New RemoveHFromModel(AddressOf RemoveFromModel), eCFileItem)
        Else

            ' Removes the given item from both panes and from colFileItems by its Text, then saves
            ' the main model file at once.
            For Each CurrFIt In m_cModel.colFileItems

                'This tab does not get saved, the content is stored in the progress file...
                If CurrFIt Is eCFileItem Then

                    'Remove tab controls
                    TabCtrlModel1.Controls.Remove(eCFileItem)
                    TabCtrlModel2.Controls.Remove(eCFileItem)
                    Me.m_cModel.colFileItems.Remove(eCFileItem.Text)

                    'Save file file
                    m_cModel.SaveModelMainFile(False)
                End If
            Next

        End If

    End Sub

    Private Sub RemoveFromModelToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMItemRemoveFromModel.Click

        RemoveTabFromModel(False)

    End Sub

    Private Sub RemoveFromModelAndDeleteFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMIRemoveFromModelAndDeleteFile.Click

        RemoveTabFromModel(True)

    End Sub

    ''' <summary>
    ''' Acts on the selected tab of the focused pane, which is treated as a CFileItem; the page
    ''' whose TabPageIdentifier is 'MOD' is refused with a message. The file on disk is deleted only
    ''' when asked and present, and the collection entry is found by the tab's Text.
    ''' </summary>
    Private Sub RemoveTabFromModel(ByVal DeleteFile As Boolean)

        Dim CurrFIt As CFileItem

        CurrFIt = ActivePrinezoTabCtrl().SelectedTab

        If CurrFIt.TabPageIdentifier <> "MOD" Then

            'Delete file from disk
            If DeleteFile And System.IO.File.Exists(CurrFIt.sFileName) Then System.IO.File.Delete(CurrFIt.sFileName)

            'Remove from colFileItems
            m_cModel.colFileItems.Remove(CurrFIt.Text)

            'Remove tab controls
            ActivePrinezoTabCtrl.TabPages.Remove(CurrFIt)

        Else
            MsgBox("Cannot remove main model file!", MsgBoxStyle.Critical)
        End If

        CurrFIt = Nothing

    End Sub

    ''' <summary>
    ''' Adjusts the items to the selected tab: the three custom pages offer only Close; the empty
    ''' placeholder offers none; other tabs offer exclude, delete and rename, except that the model
    ''' tab cannot be removed or closed and a CFileItem can be renamed only when bound to the
    ''' default profile.
    ''' </summary>
    Private Sub CtxtMenuStripPrinezoTCtrl_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CtxtMenuStripPrinezoTCtrl.Opening

        Dim ActMTCtrl As PrinezoTabControl = Me.ActivePrinezoTabCtrl()

        If ActMTCtrl.SelectedTab IsNot Nothing Then

            If ActMTCtrl.SelectedTab Is m_fProgressValuesPRINEZOTabPage _
            Or ActMTCtrl.SelectedTab Is m_fPrinezoTestParamsTabPage _
            Or ActMTCtrl.SelectedTab Is m_fParamReportTabPage Then
                Me.TSMIRemoveFromModelAndDeleteFile.Visible = False
                Me.TSMItemRemoveFromModel.Visible = False
                Me.TSMItemChangeTabTitle.Visible = False
                Me.TSMItemCloseTab.Visible = True
            Else
                Me.CtxtMenuStripPrinezoTCtrl.Enabled = True

                Me.TSMItemCloseTab.Visible = False

                'Empty tab? Do not show.
                If ActMTCtrl.SelectedTab IsNot Nothing Then
                    If ActMTCtrl.SelectedTab Is ActMTCtrl.TabPageEmpty Then
                        Me.TSMIRemoveFromModelAndDeleteFile.Visible = False
                        Me.TSMItemRemoveFromModel.Visible = False
                        Me.TSMItemChangeTabTitle.Visible = False
                    Else
                        Me.TSMIRemoveFromModelAndDeleteFile.Visible = True
                        Me.TSMItemRemoveFromModel.Visible = True
                        ' The exclude item names both tab and model, for example Exclude "Data1"
                        ' from "Model1".
                        Me.TSMItemRemoveFromModel.Text = "Exclude " & Chr(34) & ActMTCtrl.SelectedTab.Text & Chr(34) & " from " & Chr(34) & Me.Text & Chr(34)
                        Me.TSMItemChangeTabTitle.Visible = True
                    End If
                End If
            End If

            'model tab? Do not show.
            If ActMTCtrl.SelectedTab Is m_cModel.GetModelFItem Then
                Me.TSMIRemoveFromModelAndDeleteFile.Visible = False
                Me.TSMItemRemoveFromModel.Visible = False
                Me.TSMItemCloseTab.Visible = False
            End If

            'Options tab? Do not show remove tab.
            If ActMTCtrl.SelectedTab.GetType Is GetType(CFileItem) Then
                Me.TSMItemChangeTabTitle.Visible = CType(ActMTCtrl.SelectedTab, CFileItem).BindToDefaultProfile
            End If

        End If

        ActMTCtrl = Nothing

    End Sub


    ''' <summary>
    ''' Fires for either pane. A left press on a real page starts a move drag of that page;
    ''' DoDragDrop returns only when the drag ends, and the pane then selects the page through its
    ''' own method.
    ''' </summary>
    Private Sub TabCtrlModel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabCtrlModel1.MouseDown, TabCtrlModel2.MouseDown

        ' Nothing to do while both panes are hidden.
        If TabCtrlModel1.Visible = False And TabCtrlModel2.Visible = False Then Exit Sub

        Dim MTCTRL As PrinezoTabControl = CType(sender, PrinezoTabControl)
        ' Focusing the clicked control is what makes ActivePrinezoTabCtrl return it, which the
        ' context menu and its items depend on.
        MTCTRL.Focus()
        If MTCTRL.SelectedTab IsNot MTCTRL.TabPageEmpty Then
            If e.Button = MouseButtons.Left Then MTCTRL.DoDragDrop(MTCTRL.SelectedTab, DragDropEffects.Move)
        End If
        MTCTRL.SelectPrinezoTabPage(CType(MTCTRL.SelectedTab, PrinezoTabPage))

    End Sub

    Private Sub TabCtrlModel_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TabCtrlModel1.DragOver, TabCtrlModel2.DragOver

        ' A move is allowed only for a CFileItem or ProgressValuesTabPage whose parent is one of
        ' this form's two panes; the form is reached three parent levels up from the page.
        Dim CurrDraggedTab As PrinezoTabPage = Nothing

        'Only these two types of tabs move between the panes; another dragged tab stays Nothing
        If e.Data.GetDataPresent(GetType(CFileItem)) Then CurrDraggedTab = CType(e.Data.GetData(GetType(CFileItem)), CFileItem)
        If e.Data.GetDataPresent(GetType(ProgressValuesTabPage)) Then CurrDraggedTab = CType(e.Data.GetData(GetType(ProgressValuesTabPage)), ProgressValuesTabPage)

        'No further action for empty tab
        If Not CurrDraggedTab Is Nothing Then

            If CType(CurrDraggedTab.Parent.Parent.Parent, ModelForm) Is Me And (CType(CurrDraggedTab.Parent, PrinezoTabControl) Is TabCtrlModel1 Or CType(CurrDraggedTab.Parent, PrinezoTabControl) Is TabCtrlModel2) Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If

        End If

        CurrDraggedTab = Nothing

    End Sub

    Private Sub TabCtrlModel_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TabCtrlModel1.DragDrop, TabCtrlModel2.DragDrop

        ' Drops onto the pane under the cursor. A page already owned by that pane is ignored;
        ' otherwise it is added here, removed from the other pane, given the new Owner and
        ' selected.
        Dim CurrMTCtrl As PrinezoTabControl = CType(sender, PrinezoTabControl)
        Dim CurrDraggedTab As New PrinezoTabPage

        'It will be either of these two types of tabs being dragged
        If e.Data.GetDataPresent(GetType(CFileItem)) Then CurrDraggedTab = CType(e.Data.GetData(GetType(CFileItem)), CFileItem)
        If e.Data.GetDataPresent(GetType(ProgressValuesTabPage)) Then CurrDraggedTab = CType(e.Data.GetData(GetType(ProgressValuesTabPage)), ProgressValuesTabPage)

        'Do not drop on same tab control
        If CurrDraggedTab.Owner IsNot sender Then
            'Drop it
            CurrMTCtrl.Controls.Add(CurrDraggedTab)

            'Remove from other tab control
            If CurrMTCtrl Is TabCtrlModel1 Then TabCtrlModel2.Controls.Remove(CurrDraggedTab)
            If CurrMTCtrl Is TabCtrlModel2 Then TabCtrlModel1.Controls.Remove(CurrDraggedTab)
            ' Owner follows the move so that the Owner test above gives the right answer on the
            ' next drop.
            CurrDraggedTab.Owner = CurrMTCtrl
            CurrMTCtrl.SelectPrinezoTabPage(CurrDraggedTab)
        End If

        CurrDraggedTab = Nothing

    End Sub

    ''' <summary>
    ''' Runs for each page added to either pane, including the throwaway page in the split methods;
    ''' the menu is attached and the add-data-file item shown once pane 1 contains its empty page
    ''' and the model is AMPL or MPL.
    ''' </summary>
    Private Sub PrinezoTabCtrl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles TabCtrlModel1.ControlAdded, TabCtrlModel2.ControlAdded

        'Show add .dat-file menu item for AMPL and MPL models
        If Not Me.Disposing And (TabCtrlModel1.Contains(TabCtrlModel1.TabPageEmpty) And (m_cModel.ModelType = eModelTypes.eiAMPL Or m_cModel.ModelType = eModelTypes.eiMPL)) Then
            TabCtrlModel1.ContextMenuStrip = CtxtMenuStripPrinezoTCtrl
            TSMItemAddNewDataFile.Visible = True
        End If

    End Sub

    Private Sub PanelPrBars_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelPrBars.Resize

        ' Both bars are kept 35 pixels narrower than the panel as it resizes.
        PrgBarAll.Width = PanelPrBars.Width - 35
        PrgBarCurrOp.Width = PanelPrBars.Width - 35

    End Sub

#Region "Custom tabe pages"

    ''' <summary>
    ''' Each custom page is created once per form by CreateCustomTabPages; ModelForm_Load defines
    ''' the progress page right after it is created.
    ''' </summary>
    Friend WithEvents m_fProgressValuesPRINEZOTabPage As ProgressValuesTabPage
    Friend WithEvents m_fPrinezoTestParamsTabPage As TestParamsTabPage
    Friend WithEvents m_fParamReportTabPage As ParamReportTabPage
    ''' <summary>
    ''' Each page is created only while its field is still Nothing, so a second call changes
    ''' nothing. The test and report pages get the model and pane 1 as owners and start hidden; the
    ''' min/max panel shows only for Triplet and MPS models, and the combo box starts on its first
    ''' entry.
    ''' </summary>
    Private Sub CreateCustomTabPages()

        If m_fProgressValuesPRINEZOTabPage Is Nothing Then
            m_fProgressValuesPRINEZOTabPage = New ProgressValuesTabPage
        End If

        If m_fPrinezoTestParamsTabPage Is Nothing Then
            m_fPrinezoTestParamsTabPage = New TestParamsTabPage
            m_fPrinezoTestParamsTabPage.ModelOwner = Me.m_cModel
            m_fPrinezoTestParamsTabPage.Owner = TabCtrlModel1
            m_fPrinezoTestParamsTabPage.PrinezoTestParamsDGVEditor.TestParamsTabOwner = m_fPrinezoTestParamsTabPage
            m_fPrinezoTestParamsTabPage.CbBoxMinOrMax.SelectedIndex = 0
            m_fPrinezoTestParamsTabPage.PanelMinMax.Visible = (m_cModel.ModelType = eModelTypes.eiTriplet Or m_cModel.ModelType = eModelTypes.eiMPS)
            ' Set through the property, so the main form's MIParamTest item starts unchecked as
            ' well.
            ViewParamTestingTab = False
        End If

        If m_fParamReportTabPage Is Nothing Then
            m_fParamReportTabPage = New ParamReportTabPage
            m_fParamReportTabPage.ModelOwner = Me.m_cModel
            m_fParamReportTabPage.Owner = TabCtrlModel1
            ViewParamReportTab = False
        End If

    End Sub

    Public Delegate Sub ShowHProgressValuesTabPage(ByVal IsLPModel As Boolean)
    ''' <summary>
    ''' Makes sure a vertical split exists, letting the main form perform it, then places the
    ''' progress page in pane 2 and shows LP or IP rows as asked.
    ''' </summary>
    Public Sub ShowProgressValuesTabPage(ByVal IsLPModel As Boolean)

        If Me.InvokeRequired Then
            Me.Invoke(New ShowHProgressValuesTabPage(AddressOf ShowProgressValuesTabPage), IsLPModel)
        Else

            If m_bVSplitOn = False Then fMainForm.SplitActiveModelVert(Me)
            m_fProgressValuesPRINEZOTabPage.Owner = TabCtrlModel2
            m_fProgressValuesPRINEZOTabPage.Parent = m_fProgressValuesPRINEZOTabPage.Owner
            m_fProgressValuesPRINEZOTabPage.ShowLPOrIPRows(IsLPModel)

        End If

    End Sub

    Public Delegate Sub SelectHPrinezoTabPageByType(ByVal eiFT As eFileTypes)
    Public Sub SelectPrinezoTabPageByType(ByVal eiFT As eFileTypes)

        If Me.InvokeRequired Then
            Me.Invoke(New SelectHPrinezoTabPageByType(AddressOf SelectPrinezoTabPageByType), eiFT)
        Else

            ' The pane that searches for the type is the one picked by focus through
            ' ActivePrinezoTabCtrl.
            ActivePrinezoTabCtrl.SelectPrinezoTabPageByType(eiFT)

        End If

    End Sub

    Public Delegate Sub EnableHBtnAbort(ByVal DoEnable As Boolean)
    Public Sub EnableBtnAbort(ByVal DoEnable As Boolean)

        If Me.InvokeRequired Then
            Me.Invoke(New EnableHBtnAbort(AddressOf EnableBtnAbort), DoEnable)
        Else

            BtnAbort.Enabled = DoEnable

        End If

    End Sub

    Friend m_bHSplitOn As Boolean = False
    Friend m_bVSplitOn As Boolean = False
    ''' <summary>
    ''' True once the user has dragged the splitter; ModelForm_SizeChanged then stops recomputing
    ''' pane widths, and undoing the last split clears it.
    ''' </summary>
    Friend m_CustResizedOnSplit As Boolean = False
    Private Sub ModelForm_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        ' While the splitter is shown and the user has not moved it, resizing the form recomputes
        ' the width of pane 1 with the same two-thirds or half rule as SplitVert_Click.
        If Splitter3To4.Visible = True And m_CustResizedOnSplit = False Then
            If m_cModel.CurrOp <> CurrentOp.OpNone Then
                TabCtrlModel1.Width = iCM2To3Width()
            Else
                TabCtrlModel1.Width = iCMHalfWidth()
            End If
        End If

    End Sub

    Private Sub TSMItemCloseTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMItemCloseTab.Click

        Dim ActMTCtrl As PrinezoTabControl = Me.ActivePrinezoTabCtrl()

        If ActMTCtrl.SelectedTab IsNot Nothing Then
            ' The test page is hidden through its property, so the page and the main form's
            ' MIParamTest item both know it is closed and the menu shows it again.
            If ActMTCtrl.SelectedTab.GetType Is GetType(TestParamsTabPage) Then
                ViewParamTestingTab = False
            Else
                ' Other pages are taken out of the pane rather than hidden; the form's fields
                ' still reference the custom ones.
                ActMTCtrl.TabPages.Remove(ActMTCtrl.SelectedTab)
            End If
        End If

    End Sub

    Public Delegate Sub MoveHToLineInPrinezoSyntaxEdit(ByVal LineNum As Integer, ByVal PrinezoSyntaxEdit As PRINEZOEditor.Editor.SyntaxEdit)

    ''' <summary>
    ''' Used to access external program window.
    ''' </summary>
    ''' <remarks>Thread-safe.</remarks>
    Public Sub MoveToLineInPrinezoSyntaxEdit(ByVal LineNum As Integer, ByVal PrinezoSyntaxEdit As PRINEZOEditor.Editor.SyntaxEdit)

        If Me.InvokeRequired Then
            Me.Invoke(New MoveHToLineInPrinezoSyntaxEdit(AddressOf MoveToLineInPrinezoSyntaxEdit), LineNum, PrinezoSyntaxEdit)
        Else
            PrinezoSyntaxEdit.MoveToLine(LineNum)
        End If

    End Sub

    Public Delegate Sub ReadOnlyHEditorCFileItems(ByVal SetReadOnly As Boolean)

    ''' <summary>
    ''' Define ReadOnly property for CFileItem(PrinezoSynbtaxEdit)
    ''' </summary>
    ''' <remarks>Thread-safe.</remarks>
    Public Sub ReadOnlyEditorCFileItems(ByVal SetReadOnly As Boolean)

        Dim CurrFileItem As CFileItem

        If Me.InvokeRequired Then
            Me.Invoke(New ReadOnlyHEditorCFileItems(AddressOf ReadOnlyEditorCFileItems), SetReadOnly)
        Else

            For Each CurrFileItem In m_cModel.colFileItems
                ' Both conditions must hold for SetReadOnly to apply; during any operation, or for
                ' an item not yet fully loaded, the editor is made read-only whatever value is
                ' passed.
                If CurrFileItem.bFileLoadedCompletely And m_cModel.CurrOp = CurrentOp.OpNone Then
                    'Model files not yet read completely are readonly if the model is not processed
                    'If model files are read completely, all are readonly if a test is processed
                    CurrFileItem.PrinezoSyntaxEdit.Readonly = SetReadOnly
                Else
                    CurrFileItem.PrinezoSyntaxEdit.Readonly = True
                End If
            Next

        End If

    End Sub

    Public Delegate Sub LoadHFileIntoPrinezoSyntaxEdit(ByVal PrinezoSyntaxEdit As PRINEZOEditor.Editor.SyntaxEdit, ByVal lFileName As String)
    ''' <summary>
    ''' Load disk contents into SyntaxEdit.
    ''' </summary>
    ''' <param name="PrinezoSyntaxEdit">SyntaxEdit for which to load the disk file.</param>
    ''' <param name="lFileName">File path.</param>
    ''' <remarks>Thread-safe.</remarks>
    Public Sub LoadFileIntoPrinezoSyntaxEdit(ByVal PrinezoSyntaxEdit As PRINEZOEditor.Editor.SyntaxEdit, ByVal lFileName As String)

        If Me.InvokeRequired Then
            Me.Invoke(New LoadHFileIntoPrinezoSyntaxEdit(AddressOf LoadFileIntoPrinezoSyntaxEdit), PrinezoSyntaxEdit, lFileName)
        Else
            ' The CFileItem is found two parent levels up from the editor and loads the file into
            ' it itself.
            CType(PrinezoSyntaxEdit.Parent.Parent, CFileItem).LoadFromStream(lFileName)
        End If

    End Sub

    Public Delegate Sub MarkHSECodeLine(ByVal MarkLine As Integer)
    Public Sub MarkSECodeLine(ByVal MarkLine As Integer)

        If Me.InvokeRequired Then
            Me.Invoke(New MarkHSECodeLine(AddressOf MarkSECodeLine), MarkLine)
        Else

            ' MarkLine counts from 1 and the editor's rows from 0, so MarkLine 10 styles and moves
            ' to row 9; the model tab is selected first so the marked row is on screen.
            Dim TheSynEd As PRINEZOEditor.Editor.SyntaxEdit = m_cModel.GetModelFItem.PrinezoSyntaxEdit

            'Select model file
            SelectPrinezoTab(m_cModel.GetModelFItem)

            'Highlight line red
            TheSynEd.Source.LineStyles.SetLineStyle(MarkLine - 1, 0)

            'Go to line
            TheSynEd.Source.MoveToLine(MarkLine - 1)

        End If

    End Sub

    Private Sub Splitter3To4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Splitter3To4.MouseUp

        'Size of custom splitt was set
        m_CustResizedOnSplit = True

    End Sub

    ''' <summary>
    ''' Disposes the form once it has closed and then forces a garbage collection.
    ''' </summary>
    Private Sub ModelForm_FormClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        'Free object from memory
        Me.Dispose()

        'Free memory
        GC.Collect()

    End Sub

    ''' <summary>
    ''' Answering No cancels the close and skips all cleanup; Yes logs 'Aborted by user' and falls
    ''' through to ChangedOnClosing, which saves and closes the model.
    ''' </summary>
    Private Sub ModelForm_Closing(ByVal sender As Object, ByVal e As TD.SandDock.DockControlClosingEventArgs) Handles Me.Closing

        'Is a model processed? Give user a warning if so.
        If m_cModel.CurrOp <> CurrentOp.OpNone Then
            If MsgBox("Model is being processed! Are you sure you want to quit?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                e.Cancel = True
                Exit Sub
            Else
                OutputWriteLn("Aborted by user")
            End If
        End If

        ChangedOnClosing()

    End Sub

    Private Sub ModelForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Ctrl+F4 closes this window and so goes through the same Closing handler.
        If e.Control = True And e.KeyCode = Keys.F4 Then Me.Close()

    End Sub

    Private Sub PrinezoTabCtrl_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabCtrlModel1.Selected, TabCtrlModel2.Selected

        ' Data files get image 2 on the window's tab, other file items get the model type's image
        ' through SetIcon, and other pages leave the image unchanged.
        If e.TabPage IsNot Nothing Then
            If (e.TabPage.GetType Is GetType(CFileItem)) Then
                If CType(e.TabPage, CFileItem).eiFileType = eFileTypes.eiDat Then
                    Me.TabImage = fMainForm.ILModelIcons.Images(2)
                Else
                    SetIcon(m_cModel.ModelType)
                End If
            End If
        End If

    End Sub

    Public Delegate Sub HViewParamReportTabPage()
    ''' <summary>
    ''' The grid is filled before the tab is shown; if filling throws, the message is shown and the
    ''' tab's visibility stays as it was.
    ''' </summary>
    Public Sub ViewParamReportTabPage()

        If Me.InvokeRequired Then
            Me.Invoke(New HViewParamReportTabPage(AddressOf ViewParamReportTabPage))
        Else

            Try
                m_fParamReportTabPage.FillGridValues()
                ViewParamReportTab = True
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try

        End If

    End Sub

#End Region

End Class
