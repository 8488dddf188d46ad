' Holds one open solver project and drives its whole life cycle: reading and writing the XML
' project file, keeping the file items shown as editor tabs, managing a temporary working copy of
' the parameter profile, and handing the model to the solver component. ExecOperation checks and
' names the project on the UI thread, then the background worker saves, reads the model, runs
' Optimize once per chosen profile and blocks in WaitToFinishOptimization until
' OptimizationFinished clears m_bWaitForOptFinished. While a run is in progress, a one-second
' timer copies solver counters into the form. Failures in any step end in DoExceptionJobs or
' DoErrOnSave, which reset the flags, the current operation and the form's controls.
Option Strict On
Option Explicit On

Imports System.IO
Imports PRINEZOEditor.Editor
Imports System.Threading

''' <summary>
''' One open project: its file items, profiles, form and solver instance. Optimization runs on
''' BckgndWPrinezo. A timer drives progress, and OptimizationFinished marks the end of each solve.
''' </summary>
Public Class CModel
    ''' <summary>
    ''' Full path of the project file. It stays Nothing until the project is first saved or opened,
    ''' and several methods test for Nothing to decide whether to show a save dialog or to skip
    ''' saving.
    ''' </summary>
    Public m_sFileNameModel As String
    ''' <summary>
    ''' Scratch reference that CreateModelForm and CloseModel use as their construction or loop
    ''' variable; it carries no meaning from one call to the next.
    ''' </summary>
    Public m_fiTmp As CFileItem
    Private m_bModelIsDirty As Boolean = False
    Private m_eiModelType As eModelTypes
    Private m_sModelName As String
    ''' <summary>
    ''' Project profile path. OpenModel stores a full path, while SaveModelMainFile resets it to a
    ''' bare file name, so code that joins it to the project folder has to cope with both forms.
    ''' </summary>
    Private m_sFileNamePRO As String
    ''' <summary>
    ''' Temporary working copy of the profile, created by CreateTempProfile. The engine and the
    ''' parameter page read and write this copy. SaveModel and SaveBeforeClosingModel copy it back
    ''' over the project profile, and SaveBeforeClosingModel deletes it at the end.
    ''' </summary>
    Private m_sFileNamePROTemp As String
    Private m_fModelForm As ModelForm

    ''' <summary>
    ''' Start and deadline of the current run, both set by SetPrgBarAndTimeVals. The timer tick
    ''' compares Now with propMaxTime to flag that the limit was reached.
    ''' </summary>
    Private propTimeStarted As DateTime
    Private propMaxTime As DateTime
    Public CurrOp As CurrentOp = CurrentOp.OpNone

    ''' <summary>
    ''' Whether the last model handed to Optimize is an IP model, as the engine reports it.
    ''' DoAfterOptimize uses it to decide whether to reload the IP solution file.
    ''' </summary>
    Friend IsIPModel As Boolean = False
    ''' <summary>
    ''' When True, the worker runs only the default profile. Every reset path sets it back to True
    ''' once a run ends.
    ''' </summary>
    Friend m_bUseDeafultProfileOnly As Boolean = True
    Private m_CurrProfileInUse As CPrinezoProfile

    ''' <summary>
    ''' Set by AbortOptimizing. The profile loop in BckgndWPrinezo_DoWork checks it before each
    ''' profile, OptimizationFinished records it per profile, and the reset paths clear it.
    ''' </summary>
    Friend m_bDoAbortOperation As Boolean = False
    ''' <summary>
    ''' Handshake between the worker and the engine. Optimize sets it before starting,
    ''' OptimizationFinished or DoExceptionJobs clear it, and WaitToFinishOptimization polls it.
    ''' </summary>
    Friend m_bWaitForOptFinished As Boolean = False

    Public WithEvents PrinezoModelInstance As LanroVio.PRINEZOModel
    ''' <summary>
    ''' File items of the project, keyed by each item's Text. Collection indexes are one-based,
    ''' which GetFIFromFIType relies on.
    ''' </summary>
    Public WithEvents colFileItems As New Collection
    Public WithEvents BckgndWPrinezo As ExtendedBackgroundWorker
    ''' <summary>
    ''' No SynchronizingObject is assigned in this class, so the Elapsed handler runs on a
    ''' thread-pool thread rather than the UI thread.
    ''' </summary>
    Private WithEvents TimerProgress As New System.Timers.Timer
    ''' <summary>
    ''' Profiles to run, keyed by NameOfProfile. CreateTempProfile and SaveModel add the default
    ''' profile only when it is not there yet; custom profiles sit alongside it.
    ''' </summary>
    Friend colPRINEZOProfiles As New Collection


