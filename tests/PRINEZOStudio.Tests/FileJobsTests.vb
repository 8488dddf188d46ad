Imports System.Linq
Imports System.Reflection
Imports PRINEZOStudio

''' <summary>The jobs on files and models: new, open, save, close, edit, reload, colouring.</summary>
Public Class FileJobsTests
    ''' <summary>
    ''' A four-line MPS text joined by vbLf: a name, a ROWS section holding only the objective row
    ''' "obj", and ENDATA. The open tests compare editor text with it exactly, and the caret test
    ''' relies on "obj" standing on its third line.
    ''' </summary>
    Private Const MPS As String = "NAME t" & vbLf & "ROWS" & vbLf & " N obj" & vbLf & "ENDATA"

    ''' <summary>
    ''' Every test reaches the studio's main form through this field, taken from Studio.Main when
    ''' the test class is made.
    ''' </summary>
    Private ReadOnly m As MainForm = Studio.Main

    ''' <summary>
    ''' Reads the active model through Studio.UI, as the tests read every other form state, so each
    ''' assertion sees the model that the last click made active.
    ''' </summary>
    Private Shared Function Active() As CModel
        Return Studio.UI(Function() Helper.ActiveModel)
    End Function

    Private Shared Function Edit(ByVal fi As CFileItem) As PRINEZOEditor.Editor.SyntaxEdit
        Return fi.PrinezoSyntaxEdit
    End Function

    ''' <summary>
    ''' Selection, clipboard and colour tests work on the first RichTextBox inside the editor,
    ''' because the selection lives there. First throws if the editor holds none.
    ''' </summary>
    Private Shared Function Box(ByVal fi As CFileItem) As RichTextBox
        Return fi.PrinezoSyntaxEdit.Controls.OfType(Of RichTextBox).First()
    End Function

    ''' <summary>
    ''' Overwrites any file of that name and returns the full path, so tests can open the file they
    ''' just wrote.
    ''' </summary>
    Private Shared Function Write(ByVal Dir As String, ByVal Name As String, ByVal Text As String) As String
        Dim f As String = Path.Combine(Dir, Name)
        File.WriteAllText(f, Text)
        Return f
    End Function

    ''' <summary>A new MPS model with the text, saved as a .msm of its own and closed.</summary>
    Private Function SavedModel(ByVal Text As String) As String
        ' Six hex digits of a GUID in "N" form give each call a file name of its own in a fresh
        ' folder. The model is saved and its form closed before returning, so the test starts with
        ' no open model. Later tests find the model text in the .mps of the same name beside the
        ' .msm.
        Dim f As String = Path.Combine(Studio.NewFolder, "m" & Guid.NewGuid.ToString("N").Substring(0, 6) & ".msm")
        Studio.UI(Sub()
                      ' The file name is set before SaveModel(False), which is why no Save dialog
                      ' is answered here.
                      m.MINewModelMPS.PerformClick()
                      Dim cm As CModel = Helper.ActiveModel
                      Edit(cm.GetModelFItem).Text = Text
                      cm.m_sFileNameModel = f
                      cm.SaveModel(False)
                      cm.ModelForm.Close()
                  End Sub)
        Return f
    End Function

    <Fact>
    Public Sub NewModelOfEachKindFromTheFileMenuAndTheToolbarDropDown()
        ' The first five items come from the File menu and the last five from the toolbar
        ' drop-down, in the same kind order.
        Dim items() As MenuItem = {m.MINewModelMPS, m.MINewModelAMPL, m.MINewModelTriplet, m.MINewModelLindo, m.MINewModelMPL,
                                   m.MICNewModelMPS, m.MICNewModelAMPL, m.MICNewModelTriplet, m.MICNewModelLindo, m.MICNewModelMPL}
        ' kinds has five entries, and i Mod 5 maps both halves of items onto it. For example, i =
        ' 7 (MICNewModelTriplet) gives kinds(2), eiTriplet.
        Dim kinds() As eModelTypes = {eModelTypes.eiMPS, eModelTypes.eiAMPL, eModelTypes.eiTriplet, eModelTypes.eiLindo, eModelTypes.eiMPL}
        Try
            For i As Integer = 0 To items.Length - 1
                ' The number is read before the click, because the new model is expected to be
                ' named "Model" plus the number it had then.
                Dim n As Integer = Studio.UI(Function() m.m_NextModelNumber)
                Studio.UI(Sub() items(i).PerformClick())
                Dim cm As CModel = Active()
                Assert.Equal(1, Studio.UI(Function() Helper.Models.Count))
                Assert.Equal(kinds(i Mod 5), cm.ModelType)
                Assert.Equal("Model" & n, Studio.UI(Function() cm.ModelForm.ShowTabText))
                Assert.Equal(Helper.ModFileTypeFromModelType(kinds(i Mod 5)), cm.GetModelFItem.eiFileType)
                Assert.Equal("Model", Studio.UI(Function() cm.GetModelFItem.Text))
                Assert.Equal("", Studio.UI(Function() Edit(cm.GetModelFItem).Text))
                ' Closing inside the loop keeps the count at exactly one for the next kind. The
                ' Finally also closes what a failing assertion left open.
                Studio.CloseAll()
            Next
        Finally
            Studio.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub OpenModelFromTheFileMenuTheRecentListAndByDropping()
        Dim f As String = SavedModel(MPS)
        ' Opening is polled rather than awaited: the open finishes only after its dialog is
        ' answered or the file is read. The open counts as done when exactly one model is active
        ' and its text equals MPS.
        Dim opened As Func(Of Boolean) = Function() Helper.Models.Count = 1 AndAlso Helper.ActiveModel IsNot Nothing AndAlso Edit(Helper.ActiveModel.GetModelFItem).Text = MPS
        Try
            ' UIBegin is used here, as before every Answer in these tests, since the click leads
            ' to an Open dialog that Studio.Answer then fills with f.
            Studio.UIBegin(Sub() m.MIOpenModel.PerformClick())
            Studio.Answer("Open", f)
            Studio.WaitFor(opened)
            Assert.Contains("read from file " & f, Studio.Output())
            Studio.CloseAll()

            ' Reopens through the File menu entry whose text ends with the saved file's name, the
            ' entry left by the open above.
            Studio.UI(Sub() m.MIFile.MenuItems.Cast(Of MenuItem).Last(Function(i) i.Text.EndsWith(Path.GetFileName(f))).PerformClick())
            Studio.WaitFor(opened)
            Studio.CloseAll()

            ' Drag data carrying f as a FileDrop list, with Copy or Move allowed and Effect
            ' starting at None. Studio.Raise is given the name of the protected handler to call.
            Dim drag As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {f}), 0, 10, 10, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
            Studio.UI(Sub() Studio.Raise(m.PanelMain, "OnDragEnter", drag))
            Assert.True(m.PanelMain.AllowDrop)
            ' DragEnter must turn Effect into Copy for a file list; the drop after it is what
            ' opens the model.
            Assert.Equal(DragDropEffects.Copy, drag.Effect)
            Studio.UI(Sub() Studio.Raise(m.PanelMain, "OnDragDrop", drag))
            Studio.WaitFor(opened)

            ' A dragged text, which holds no file names, is refused by the panel and the editor.
            Dim text As New DragEventArgs(New DataObject(DataFormats.Text, "ROWS"), 0, 10, 10, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
            Studio.UI(Sub() Studio.Raise(m.PanelMain, "OnDragEnter", text))
            Assert.Equal(DragDropEffects.None, text.Effect)
            Studio.UI(Sub() Studio.Raise(Edit(Helper.ActiveModel.GetModelFItem), "OnDragOver", text))
            Assert.Equal(DragDropEffects.None, text.Effect)
        Finally
            Studio.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub OpenFileOfEachTypeIntoANewModelAndADebugFileIntoTheDebugViewer()
        Dim dir As String = Studio.NewFolder
        ' Each tuple holds the menu item, the file to write, the model kind it must create and the
        ' file type its tab must have. Both the .mod and the .dat case expect an AMPL model.
        Dim cases = {(m.MIOpenFileMPS, "a.mps", eModelTypes.eiMPS, eFileTypes.eiMPS),
                     (m.MIOpenFileAMPLMod, "b.mod", eModelTypes.eiAMPL, eFileTypes.eiAMPLMod),
                     (m.MIOpenFileAMPLDat, "c.dat", eModelTypes.eiAMPL, eFileTypes.eiDat),
                     (m.MIOpenFileTriplet, "d.trp", eModelTypes.eiTriplet, eFileTypes.eiTriplet),
                     (m.MIOpenFileLindo, "e.ltx", eModelTypes.eiLindo, eFileTypes.eiLindo),
                     (m.MIOpenFileMPL, "f.mpl", eModelTypes.eiMPL, eFileTypes.eiMPL)}
        Try
            For Each c In cases
                ' The text "text of " plus the file name tells each case's editor content apart,
                ' and the wait below checks it.
                Dim f As String = Write(dir, c.Item2, "text of " & c.Item2)
                Studio.UIBegin(Sub() c.Item1.PerformClick())
                Studio.Answer("Open", f)
                Studio.WaitFor(Function() Helper.ActiveModel IsNot Nothing AndAlso Helper.ActiveModel.GetFIFromFIType(c.Item4) IsNot Nothing AndAlso
                                   Edit(Helper.ActiveModel.GetFIFromFIType(c.Item4)).Text = "text of " & c.Item2)
                Dim cm As CModel = Active()
                Assert.Equal(c.Item3, cm.ModelType)
                ' The model takes the file name without its extension, for example "c" for c.dat.
                Assert.Equal(Path.GetFileNameWithoutExtension(f), cm.ModelName)
                Assert.Equal(1, Studio.UI(Function() Helper.Models.Count))
                Studio.CloseAll()
            Next

            ' A name ending in ".debug.txt" opens in the debug viewer and creates no model, which
            ' the count of zero checks.
            Dim debug As String = Write(dir, "a.debug.txt", "debug dump")
            Studio.UI(Sub() m.OpenFileOrNewModel(debug))
            Assert.Equal("debug dump", Studio.UI(Function() Helper.ActiveDebugFile().PrinezoSyntaxEditDEBUG.Text))
            Assert.Equal(0, Studio.UI(Function() Helper.Models.Count))
        Finally
            Studio.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub AFileAboveTheSizeLimitOpensAsAPreviewAndADoubleClickLoadsItCompletely()
        Dim lines As String = String.Join(vbLf, Enumerable.Range(1, 30).Select(Function(i) "* line " & i))
        Dim f As String = Write(Studio.NewFolder, "big.mps", lines)
        ' Both settings are kept as a tuple and restored in Finally, so later tests see the
        ' studio's own limits.
        Dim was = Studio.UI(Function() (m.m_bDoLoadFirstLines, m.m_iFileBiggerThanMBs))
        Studio.UI(Sub()
                      m.m_bDoLoadFirstLines = True
                      ' A limit of 0 MB makes any file count as too big, which forces the preview
                      ' path for this small file.
                      m.m_iFileBiggerThanMBs = 0
                  End Sub)
        Try
            Studio.UI(Sub() m.OpenFileOrNewModel(f))
            Dim fi As CFileItem = Active().GetModelFItem
            Dim preview As String = Studio.UI(Function() Edit(fi).Text)
            Assert.StartsWith("#####", preview)
            Assert.Contains("* line 20", preview)
            Assert.DoesNotContain("* line 21", preview)
            Assert.True(Studio.UI(Function() Edit(fi).Readonly))

            ' A left-button event with a click count of 2 stands for the double click. Its
            ' question is answered Yes, after which the whole text replaces the preview.
            Studio.UIBegin(Sub() Studio.Raise(Edit(fi), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)))
            Studio.Answer("Yes")
            Studio.WaitFor(Function() Edit(fi).Text = lines)
            Assert.True(Studio.UI(Function() fi.bFileLoadedCompletely And Not Edit(fi).Readonly))
        Finally
            Studio.UI(Sub()
                          m.m_bDoLoadFirstLines = was.Item1
                          m.m_iFileBiggerThanMBs = was.Item2
                      End Sub)
            Studio.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub SaveModelAsWritesTheModelAndItsFilesAndReopeningGivesTheSameTabsAndTexts()
        Dim dir As String = Studio.NewFolder
        ' A .dat file opens as an AMPL model whose data tab is named "prices" after the file.
        Dim dat As String = Write(dir, "prices.dat", "param p := 3;")
        Try
            Studio.UI(Sub() m.OpenFileOrNewModel(dat))
            Studio.UI(Sub() Edit(Helper.ActiveModel.GetModelFItem).Text = "var x;")
            Studio.UIBegin(Sub() m.MISaveModelAs.PerformClick())
            Studio.Answer("Save", Path.Combine(dir, "saved.msm"))
            ' Save As finishes on its own after the dialog, so the test waits for the output line
            ' naming the model "saved".
            Studio.WaitFor(Function() Studio.Output().Contains("saved written to file"))
            Assert.True(File.Exists(Path.Combine(dir, "saved.pro")))
            Assert.Equal("var x;", File.ReadAllText(Path.Combine(dir, "saved.mod")))
            ' The data file is written with the model name as a prefix, so prices.dat becomes
            ' saved.prices.dat beside saved.mod and saved.pro.
            Assert.Equal("param p := 3;", File.ReadAllText(Path.Combine(dir, "saved.prices.dat")))

            ' Save model (Ctrl+S) writes the edited model file under the same name.
            Studio.UI(Sub() Edit(Helper.ActiveModel.GetModelFItem).Text = "var y;")
            Studio.UI(Sub() m.MISaveModel.PerformClick())
            Assert.Equal("var y;", File.ReadAllText(Path.Combine(dir, "saved.mod")))
            Assert.Equal("saved", Studio.UI(Function() Helper.ActiveModel.ModelForm.ShowTabText))
            Studio.CloseAll()

            Studio.UI(Sub() m.OpenFileOrNewModel(Path.Combine(dir, "saved.msm")))
            ' Lists each file tab as "tab text=editor text". OfType(Of CFileItem) leaves out tabs
            ' that are not files, and the result is compared in tab order.
            Dim tabs = Function() Studio.UI(Function() Helper.ActiveModel.ModelForm.TabCtrlModel1.TabPages.OfType(Of CFileItem).Select(Function(t) t.Text & "=" & Edit(t).Text).ToArray())
            Assert.Equal({"Model=var y;", "prices=param p := 3;"}, tabs())

            ' A new data file left unsaved at Close Model is dropped from the model; the saved one stays.
            Studio.UI(Sub()
                          ' The model's tab control gets focus before the new data file is added
                          ' from its own menu item.
                          Helper.ActiveModel.ModelForm.TabCtrlModel1.Focus()
                          Helper.ActiveModel.ModelForm.TSMItemAddNewDataFile.PerformClick()
                      End Sub)
            Studio.UIBegin(Sub() m.MICloseModel.PerformClick())
            ' Answering No discards the unsaved new data file, so reopening shows only the two
            ' saved tabs.
            Studio.Answer("No")
            Studio.WaitFor(Function() Helper.Models.Count = 0)
            Studio.UI(Sub() m.OpenFileOrNewModel(Path.Combine(dir, "saved.msm")))
            Assert.Equal({"Model=var y;", "prices=param p := 3;"}, tabs())
        Finally
            Studio.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub SaveModelAsWithSeparateDirectoriesPutsTheModelInItsOwnFolderInTheOneChosen()
        Dim dir As String = Path.Combine(Studio.NewFolder, "Work")
        Directory.CreateDirectory(dir)
        ' The separate-directories setting is kept and restored in Finally, because the test turns
        ' it on for the studio as a whole.
        Dim sepDirs As Boolean = Studio.UI(Function() m.m_bSepDirs)
        Try
            Studio.UI(Sub() m.m_bSepDirs = True)
            Studio.UI(Sub() m.MINewModelAMPL.PerformClick())
            Studio.UI(Sub() Edit(Helper.ActiveModel.GetModelFItem).Text = "var x;")
            Studio.UIBegin(Sub() m.MISaveModelAs.PerformClick())
            Studio.Answer("Save", Path.Combine(dir, "transp.msm"))
            Studio.WaitFor(Function() Studio.Output().Contains("transp written to file"))
            ' With separate directories, saving as Work\transp.msm puts the model file in
            ' Work\transp\transp.mod.
            Assert.Equal("var x;", File.ReadAllText(Path.Combine(dir, "transp", "transp.mod")))
        Finally
            Studio.UI(Sub() m.m_bSepDirs = sepDirs)
            Studio.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub SaveFileAndSaveFileAsWriteTheActiveFile()
        Dim dir As String = Studio.NewFolder
        Dim f As String = Write(dir, "f.mps", MPS)
        Try
            Studio.UI(Sub() m.OpenFileOrNewModel(f))
            Studio.UI(Sub() Edit(Helper.ActiveModel.GetModelFItem).Text = "NAME g")
            Studio.UI(Sub() m.MISaveFile.PerformClick())
            Assert.Equal("NAME g", File.ReadAllText(f))

            Studio.UIBegin(Sub() m.MISaveFileAs.PerformClick())
            Studio.Answer("Save", Path.Combine(dir, "h.mps"))
            Studio.WaitFor(Function() Studio.Output().Contains("Saving: " & Path.Combine(dir, "h.mps")))
            Assert.Equal("NAME g", File.ReadAllText(Path.Combine(dir, "h.mps")))
            ' After Save File As, the file item points at h.mps, so later plain saves go there and
            ' no longer to f.mps.
            Assert.Equal(Path.Combine(dir, "h.mps"), Studio.UI(Function() Helper.ActiveModel.GetModelFItem.sFileName))

            ' A debug window saved under another name is that file from then on.
            Studio.UI(Sub() m.OpenFileOrNewModel(Write(dir, "a.debug.txt", "dump")))
            Studio.UIBegin(Sub() m.MISaveFileAs.PerformClick())
            Studio.Answer("Save", Path.Combine(dir, "b.debug.txt"))
            Studio.UI(Sub()
                          Helper.ActiveDebugFile().PrinezoSyntaxEditDEBUG.Text = "dump 2"
                          m.MISaveFile.PerformClick()
                      End Sub)
            ' The first file keeps "dump" while the second gets "dump 2", which shows that the
            ' plain save after Save As went to the new name.
            Assert.Equal({"dump", "dump 2"}, {"a", "b"}.Select(Function(n) File.ReadAllText(Path.Combine(dir, n & ".debug.txt"))))
            Assert.Equal("Debug " & Path.Combine(dir, "b.debug.txt"), Studio.UI(Function() Helper.ActiveDebugFile().TabText))
        Finally
            Studio.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub CloseModelAndCloseAllAskToSaveUnsavedChanges()
        Dim f As String = SavedModel(MPS)
        Try
            Studio.UI(Sub() m.OpenFileOrNewModel(f))
            Studio.UI(Sub() Edit(Helper.ActiveModel.GetModelFItem).Text = "NAME b")
            ' The number is read before the new model is created, because that model is then
            ' called "Model" plus n in the close question.
            Dim n As Integer = Studio.UI(Function() m.m_NextModelNumber)
            Studio.UI(Sub() m.MINewModelMPS.PerformClick())
            Studio.UI(Sub() Edit(Helper.ActiveModel.GetModelFItem).Text = "NAME c")

            Studio.UIBegin(Sub() m.MICloseModel.PerformClick())
            ' Close Model acts on the active, newly made model. The value Answer returns is
            ' checked against the question naming it, and No discards its edit.
            Assert.Equal("Closing model Model" & n, Studio.Answer("No"))
            Studio.WaitFor(Function() Helper.Models.Count = 1)

            Studio.UIBegin(Sub() m.MICloseAllModels.PerformClick())
            ' The remaining model is named after its file. Answering Yes saves its edit, so "NAME
            ' b" lands in the .mps beside the .msm.
            Assert.Equal("Closing model " & Path.GetFileNameWithoutExtension(f), Studio.Answer("Yes"))
            Studio.WaitFor(Function() Helper.Models.Count = 0)
            Assert.Equal("NAME b", File.ReadAllText(Path.ChangeExtension(f, ".mps")))
        Finally
            Studio.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub UndoAndRedoTakeBackAndRepeatAnEdit()
        Try
            Studio.UI(Sub() m.MINewModelMPS.PerformClick())
            Dim e As PRINEZOEditor.Editor.SyntaxEdit = Edit(Active().GetModelFItem)
            ' The two assignments are two separate edits, so one Undo goes back to the first text
            ' and Redo restores the second.
            Studio.UI(Sub() e.Text = "NAME t")
            Studio.UI(Sub() e.Text = "NAME t" & vbLf & "ROWS")
            Studio.UI(Sub() m.MIEditUndo.PerformClick())
            Assert.Equal("NAME t", Studio.UI(Function() e.Text))
            Studio.UI(Sub() m.MIEditRedo.PerformClick())
            Assert.Equal("NAME t" & vbLf & "ROWS", Studio.UI(Function() e.Text))
        Finally
            Studio.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub CutCopyAndPasteMoveTheSelectedText()
        Try
            Studio.UI(Sub() m.MINewModelMPS.PerformClick())
            Dim fi As CFileItem = Active().GetModelFItem
            Studio.UI(Sub()
                          Edit(fi).Text = "NAME t"
                          ' Copying characters 0 to 3 takes "NAME". Pasting at index 6, the end of
                          ' "NAME t", gives "NAME tNAME".
                          Box(fi).Select(0, 4)
                          m.MIEditCopy.PerformClick()
                          Box(fi).Select(6, 0)
                          m.MIEditPaste.PerformClick()
                      End Sub)
            Assert.Equal("NAME tNAME", Studio.UI(Function() Edit(fi).Text))
            Studio.UI(Sub()
                          ' Cutting the first five characters, "NAME ", leaves "tNAME" and puts
                          ' the cut text on the clipboard.
                          Box(fi).Select(0, 5)
                          m.MIEditCut.PerformClick()
                      End Sub)
            Assert.Equal("tNAME", Studio.UI(Function() Edit(fi).Text))
            Assert.Equal("NAME ", Studio.UI(Function() Clipboard.GetText()))
        Finally
            Studio.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub ShowLineNumbersTogglesTheLineNumbersOfTheActiveFile()
        Try
            Studio.UI(Sub() m.MINewModelMPS.PerformClick())
            Dim fi As CFileItem = Active().GetModelFItem
            ' A new model starts with line numbers hidden. Each click on the menu item flips both
            ' the file's flag and the item's check mark.
            Assert.False(Studio.UI(Function() fi.bLineNumersVisible))
            Studio.UI(Sub() m.MIViewShowLineNumbers.PerformClick())
            Assert.True(Studio.UI(Function() fi.bLineNumersVisible And m.MIViewShowLineNumbers.Checked))
            Studio.UI(Sub() m.MIViewShowLineNumbers.PerformClick())
            Assert.False(Studio.UI(Function() fi.bLineNumersVisible Or m.MIViewShowLineNumbers.Checked))
        Finally
            Studio.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub TheStatusBarShowsTheCaretLineAndColumn()
        Try
            Studio.UI(Sub() m.MINewModelMPS.PerformClick())
            Dim fi As CFileItem = Active().GetModelFItem
            Studio.UI(Sub()
                          Edit(fi).Text = MPS
                          Box(fi).Select(MPS.IndexOf("obj"), 0)
                          Studio.Raise(Edit(fi), "OnKeyUp", New KeyEventArgs(Keys.Right))
                      End Sub)
            Assert.Equal("Line 3", Studio.UI(Function() m.SBPLine.Text))
            Assert.Equal("Col 4", Studio.UI(Function() m.SBPCol.Text))
        Finally
            Studio.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub AFileChangedOutsideTheStudioIsReloadedAndLaterEditsMarkTheModelUnsaved()
        Dim f As String = SavedModel(String.Join(vbLf, Enumerable.Repeat(MPS, 10)))
        Try
            Studio.UI(Sub() m.OpenFileOrNewModel(f))
            Dim fi As CFileItem = Active().GetModelFItem
            Studio.UI(Sub() Edit(fi).MoveToLine(39))
            ' The watcher is reached through the non-public Watcher property, so the test can
            ' check it and raise its events directly.
            Dim w As FileSystemWatcher = CType(GetType(CFileItem).GetProperty("Watcher", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(fi), FileSystemWatcher)
            Assert.True(w.EnableRaisingEvents)
            ' The watcher filters on the model's .mps file name, the file written beside the .msm.
            Assert.Equal(Path.GetFileName(Path.ChangeExtension(f, ".mps")), w.Filter)
            ' One save can bring several reports, each on a thread of the watcher's: here two, with the
            ' view at the end of the text; the watcher itself is stopped, so that no more come. Both
            ' questions are answered, the one on top first.
            Studio.UI(Sub() fi.DisableWatcher())
            File.WriteAllText(Path.ChangeExtension(f, ".mps"), "NAME changed")
            For i As Integer = 1 To 2
                ' Each report is raised on a thread-pool task, standing for one of the watcher's
                ' own threads.
                Threading.Tasks.Task.Run(Sub() Studio.Raise(w, "OnChanged", New FileSystemEventArgs(WatcherChangeTypes.Changed, Path.GetDirectoryName(f), w.Filter)))
            Next
            ' Both reports must show their question before either is answered. The count is of
            ' visible modal forms.
            Studio.WaitFor(Function() Application.OpenForms.Cast(Of Form).Count(Function(d) d.Modal AndAlso d.Visible) = 2)
            Studio.Answer("Yes")
            Studio.Answer("Yes")
            Studio.WaitFor(Function() Edit(fi).Text = "NAME changed")
            Studio.UI(Sub() Edit(fi).Text = "NAME edited")
            ' An edit made after the reload must mark the model as changed, even though the reload
            ' itself replaced the text.
            Assert.True(Studio.UI(Function() Helper.ActiveModel.ModelIsDirty))
        Finally
            Studio.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub MPSKeywordsAreColoured()
        Try
            Studio.UI(Sub() m.MINewModelMPS.PerformClick())
            Dim fi As CFileItem = Active().GetModelFItem
            ' Selects the word at its index in MPS, which is also the editor's text, and reads the
            ' selection colour from the RichTextBox.
            Dim colourOf = Function(word As String) Studio.UI(Function()
                                                                  Box(fi).Select(MPS.IndexOf(word), word.Length)
                                                                  Return Box(fi).SelectionColor
                                                              End Function)
            Studio.UI(Sub() Edit(fi).Text = MPS)
            ' The section keyword ROWS must differ from the editor's fore colour, while the row
            ' name "obj" keeps it.
            Assert.NotEqual(Edit(fi).ForeColor.ToArgb, colourOf("ROWS").ToArgb)
            Assert.Equal(Edit(fi).ForeColor.ToArgb, colourOf("obj").ToArgb)
        Finally
            Studio.CloseAll()
        End Try
    End Sub
End Class
