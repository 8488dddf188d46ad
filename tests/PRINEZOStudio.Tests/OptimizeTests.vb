Imports System.Linq
Imports System.Text
Imports PRINEZOStudio

''' <summary>
''' PRINEZO > Optimize Model, Abort, closing a running model and Execute AMPL, with the engine
''' (the stand-in, solving through glpsol) behind them. Each test opens a model file made for it.
''' </summary>
Public Class OptimizeTests
    ''' <summary>
    ''' The studio's main form, shared by every test; Open goes through it, and the AMPL test
    ''' changes its executable paths and restores them.
    ''' </summary>
    Private ReadOnly m As MainForm = Studio.Main

    ''' <summary>Two integer columns: LP relaxation -21.5 at (2.83, 1.83), IP optimum -19 at (3, 1).</summary>
    Private Const IPModel As String = "NAME IPTEST
ROWS
 N COST
 L LIM1
 L LIM2
COLUMNS
 MARKER 'MARKER' 'INTORG'
 X1 COST -5 LIM1 2
 X1 LIM2 1
 X2 COST -4 LIM1 1
 X2 LIM2 2
 MARKER 'MARKER' 'INTEND'
RHS
 RHS LIM1 7.5 LIM2 6.5
BOUNDS
 UP BND X1 10
 UP BND X2 10
ENDATA
"

    ''' <summary>Maximizes 3x + 2y; the optimum is 11 at (3, 1).</summary>
    Private Const MPLModel As String = "TITLE prodm;
VARIABLES x; y;
MODEL
MAX profit = 3 x + 2 y;
SUBJECT TO
c1: x + y <= 4;
c2: x + 3 y <= 6;
c3: x <= 3;
END
"

    ''' <summary>
    ''' Row LIM1 caps X1 at 1 while row LIM2 needs X1 of at least 2, so no point satisfies both and
    ''' the solver must report LP infeasibility.
    ''' </summary>
    Private Const InfeasibleModel As String = "NAME INFTEST
ROWS
 N COST
 L LIM1
 G LIM2
COLUMNS
 X1 COST 1 LIM1 1
 X1 LIM2 1
RHS
 RHS LIM1 1 LIM2 2
ENDATA
"

    ''' <summary>
    ''' Has the same constraints as MPLModel, so glpsol's display should show profit 11 at x = 3, y
    ''' = 1.
    ''' </summary>
    Private Const AMPLModel As String = "var x >= 0;
