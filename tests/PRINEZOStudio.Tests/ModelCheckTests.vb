Imports System.Linq
Imports PRINEZOStudio
Imports PRINEZOStudio.Helper

''' <summary>
''' The engine's reading jobs through the studio: Check Model Syntax for each model kind, errors
''' marked in the editor, Convert, Rename Variables, Write Debug Model File, PRINEZO Parameters,
''' and the engine's version and MPL availability. Each test closes what it opened.
''' </summary>
Public Class ModelCheckTests
    Implements IDisposable

    ''' <summary>
    ''' Both the AMPL executable and the MathProg location are pointed at this path for the tests
    ''' that read .mod files, then restored.
    ''' </summary>
    Const Glpsol As String = "/usr/bin/glpsol"

    Const SmallMps As String =
        "NAME          SMALL" & vbLf & "ROWS" & vbLf & " N  COST" & vbLf & " L  LIM1" & vbLf & " G  LIM2" & vbLf & " E  MYEQN" & vbLf &
        "COLUMNS" & vbLf &
        "    X1        COST         1.0   LIM1         1.0" & vbLf &
        "    X1        LIM2         1.0" & vbLf &
        "    X2        COST         2.0   LIM1         1.0" & vbLf &
        "    X2        MYEQN       -1.0" & vbLf &
        "    X3        COST        -1.0   MYEQN        1.0" & vbLf &
        "RHS" & vbLf & "    RHS       LIM1         4.0   LIM2         1.0" & vbLf & "    RHS       MYEQN        7.0" & vbLf &
        "BOUNDS" & vbLf & " UP BND       X1           4.0" & vbLf & "ENDATA" & vbLf
    ''' <summary>
    ''' With the three set members from SmallDat, there are three variables, one constraint (cap)
    ''' and three entries, hence Dims(3, 1, 3).
    ''' </summary>
    Const SmallMod As String =
        "set I;" & vbLf & "param c{I};" & vbLf & "var x{I} >= 0, <= 10;" & vbLf &
        "maximize z: sum{i in I} c[i]*x[i];" & vbLf & "s.t. cap: sum{i in I} x[i] <= 12;" & vbLf & "end;" & vbLf
    Const SmallDat As String = "data;" & vbLf & "set I := a b c;" & vbLf & "param c := a 1 b 2 c 3;" & vbLf & "end;" & vbLf

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test writes its files into a folder of its
    ''' own.
    ''' </summary>
    Private ReadOnly m_Dir As String = Studio.NewFolder()

    ''' <summary>Writes a model file into the test's folder.</summary>
    Private Function MakeFile(ByVal Name As String, ByVal Text As String) As String
        Dim s As String = Path.Combine(m_Dir, Name)
        File.WriteAllText(s, Text)
        Return s
    End Function

    ''' <summary>Opens a model file as a new model (as File > Open File does) and names its project file beside it, so no Save dialog opens.</summary>
    Private Function OpenModel(ByVal FileName As String, Optional ByVal DatFile As String = Nothing) As CModel
        ' m_sFileNameModel is set beside the opened file, so a later SaveModel or check writes
        ' there without asking.
        Return Studio.UI(Function()
                             Studio.Main.OpenFileOrNewModel(FileName)
                             Dim m As CModel = ActiveModel()
                             m.m_sFileNameModel = Path.ChangeExtension(FileName, ".msm")
                             ' The data file item is created on the model's form under the name
                             ' "data", which gives a .mod model its data file.
                             If DatFile IsNot Nothing Then Dim fi As New CFileItem(eFileTypes.eiDat, m.ModelForm, "data", DatFile)
                             Return m
                         End Function)
    End Function

    ''' <summary>PRINEZO > Check Model Syntax on the active model; returns the output once the worker is done.</summary>
    Private Function CheckSyntax(ByVal m As CModel) As String
        Studio.UI(Sub()
                      ' The output is cleared first, so the returned text holds only this check's
                      ' lines.
                      Studio.Main.OutputClear()
                      Studio.Main.MIMOPSCheckModelSyntax.PerformClick()
                  End Sub)
        ' The check runs on the model's background worker. It is done only when the model's
        ' current operation is back to OpNone and the worker is no longer busy.
        Studio.WaitFor(Function() m.CurrOp = CurrentOp.OpNone AndAlso Not m.BckgndWPrinezo.IsBusy)
        Return Studio.Output()
    End Function

    ''' <summary>The modal form with this title (Nothing: a message box), once it is shown.</summary>
    Private Function WaitForDialog(ByVal Title As String) As Form
        Dim dlg As Form = Nothing
        Studio.WaitFor(Function()
                           ' With no title, any visible form of type MessageBoxForm matches;
                           ' otherwise the text must equal the title exactly. The match is stored
                           ' in dlg from inside the lambda.
                           dlg = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso If(Title Is Nothing, f.GetType.Name = "MessageBoxForm", f.Text = Title))
                           Return dlg IsNot Nothing
                       End Function)
        Return dlg
    End Function

    Private Function Dims(ByVal Cols As Integer, ByVal Rows As Integer, ByVal NZ As Integer) As String
        ' For example, Dims(3, 3, 5) gives "Model dimensions: 3 columns, 3 rows, 5 nonzeros.", the
        ' line the engine's output is searched for.
        Return "Model dimensions: " & Cols & " columns, " & Rows & " rows, " & NZ & " nonzeros."
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Studio.UI(Sub()
                      For Each d As Object In Studio.Main.sdManager.GetDockControls
                          If TypeOf d Is DebugFileForm Then CType(d, DebugFileForm).Close()
                      Next
                      For Each m As CModel In Models.Cast(Of CModel).ToList
                          ' Resetting the operation and the dirty flag lets each model form close
                          ' without waiting on a run or asking to save. The loop walks a ToList
                          ' copy rather than Models itself.
                          m.CurrOp = CurrentOp.OpNone
                          m.ModelIsDirty = False
                          m.ModelForm.Close()
                      Next
                  End Sub)
    End Sub

    <Fact>
    Public Sub CheckModelSyntaxReadsEachModelKind()
        ' Both locations are saved here and restored in Finally, since the cases below change them
        ' for the whole studio.
        Dim sAMPL As String = Studio.Main.m_sLocationOfAMPLEXE, sMathProg As String = Studio.Main.m_sLocationOfMathProgDLL
        Studio.Main.m_sLocationOfAMPLEXE = Glpsol
        Studio.Main.m_sLocationOfMathProgDLL = Glpsol
        Try
            ' Each case holds the model file, its data file or Nothing, whether to switch GNU on,
            ' and the expected dimensions. In the triplet case, five nonzero lines include one for
            ' row 0, the objective, which leaves 4.
            Dim cases As New List(Of Object()) From {
                New Object() {MakeFile("m1.mps", SmallMps), Nothing, False, Dims(3, 3, 5)},
                New Object() {MakeFile("m2.ltx", "MAX 3 x + 2 y" & vbLf & "SUBJECT TO" & vbLf & "c1) x + y <= 4" & vbLf & "c2) x + 3 y <= 6" & vbLf & "END" & vbLf), Nothing, False, Dims(2, 2, 4)},
                New Object() {MakeFile("m3.trp", "SENSE MAX" & vbLf & "ROWS 2" & vbLf & "1 c1 -inf 4" & vbLf & "2 c2 -inf 6" & vbLf & "COLUMNS 2" & vbLf & "1 x 0 inf C" & vbLf & "2 y 0 inf I" & vbLf &
                                              "NONZEROS 5" & vbLf & "0 1 3" & vbLf & "1 1 1" & vbLf & "1 2 1" & vbLf & "2 1 1" & vbLf & "2 2 3" & vbLf & "END" & vbLf), Nothing, False, Dims(2, 2, 4)},
                New Object() {MakeFile("m4.mod", SmallMod), MakeFile("m4.dat", SmallDat), False, Dims(3, 1, 3)},
                New Object() {MakeFile("m5.mod", SmallMod), MakeFile("m5.dat", SmallDat), True, Dims(3, 1, 3)},
                New Object() {MakeFile("m6.mpl", "TITLE m6;" & vbLf & "VARIABLES" & vbLf & "  x; y;" & vbLf & "MODEL" & vbLf & "  MAX z = 3 x + 2 y;" & vbLf & "SUBJECT TO" & vbLf &
                                              "  c1: x + y <= 4;" & vbLf & "  c2: x + 3 y <= 6;" & vbLf & "END" & vbLf), Nothing, False, Dims(2, 2, 4)}}
            For Each c As Object() In cases
                ' The second .mod case runs with MIGNU clicked once. The Finally clicks it again,
                ' so the option is switched back.
                If CBool(c(2)) Then Studio.UI(Sub() Studio.Main.MIGNU.PerformClick())
                Try
                    Dim m As CModel = OpenModel(CStr(c(0)), CStr(c(1)))
                    Dim s As String = CheckSyntax(m)
                    ' The output is attached to the failure message, so a failing case shows what
                    ' the engine printed.
                    Assert.True(s.Contains(CStr(c(3))) And s.Contains("Model syntax is OK!"), c(0) & ":" & vbLf & s)
                    Studio.CloseModel(m)
                Finally
                    If CBool(c(2)) Then Studio.UI(Sub() Studio.Main.MIGNU.PerformClick())
                End Try
            Next
        Finally
            Studio.Main.m_sLocationOfAMPLEXE = sAMPL
            Studio.Main.m_sLocationOfMathProgDLL = sMathProg
        End Try
    End Sub
    <Fact>
    Public Sub CheckModelSyntaxShowsTheEnginesErrorAndMarksItsLine()
        Dim sAMPL As String = Studio.Main.m_sLocationOfAMPLEXE
        Studio.Main.m_sLocationOfAMPLEXE = Glpsol
        Try
            ' A bad number (MPS reader), a missing ';' (the translator's "file:line:"), a missing term (MPL's error line).
            Dim cases As New List(Of Object()) From {
                New Object() {MakeFile("e1.mps", SmallMps.Replace("X2        MYEQN       -1.0", "X2        MYEQN       -1.x")), 11, "'-1.x' is not a number"},
                New Object() {MakeFile("e2.mod", "var x >= 0;" & vbLf & "var y >= 0;" & vbLf & "maximize z: 3*x + 2*y" & vbLf & "s.t. c1: x + y <= 4;" & vbLf & "end;" & vbLf), 4, "syntax error", MakeFile("e2.dat", "data;" & vbLf & "end;" & vbLf)},
                New Object() {MakeFile("e3.mpl", "TITLE e3;" & vbLf & "VARIABLES" & vbLf & "  x; y;" & vbLf & "MODEL" & vbLf & "  MAX z = 3 x + 2 y;" & vbLf & "SUBJECT TO" & vbLf & "  c1: x + y <= ;" & vbLf & "END" & vbLf), 7, "MPL error message at line 7"}}
            For Each c As Object() In cases
                Dim m As CModel = OpenModel(CStr(c(0)), If(c.Length > 3, CStr(c(3)), Nothing))
                ' The data tab is selected first, so the check can be seen bringing the model's
                ' tab forward.
                Studio.UI(Sub() m.ModelForm.SelectPrinezoTabPageByType(eFileTypes.eiDat))
                Dim s As String = CheckSyntax(m)
                Assert.True(s.Contains(CStr(c(2))) And Not s.Contains("Model syntax is OK!"), c(0) & ":" & vbLf & s)
                ' The model's tab is brought forward, its line marked with the editor's first line style, the red "breakpoint".
                Assert.Same(Studio.UI(Function() m.GetModelFItem), Studio.UI(Function() m.ModelForm.TabCtrlModel1.SelectedTab))
                ' GetLineStyle takes a 0-based line, hence c(1) - 1, and style 0 is the first line
                ' style.
                Assert.Equal(0, Studio.UI(Function() m.GetModelFItem.PrinezoSyntaxEdit.Source.LineStyles.GetLineStyle(CInt(c(1)) - 1)))
                Studio.CloseModel(m)
            Next
        Finally
            Studio.Main.m_sLocationOfAMPLEXE = sAMPL
        End Try
    End Sub

    <Fact>
    Public Sub ConvertModelOpensTheConvertedTextWithTheSameDimensions()
        Dim src As CModel = OpenModel(MakeFile("c.mps", SmallMps))
        ' The source model shows its Parameter Test tab, which is no file.
        Studio.UI(Sub()
                      ' The Parameter Test tab is made active, so the conversions run while a tab
                      ' that is no file is selected.
                      src.ModelForm.ViewParamTestingTab = True
                      src.ModelForm.TabCtrlModel1.SelectedTab = src.ModelForm.m_fPrinezoTestParamsTabPage
                  End Sub)
        For Each target As String In {"MPS", "Triplet", "Lindo"}
            Studio.UI(Sub()
                          ' The converted model becomes the active one, so the source is activated
                          ' again before each conversion.
                          src.ModelForm.Activate()
                          Studio.Main.OutputClear()
                          Select Case target
                              Case "MPS" : Studio.Main.MIConvertModelToMPS.PerformClick()
                              Case "Triplet" : Studio.Main.MIConvertModelToTriplet.PerformClick()
                              Case "Lindo" : Studio.Main.MIConvertModelToLindo.PerformClick()
                          End Select
                      End Sub)
            Assert.Contains("Converted model sucessfully read.", Studio.Output())
            Assert.DoesNotContain("Error while converting model.", Studio.Output())
            ' The converted text, read completely, is gone from the temp folder.
            Assert.False(File.Exists(Path.Combine(Path.GetTempPath, "c")))
            Dim conv As CModel = Studio.UI(Function() ActiveModel())
            Assert.NotSame(src, conv)
            ' Drops the first two characters of the tab type's name, so that "eiMPS", for example,
            ' compares as "MPS".
            Assert.Equal(target, Studio.UI(Function() conv.GetModelFItem.TabPageType.ToString.Substring(2)))
            ' The converted model gets a project file name in a fresh folder, so CheckSyntax can
            ' run without a Save dialog.
            Studio.UI(Sub() conv.m_sFileNameModel = Path.Combine(Studio.NewFolder(), "c.msm"))
            Assert.Contains(Dims(3, 3, 5), CheckSyntax(conv))
            Studio.CloseModel(conv)
        Next
    End Sub

    <Fact>
    Public Sub RenameVariablesShortensNamesToEightCharacters()
        ' The names are longer than eight characters, for example production_a with twelve.
        Dim src As CModel = OpenModel(MakeFile("r.ltx", "MAX 3 production_a + 2 production_b" & vbLf & "SUBJECT TO" & vbLf & "capacity_limit) production_a + production_b <= 4" & vbLf & "END" & vbLf))
        ' Fixed MPS holds no long names: plain conversion refuses and points to renaming.
        Studio.UI(Sub() Studio.Main.MIConvertModelToMPS.PerformClick())
        Assert.Contains("Use 'Rename Variables and Convert to' to generate short variable names.", Studio.Output())
        ' A refused conversion creates no model, so the source stays active.
        Assert.Same(src, Studio.UI(Function() ActiveModel()))
        For Each mi As MenuItem In {Studio.Main.MIRenameVariablesMPS, Studio.Main.MIRenameVariablesTriplet, Studio.Main.MIRenameVariablesLindo}
            Studio.UI(Sub()
                          src.ModelForm.Activate()
                          mi.PerformClick()
                      End Sub)
            Dim conv As CModel = Studio.UI(Function() ActiveModel())
            Assert.NotSame(src, conv)
            Dim text As String = Studio.UI(Function() conv.GetModelFItem.PrinezoSyntaxEdit.Text)
            Assert.DoesNotContain("production", text)
            Assert.DoesNotContain("capacity", text)
            Studio.CloseModel(conv)
        Next
    End Sub
    <Fact>
    Public Sub WriteDebugModelFileWritesTheChosenRangeAndOpensItInADebugTab()
        Dim m As CModel = OpenModel(MakeFile("d.mps", SmallMps))
        Dim sRange As String = Path.Combine(m_Dir, "range.debug.txt")
        ' Whole model, as the dialog offers it.
        Studio.Main.BeginInvoke(New Action(Sub() Studio.Main.MIWriteDebugModel.PerformClick()))
        Dim dlg As DebugModelForm = CType(WaitForDialog("Write debug model"), DebugModelForm)
        ' By default the whole model is chosen, the range boxes are disabled, and columns and rows
        ' both span 1 to 3 for SmallMps.
        Assert.Equal({"True", "False", "1", "3", "1", "3"}, Studio.UI(Function() New String() {dlg.CheckBoxWholeModel.Checked, dlg.TBStartCol.Enabled, dlg.TBStartCol.Text, dlg.TBEndCol.Text, dlg.TBStartRow.Text, dlg.TBEndRow.Text}))
        Studio.UI(Sub() dlg.ButtonOK.PerformClick())
        ' The default output file is the model's name with ".debug.txt", beside the model file.
        Dim sWhole As String = Path.Combine(m_Dir, "d.debug.txt")
        Studio.WaitFor(Function() Studio.Main.DebugFileFormOpened(sWhole) IsNot Nothing)
        Assert.Contains("Debug model successfully written to " & sWhole, Studio.Output())
        Assert.Contains("MYEQN", File.ReadAllText(sWhole))
        ' A range by names and numbers; a name the model lacks is refused and the dialog stays.
        Studio.UI(Sub() m.ModelForm.Activate())
        Studio.Main.BeginInvoke(New Action(Sub() Studio.Main.MIWriteDebugModel.PerformClick()))
        dlg = CType(WaitForDialog("Write debug model"), DebugModelForm)
        Studio.UI(Sub()
                      ' Columns are given by name and rows by number. The end column stays 3, and
                      ' the start row NOSUCH is a name the model lacks.
                      dlg.CheckBoxWholeModel.Checked = False
                      dlg.TBStartCol.Text = "X2"
                      dlg.TBStartRow.Text = "NOSUCH"
                      dlg.TBEndRow.Text = "2"
                      dlg.TBFileName.Text = sRange
                  End Sub)
        Assert.True(Studio.UI(Function() dlg.TBStartCol.Enabled))
        ' Posted again because the refusal shows a modal message box, whose first button is then
        ' clicked.
        Studio.Main.BeginInvoke(New Action(Sub() dlg.ButtonOK.PerformClick()))
        Dim box As Form = WaitForDialog(Nothing)
        Studio.UI(Sub() box.Controls.OfType(Of Button).First.PerformClick())
        Assert.True(Studio.UI(Function() dlg.Visible) And Not File.Exists(sRange))
        Studio.UI(Sub()
                      ' LIM2 is row 2 and X2 is column 2, which gives rows 2..2 and columns 2..3;
                      ' MYEQN, row 3, falls outside.
                      dlg.TBStartRow.Text = "LIM2"
                      dlg.ButtonOK.PerformClick()
                  End Sub)
        Studio.WaitFor(Function() Studio.Main.DebugFileFormOpened(sRange) IsNot Nothing)
        Dim text As String = File.ReadAllText(sRange)
        Assert.Contains("Rows 2..2, columns 2..3", text)
        Assert.DoesNotContain("MYEQN", text)
    End Sub

    <Fact>
    Public Sub PrinezoParametersKeepsAChangedValueAndMarksTheModelChanged()
        Dim m As CModel = OpenModel(MakeFile("p.mps", SmallMps))
        ' The model is saved first, so the dirty flag afterwards can only come from the parameters
        ' dialog.
        Studio.UI(Sub() m.SaveModel(False))
        Assert.False(Studio.UI(Function() m.ModelIsDirty))
        Studio.Main.BeginInvoke(New Action(Sub() Studio.Main.MIMOPSParameters.PerformClick()))
        Dim page As Form = WaitForDialog("PRINEZO engine parameters")
        Studio.UI(Sub()
                      Dim g As DataGridView = page.Controls.OfType(Of DataGridView).First
                      ' The xmiter row is found by the name in its first cell, and its value cell
                      ' is set to "500".
                      g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "xmiter").Cells(1).Value = "500"
                      page.Controls.OfType(Of Panel).First.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                  End Sub)
        Studio.WaitFor(Function() Not page.Visible)
        Assert.True(Studio.UI(Function() m.ModelIsDirty))
        Studio.UI(Sub() m.SaveModel(False))
        ' The saved project file holds the parameter as a line "xmiter=500".
        Assert.Contains("xmiter=500", File.ReadAllLines(Path.Combine(m_Dir, "p.pro")))
    End Sub

    <Fact>
    Public Sub TheStartAndOptionsReadTheEnginesVersionAndMPL()
        ' MPL entries are shown because the engine offers MPL.
        Assert.True(Studio.UI(Function() IsMPLRegistered And Studio.Main.MICNewModelMPL.Visible And Studio.Main.MICOpenMPL.Visible))
        ' The dialog is made and disposed on the studio's thread, where the studio makes its dialogs; WinForms controls are not for two threads.
        Dim sVersion As String = Studio.UI(Function()
                                               Using opt As New OptionsForm
                                                   opt.m_fMainForm = Studio.Main
                                                   opt.LoadSettings()
                                                   ' LoadSettings fills the version label, which is
                                                   ' read before the Using block disposes the form.
                                                   Return opt.LMOPSDLLVersion.Text
                                               End Using
                                           End Function)
        ' The studio reads the version as "d.dd" after a six-character prefix; 9.00 is newer than the abortable minimum.
        Assert.Matches("^.{6}\d\.\d\d", sVersion)
        ' For example, a label whose seventh to tenth characters are "9.00" yields "9.00" here.
        ' The studio must also report itself abortable.
        Assert.True(IsNewerVersion(sPRINEZODllAbortableMinVer, sVersion.Substring(6, 4)) And Studio.Main.IsAbortable)
    End Sub
End Class