#Region "Timer, Progress Bar and Abort Procedures"
    ''' <summary>
    ''' Prepares the progress bar for a run of MaxTimeLimit minutes: the bar range is 1 to
    ''' MaxTimeLimit and the deadline is that many minutes from now. Example: 10 gives a deadline
    ''' ten minutes after the call. The interval is set to one second here, but only Optimize starts
    ''' the timer.
    ''' </summary>
    Public Sub SetPrgBarAndTimeVals(ByVal MaxTimeLimit As Integer)
        ModelForm.SetPrgBarAllMinMax(1, MaxTimeLimit)
        ModelForm.SetLabelText("Total time (Max. " & MaxTimeLimit.ToString() & " min)", ModelForm.LabelProgress, Color.Black)
        propTimeStarted = Now()
        propMaxTime = Now.AddMinutes(MaxTimeLimit)
        TimerProgress.Interval = 1000
    End Sub

    ''' <summary>
    ''' Points the engine at the external programs and libraries configured on the main form, then
    ''' loads the temporary profile. On any failure a fresh temporary profile is built and read
    ''' again. An error in that second read is not caught here and reaches the caller.
    ''' </summary>
    Public Sub InitPRINEZOProperties()
        Try
            PrinezoModelInstance.LocationOfMOPSDLL = fMainForm.m_sLocationOfMOPSDLL
            PrinezoModelInstance.LocationOfAMPLEXE = fMainForm.m_sLocationOfAMPLEXE
            PrinezoModelInstance.LocationOfMOPSAMPLEXE = fMainForm.m_sLocationOfMOPSAMPLEXE
            PrinezoModelInstance.LocationOfMathProgDLL = fMainForm.m_sLocationOfMathProgDLL
            PrinezoModelInstance.AMPLOutputBufferMaxSize = fMainForm.m_iAMPLBufferMaxSize
            PrinezoModelInstance.ReadProfile(m_sFileNamePROTemp)
        Catch exc As Exception
            MsgBox("Error while initializing PRINEZO properties. Using standard settings Profile instead!" & vbCrLf & "Message" & exc.Message, MsgBoxStyle.Critical)
            CreateTempProfile()
            PrinezoModelInstance.ReadProfile(m_sFileNamePROTemp)
        End Try
    End Sub

    ''' <summary>
    ''' With DoEnable False every file item gets bIsDirty True; with True they all get False. Either
    ''' way the model's own dirty flag is cleared, and the ModelIsDirty setter also refreshes the
    ''' title asterisk.
    ''' </summary>
    Friend Sub EnablePrinezoSyntaxEditEvents(ByVal DoEnable As Boolean)
        For i As Integer = 1 To colFileItems.Count
            Dim fiTmp As CFileItem = CType(colFileItems(i), CFileItem)
            fiTmp.bIsDirty = Not DoEnable
        Next
        ModelIsDirty = False
        ' The worker and the engine's thread call this too. .NET's DoEvents pumps only the caller's own
        ' messages; Mono's reads the UI thread's X events there, racing the UI thread over its windows.
        If Not fMainForm.InvokeRequired Then Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Copies eleven engine counters, each read by name with get_Parameter, into the progress tab.
    ''' SetProgressValuesToZero writes the same eleven keys, so a counter added here belongs there
    ''' as well.
    ''' </summary>
    Private Sub CheckProgressValues()
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xnodes, PrinezoModelInstance.get_Parameter("xnodes").ToString)
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xipfun, PrinezoModelInstance.get_Parameter("xipfun").ToString)
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xiter, PrinezoModelInstance.get_Parameter("xiter").ToString)
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xcmgap, PrinezoModelInstance.get_Parameter("xcmgap").ToString)
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xzlbnd, PrinezoModelInstance.get_Parameter("xzlbnd").ToString)
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xzubnd, PrinezoModelInstance.get_Parameter("xzubnd").ToString)
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xnints, PrinezoModelInstance.get_Parameter("xnints").ToString)
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xiptim, PrinezoModelInstance.get_Parameter("xiptim").ToString)
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xnif, PrinezoModelInstance.get_Parameter("xnif").ToString)
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xlpfun, PrinezoModelInstance.get_Parameter("xlpfun").ToString)
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xlptim, PrinezoModelInstance.get_Parameter("xlptim").ToString)
    End Sub

    ''' <summary>
    ''' Resets the progress tab before a default-profile run by setting every entry to the text "0".
    ''' </summary>
    Private Sub SetProgressValuesToZero()
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xnodes, CStr(0))
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xipfun, CStr(0))
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xiter, CStr(0))
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xcmgap, CStr(0))
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xzlbnd, CStr(0))
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xzubnd, CStr(0))
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xnints, CStr(0))
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xiptim, CStr(0))
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xnif, CStr(0))
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xlpfun, CStr(0))
        ModelForm.m_fProgressValuesPRINEZOTabPage.SetCurrValues(eProgressValues.ei_xlptim, CStr(0))
    End Sub

    ''' <summary>
    ''' Scales the time limit of one profile to the whole run. While the default profile is in use,
    ''' the value comes back unchanged.
    ''' </summary>
    Private Function CalcTimeElapsingForAllProfiles(ByVal iTimeElapsed As Integer) As Integer
        CalcTimeElapsingForAllProfiles = iTimeElapsed
        If Not m_CurrProfileInUse.IsDefaultProfile Then
            ' colPRINEZOProfiles holds the default profile plus the custom ones, so Count - 1 is the
            ' number of custom profiles run one after another. Example: a 5-minute limit with 3
            ' custom profiles (Count = 4) gives 15.
            CalcTimeElapsingForAllProfiles = iTimeElapsed * (colPRINEZOProfiles.Count - 1)
        End If
    End Function

    ''' <summary>
    ''' Runs once per second while enabled. It advances the overall bar by one step and refreshes
    ''' the counters. Passing the deadline only turns the label red. The timer keeps running until
    ''' the finish handler, AbortOptimizing or DoExceptionJobs disables it.
    ''' </summary>
    Public Sub TimerProgress_Tick(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles TimerProgress.Elapsed
        ModelForm.PerformPrgAllStep()
        CheckProgressValues()
        If Now >= propMaxTime Then
            ModelForm.SetLabelText("Time limit reached!", ModelForm.LabelProgress, Color.Red)
        End If
    End Sub

    ''' <summary>
    ''' Releases a COM reference until its count reaches zero. Any exception is swallowed, including
    ''' the one thrown for an object that is not a COM object.
    ''' </summary>
    Private Sub ReleaseComObject(ByVal Reference As Object)
        Try
            Do While System.Runtime.InteropServices.Marshal.ReleaseComObject(Reference) > 0
            Loop
        Catch exc As Exception
            'do nothing
        Finally
            Reference = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Called from the UI while a run is in progress. It sets the abort flag, stops the timer and
    ''' asks the engine to stop, and the worker then skips the remaining profiles. Substring(2)
    ''' drops the first two characters of the enum name, so OpOptimize logs "Optimize aborted by
    ''' user".
    ''' </summary>
    Public Sub AbortOptimizing()
        m_bDoAbortOperation = True
        TimerProgress.Enabled = False
        PrinezoModelInstance.StopOptimizeAsync()
        OutputWriteLn(CurrOp.ToString().Substring(2) & " aborted by user")
    End Sub

    ''' <summary>
    ''' Full reset after a failed read, profile load or optimization. It stops the timer, drops the
    ''' STA, IPS, LPS and MSS items, makes the editors writable again and clears all run flags.
    ''' Clearing m_bWaitForOptFinished releases a worker blocked in WaitToFinishOptimization. The
    ''' main project file is rewritten without a dialog.
    ''' </summary>
    Public Sub DoExceptionJobs()
        TimerProgress.Enabled = False
        ' CurrOp is cleared first, so ShowPrgAbortPanel further down already receives OpNone.
        CurrOp = CurrentOp.OpNone
        RemoveFIOfFIType(eFileTypes.eiSTA)
        RemoveFIOfFIType(eFileTypes.eiIPS)
        RemoveFIOfFIType(eFileTypes.eiLPS)
        RemoveFIOfFIType(eFileTypes.eiMSS)
        ModelForm.ReadOnlyEditorCFileItems(False)
        m_bDoAbortOperation = False
        m_bWaitForOptFinished = False
        m_bUseDeafultProfileOnly = True
        SaveModelMainFile(False)
        EnablePrinezoSyntaxEditEvents(True)
        ModelForm.ShowPrgAbortPanel(False, CurrOp)
        ModelForm.EnableBtnAbort(False)
        ModelForm.EnableModelFormControls(True)
        ModelForm.SetAllowClose(True)
        fMainForm.EnablePRINEZOButtons(True)
    End Sub

#End Region

    ''' <summary>
    ''' Stops the engine's thread before dropping the engine reference and disables every file
    ''' watcher. Items whose files no longer exist are dropped so the final save does not list them,
    ''' and the project file is rewritten if it has a name.
    ''' </summary>
    Public Sub CloseModel()
        If Not PrinezoModelInstance Is Nothing Then
            PrinezoModelInstance.KillThread()
        End If
        TimerProgress.Enabled = False
        PrinezoModelInstance = Nothing
        For Each m_fiTmp In colFileItems
            m_fiTmp.DisableWatcher()
            If Not File.Exists(m_fiTmp.sFileName) Then
                colFileItems.Remove(m_fiTmp.Text)
            End If
        Next
        If Not m_sFileNameModel Is Nothing Then
            SaveModelMainFile(False)
        End If
        m_fiTmp = Nothing
    End Sub

    ''' <summary>
    ''' Deletes the five solution and log files that sit next to the project file under the same
    ''' base name, then hides those result tabs that still exist. File.Delete does nothing for a
    ''' missing file. Other I/O errors are logged rather than raised, so the caller carries on.
    ''' </summary>
    Public Sub RemOldSolutionFiles()
        Try
            'clean up old solution files, if model already has been solved
            Dim sFNTmp As String
            If Not m_sFileNameModel Is Nothing Then
                ' Example: C:\Work\diet\diet.msm gives C:\Work\diet\diet.sta.
                sFNTmp = Path.ChangeExtension(m_sFileNameModel, ".sta")
                File.Delete(sFNTmp)
                sFNTmp = Path.ChangeExtension(m_sFileNameModel, ".mss")
                File.Delete(sFNTmp)
                sFNTmp = Path.ChangeExtension(m_sFileNameModel, ".lps")
                File.Delete(sFNTmp)
                sFNTmp = Path.ChangeExtension(m_sFileNameModel, ".ips")
                File.Delete(sFNTmp)
                sFNTmp = Path.ChangeExtension(m_sFileNameModel, ".log")
                File.Delete(sFNTmp)
            End If
            If Not GetFIFromFIType(eFileTypes.eiIPS) Is Nothing Then
                m_fModelForm.SetTabVisible(GetFIFromFIType(eFileTypes.eiIPS), False)
            End If
            If Not GetFIFromFIType(eFileTypes.eiLPS) Is Nothing Then
                m_fModelForm.SetTabVisible(GetFIFromFIType(eFileTypes.eiLPS), False)
            End If
            If Not GetFIFromFIType(eFileTypes.eiSTA) Is Nothing Then
                m_fModelForm.SetTabVisible(GetFIFromFIType(eFileTypes.eiSTA), False)
            End If
            If Not GetFIFromFIType(eFileTypes.eiMSS) Is Nothing Then
                m_fModelForm.SetTabVisible(GetFIFromFIType(eFileTypes.eiMSS), False)
            End If
        Catch exc As Exception
            OutputWriteLn("Error deleting old solution files: " & exc.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A lighter reset than DoExceptionJobs: it restores the controls and clears CurrOp but keeps
    ''' the result items and the run flags. Because CurrOp becomes OpNone, the Select Case that
    ''' follows a failed save in BckgndWPrinezo_DoWork runs nothing. CheckModelSyntax also calls it
    ''' after a successful check to hand the controls back.
    ''' </summary>
    Private Sub DoErrOnSave()
        CurrOp = CurrentOp.OpNone
        m_fModelForm.ShowPrgAbortPanel(False, CurrOp)
        m_fModelForm.EnableModelFormControls(True)
        fMainForm.EnablePRINEZOButtons(True)
        ModelForm.ReadOnlyEditorCFileItems(False)
        EnablePrinezoSyntaxEditEvents(True)
        ModelForm.SetAllowClose(True)
    End Sub

    ''' <summary>
    ''' Returns the first profile flagged IsDefaultProfile, or Nothing when none has been registered
    ''' yet.
    ''' </summary>
    Friend Function GetDefaultPRINEZOProfile() As CPrinezoProfile
        Dim l_PrinezoProfile As CPrinezoProfile
        For Each l_PrinezoProfile In colPRINEZOProfiles
            If l_PrinezoProfile.IsDefaultProfile Then
                Return l_PrinezoProfile
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Blocks the worker thread, polling once per second, until the finish handler or
    ''' DoExceptionJobs clears m_bWaitForOptFinished. There is no timeout; only the flag ends the
    ''' loop.
    ''' </summary>
    Private Sub WaitToFinishOptimization()
        Do While m_bWaitForOptFinished = True
            Threading.Thread.Sleep(1000)
        Loop
    End Sub

    ''' <summary>
    ''' Runs on the UI thread; the work itself happens in BckgndWPrinezo_DoWork. The worker is created
    ''' once and reused. RunWorkerAsync throws while a previous run is still busy, and the Catch
    ''' then restores the controls.
    ''' </summary>
    Public Sub ExecOperation(ByVal OpType As CurrentOp)
        ' A project of type eiNone is refused before the worker is touched.
        If ModelType = eModelTypes.eiNone Then
            MsgBox("Cannot optimize invalid models!", MsgBoxStyle.Critical)
            m_fModelForm.ShowPrgAbortPanel(False, CurrOp)
            m_fModelForm.EnableModelFormControls(True)
            fMainForm.EnablePRINEZOButtons(True)
            Exit Sub
        End If
        ' Created on first use. The DoWork handler is attached through WithEvents as soon as the
        ' field is assigned.
        If BckgndWPrinezo Is Nothing Then
            BckgndWPrinezo = New ExtendedBackgroundWorker
            BckgndWPrinezo.WorkerSupportsCancellation = True
            BckgndWPrinezo.WorkerReportsProgress = True
        End If

        ' CurrOp is set before the worker starts, because BckgndWPrinezo_DoWork reads it to decide
        ' what to do.
        CurrOp = OpType
        ' Error markers from an earlier parse are removed before the next parse can add its own.
        GetModelFItem().RemoveLineMarkers()
        ModelForm.EnableModelFormControls(False)
        ModelForm.ShowPrgAbortPanel(True, CurrOp)
        ModelForm.SetLabelText("Saving Project", ModelForm.LabelCurrOp, Color.Black)
        ModelForm.SetLabelText("Reading Time Limit", ModelForm.LabelProgress, Color.Black)
        OutputWriteLn("")
        If ModelIsDirty Then
            OutputWriteLn("Saving model before optimization.")
        End If
        ' A project that was never saved gets a name now, on the UI thread. Cancelling the dialog
        ' undoes the UI changes made above and leaves without starting the worker.
        If m_sFileNameModel Is Nothing Then
            Dim sFilter As String = "PRINEZO Studio Model File (*.msm)|*.msm|All Files (*.*)|*.*"
            If Not DisplaySaveDialog(m_sFileNameModel, sFilter, m_sModelName, fMainForm.m_sWorkingDir) Then
                CurrOp = CurrentOp.OpNone
                ModelForm.ShowPrgAbortPanel(False, CurrOp)
                ModelForm.EnableModelFormControls(True)
                fMainForm.EnablePRINEZOButtons(True)
                OutputWriteLn("Aborted by user")
                Exit Sub
            End If
        End If
        Try
            BckgndWPrinezo.RunWorkerAsync()
        Catch exc As Exception
            ModelForm.ShowPrgAbortPanel(False, CurrOp)
            ModelForm.EnableModelFormControls(True)
            fMainForm.EnablePRINEZOButtons(True)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the worker thread. Each run creates a new engine instance and loads the temporary
    ''' profile into it before the model is read. The editors stay read-only for the whole run;
    ''' DoAfterOptimize, DoErrOnSave or DoExceptionJobs make them writable again.
    ''' </summary>
    Private Sub BckgndWPrinezo_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BckgndWPrinezo.DoWork
        fMainForm.EnablePRINEZOButtons(False)
        PrinezoModelInstance = New LanroVio.PRINEZOModel
        InitPRINEZOProperties()
        ModelForm.ReadOnlyEditorCFileItems(True)
        Try
            ' The save happens here rather than in ExecOperation, so the UI thread stays free
            ' while it runs. A failed save calls DoErrOnSave, which sets CurrOp to OpNone and so
            ' turns the Select Case below into a no-op.
            If ModelIsDirty Then
                If Not SaveModel(False) Then
                    OutputWriteLn("Error saving model. Aborting optimization. ")
                    DoErrOnSave()
                End If
            End If
        Catch exc As Exception
            OutputWriteLn("Error saving model. Aborting optimization. ")
            DoErrOnSave()
            EnablePrinezoSyntaxEditEvents(True)
        End Try
        Select Case CurrOp
            Case CurrentOp.OpOptimize
                If SubmitModelToPRINEZO() Then
                    ModelForm.SetAllowClose(False)
                    ' With m_bUseDeafultProfileOnly set, reaching the default profile removes old
                    ' solution files, runs that profile and ends the loop. Profiles that are not
                    ' the default run in the second branch, each with its own output files. Every
                    ' Optimize call is followed by a wait, so profiles run strictly one after
                    ' another.
                    For Each l_PRINEZOProfile As CPrinezoProfile In colPRINEZOProfiles
                        ' Assigned before the abort check. When the abort flag stops the loop, it
                        ' therefore names the profile that was about to start, and DoAfterOptimize
                        ' reads it.
                        Me.m_CurrProfileInUse = l_PRINEZOProfile
                        If m_bDoAbortOperation Then Exit For
                        If m_bUseDeafultProfileOnly And l_PRINEZOProfile.IsDefaultProfile Then
                            RemOldSolutionFiles()
                            Optimize(l_PRINEZOProfile)
                            WaitToFinishOptimization()
                            Exit For
                        End If
                        If Not l_PRINEZOProfile.IsDefaultProfile Then
                            OutputWriteLn(vbCr & "Preparing profile '" & l_PRINEZOProfile.NameOfProfile & "'...")
                            OutputWriteLn("Parameters: " & l_PRINEZOProfile.CustomParameters.AllParamsValsToString)
                            Optimize(l_PRINEZOProfile)
                            WaitToFinishOptimization()
                        End If
                    Next
                    ' Runs whether the loop completed or was aborted. It reloads result files and
                    ' resets the run state.
                    DoAfterOptimize()
                End If
            ' The syntax check reads the model without optimizing. OpConvert and OpNone do nothing
            ' here.
            Case CurrentOp.OpCheckSyntax
                ModelForm.SetLabelText("Checking Syntax...", ModelForm.LabelCurrOp, Color.Black)
                ModelForm.SetLabelText("", ModelForm.LabelProgress, Color.Black)
                CheckModelSyntax()
            Case CurrentOp.OpConvert
            Case CurrentOp.OpNone
        End Select
    End Sub

    ''' <summary>
    ''' Reads an MPS, triplet or Lindo file into the given engine instance. On a parse error it
    ''' marks the line number taken from the exception text in the editor, lets DoExceptionJobs
    ''' reset the run, and returns False. When the instance is Nothing, the read is skipped.
    ''' </summary>
    Public Function ReadModelFile(ByVal sMOD As String, ByVal eiType As LanroVio.PRINEZOFileFormatType, ByRef PrinezoMInstance As LanroVio.PRINEZOModel) As Boolean
        OutputWriteLn(vbCr & "Start parsing " & eiType.ToString & " model file " & sMOD)
        Try
            If Not PrinezoMInstance Is Nothing Then
                PrinezoMInstance.ReadModel(sMOD, eiType)
            End If
        Catch exc As Exception
            Beep()
            OutputWriteLn(("Error in " & eiType.ToString & " Model! "))
            OutputWriteLn(("Error message: " & exc.Message))
            ModelForm.MarkSECodeLine(ExtractErrLineNr(exc.Message))
            DoExceptionJobs()
            Return False
        End Try
        OutputWriteLn("Model dimensions: " & CStr(PrinezoMInstance.NumberOfCols) & " columns, " & CStr(PrinezoMInstance.NumberOfRows) & " rows, " & CStr(PrinezoMInstance.NumberOfNZ) & " nonzeros.")
        OutputWriteLn(eiType.ToString & " model successfully read.")
        Return True
    End Function

    ''' <summary>
    ''' Reads the model file that matches the project type into the engine. Each read function
    ''' reports its own errors and resets the run, and Exit Function then returns the default False.
    ''' A model type with no case, such as eiNone, reaches Return True without reading anything.
    ''' </summary>
    Public Function SubmitModelToPRINEZO() As Boolean
        EnablePrinezoSyntaxEditEvents(False)
        ModelForm.SetLabelText("Reading Model", ModelForm.LabelCurrOp, Color.Black)
        Select Case m_eiModelType
            Case eModelTypes.eiAMPL
                If Not ReadAMPL(GetFileNameFromTabPage(eFileTypes.eiAMPLMod), PrinezoModelInstance) Then
                    Exit Function
                End If
            Case eModelTypes.eiMPL
                If Not ReadMPL(GetFileNameFromTabPage(eFileTypes.eiMPL), PrinezoModelInstance) Then
                    Exit Function
                End If
            Case eModelTypes.eiMPS
                If Not ReadModelFile(GetFileNameFromTabPage(eFileTypes.eiMPS), LanroVio.PRINEZOFileFormatType.MPS, PrinezoModelInstance) Then
                    Exit Function
                End If
            Case eModelTypes.eiTriplet
                If Not ReadModelFile(GetFileNameFromTabPage(eFileTypes.eiTriplet), LanroVio.PRINEZOFileFormatType.Triplet, PrinezoModelInstance) Then
                    Exit Function
                End If
            Case eModelTypes.eiLindo
                If Not ReadModelFile(GetFileNameFromTabPage(eFileTypes.eiLindo), LanroVio.PRINEZOFileFormatType.Lindo, PrinezoModelInstance) Then
                    Exit Function
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Starts one profile asynchronously and returns at once; completion arrives in
    ''' OptimizationFinished_PrinezoModelInstance. The default profile uses the temporary profile
    ''' and the project's own result tabs. A custom profile reads its own PRO file and writes to its
    ''' own LPS, IPS and STA files.
    ''' </summary>
    Public Sub Optimize(ByRef UseProfile As CPrinezoProfile)
        Dim iTMax As Integer = 0
        Try
            'set minmax problem for all models

            'save current value of xminmx because of LINDO Bug: XMINMX GETS RESET WHILE SETTING XSIPTI
            Dim xminmxVal As String = PrinezoModelInstance.get_Parameter("xminmx").ToString

            ' Reading a profile replaces the solver parameters. xminmx is therefore read before
            ' and written back afterwards, but only for Lindo, AMPL and MPL models; other model
            ' types keep the profile's value.
            If UseProfile.IsDefaultProfile Then
                PrinezoModelInstance.ReadProfile(m_sFileNamePROTemp)
            Else
                PrinezoModelInstance.ReadProfile(UseProfile.PROFileName)
            End If
            'set xminmx to saved state 
            If ModelType = eModelTypes.eiLindo Or ModelType = eModelTypes.eiAMPL Or ModelType = eModelTypes.eiMPL Then
                PrinezoModelInstance.set_Parameter("xminmx", xminmxVal)
            End If
            xminmxVal = Nothing
        Catch exc As Exception
            MsgBox("Error reading profile to PRINEZO component. " & vbCrLf & "Message" & exc.Message, MsgBoxStyle.Critical)
            DoExceptionJobs()
            Exit Sub
        End Try

        ' For the default profile the STA tab is made visible and selected, while the IPS and LPS
        ' tabs stay hidden until DoAfterOptimize reloads them.
        If UseProfile.IsDefaultProfile Then
            m_fModelForm.CheckIfTPageExists(eFileTypes.eiSTA)
            m_fModelForm.SetTabVisible(GetFIFromFIType(eFileTypes.eiSTA), True)
            m_fModelForm.SelectPrinezoTab(GetFIFromFIType(eFileTypes.eiSTA))
            PrinezoModelInstance.set_Parameter("xfnlps", GetFileNameFromTabPage(eFileTypes.eiLPS))
            PrinezoModelInstance.set_Parameter("xfnips", GetFileNameFromTabPage(eFileTypes.eiIPS))
            PrinezoModelInstance.set_Parameter("xfnsta", GetFileNameFromTabPage(eFileTypes.eiSTA))
            ModelForm.SelectPrinezoTab(GetFIFromFIType(eFileTypes.eiSTA))
            ModelForm.SetTabVisible(GetFIFromFIType(eFileTypes.eiIPS), False)
            ModelForm.SetTabVisible(GetFIFromFIType(eFileTypes.eiLPS), False)
        Else
            PrinezoModelInstance.set_Parameter("xfnlps", UseProfile.LPSFileName)
            PrinezoModelInstance.set_Parameter("xfnips", UseProfile.IPSFileName)
            PrinezoModelInstance.set_Parameter("xfnsta", UseProfile.STAFileName)
        End If

        ' IP and LP models take the time limit from different parameters. An LP value whose whole
        ' part exceeds 1920000 is replaced by 32000: 2500000 gives iTMax 32000, while 90 gives 90.
        ' The result passes through CalcTimeElapsingForAllProfiles and SetPrgBarAndTimeVals then
        ' uses it as minutes.
        IsIPModel = CBool(PrinezoModelInstance.IsIPModel)
        ' Stored on the profile so that the finish handler knows whether to record the IP counters
        ' for it.
        UseProfile.IsIPModel = IsIPModel
        If IsIPModel Then
            iTMax = CInt(PrinezoModelInstance.get_Parameter("xmxmin"))
        Else
            If Math.Truncate(CDbl(PrinezoModelInstance.get_Parameter("xmxtlp"))) <= 1920000 Then
                iTMax = CInt(PrinezoModelInstance.get_Parameter("xmxtlp"))
            Else
                iTMax = 32000
            End If
        End If
        SetPrgBarAndTimeVals(CalcTimeElapsingForAllProfiles(iTMax))

        ' Counters are zeroed only for the default profile. During back-to-back custom profiles
        ' the values from the previous profile stay until the next tick.
        If UseProfile.IsDefaultProfile Then
            SetProgressValuesToZero()
            ModelForm.ShowProgressValuesTabPage(Not IsIPModel)
        End If

        ModelForm.SetAllowClose(True)
        ' Any value of xminmx other than "min" is logged as a maximization.
        If PrinezoModelInstance.get_Parameter("xminmx").ToString = "min" Then
            OutputWriteLn("Starting minimization ...")
        Else
            OutputWriteLn("Starting maximization ...")
        End If

        Try
            If UseProfile.IsDefaultProfile Then
                m_fModelForm.SetLabelText("Optimizing...", m_fModelForm.LabelCurrOp, Color.Black)
                ModelForm.SetPrgBarAllValue(1)
            Else
                ' Custom runs start the bar part-way along. Example: iTMax 5 and ProfileIdxInCol 3
                ' give 5 × 2 × 60 + 1 = 601. The label shows the profile name with underscores
                ' turned into spaces.
                m_fModelForm.SetLabelText("Optimizing " & UseProfile.NameOfProfile.Replace("_", " ") & " of " & CStr(colPRINEZOProfiles.Count - 1), m_fModelForm.LabelCurrOp, Color.Black)
                ModelForm.SetPrgBarAllValue((iTMax * (UseProfile.ProfileIdxInCol - 1) * 60) + 1)
            End If
            ' The flag is raised before OptimizeAsync. A finish that arrives at once then clears
            ' it after it was set, not before, so the worker cannot be left waiting forever.
            m_bWaitForOptFinished = True
            TimerProgress.Enabled = True
            PrinezoModelInstance.OptimizeAsync()
            ModelForm.EnableBtnAbort(True)
        Catch exc As Exception
            ' That exact message is not logged while any other engine message is; both paths reset
            ' through DoExceptionJobs.
            If exc.Message <> "Crucial error. Check SolverStatus() and LastSolverMessage() for details." Then
                OutputWriteLn("Error in Optimization! " & exc.Message)
            End If
            DoExceptionJobs()
        End Try
    End Sub

    ''' <summary>
    ''' The last step, or a solution summary that could not be written, clears
    ''' m_bWaitForOptFinished, which releases the worker waiting in WaitToFinishOptimization.
    ''' </summary>
    Public Sub OptimizationFinished_PrinezoModelInstance() Handles PrinezoModelInstance.OptimizationFinished
        ' Stops the timer first, so no further tick reads engine counters while the results are
        ' being written.
        TimerProgress.Enabled = False
        OutputWriteLn("Solver status: " & PrinezoModelInstance.SolverStatus.ToString)
        OutputWriteLn("Solution status: " & PrinezoModelInstance.SolutionStatus.ToString)
        If PrinezoModelInstance.LastSolverMessage <> "" Then
            OutputWriteLn("Last solver message: " & PrinezoModelInstance.LastSolverMessage)
        End If
        ' Only the listed solution statuses print an extra line. Any other status shows up only in
        ' the raw status line above.
        Select Case PrinezoModelInstance.SolutionStatus
            Case LanroVio.PRINEZOSolutionStatusTyp.LPOptimalSolution
                OutputWriteLn("Optimal LP solution found!")
            Case LanroVio.PRINEZOSolutionStatusTyp.IPOptimalSolution
                OutputWriteLn("Optimal IP solution found!")
            Case LanroVio.PRINEZOSolutionStatusTyp.LPInfeasible
                OutputWriteLn("Model is LP infeasible.")
            Case LanroVio.PRINEZOSolutionStatusTyp.LPUnbounded
                OutputWriteLn("Model is unbounded.")
            Case LanroVio.PRINEZOSolutionStatusTyp.LPOnlyPrimalFeasible
                OutputWriteLn("Model is only primal feasible.")
            Case LanroVio.PRINEZOSolutionStatusTyp.LPOnlyDualFeasible
                OutputWriteLn("Model is only dual feasible.")
            Case LanroVio.PRINEZOSolutionStatusTyp.IPSubOptimalSolution
                OutputWriteLn("Only suboptimal IP solution found.")
            Case LanroVio.PRINEZOSolutionStatusTyp.IPNoSolution
                OutputWriteLn("No IP solution found.")
        End Select

        Select Case PrinezoModelInstance.SolverStatus
            Case LanroVio.PRINEZOSolverStatusTyp.LPInputError, LanroVio.PRINEZOSolverStatusTyp.IPInputError
                OutputWriteLn("Critical: Solver input error occured.")
            Case LanroVio.PRINEZOSolverStatusTyp.LPOutputError, LanroVio.PRINEZOSolverStatusTyp.IPOutputError
                OutputWriteLn("Critical: Solver output error occured.")
            Case LanroVio.PRINEZOSolverStatusTyp.LPNumericError, LanroVio.PRINEZOSolverStatusTyp.IPNumericError
                OutputWriteLn("Critical: Numeric error in solver.")
            Case LanroVio.PRINEZOSolverStatusTyp.LPInternalSystemError, LanroVio.PRINEZOSolverStatusTyp.IPInternalSystemError
                OutputWriteLn("Critical: Internal sytem error in solver.")
            Case LanroVio.PRINEZOSolverStatusTyp.LPGeneralError, LanroVio.PRINEZOSolverStatusTyp.IPGeneralError
                OutputWriteLn("Critical: Unspecified solver error.")
            ' For LP resource limits, the last solver message is checked against two limit texts.
            ' IndexOf = 0 means the message starts with that text, and the model must also reach
            ' the stated column or row count before the limited-version note is printed.
            Case LanroVio.PRINEZOSolverStatusTyp.LPxmiterReached, LanroVio.PRINEZOSolverStatusTyp.LPxmitipReached, LanroVio.PRINEZOSolverStatusTyp.LPxmxnenExceeded, LanroVio.PRINEZOSolverStatusTyp.LPxmxdskExceeded, LanroVio.PRINEZOSolverStatusTyp.LPxmxtlpReached, LanroVio.PRINEZOSolverStatusTyp.LPOtherResourceLimitReached
                If PrinezoModelInstance.LastSolverMessage.IndexOf("0038 col limit exceeded - limit is: 300") = 0 And PrinezoModelInstance.NumberOfCols >= 300 Then
                    OutputWriteLn("You are using a student version of PRINEZO.DLL, which is limited to 300 variables.")
                ElseIf PrinezoModelInstance.LastSolverMessage.IndexOf("0037 row limit exceeded - limit is: 400") = 0 And PrinezoModelInstance.NumberOfRows >= 400 Then
                    OutputWriteLn("You are using a student version of PRINEZO.DLL, which is limited to 400 restrictions.")
                Else
                    OutputWriteLn("LP ressource limit reached.")
                End If
            Case LanroVio.PRINEZOSolverStatusTyp.IPxmxnodReached, LanroVio.PRINEZOSolverStatusTyp.IPxmxminReached, LanroVio.PRINEZOSolverStatusTyp.IPxmxdskExceeded, LanroVio.PRINEZOSolverStatusTyp.IPNodesBufferTooSmall, LanroVio.PRINEZOSolverStatusTyp.IPOtherResourceLimitReached
                OutputWriteLn("IP ressource limit reached.")
            Case LanroVio.PRINEZOSolverStatusTyp.LPxfriteReached
                OutputWriteLn("Break in LP after number of iterations specified in 'xfrite'.")
            Case LanroVio.PRINEZOSolverStatusTyp.IPxfrndsReached
                OutputWriteLn("Break in IP after number of nodes specified in 'xfrnds'.")
            Case LanroVio.PRINEZOSolverStatusTyp.LPxmxtlpReached
        End Select

        ModelForm.SetLabelText("Writing solution file...", ModelForm.LabelCurrOp, Color.Black)
        ' With summaries turned off, the MSS item is dropped instead. A failed summary write
        ' clears the wait flag and returns early, so no files are reloaded and no counters are
        ' stored for that profile.
        If fMainForm.m_bWriteSolSummaries Then
            If m_CurrProfileInUse.IsDefaultProfile Then
                If Not WriteSolutionSummary(GetFileNameFromTabPage(eFileTypes.eiMSS), PrinezoModelInstance) Then
                    m_bWaitForOptFinished = False
                    Exit Sub
                End If
            Else
                If Not WriteSolutionSummary(m_CurrProfileInUse.MSSFileName, PrinezoModelInstance) Then
                    m_bWaitForOptFinished = False
                    Exit Sub
                End If
            End If
        Else
            RemoveFIOfFIType(eFileTypes.eiMSS)
        End If
        ' For the default profile, the MSS and STA files are reloaded from disk if they exist, and
        ' the MSS tab is shown. For a custom profile, parameters read by name from the engine are
        ' copied into the profile's custom parameters, with four more added for IP models.
        If m_CurrProfileInUse.IsDefaultProfile Then
            ModelForm.SetLabelText("Reloading files...", ModelForm.LabelCurrOp, Color.Black)
            EnablePrinezoSyntaxEditEvents(False)
            If File.Exists(Path.ChangeExtension(m_sFileNameModel, ".mss")) Then
                GetFIFromFIType(eFileTypes.eiMSS).LoadFile(False)
                ModelForm.SetTabVisible(GetFIFromFIType(eFileTypes.eiMSS), True)
            End If
            If File.Exists(Path.ChangeExtension(m_sFileNameModel, ".sta")) Then
                GetFIFromFIType(eFileTypes.eiSTA).LoadFile(False)
            End If
            TimerProgress.Enabled = False
            CheckProgressValues()
        Else
            ModelForm.SetLabelText("Preparing next profile...", ModelForm.LabelCurrOp, Color.Black)
            m_CurrProfileInUse.CustomParameters.AddCustomParam("xlptim", PrinezoModelInstance.get_Parameter("xlptim").ToString, False)
            m_CurrProfileInUse.CustomParameters.AddCustomParam("xlpfun", PrinezoModelInstance.get_Parameter("xlpfun").ToString, False)
            If m_CurrProfileInUse.IsIPModel Then
                m_CurrProfileInUse.CustomParameters.AddCustomParam("xnints", PrinezoModelInstance.get_Parameter("xnints").ToString, False)
                m_CurrProfileInUse.CustomParameters.AddCustomParam("xsipti", PrinezoModelInstance.get_Parameter("xsipti").ToString, False)
                m_CurrProfileInUse.CustomParameters.AddCustomParam("xipfun", PrinezoModelInstance.get_Parameter("xipfun").ToString, False)
                m_CurrProfileInUse.CustomParameters.AddCustomParam("xctime", PrinezoModelInstance.get_Parameter("xctime").ToString, False)
            End If
            ' True only when the run was not aborted.
            m_CurrProfileInUse.HadBeenOptimizedWithMe = Not m_bDoAbortOperation
        End If
        ' Releases the worker. This has to stay the last step, because the worker moves on to the
        ' next profile or to DoAfterOptimize as soon as the flag drops.
        m_bWaitForOptFinished = False
    End Sub

    ''' <summary>
    ''' Runs on the worker after the profile loop. For the default profile it reloads and shows LPS,
    ''' or drops that item when the file is missing. It then loads IPS or drops it, and selects the
    ''' MSS tab. After custom profiles the parameter report tab is shown instead. It then clears all
    ''' run flags and hands the form back.
    ''' </summary>
    Private Sub DoAfterOptimize()
        If m_CurrProfileInUse.IsDefaultProfile Then
            If File.Exists(Path.ChangeExtension(m_sFileNameModel, ".lps")) Then
                GetFIFromFIType(eFileTypes.eiLPS).LoadFile(False)
                ModelForm.SetTabVisible(GetFIFromFIType(eFileTypes.eiLPS), True)
            Else
                RemoveFIOfFIType(eFileTypes.eiLPS)
            End If
            ' The IPS item is loaded only in default-only mode. Example: an IP model with no .ips
            ' file on disk still takes the load branch, because IsIPModel alone satisfies the Or.
            If (IsIPModel Or File.Exists(Path.ChangeExtension(m_sFileNameModel, ".ips"))) And m_bUseDeafultProfileOnly Then
                GetFIFromFIType(eFileTypes.eiIPS).LoadFile(False)
                ModelForm.SetTabVisible(GetFIFromFIType(eFileTypes.eiIPS), True)
            Else
                RemoveFIOfFIType(eFileTypes.eiIPS)
            End If
            ModelForm.SelectPrinezoTabPageByType(eFileTypes.eiMSS)
        Else
            ModelForm.ViewParamReportTabPage()
        End If


        SaveModelMainFile(False)
        Me.CurrOp = CurrentOp.OpNone
        m_bUseDeafultProfileOnly = True
        m_bDoAbortOperation = False
        m_bWaitForOptFinished = False
        ModelForm.ShowPrgAbortPanel(False, CurrOp)
        ModelForm.EnableBtnAbort(False)
        ModelForm.EnableModelFormControls(True)
        fMainForm.EnablePRINEZOButtons(True)
        ModelForm.ReadOnlyEditorCFileItems(False)
        EnablePrinezoSyntaxEditEvents(True)
        GetModelFItem().DoEnableWatcher(True)
        m_fModelForm.SetLabelText("Ready!", m_fModelForm.LabelCurrOp, Color.Black)
    End Sub

    ''' <summary>
    ''' Reads the model into the engine that the worker created, without optimizing. On failure the
    ''' read function has already run DoExceptionJobs; on success DoErrOnSave hands the controls
    ''' back.
    ''' </summary>
    Public Function CheckModelSyntax() As Boolean
        OutputWriteLn("")
        EnablePrinezoSyntaxEditEvents(False)
        ModelForm.SetAllowClose(False)
        Select Case m_eiModelType
            Case eModelTypes.eiAMPL
                If Not ReadAMPL(GetFIFromFIType(eFileTypes.eiAMPLMod).sFileName, PrinezoModelInstance) Then
                    Return False
                End If
            Case eModelTypes.eiMPL
                If Not ReadMPL(GetFIFromFIType(eFileTypes.eiMPL).sFileName, PrinezoModelInstance) Then
                    Return False
                End If
            Case eModelTypes.eiMPS
                If Not ReadModelFile(GetFIFromFIType(eFileTypes.eiMPS).sFileName, LanroVio.PRINEZOFileFormatType.MPS, PrinezoModelInstance) Then
                    Return False
                End If
            Case eModelTypes.eiTriplet
                If Not ReadModelFile(GetFIFromFIType(eFileTypes.eiTriplet).sFileName, LanroVio.PRINEZOFileFormatType.Triplet, PrinezoModelInstance) Then
                    Return False
                End If
            Case eModelTypes.eiLindo
                If Not ReadModelFile(GetFIFromFIType(eFileTypes.eiLindo).sFileName, LanroVio.PRINEZOFileFormatType.Lindo, PrinezoModelInstance) Then
                    Return False
                End If
        End Select
        OutputWriteLn("Model syntax is OK!")
        DoErrOnSave()
        Return True
    End Function

    ''' <summary>
    ''' Runs an AMPL model synchronously on the calling thread, without the worker or the progress
    ''' timer. The project is saved first. Then the profile is loaded into a new or an existing
    ''' engine, the result file names are set, and the engine's AMPL output buffer is written to the
    ''' MSS file. Finally every result file found on disk is loaded and shown.
    ''' </summary>
    Public Sub ExecuteAMPL()
        OutputWriteLn("")
        OutputWriteLn("Saving model before optimization.")
        If Not SaveModel(False) Then
            OutputWriteLn("Error saving model. Aborting optimization.")
            Exit Sub
        End If
        CurrOp = CurrentOp.OpOptimize
        Try
            GetModelFItem().RemoveLineMarkers()
            RemOldSolutionFiles()
            EnablePrinezoSyntaxEditEvents(False)
            ' A new engine gets the full setup, while an existing one only reloads the temporary
            ' profile.
            If PrinezoModelInstance Is Nothing Then
                PrinezoModelInstance = New LanroVio.PRINEZOModel
                InitPRINEZOProperties()
            Else
                PrinezoModelInstance.ReadProfile(m_sFileNamePROTemp)
            End If
        Catch exc As Exception
            MsgBox("Error reading profile to PRINEZO component. " & vbCrLf & "Message" & exc.Message, MsgBoxStyle.Critical)
            CurrOp = CurrentOp.OpNone
            DoExceptionJobs()
            Exit Sub
        End Try
        Try
            PrinezoModelInstance.set_Parameter("xfnlps", GetFileNameFromTabPage(eFileTypes.eiLPS))
            PrinezoModelInstance.set_Parameter("xfnips", GetFileNameFromTabPage(eFileTypes.eiIPS))
            PrinezoModelInstance.set_Parameter("xfnsta", GetFileNameFromTabPage(eFileTypes.eiSTA))
            EnablePrinezoSyntaxEditEvents(False)
            OutputWriteLn("Handing over control to AMPL. Output goes to solution summary window.")
            PrinezoModelInstance.ExecuteAMPLModel(GetFileNameFromTabPage(eFileTypes.eiAMPLMod))
        Catch exc As Exception
            Beep()
            OutputWriteLn("Error while executing AMPL model!")
            If exc.Message <> "" Then
                OutputWriteLn("PRINEZO Component message: " & exc.Message)
            End If
            CurrOp = CurrentOp.OpNone
            DoExceptionJobs()
            Exit Sub
        End Try
        OutputWriteLn("Execution of AMPL model finished.")
        Dim swTmp As StreamWriter = Nothing
        Try
            ' Here the MSS file holds the AMPL output buffer, not a summary from
            ' WriteSolutionSummary.
            swTmp = File.CreateText(GetFileNameFromTabPage(eFileTypes.eiMSS))
            EnablePrinezoSyntaxEditEvents(False)
            swTmp.Write(PrinezoModelInstance.AMPLOutputBuffer)
            swTmp.Close()
            swTmp.Dispose()
        Catch exc As Exception
            If Not swTmp Is Nothing Then swTmp.Close()
            OutputWriteLn("Error while writing AMPL output to solution summary file! ")
            CurrOp = CurrentOp.OpNone
            DoExceptionJobs()
            Exit Sub
        End Try

        If File.Exists(Path.ChangeExtension(m_sFileNameModel, ".lps")) Then
            GetFIFromFIType(eFileTypes.eiLPS).LoadFile(False)
            ModelForm.SetTabVisible(GetFIFromFIType(eFileTypes.eiLPS), True)
        End If
        If File.Exists(Path.ChangeExtension(m_sFileNameModel, ".ips")) Then
            GetFIFromFIType(eFileTypes.eiIPS).LoadFile(False)
            ModelForm.SetTabVisible(GetFIFromFIType(eFileTypes.eiIPS), True)
        Else
            RemoveFIOfFIType(eFileTypes.eiIPS)
        End If
        If File.Exists(Path.ChangeExtension(m_sFileNameModel, ".mss")) Then
            GetFIFromFIType(eFileTypes.eiMSS).LoadFile(False)
            ModelForm.SetTabVisible(GetFIFromFIType(eFileTypes.eiMSS), True)
        End If
        If File.Exists(Path.ChangeExtension(m_sFileNameModel, ".sta")) Then
            GetFIFromFIType(eFileTypes.eiSTA).bIsDirty = False
            GetFIFromFIType(eFileTypes.eiSTA).LoadFile(False)
            ModelForm.SetTabVisible(GetFIFromFIType(eFileTypes.eiSTA), True)
        End If

        TimerProgress.Enabled = False
        Me.CurrOp = CurrentOp.OpNone
        ModelForm.SelectPrinezoTabPageByType(eFileTypes.eiMSS)
        SaveModelMainFile(False)
        Application.DoEvents()
        ActiveModel().EnablePrinezoSyntaxEditEvents(True)
    End Sub

    ''' <summary>
    ''' Opens the parameter page of the separate axPRINEZO component on the temporary profile: the
    ''' profile is read, edited and written back to the same temp file. Only I/O errors are caught.
    ''' If the page leaves bIsDirty nonzero, the model is marked dirty, so the next save copies the
    ''' temp profile into the project.
    ''' </summary>
    Public Sub ShowPRINEZOParameters()
        Dim bIsDirty As Integer

        Try
            If m_sFileNamePROTemp Is Nothing Then
                CreateTempProfile()
            End If
            axPRINEZO.ReadProfile(m_sFileNamePROTemp)
            axPRINEZO.ShowPropertyPage(bIsDirty)
            axPRINEZO.WriteProfile(m_sFileNamePROTemp)
        Catch exc As IOException
            MsgBox("I/O error while reading or writing PRINEZO parameters." & vbCrLf & "System message: " & exc.Message, MsgBoxStyle.Critical)
        End Try

        If CBool(bIsDirty) Then
            ModelIsDirty = True
        End If

    End Sub

    ''' <summary>
    ''' Does nothing when no file tab is active.
    ''' </summary>
    Public Sub SaveActiveFile(ByVal bAskForFileName As Boolean)
        If ActiveFileItem Is Nothing Then Exit Sub
        ActiveFileItem.SaveFile(bAskForFileName)
    End Sub