var y >= 0;
maximize profit: 3*x + 2*y;
s.t. c1: x + y <= 4;
s.t. c2: x + 3*y <= 6;
s.t. c3: x <= 3;
solve;
display x, y, profit;
end;
"

    ''' <summary>A market-split problem (30 binaries, 4 equations) that keeps glpsol busy for minutes.</summary>
    Private Shared Function HardModel() As String
        ' Four equality rows R0 to R3 follow the objective row; each column gets a coefficient in
        ' all four.
        Dim s As New StringBuilder("NAME HARD" & vbLf & "ROWS" & vbLf & " N OBJ" & vbLf)
        For i As Integer = 0 To 3 : s.AppendLine(" E R" & i) : Next
        s.AppendLine("COLUMNS").AppendLine(" MARKER 'MARKER' 'INTORG'")
        Dim rhs(3) As Integer
        For j As Integer = 0 To 29
            ' Mod binds tighter than +, so the cost is 1 + (j Mod 7) and cycles from 1 to 7; for
            ' example, j = 8 gives 2.
            s.AppendLine(" X" & j & " OBJ " & (1 + j Mod 7))
            For i As Integer = 0 To 3
                ' The coefficients are fixed numbers from 0 to 96, so every run builds the same
                ' file; for example, j = 0, i = 0 gives 3, and j = 1, i = 1 gives (7 + 31 + 11 +
                ' 3) Mod 97 = 52.
                Dim a As Integer = (j * j * 7 + i * 31 * j + 11 * i + 3) Mod 97
                rhs(i) += a
                s.AppendLine(" X" & j & " R" & i & " " & a)
            Next
        Next
        s.AppendLine(" MARKER 'MARKER' 'INTEND'").AppendLine("RHS")
        ' Each right-hand side is half its row's coefficient sum, using integer division. This
        ' asks for a 0/1 subset that hits exactly half of every row at once, which takes branch
        ' and bound a long time.
        For i As Integer = 0 To 3 : s.AppendLine(" RHS R" & i & " " & rhs(i) \ 2) : Next
        s.AppendLine("BOUNDS")
        ' An upper bound of 1 on the integer columns makes them binary.
        For j As Integer = 0 To 29 : s.AppendLine(" UP BND X" & j & " 1") : Next
        Return s.AppendLine("ENDATA").ToString
    End Function

    ''' <summary>
    ''' Writes the model file into a new folder and opens it as File > Open File does; the project
    ''' is named beside it, so no Save dialog is needed.
    ''' </summary>
    Private Function Open(ByVal FileName As String, ByVal Text As String) As CModel
        Dim sFile As String = Path.Combine(Studio.NewFolder(), FileName)
        File.WriteAllText(sFile, Text)
        ' Opening and reading the model list must run on the UI thread. Models is a 1-based
        ' collection, so its last item is the model just opened.
        Return Studio.UI(Function()
                             m.OpenFileOrNewModel(sFile)
                             Dim model As CModel = CType(Helper.Models(Helper.Models.Count), CModel)
                             model.m_sFileNameModel = Path.ChangeExtension(sFile, ".msm")
                             Return model
                         End Function)
    End Function

    ''' <summary>PRINEZO > Optimize Model (F5) on the model; returns the output it adds once the model is idle again.</summary>
    Private Function Optimize(ByVal model As CModel) As String
        ' Only the text appended after this length belongs to this run, so earlier tests' output
        ' cannot satisfy the caller's asserts.
        Dim n As Integer = Studio.Output().Length
        Studio.UI(Sub() model.ExecOperation(CurrentOp.OpOptimize))
        ' Both conditions are needed: the operation flag returns to OpNone and the background
        ' worker must also have finished, or output could still be arriving.
        Studio.WaitFor(Function() model.CurrOp = CurrentOp.OpNone AndAlso Not model.BckgndWPrinezo.IsBusy)
        Return Studio.Output().Substring(n)
    End Function

    ''' <summary>The text a result tab shows.</summary>
    Private Shared Function Tab(ByVal model As CModel, ByVal Type As eFileTypes) As String
        Return Studio.UI(Function() model.GetFIFromFIType(Type).PrinezoSyntaxEdit.Text)
    End Function

    ''' <summary>Closes the model's window; a running model asks first, and is answered Yes.</summary>
    Private Sub Close(ByVal model As CModel)
        ' An idle model closes synchronously. A running one shows a confirmation box, which would
        ' block a synchronous UI call, so the close is posted with UIBegin and the box is answered
        ' Yes.
        If Studio.UI(Function() model.CurrOp = CurrentOp.OpNone) Then
            Studio.UI(Sub() model.ModelForm.Close())
        Else
            Studio.UIBegin(Sub() model.ModelForm.Close())
            Studio.Answer("Yes")
        End If
        ' The close is complete only once the model has left Helper.Models.
        Studio.WaitFor(Function() Not Helper.Models.Cast(Of CModel).Contains(model))
    End Sub

    ''' <summary>Runs the model once the run has reached branch and bound (the progress tab counts nodes).</summary>
    Private Function StartHardRun() As CModel
        Dim model As CModel = Open("hard.mps", HardModel())
        Studio.UI(Sub() model.ExecOperation(CurrentOp.OpOptimize))
        ' The node count cell is empty (Nothing) until branch and bound reports, so the wait below
        ' treats it as 0.
        Dim nodes As Func(Of Object) = Function() model.ModelForm.m_fProgressValuesPRINEZOTabPage.DGViewValues.Rows(0).Cells(1).Value
        Studio.WaitFor(Function() CInt(If(nodes(), 0)) > 0)
        Return model
    End Function

    <Fact>
    Public Sub OptimizeSolvesAnIPModelAndLoadsItsResultTabs()
        Dim model As CModel = Open("ip.mps", IPModel)
        Try
            Dim sOut As String = Optimize(model)
            Assert.Contains("Solver status: IPFinished", sOut)
            ' Carriage returns are removed so the two-line match works whatever line ending the
            ' output uses.
            Assert.Contains("Solution status: IPOptimalSolution" & vbLf & "Optimal IP solution found!", sOut.Replace(vbCr, ""))
            Dim mss As String = File.ReadAllText(Path.ChangeExtension(model.m_sFileNameModel, ".mss"))
            Assert.Contains("IP objective function value:   -19", mss)
            ' The X1 row shows the LP relaxation value 2.8333333 next to the integer value 3.0.
            Assert.Contains("1       X1                   2.8333333                  3.0", mss)
            ' Summary, statistics and both solutions are written and shown in their tabs.
            For Each t As eFileTypes In {eFileTypes.eiMSS, eFileTypes.eiSTA, eFileTypes.eiLPS, eFileTypes.eiIPS}
                Assert.Contains("IPOptimalSolution", Tab(model, t))
            Next
        Finally
            Close(model)
        End Try
    End Sub

    <Fact>
    Public Sub OptimizeAgainWithAResultTabActiveAndClickedIntoShowsTheNewResultsThere()
        Dim model As CModel = Open("ip.mps", IPModel)
        Try
            Optimize(model)
            ' Each pass raises LIM1's bound by 1, giving 8.5, 9.5, 10.5 and 11.5. At b = 8.5 the
            ' LP optimum is -(17 + 6.5) = -23.5, which no earlier run produced.
            Dim b As Double = 7.5
            For Each t As eFileTypes In {eFileTypes.eiSTA, eFileTypes.eiMSS, eFileTypes.eiLPS, eFileTypes.eiIPS}
                ' The first right-hand side changed (the LP optimum is -(2 b + 6.5)), then a click
                ' into the result tab's text.
                b += 1
                Dim fi As CFileItem = Studio.UI(Function() model.GetFIFromFIType(t))
                Studio.UI(Sub()
                              model.GetModelFItem().PrinezoSyntaxEdit.Text = IPModel.Replace("LIM1 7.5", "LIM1 " & b)
                              model.ModelForm.SelectPrinezoTab(fi)
                              fi.PrinezoSyntaxEdit.Focus()
                          End Sub)
                Optimize(model)
                Assert.Contains("LP objective function value:   " & -(2 * b + 6.5), Tab(model, eFileTypes.eiMSS))
                ' The active, focused tab must show the file as rewritten by this run, not the
                ' text loaded before it.
                Assert.Equal(File.ReadAllText(fi.sFileName), Tab(model, t))
            Next
        Finally
            Close(model)
        End Try
    End Sub

    <Fact>
    Public Sub AModelOpenedWithoutItsProfileOptimizesWithTheStandardSettingsWrittenBack()
        Dim model As CModel = Open("ip.mps", IPModel)
        Dim msm As String = Studio.UI(Function() model.m_sFileNameModel)
        ' Saving writes the .msm file and its profile, so the .pro file can be deleted below to
        ' test reopening without it.
        Studio.UI(Sub() model.SaveModel(False))
        Close(model)
        File.Delete(Path.ChangeExtension(msm, ".pro"))
        ' Reopening without a profile shows a message box, so the open is posted and the box is
        ' answered OK.
        Studio.UIBegin(Sub() m.OpenFileOrNewModel(msm))
        Studio.Answer("OK")
        ' Count > 0 signals the reopened model only because Close left no other model open.
        Studio.WaitFor(Function() Helper.Models.Count > 0)
        model = Studio.UI(Function() Helper.ActiveModel)
        Try
            ' The profile has been recreated, with standard settings, beside the model.
            Assert.True(File.Exists(Path.ChangeExtension(msm, ".pro")))
            Assert.Contains("Optimal IP solution found!", Optimize(model))
            Assert.Contains("IP objective function value:   -19", Tab(model, eFileTypes.eiMSS))
        Finally
            Close(model)
        End Try
    End Sub

    <Fact>
    Public Sub AnMPLModelKeepsItsSenseAndAnInfeasibleSummaryStopsAtTheStatus()
        Dim model As CModel = Open("prodm.mpl", MPLModel)
        Try
            ' The profile's xminmx ("min") must not replace the sense the model names.
            Dim sOut As String = Optimize(model)
            Assert.Contains("Starting maximization ...", sOut)
            Assert.Contains("Optimal LP solution found!", sOut)
            ' With x = 3 and y = 1, the objective is 3·3 + 2·1 = 11.
            Assert.Contains("LP objective function value:   11", Tab(model, eFileTypes.eiMSS))
        Finally
            Close(model)
        End Try
        model = Open("inf.mps", InfeasibleModel)
        Try
            Assert.Contains("Model is LP infeasible.", Optimize(model))
            Dim mss As String = Tab(model, eFileTypes.eiMSS)
            Assert.Contains("Solutionstatus:                LPInfeasible", mss)
            ' The summary stops at the infeasible status and holds no LP solution section.
            Assert.DoesNotContain("LP-Solution", mss)
        Finally
            Close(model)
        End Try
    End Sub

    <Fact>
    Public Sub ASummaryThatCannotBeWrittenIsReportedAndTheModelIsReadyAgain()
        Dim model As CModel = Open("inf.mps", InfeasibleModel)
        Try
            ' A directory at the summary's path makes writing the .mss file fail.
            Directory.CreateDirectory(Path.ChangeExtension(model.m_sFileNameModel, ".mss"))
            Assert.Contains("I/O error while writing solution summary", Optimize(model))
        Finally
            Close(model)
        End Try
    End Sub

    <Fact>
    Public Sub AbortStopsARunWithLiveProgressAndLeavesTheModelReady()
        ' The output length is taken before the run starts, so the start of the run's output is
        ' included too.
        Dim n As Integer = Studio.Output().Length
        Dim model As CModel = StartHardRun()
        Try
            ' The handler is called directly, as a click on Abort would do.
            Studio.UI(Sub() model.ModelForm.BtnAbort_Click(Nothing, EventArgs.Empty))
            Studio.WaitFor(Function() model.CurrOp = CurrentOp.OpNone AndAlso Not model.BckgndWPrinezo.IsBusy)
            Dim sOut As String = Studio.Output().Substring(n)
            Assert.Contains("Optimize aborted by user", sOut)
            ' An aborted run ends with this resource-limit status, and its summary file is still
            ' written.
            Assert.Contains("Solver status: IPOtherResourceLimitReached", sOut)
            Assert.True(File.Exists(Path.ChangeExtension(model.m_sFileNameModel, ".mss")))
        Finally
            Close(model)
        End Try
    End Sub

    <Fact>
    Public Sub ClosingARunningModelEndsTheRunWithoutAFinishEvent()
        Dim model As CModel = StartHardRun()
        ' The engine is captured before closing, because the model object leaves the studio once
        ' it is closed.
        Dim engine As LanroVio.PRINEZOModel = Studio.UI(Function() model.PrinezoModelInstance)
        Dim n As Integer = Studio.Output().Length
        Close(model)
        ' The engine ends the run (its results are set), but the studio hears nothing of it.
        Studio.WaitFor(Function() engine.SolverStatus = LanroVio.PRINEZOSolverStatusTyp.IPOtherResourceLimitReached, 10)
        ' The pause gives a late finish event time to write output, so the assert below can catch
        ' it.
        Threading.Thread.Sleep(500)
        Assert.DoesNotContain("Solver status", Studio.Output().Substring(n))
    End Sub

    <Fact>
    Public Sub ExecuteAMPLShowsGlpsolsOutputAsTheSummaryAndReloadsTheResults()
        ' The three executable paths are global settings, so they are saved here and restored in
        ' Finally for the tests that follow.
        Dim saved As String() = Studio.UI(Function() New String() {m.m_sLocationOfAMPLEXE, m.m_sLocationOfMOPSAMPLEXE, m.m_sLocationOfMathProgDLL})
        Studio.UI(Sub()
                      m.m_sLocationOfAMPLEXE = "/usr/bin/glpsol"
                      m.m_sLocationOfMOPSAMPLEXE = "/usr/bin/glpsol"
                      m.m_sLocationOfMathProgDLL = "/usr/bin/glpsol"
                      ' Reinitializing applies the new paths to the engine properties.
                      m.InitPRINEZOProperties()
                  End Sub)
        Dim model As CModel = Open("prod.mod", AMPLModel)
        Try
            Dim n As Integer = Studio.Output().Length
            Studio.UI(Sub() model.ExecuteAMPL())
            ' The assert reads the output right after the call returns, so ExecuteAMPL is expected
            ' to finish synchronously.
            Assert.Contains("Execution of AMPL model finished.", Studio.Output().Substring(n))
            Assert.Contains("profit.val = 11", Tab(model, eFileTypes.eiMSS))
            Assert.Contains("LPOptimalSolution", Tab(model, eFileTypes.eiLPS))
        Finally
            Close(model)
            Studio.UI(Sub()
                          m.m_sLocationOfAMPLEXE = saved(0)
                          m.m_sLocationOfMOPSAMPLEXE = saved(1)
                          m.m_sLocationOfMathProgDLL = saved(2)
                          ' Reinitializing again brings back the engine settings that were in
                          ' place before this test.
                          m.InitPRINEZOProperties()
                      End Sub)
        End Try
    End Sub
End Class