#Region "Create, Open and Save Model"
    ''' <summary>
    ''' Builds the form of an opened project from an XML reader positioned after the model name.
    ''' Each element name selects the file type of a new file item. Every FileName attribute is
    ''' joined to the project folder, so the project file stores bare names only. The PRO element
    ''' sets the project profile path, and CreateTempProfile runs after the loop so that it sees
    ''' this path.
    ''' </summary>
    Public Sub CreateModelForm(ByVal xReader As System.Xml.XmlTextReader)
        Dim sTmp As String
        m_fModelForm = New ModelForm
        If m_eiModelType = eModelTypes.eiAMPL Or m_eiModelType = eModelTypes.eiMPL Then
            m_fModelForm.TSMItemAddNewDataFile.Visible = True
        Else
            m_fModelForm.TSMItemAddNewDataFile.Visible = False
        End If
        m_fModelForm.m_cModel = Me
        m_fModelForm.SetIcon(m_eiModelType)
        m_fModelForm.ShowTabText = m_sModelName
        m_fModelForm.Manager = fMainForm.sdManager
        m_fModelForm.OpenDocked(TD.SandDock.ContainerDockLocation.Center)
        m_fModelForm.Activate()
        m_fModelForm.SuspendLayout()
        With xReader
            While .Read
                sTmp = xReader.Name
                Select Case sTmp
                    Case "MOD"
                        ' MOD carries no type of its own; GetModFTFromModT derives the file type
                        ' from the project's model type.
                        m_fiTmp = New CFileItem(GetModFTFromModT(m_eiModelType), m_fModelForm, xReader.GetAttribute("descr"), Path.GetDirectoryName(m_sFileNameModel) & "\" & xReader.GetAttribute("FileName"), CBool(xReader.GetAttribute("defaultItem")))
                    Case "DAT"
                        m_fiTmp = New CFileItem(eFileTypes.eiDat, m_fModelForm, xReader.GetAttribute("descr"), Path.GetDirectoryName(m_sFileNameModel) & "\" & xReader.GetAttribute("FileName"), CBool(xReader.GetAttribute("defaultItem")))
                    Case "STA"
                        m_fiTmp = New CFileItem(eFileTypes.eiSTA, m_fModelForm, xReader.GetAttribute("descr"), Path.GetDirectoryName(m_sFileNameModel) & "\" & xReader.GetAttribute("FileName"), CBool(xReader.GetAttribute("defaultItem")))
                    Case "LPS"
                        m_fiTmp = New CFileItem(eFileTypes.eiLPS, m_fModelForm, xReader.GetAttribute("descr"), Path.GetDirectoryName(m_sFileNameModel) & "\" & xReader.GetAttribute("FileName"), CBool(xReader.GetAttribute("defaultItem")))
                    Case "IPS"
                        m_fiTmp = New CFileItem(eFileTypes.eiIPS, m_fModelForm, xReader.GetAttribute("descr"), Path.GetDirectoryName(m_sFileNameModel) & "\" & xReader.GetAttribute("FileName"), CBool(xReader.GetAttribute("defaultItem")))
                    Case "MSS"
                        m_fiTmp = New CFileItem(eFileTypes.eiMSS, m_fModelForm, xReader.GetAttribute("descr"), Path.GetDirectoryName(m_sFileNameModel) & "\" & xReader.GetAttribute("FileName"), CBool(xReader.GetAttribute("defaultItem")))
                    Case "LOG"
                        m_fiTmp = New CFileItem(eFileTypes.eiLog, m_fModelForm, xReader.GetAttribute("descr"), Path.GetDirectoryName(m_sFileNameModel) & "\" & xReader.GetAttribute("FileName"), CBool(xReader.GetAttribute("defaultItem")))
                    Case "OTHER"
                        m_fiTmp = New CFileItem(eFileTypes.eiOther, m_fModelForm, xReader.GetAttribute("descr"), Path.GetDirectoryName(m_sFileNameModel) & "\" & xReader.GetAttribute("FileName"), CBool(xReader.GetAttribute("defaultItem")))
                    Case "MPL"
                        m_fiTmp = New CFileItem(eFileTypes.eiMPL, m_fModelForm, xReader.GetAttribute("descr"), Path.GetDirectoryName(m_sFileNameModel) & "\" & xReader.GetAttribute("FileName"), CBool(xReader.GetAttribute("defaultItem")))
                    Case "PRO"
                        m_sFileNamePRO = Path.GetDirectoryName(m_sFileNameModel) & "\" & xReader.GetAttribute("FileName")
                End Select
                ' Each pass makes a second Read that skips the node after each element. With the
                ' indented layout from SaveModelMainFile and WhitespaceHandling.All, that node is
                ' whitespace.
                xReader.Read()
            End While
            CreateTempProfile()
            m_fModelForm.TabCtrlModel1.SelectedTab = GetModelFItem()
            m_fModelForm.ResumeLayout(True)
            ModelForm.ReadOnlyEditorCFileItems(False)
            ' In a project without a model file item, GetModelFItem returns Nothing, so the Focus
            ' call throws and the form is disposed.
            Try
                GetModelFItem().PrinezoSyntaxEdit.Focus()
            Catch exc As Exception
                MsgBox("No model file found in project! Please re-create project with a valid model file!", MsgBoxStyle.Critical)
                OutputWriteLn("No model file found in project! Please re-create project with a valid model file!")
                m_fModelForm.Dispose()
            End Try
        End With
    End Sub


    ''' <summary>
    ''' Returns the first item whose tab type is one of the five model file types, or Nothing if the
    ''' project has none.
    ''' </summary>
    Public Function GetModelFItem() As CFileItem
        Dim fItmp As CFileItem
        For Each fItmp In colFileItems
            If fItmp.TabPageType = eFileTypes.eiAMPLMod Or fItmp.TabPageType = eFileTypes.eiLindo Or fItmp.TabPageType = eFileTypes.eiMPS Or fItmp.TabPageType = eFileTypes.eiTriplet Or fItmp.TabPageType = eFileTypes.eiMPL Then
                Return fItmp
            End If
        Next
        Return Nothing
    End Function

    'gets the filettype of the Modelfile
    Public Function GetModelType(ByVal colFileItems As Collection) As eFileTypes
        Dim fItmp As CFileItem
        For Each fItmp In Me.colFileItems
            If fItmp.TabPageType = eFileTypes.eiAMPLMod Or fItmp.TabPageType = eFileTypes.eiLindo Or fItmp.TabPageType = eFileTypes.eiMPS Or fItmp.TabPageType = eFileTypes.eiTriplet Or fItmp.TabPageType = eFileTypes.eiMPL Then
                Return fItmp.TabPageType
            End If
        Next
    End Function


    ''' <summary>
    ''' Sets up the form for a brand-new project. It holds one empty item of the matching model file
    ''' type, marked fully loaded so that SaveModel writes it, and added under its Text key.
    ''' </summary>
    Public Sub CreateModelForm()
        m_fModelForm = New ModelForm
        If m_eiModelType = eModelTypes.eiAMPL Or m_eiModelType = eModelTypes.eiMPL Then
            m_fModelForm.TSMItemAddNewDataFile.Visible = True
        Else
            m_fModelForm.TSMItemAddNewDataFile.Visible = False
        End If
        m_fModelForm.m_cModel = Me
        m_fModelForm.SetIcon(m_eiModelType)
        m_fModelForm.ShowTabText = m_sModelName
        m_fModelForm.Manager = fMainForm.sdManager
        m_fModelForm.OpenDocked(TD.SandDock.ContainerDockLocation.Center)
        m_fModelForm.Activate()

        m_fiTmp = New CFileItem(ModFileTypeFromModelType(m_eiModelType), m_fModelForm)
        m_fiTmp.bFileLoadedCompletely = True
        colFileItems.Add(m_fiTmp, m_fiTmp.Text)
        CreateTempProfile()
        m_fModelForm.TabCtrlModel1.SelectPrinezoTabPageByType(m_fiTmp.TabPageType)
    End Sub

    ''' <summary>
    ''' The order matters: write the main file, copy the temporary profile over the project profile,
    ''' let the user save other changes, and only then delete the temporary profile, because
    ''' SaveModel still copies from it. Path.GetFileName lets the copy work whether m_sFileNamePRO
    ''' holds a full path or a bare name.
    ''' </summary>
    Public Sub SaveBeforeClosingModel()
        If Not (m_sFileNameModel Is Nothing) Then
            SaveModelMainFile(False)
            Try
                If m_sFileNamePROTemp Is Nothing Then
                    PrinezoModelInstance.WriteProfile(Path.GetDirectoryName(m_sFileNameModel) & "\" & m_sFileNamePRO)
                Else
                    File.Copy(m_sFileNamePROTemp, Path.GetDirectoryName(m_sFileNameModel) & "\" & Path.GetFileName(m_sFileNamePRO), True)
                End If
            Catch exc As Exception
                MsgBox("I/O error while saving profile." & vbCrLf & "System message: " & exc.Message, MsgBoxStyle.Critical)
            End Try
        End If

        If m_bModelIsDirty Then
            ' The dialog title strips the dirty marker: the tab text "diet *" gives "Closing model
            ' diet".
            Dim AskToSaveResult As MsgBoxResult = MsgBox("Changes to model have not been saved. Save model before closing?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Closing model " & CStr(IIf(ModelForm.ShowTabText.Contains(" *"), ModelForm.ShowTabText.Remove(ModelForm.ShowTabText.IndexOf(" *")), ModelForm.ShowTabText)))
            If AskToSaveResult = MsgBoxResult.Yes Then
                SaveModel(False)
            End If
        End If
        If Not m_sFileNamePROTemp Is Nothing Then
            File.Delete(m_sFileNamePROTemp)
        End If
    End Sub

#End Region

#Region "Properties"
    Public ReadOnly Property ActiveFileItem() As CFileItem
        Get
            Return ModelForm.ActiveFileItem
        End Get
    End Property

    Public Property ModelType() As eModelTypes
        Get
            Return m_eiModelType
        End Get
        Set(ByVal Value As eModelTypes)
            m_eiModelType = Value
        End Set
    End Property

    Public Property ModelForm() As ModelForm
        Get
            Return m_fModelForm
        End Get
        Set(ByVal Value As ModelForm)
            m_fModelForm = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter also updates the title asterisk, so it needs m_fModelForm to exist.
    ''' </summary>
    Public Property ModelIsDirty() As Boolean
        Get
            Return m_bModelIsDirty
        End Get
        Set(ByVal Value As Boolean)
            m_bModelIsDirty = Value
            m_fModelForm.TitelAsterix(m_bModelIsDirty)
        End Set
    End Property

    ''' <summary>
    ''' Keeps the tab text in step with the name and applies the asterisk again.
    ''' </summary>
    Public Property ModelName() As String
        Get
            Return m_sModelName
        End Get
        Set(ByVal Value As String)
            m_sModelName = Value
            m_fModelForm.ShowTabText = m_sModelName
            m_fModelForm.TitelAsterix(m_bModelIsDirty)
        End Set
    End Property
#End Region

#Region "Open and Save Model"
    ''' <summary>
    ''' Loads a project in this order: optional open dialog, check that it is not already open,
    ''' version check, model type and name, then the form and file items, then the profile copy. The
    ''' XML elements must appear in exactly this order, because each ReadElementString reads the
    ''' next element. Cancel, refusal or any I/O error returns False and disposes a half-built form.
    ''' </summary>
    Public Function OpenModel(ByVal bAskForFilename As Boolean) As Boolean
        Dim xReader As System.Xml.XmlTextReader = Nothing
        Dim sFilter, sDirectoryName, sPath, sVer As String
        If bAskForFilename Then
            sFilter = "PRINEZO Studio Model File (*.msm)|*.msm|All Files (*.*)|*.*"
            If fMainForm.m_sModelDir Is Nothing Then
                sDirectoryName = fMainForm.m_sWorkingDir
            Else
                sDirectoryName = fMainForm.m_sModelDir
            End If
            If Not DisplayLoadDialog(m_sFileNameModel, sFilter, sDirectoryName) Then
                Return False
            End If
        End If

        ' The chosen folder becomes the default for the next open dialog.
        fMainForm.m_sModelDir = Path.GetDirectoryName(m_sFileNameModel) & "\"
        Try
            If Not My.Forms.MainForm.ProjectOpened(m_sFileNameModel) Then
                xReader = New System.Xml.XmlTextReader(m_sFileNameModel)
                ' With no XmlResolver, the reader does not resolve external resources.
                xReader.XmlResolver = Nothing
                xReader.WhitespaceHandling = Xml.WhitespaceHandling.All
                ' Consumes the root element so that the next read is the version element. A
                ' missing or unreadable version element throws and takes the same refusal path as
                ' an outdated version.
                xReader.ReadStartElement()
                Try
                    sVer = xReader.ReadElementString("sPRINEZOStudioVersion")
                    If IsNewerVersion(sVer, sPRINEZOModelVerAtLeast) Then
                        MsgBox("This seems to be a model file of an older version of PRINEZO Studio (prior to v" & sPRINEZOModelVerAtLeast & "). Since old PRINEZO Paramters are incompatible, please import your existing model text (.mps, .mod, .ltx etc.) into a new project.", MsgBoxStyle.Critical)
                        If Not xReader Is Nothing Then xReader.Close()
                        Return False
                    End If
                Catch exc As Exception
                    MsgBox("This seems to be a model file of an older version of PRINEZO Studio (prior to v" & sPRINEZOModelVerAtLeast & "). Since old PRINEZO Paramters are incompatible, please import your existing model text (.mps, .mod, .ltx etc.) into a new project." & vbCrLf & vbCrLf & "System message: " & exc.Message, MsgBoxStyle.Critical)
                    If Not xReader Is Nothing Then xReader.Close()
                    Return False
                End Try

                ' SaveModelMainFile stores the model type as its integer value, which is converted
                ' back to the enum here.
                m_eiModelType = CType(xReader.ReadElementString("m_eiModelType"), eModelTypes)
                m_sModelName = xReader.ReadElementString("m_sModelName")

                sPath = Path.GetDirectoryName(m_sFileNameModel) & "\"
                ' A provisional profile path built from the model name; a PRO element in the file
                ' overrides it inside CreateModelForm.
                m_sFileNamePRO = sPath & m_sModelName & ".pro"
                CreateModelForm(xReader)
                ModelForm.m_fPrinezoTestParamsTabPage.ModelOwner = Me
                xReader.Close()
                xReader = Nothing
                ' CreateModelForm has already created the temp profile, so the project profile can
                ' be copied over it. If that copy fails, the current temp contents are written
                ' over the project profile, and a new temp profile is created.
                Try
                    File.Copy(m_sFileNamePRO, m_sFileNamePROTemp, True)
                Catch exc As Exception
                    MsgBox("I/O error while reading profile. Using standard settings instead!" & vbCrLf & "System message: " & exc.Message, MsgBoxStyle.Critical)
                    File.Copy(m_sFileNamePROTemp, m_sFileNamePRO, True)
                    CreateTempProfile()
                End Try

                OutputWriteLn("Model " & m_sModelName & " read from file " & m_sFileNameModel)
                fMainForm.AddToMRULIst(m_sFileNameModel)
                ModelIsDirty = False
                Return True
            Else
                MsgBox("Project " & m_sFileNameModel & " is already open!", MsgBoxStyle.Exclamation)
            End If
        Catch exc As Exception
            MsgBox("I/O error while reading main model file." & vbCrLf & "System message: " & exc.Message, MsgBoxStyle.Critical)
            If Not (m_fModelForm Is Nothing) Then
                m_fModelForm.Dispose()
            End If
            If Not xReader Is Nothing Then
                xReader.Close()
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' When a data file of an MPL project is renamed, inserts a note line at the cursor in the
    ''' model editor and logs the same text, because the model source names its data files and has
    ''' to be edited by hand. The wording says "has been" once the project file exists on disk and
    ''' "will be" before that.
    ''' </summary>
    Friend Sub SetDatNameInMPL(ByVal ModelFItem As CFileItem, ByVal OldFileName As String, ByVal NewFileName As String)
        Dim iLineNr As Integer
        iLineNr = ModelFItem.PrinezoSyntaxEdit.Source.Position.Y

        OldFileName = OldFileName.Replace(" *", "")
        NewFileName = NewFileName.Replace(" *", "")
        ModelFItem.PrinezoSyntaxEdit.Lines.Insert(iLineNr, ("! " & OldFileName & CStr(IIf(File.Exists(m_sFileNameModel), " has been ", " will be ")) & "saved as " & NewFileName & "! Change all occurrences of " & OldFileName & " with " & NewFileName & " surrounded by quotes!"))
        OutputWriteLn(OldFileName & CStr(IIf(File.Exists(m_sFileNameModel), " has been ", " will be ")) & "saved as " & NewFileName & "! Change all occurrences of " & OldFileName & " with " & NewFileName & " surrounded by quotes!")
        ModelFItem.Owner.SelectPrinezoTabPage(ModelFItem)
        Me.ModelForm.MarkSECodeLine(iLineNr + 1)
    End Sub

    ''' <summary>
    ''' Writes the XML project file and renames every file item after the model. A dialog appears
    ''' only when the project has no name or a new name is requested, and only while no operation is
    ''' running.
    ''' </summary>
    Public Function SaveModelMainFile(ByVal bAskForFilename As Boolean) As Boolean
        Dim fItmp As CFileItem
        Dim sFilter As String
        Dim sPath As String
        'if model is new file run save file dialog
        Dim xWriter As System.Xml.XmlWriter = Nothing
        If (m_sFileNameModel Is Nothing) Or bAskForFilename Then
            sFilter = "PRINEZO Studio Model File (*.msm)|*.msm|All Files (*.*)|*.*"
            If Me.CurrOp = CurrentOp.OpNone Then
                If Not DisplaySaveDialog(m_sFileNameModel, sFilter, m_sModelName, fMainForm.m_sWorkingDir) Then
                    Exit Function
                End If
            End If
        End If
        ' Appends .msm unless the name already ends in it; the comparison is case-sensitive.
        ' Example: "diet" becomes "diet.msm".
        If m_sFileNameModel.Substring(m_sFileNameModel.Length - 4, 4) <> ".msm" Then m_sFileNameModel = m_sFileNameModel & ".msm"
        ' Saving over a project that is open in another model is refused, and the name is cleared
        ' so that the next save asks again.
        If FileNameModelIsInUse(m_sFileNameModel, Me) Then
            MsgBox("Cannot overwrite an opened project! Please choose a different name for project or folder!", MsgBoxStyle.Critical)
            m_sFileNameModel = Nothing
            Exit Function
        End If
        m_sModelName = Path.GetFileNameWithoutExtension(Path.GetFileName(m_sFileNameModel))
        sPath = Path.GetDirectoryName(m_sFileNameModel) & "\"
        ' With separate directories on, a new project gets its own folder named after the model
        ' unless it already sits in one. Example: "C:\Work\diet.msm" becomes
        ' "C:\Work\diet\diet.msm".
        If Not File.Exists(m_sFileNameModel) And Not sPath.EndsWith(m_sModelName & "\", True, Nothing) Then
            If fMainForm.m_bSepDirs Then
                sPath = sPath & m_sModelName & "\"
                Try 'create directory and copy files (copy only if source <> destination)
                    If Not Directory.Exists(sPath) Then
                        Directory.CreateDirectory(sPath)
                    End If
                Catch exc As Exception
                    MsgBox("I/O error while creating model directory." & vbCrLf & "System message: " & exc.Message, MsgBoxStyle.Critical)
                    Return False
                End Try
                m_sFileNameModel = sPath & m_sModelName & ".msm"
            End If
        End If

        Dim iSuffCounter As Integer = 1
        ' Every file item is renamed after the model. Data files keep their item text in the name:
        ' model diet with a data item costs and sSuffix ".dat" gives diet.costs.dat, which is the
        ' form the MPL hint in ReadMPL asks for.
        For Each fItmp In colFileItems
            Select Case fItmp.eiFileType
                Case eFileTypes.eiMPS, eFileTypes.eiAMPLMod, eFileTypes.eiTriplet, eFileTypes.eiLindo, eFileTypes.eiSTA, eFileTypes.eiLPS, eFileTypes.eiIPS, eFileTypes.eiMSS, eFileTypes.eiMPL, eFileTypes.eiOther
                    fItmp.sFileName = fItmp.sPath & m_sModelName & fItmp.sSuffix
                Case eFileTypes.eiDat
                    'build filename out of modelname.filelitemname.dat
                    fItmp.sFileName = fItmp.sPath & m_sModelName & "." & fItmp.Text & fItmp.sSuffix
                    iSuffCounter = iSuffCounter + 1
            End Select
        Next
        Try
            Dim xWSettings As New System.Xml.XmlWriterSettings
            With xWSettings
                .Indent = True
                .IndentChars = ControlChars.Tab
                .OmitXmlDeclaration = True
                .Encoding = System.Text.Encoding.UTF8
            End With
            ' The XML layout written here is exactly what OpenModel and CreateModelForm read back:
            ' version, integer model type, name, one element per file item named by its
            ' TabPageIdentifier, and then the PRO element.
            xWriter = System.Xml.XmlWriter.Create(m_sFileNameModel, xWSettings)
            With xWriter
                .WriteStartDocument(True)
                .WriteComment("This file contains settings for a PRINEZO Studio project")
                .WriteStartElement("PRINEZO")
                .WriteElementString("sPRINEZOStudioVersion", sPRINEZOStudioVersion)
                .WriteElementString("m_eiModelType", CInt(m_eiModelType).ToString)

                .WriteElementString("m_sModelName", m_sModelName)
                For Each fItmp In colFileItems
                    ' Only items bound to the default profile are stored; all others are left out
                    ' of the project file.
                    If fItmp.BindToDefaultProfile Then
                        .WriteStartElement(fItmp.TabPageIdentifier)
                        .WriteAttributeString("descr", fItmp.Text)
                        .WriteAttributeString("defaultItem", fItmp.BindToDefaultProfile.ToString)
                        .WriteAttributeString("FileName", Path.GetFileName(fItmp.sFileName))
                        .WriteEndElement()
                    End If
                Next
                'save PRO file
                m_sFileNamePRO = m_sModelName & ".pro"
                .WriteStartElement("PRO")
                .WriteAttributeString("descr", "Profile")
                .WriteAttributeString("FileName", m_sFileNamePRO)
                .WriteEndElement()

                .WriteEndElement()
                .WriteEndDocument()
                .Close()
            End With
            xWriter = Nothing
            xWSettings = Nothing
        Catch exc As Exception
            MsgBox("I/O error while saving main model file." & vbCrLf & "System message: " & exc.Message, MsgBoxStyle.Critical)
            If Not xWriter Is Nothing Then xWriter.Close()
            Return False
        End Try
        OutputWriteLn("Saved " & m_sFileNameModel)
        Return True
    End Function

    'saves main model file and all *.pro and *.dat files
    Public Function SaveModel(ByVal bAskForFilename As Boolean) As Boolean
        Dim fItmp As CFileItem
        If Not SaveModelMainFile(bAskForFilename) Then
            Return False
        End If
        Try
            ' When there is no temp profile, the engine writes the profile directly. Otherwise the
            ' temp copy replaces the project profile.
            If m_sFileNamePROTemp Is Nothing Then
                PrinezoModelInstance.WriteProfile(Path.GetDirectoryName(m_sFileNameModel) & "\" & m_sFileNamePRO)
            Else
                File.Copy(m_sFileNamePROTemp, Path.GetDirectoryName(m_sFileNameModel) & "\" & Path.GetFileName(m_sFileNamePRO), True)
            End If
            ' After a successful save the project always has a default profile. It is keyed by
            ' NameOfProfile in colPRINEZOProfiles.
            If GetDefaultPRINEZOProfile() Is Nothing Then
                Dim newDefProfile As New CPrinezoProfile(Path.GetDirectoryName(m_sFileNameModel), Path.GetFileNameWithoutExtension(m_sFileNameModel), True, 0)
                colPRINEZOProfiles.Add(newDefProfile, newDefProfile.NameOfProfile)
            End If
        Catch exc As Exception
            MsgBox("I/O error while saving profile." & vbCrLf & "System message: " & exc.Message, MsgBoxStyle.Critical)
            Return False
        End Try

        For Each fItmp In colFileItems
            ' An item whose file does not exist yet but has a source file, such as one taken from
            ' a template, first gets that source copied into place.
            If Not File.Exists(fItmp.sFileName) And Not fItmp.sSourceFileName Is Nothing Then 'hack to save from templates (e.g. LINDO Template)
                Try
                    If IO.File.Exists(fItmp.sSourceFileName) Then
                        SubstituteFile(fItmp.sSourceFileName, fItmp.sFileName)
                    End If
                Catch exc As Exception
                    MsgBox(exc.Message & " File cannot be copied!", MsgBoxStyle.Critical)
                End Try
            End If
            ' When no operation is running, only the model file and data files are saved, and only
            ' if the model is dirty and the item is fully loaded. While an operation runs, every
            ' item except the four result types is saved regardless, so the engine reads the
            ' current text.
            If Me.CurrOp = CurrentOp.OpNone Then
                If fItmp.bFileLoadedCompletely And ModelIsDirty Then
                    If fItmp Is GetModelFItem() Or fItmp.eiFileType = eFileTypes.eiDat Then
                        If Not fItmp.SaveFile(False) Then
                            Return False
                        End If
                    End If
                End If
            Else
                If Not fItmp.eiFileType = eFileTypes.eiIPS And Not fItmp.eiFileType = eFileTypes.eiLPS And Not fItmp.eiFileType = eFileTypes.eiMSS And Not fItmp.eiFileType = eFileTypes.eiSTA Then
                    If Not fItmp.SaveFile(False) Then
                        Return False
                    End If
                End If
            End If
        Next fItmp
        OutputWriteLn(m_sModelName & " written to file " & m_sFileNameModel)
        ' The dirty flag is cleared only after every item has been saved.
        ModelIsDirty = False
        ModelForm.TitelAsterix(ModelIsDirty)
        ModelForm.SetModelFormTabText(m_sModelName)
        fMainForm.AddToMRULIst(m_sFileNameModel)
        Return True
    End Function
#End Region

#Region "Read Model Functions"

    ''' <summary>
    ''' Returns True as soon as one item is fully loaded, and False for an empty collection.
    ''' </summary>
    Public Function ContainsCompletelyLoadedItems() As Boolean
        Dim fItmp As CFileItem
        For Each fItmp In colFileItems
            If fItmp.bFileLoadedCompletely Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Reads an AMPL model with its data files, or a MathProg model when m_bUseGNU is set. The data
    ''' file list is built from DAT items, and parser output is logged after a successful read.
    ''' </summary>
    Public Function ReadAMPL(ByVal sMOD As String, ByRef PrinezoMInstance As LanroVio.PRINEZOModel) As Boolean
        'search datafile
        Dim sType As String = "AMPL"
        ' The array starts with one empty entry. The first DAT item overwrites it, and each
        ' further item grows the array by one. Example: three DAT items give three paths, while
        ' none leaves the single empty string, which later means no data file.
        Dim arrDatFiles(0) As Object
        Dim iDat As Integer = 0
        arrDatFiles(iDat) = ""
        Dim fTmp As CFileItem
        For Each fTmp In colFileItems
            If fTmp.TabPageIdentifier = "DAT" Then
                ReDim Preserve arrDatFiles(iDat)
                arrDatFiles(iDat) = fTmp.sPath & IO.Path.GetFileName(fTmp.sFileName)
                iDat = iDat + 1
            End If
        Next fTmp

        If fMainForm.m_bUseGNU Then
            sType = "MathProg"
        End If

        OutputWriteLn("Start parsing " & sType & " model file " & sMOD & " and its data file(s)")
        Dim sDatConcatenated As String
        Try
            If fMainForm.m_bUseGNU Then
                ' MathProg takes one data file. Several files are concatenated into a temp file; a
                ' single file is passed as it is.
                If arrDatFiles.Length > 1 Then
                    sDatConcatenated = ConcatDATFiles(arrDatFiles)
                Else
                    sDatConcatenated = arrDatFiles(0).ToString
                End If
                If sDatConcatenated <> "" Then
                    PrinezoMInstance.ReadMathProgModel(sMOD, sDatConcatenated)
                Else
                    PrinezoMInstance.ReadMathProgModel(sMOD)
                End If
                ' Only a concatenated file lives in the temp folder, so this folder check deletes
                ' it while keeping a project's single data file.
                If sDatConcatenated <> "" Then
                    Dim sTmpPath As String = Path.GetDirectoryName(sDatConcatenated) & "\"
                    If sTmpPath = Path.GetTempPath() Then
                        File.Delete(sDatConcatenated)
                    End If
                End If
            Else
                ' Without data items the first entry is empty, so AMPL gets an empty array instead
                ' of an array that holds an empty name.
                If arrDatFiles.Length > 0 And arrDatFiles(0).ToString <> "" Then
                    PrinezoMInstance.ReadAMPLModel(sMOD, arrDatFiles)
                Else
                    PrinezoMInstance.ReadAMPLModel(sMOD, New Object() {})
                End If
            End If
        Catch exc As Exception
            Beep()
            OutputWriteLn(exc.Message)
            If exc.Message = "Could not find MathProg.DLL." Then
                OutputWriteLn("Note: Due to licensing issues MathProg.DLL is not included in PRINEZO Studio setup.")
                OutputWriteLn("Please consult our website for information on how to get MathProg.DLL.")
            End If
            ' The parser output is used to mark the error line only when there is output and the
            ' error is not one of the two missing-program messages.
            If Not PrinezoMInstance.AMPLOutputBuffer = "" And Not exc.Message = "Could not find MathProg.DLL." And Not exc.Message = "Could not find AMPL.EXE. Bad filename." Then
                ModelForm.MarkSECodeLine(ExtractErrLineNr(PrinezoMInstance.AMPLOutputBuffer))
                OutputWriteLn(sType & " error message: " & PrinezoMInstance.AMPLOutputBuffer)
            End If
            DoExceptionJobs()
            Return False
        End Try
        OutputWriteLn("Model dimensions: " & PrinezoMInstance.NumberOfCols & " columns, " & PrinezoMInstance.NumberOfRows & " rows, " & PrinezoMInstance.NumberOfNZ & " nonzeros.")
        OutputWriteLn(sType & " model successfully read.")
        If PrinezoMInstance.AMPLOutputBuffer <> "" Then
            OutputWriteLn(sType & " Output:")
            OutputWriteLn(PrinezoMInstance.AMPLOutputBuffer)
        End If
        arrDatFiles = Nothing
        Return True

    End Function

    ''' <summary>
    ''' Sets the project folder as the MPL working directory before the read. On error, the line
    ''' reported by the engine is marked directly, without parsing the message text.
    ''' </summary>
    Public Function ReadMPL(ByVal sMOD As String, ByRef PrinezoMInstance As LanroVio.PRINEZOModel) As Boolean
        OutputWriteLn("Start parsing MPL model file " & sMOD & " and its data file(s)")
        Try
            PrinezoMInstance.MPLWorkingDirectory = Path.GetDirectoryName(m_sFileNameModel)
            PrinezoMInstance.ReadMPLModel(sMOD)
        Catch exc As Exception
            Beep()
            OutputWriteLn(exc.Message)
            OutputWriteLn("MPL error message at line " & CStr(PrinezoMInstance.MPLErrorLine) & ": " & PrinezoMInstance.MPLErrorMessage)
            If PrinezoMInstance.MPLErrorMessage.Contains("Could not open the datafile") Then
                OutputWriteLn("Data filenames in Main MPL Model File must be set as follows: DATAFILE(""<MyModelName>.<MyDataFileName>.dat"")")
            End If
            Me.ModelForm.MarkSECodeLine(PrinezoMInstance.MPLErrorLine)
            DoExceptionJobs()
            Return False
        End Try
        OutputWriteLn("Model dimensions: " & PrinezoMInstance.NumberOfCols & " columns, " & PrinezoMInstance.NumberOfRows & " rows, " & PrinezoMInstance.NumberOfNZ & " nonzeros.")
        OutputWriteLn("MPL model successfully read.")
        Return True
    End Function

    ''' <summary>
    ''' Concatenates the data files in array order into a new temp file and returns its path; the
    ''' caller deletes that file. All contents are collected in memory and written once, after every
    ''' file has been read.
    ''' </summary>
    Public Function ConcatDATFiles(ByVal DATFileArray As Array) As String
        Dim sDATGesamt As New System.Text.StringBuilder("")
        Dim sDAT_TempFileName As String = System.IO.Path.GetTempFileName
        Dim swDAT_Temp As New StreamWriter(sDAT_TempFileName, False)
        Dim sDAT_single As String = ""
        Dim srDAT_single As StreamReader
        Try
            For Each sDAT_single In DATFileArray
                srDAT_single = New StreamReader(sDAT_single)
                sDATGesamt.Append(srDAT_single.ReadToEnd)
                srDAT_single.Close()
                srDAT_single = Nothing
            Next
        Catch
            ' A data file that cannot be read leaves no temp file behind.
            swDAT_Temp.Close()
            File.Delete(sDAT_TempFileName)
            Throw
        End Try
        swDAT_Temp.Write(sDATGesamt.ToString)
        swDAT_Temp.Close()
        swDAT_Temp = Nothing
        sDATGesamt = Nothing
        Return sDAT_TempFileName
    End Function

    Friend Function ExtractErrLineNr(ByVal ExceptionStr As String) As Integer
        Dim sExceptionString As String = ExceptionStr
        sExceptionString = sExceptionString.ToUpper
        If sExceptionString.Contains("LINE ") Then
            sExceptionString = sExceptionString.Substring(sExceptionString.IndexOf("LINE "))
            sExceptionString = sExceptionString.Replace("LINE ", "")
            If sExceptionString.IndexOf(" ") >= 0 Then
                sExceptionString = sExceptionString.Remove(sExceptionString.IndexOf(" "))
            End If
            Return CInt(sExceptionString)
        ElseIf sExceptionString.Contains(".MOD:") And Not sExceptionString.Contains("WARNING") Then
            sExceptionString = sExceptionString.Substring(sExceptionString.IndexOf(".MOD:"))
            sExceptionString = sExceptionString.Replace(".MOD:", "")
            If sExceptionString.IndexOf(":") >= 0 Then
                sExceptionString = sExceptionString.Remove(sExceptionString.IndexOf(":"))
            End If
            Return CInt(sExceptionString)
        Else
            Return 0
        End If
    End Function
#End Region

    ''' <summary>
    ''' Writes a text summary: a title underlined with dashes, status and objective lines, and,
    ''' unless the model is infeasible, unbounded or undefined, one row per column with the LP value
    ''' and, for IP models, the IP value. After an I/O error it restores the form's controls and
    ''' returns False, and the finish handler then skips the reload.
    ''' </summary>
    Public Function WriteSolutionSummary(ByVal sFileName As String, ByRef BckGrndPrinezoModel As LanroVio.PRINEZOModel) As Boolean
        Dim swSSum As StreamWriter = Nothing
        Dim iColIdx, iMaxNameLength As Integer
        Dim sFormatString, sTmp, sSSumTitle As String
        Dim dIPSolution, dLPSolution As Double
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-us") 'needed in norwegian version of windows, problems with ; and , as number separator
        ' The name column is as wide as the longest column name, capped at 48 and at least 6.
        ' Example: names of up to 60 characters give width 48 and a truncation note, while names
        ' of 3 characters give 6.
        For iColIdx = 1 To BckGrndPrinezoModel.NumberOfCols
            iMaxNameLength = Math.Max(iMaxNameLength, BckGrndPrinezoModel.get_ColName(iColIdx).Length)
        Next
        If iMaxNameLength > 48 Then
            iMaxNameLength = 48
            OutputWriteLn("One or more variable names are longer than 48 characters, names will be truncated in solution summary.")
        End If
        If iMaxNameLength < 6 Then
            iMaxNameLength = 6 ' Header is 6 chars wide
        End If
        Try
            swSSum = File.CreateText(sFileName)
            sSSumTitle = "PRINEZO Studio solution summary for model '" & ModelName & "'"
            swSSum.WriteLine(sSSumTitle)
            For iColIdx = 1 To sSSumTitle.Length
                swSSum.Write("-")
            Next
            swSSum.WriteLine()

            sFormatString = "{0,-30} {1:0.0#########}"
            swSSum.WriteLine(sFormatString, "Solverstatus:", BckGrndPrinezoModel.SolverStatus.ToString)
            swSSum.WriteLine(sFormatString, "Solutionstatus:", BckGrndPrinezoModel.SolutionStatus.ToString)
            swSSum.WriteLine(sFormatString, "LP objective function value:", BckGrndPrinezoModel.LPObjFunctValue)
            If CBool(BckGrndPrinezoModel.IsIPModel) Then
                swSSum.WriteLine(sFormatString, "IP objective function value:", BckGrndPrinezoModel.IPObjFunctValue)
            End If
            ' For these statuses no column table is written, and the short file still counts as a
            ' success.
            If BckGrndPrinezoModel.SolutionStatus = LanroVio.PRINEZOSolutionStatusTyp.LPInfeasible Or BckGrndPrinezoModel.SolutionStatus = LanroVio.PRINEZOSolutionStatusTyp.LPUnbounded Or BckGrndPrinezoModel.SolutionStatus = LanroVio.PRINEZOSolutionStatusTyp.UndefinedSolutionStatus Then
                swSSum.Close()
                Return True
            End If

            ' Example with width 12: "{0,-7} {1,-12}   {2,21:0.0######}". The IP column is
            ' appended only for IP models. The header lines always pass four values, and
            ' String.Format ignores the one it does not use.
            sFormatString = "{0,-7} {1,-" & iMaxNameLength.ToString & "}   {2,21:0.0######}"
            If CBool(BckGrndPrinezoModel.IsIPModel) Then
                sFormatString = sFormatString & "{3,21:0.0######}"
            End If

            swSSum.WriteLine()
            swSSum.WriteLine(sFormatString, "Index", "Name", "LP-Solution", "IP-Solution")
            swSSum.WriteLine(sFormatString, "-----", "----", "-----------", "-----------")

            For iColIdx = 1 To BckGrndPrinezoModel.NumberOfCols
                ' A blank line goes before columns 10, 20, 30 and so on, so the first group has
                ' nine rows and each later group has ten.
                If iColIdx Mod 10 = 0 Then
                    swSSum.WriteLine()
                End If
                sTmp = BckGrndPrinezoModel.get_ColName(iColIdx)
                If sTmp.Length > iMaxNameLength Then
                    sTmp = sTmp.Substring(0, iMaxNameLength)
                End If
                dLPSolution = BckGrndPrinezoModel.get_ColLPSol(iColIdx)
                dIPSolution = BckGrndPrinezoModel.get_ColIPSol(iColIdx)

                swSSum.WriteLine(sFormatString, iColIdx.ToString, sTmp, dLPSolution, dIPSolution)
            Next iColIdx

            swSSum.Close()
            swSSum = Nothing
            Return True
        Catch Exc As Exception
            OutputWriteLn("I/O error while writing solution summary to file " & sFileName)
            OutputWriteLn("Error message: " & Exc.Message)
            Me.ModelForm.ShowPrgAbortPanel(False, Me.CurrOp)
            Me.ModelForm.EnableModelFormControls(True)
            fMainForm.EnablePRINEZOButtons(True)
            Me.ModelForm.ReadOnlyEditorCFileItems(False)
            Try
                swSSum.Close()
            Catch excClose As Exception
            End Try
            Return False
        End Try
    End Function

#Region "READ AND CREATE PROFILE"


    ''' <summary>
    ''' Creates a new temp file for the working profile and resets the axPRINEZO parameters. If the
    ''' project profile exists, the default profile entry is registered and its file loaded. The
    ''' resulting parameters are written to the temp file, so without a project profile the temp
    ''' copy holds the reset values. Errors only produce a message box.
    ''' </summary>
    Public Function CreateTempProfile() As Boolean
        Try
            m_sFileNamePROTemp = Path.GetTempFileName
            axPRINEZO.ResetParameters()
            Dim tmpPrinezoProfile As CPrinezoProfile
            If File.Exists(m_sFileNamePRO) Then
                tmpPrinezoProfile = New CPrinezoProfile(Path.GetDirectoryName(m_sFileNamePRO), Path.GetFileNameWithoutExtension(m_sFileNamePRO), True, 0)
                ' A default profile registered by an earlier call stays; the project .pro is loaded
                ' again all the same.
                If Not colPRINEZOProfiles.Contains(tmpPrinezoProfile.NameOfProfile) Then colPRINEZOProfiles.Add(tmpPrinezoProfile, tmpPrinezoProfile.NameOfProfile)
                tmpPrinezoProfile = Nothing
                axPRINEZO.ReadProfile(m_sFileNamePRO)
            End If
            axPRINEZO.WriteProfile(m_sFileNamePROTemp)
        Catch exc As Exception
            MsgBox("I/O error while creating temporary PRINEZO profile." & vbCrLf & "System message: " & exc.Message, MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' Calls CheckIfTPageExists for the type first. Then returns sPath joined with the file name of
    ''' the first matching item bound to the default profile, or Nothing if there is no such item.
    ''' </summary>
    Private Function GetFileNameFromTabPage(ByVal eFT As eFileTypes) As String
        Dim fileItem As CFileItem
        m_fModelForm.CheckIfTPageExists(eFT)
        For Each fileItem In colFileItems
            If (fileItem.TabPageType = eFT) And fileItem.BindToDefaultProfile Then
                GetFileNameFromTabPage = fileItem.sPath & IO.Path.GetFileName(fileItem.sFileName)
                Exit Function
            End If
        Next fileItem
        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the same match as GetFileNameFromTabPage but returns the item itself. The loop starts
    ''' at 1 because Collection indexes are one-based.
    ''' </summary>
    Friend Function GetFIFromFIType(ByVal eFT As eFileTypes) As CFileItem
        Dim cFI As CFileItem
        For idxFi As Integer = 1 To colFileItems.Count
            cFI = CType(colFileItems(idxFi), CFileItem)
            If (cFI.TabPageType = eFT) And cFI.BindToDefaultProfile Then
                Return cFI
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Removes matching items from both the collection, by their Text key, and the form's tab
    ''' control.
    ''' </summary>
    Private Sub RemoveFIOfFIType(ByVal eFT As eFileTypes)
        Dim fileItem As CFileItem
        For Each fileItem In colFileItems
            If (fileItem.TabPageType = eFT) And fileItem.BindToDefaultProfile Then
                colFileItems.Remove(fileItem.Text)
                m_fModelForm.RemovePrinezoTabFromPrinezoTabCtrl(fileItem)
                fileItem = Nothing
            End If
        Next
    End Sub
#End Region

#Region "Change Model Type"
    ''' <summary>
    ''' Maps a model type to the file type of its model file. Any other value, such as eiNone,
    ''' returns the enum's default value.
    ''' </summary>
    Public Function GetModFTFromModT(ByVal ei_ModelType As eModelTypes) As eFileTypes
        If ei_ModelType = eModelTypes.eiAMPL Then
            Return eFileTypes.eiAMPLMod
        ElseIf ei_ModelType = eModelTypes.eiLindo Then
            Return eFileTypes.eiLindo
        ElseIf ei_ModelType = eModelTypes.eiMPS Then
            Return eFileTypes.eiMPS
        ElseIf ei_ModelType = eModelTypes.eiTriplet Then
            Return eFileTypes.eiTriplet
        ElseIf ei_ModelType = eModelTypes.eiMPL Then
            Return eFileTypes.eiMPL
        End If
    End Function

    'creates a DatFileItems previously selected as Object(n), empty string if none
    Private Function GetDATFileItems(ByVal m_ColFileItems As Collection) As Object
        Dim arrDatFiles(1) As Object
        Dim fTmp As CFileItem
        Dim iDat As Integer = 0
        arrDatFiles(iDat) = ""
        For Each fTmp In m_ColFileItems
            If fTmp.TabPageIdentifier = "DAT" Then
                ReDim Preserve arrDatFiles(iDat)
                arrDatFiles(iDat) = fTmp.sPath & fTmp.sFileName
                iDat = iDat + 1
            End If
        Next fTmp
        Return arrDatFiles
    End Function

#End Region
End Class
