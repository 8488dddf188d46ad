' Handles the main window's menu, toolbar, drag-and-drop and lifecycle events, sending each one to
' an operation on the active CModel or to a helper routine of the form. Toolbar clicks are matched
' by button index to the same handlers the menus use, passing Nothing for sender and event args.
' EnablePRINEZOOpItems is the central switch for model commands: it combines the requested state
' with whether a model operation is running and with the GNU toggle, and EnablePRINEZOButtons
' moves that switch onto the UI thread. Load creates the library object, reads settings and stores
' the command-line file name; the first Activated event then opens that file and applies GNU mode.
Option Explicit On 

Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices

Imports PRINEZOEditor.Syntax
Imports PRINEZOEditor.Common
Imports PRINEZOEditor.Editor

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'settings

    'PRINEZO frontend interface


    ReadOnly Property IsAbortable() As Boolean
        Get
            ' Set once in MainForm_Load from a version comparison; read-only for everyone else.
            Return m_IsAbortable
        End Get
    End Property

    Property EnablePRINEZOOpItems() As Boolean
        Get
            ' The getter reports only the convert item, which the setter assigns straight from the
            ' value, so it returns the value last set.
            Return MIConvertModelTo.Enabled
        End Get
        Set(ByVal aValue As Boolean)
            Dim bNoModelOperates As Boolean

            ' Updates are skipped while the form is being disposed, because its menu items and
            ' buttons are being torn down.
            If Me.Disposing Then Exit Property
            MIConvertModelTo.Enabled = aValue
            MIRenameVariables.Enabled = aValue
            MIWriteDebugModel.Enabled = aValue
            ' Commands that start a model operation also require that no operation is running.
            ' This is computed once and reused for every item below.
            bNoModelOperates = Not ModelOperates()
            ToolBarButtonCkeck.Enabled = aValue And bNoModelOperates
            ToolBarButtonOptimize.Enabled = aValue And bNoModelOperates
            ToolBarButtonPrinezoParameter.Enabled = aValue And bNoModelOperates
            ' AMPL execution is also blocked while the GNU button is pushed. Example: value True,
            ' no operation running, GNU pushed gives a disabled AMPL button but an enabled GNU
            ' button.
            ToolBarButtonAMPL.Enabled = Not ToolBarButtonGNU.Pushed And aValue And bNoModelOperates
            ToolBarButtonGNU.Enabled = aValue And bNoModelOperates
            MIMOPSCheckModelSyntax.Enabled = aValue And bNoModelOperates
            MIMOPSOptimizeModel.Enabled = aValue And bNoModelOperates
            MIParamTest.Enabled = aValue And bNoModelOperates
            MIMOPSParameters.Enabled = aValue And bNoModelOperates
            MIExecuteAMPL.Enabled = Not ToolBarButtonGNU.Pushed And aValue And bNoModelOperates

            MIGNU.Enabled = aValue And bNoModelOperates
            ' Save and close items follow the requested value alone, so they stay usable while an
            ' operation runs.
            ToolBarButtonSaveModel.Enabled = aValue
            ToolBarButtonSaveModelAs.Enabled = aValue
            ToolBarButtonCloseModel.Enabled = aValue
            ToolBarButtonSaveFile.Enabled = aValue
            MISaveModel.Enabled = aValue
            MISaveFile.Enabled = aValue
            MICloseModel.Enabled = aValue

            ' The parameter button's final state overrides the earlier assignment: with an active
            ' model it is enabled exactly when that model's CurrOp is OpNone, whatever value was
            ' passed.
            If Not ActiveModel() Is Nothing Then
                ToolBarButtonPrinezoParameter.Enabled = ActiveModel.CurrOp = CurrentOp.OpNone
            End If
            bNoModelOperates = False
        End Set
    End Property


#Region " menu events "
    'EventArgs -----------------------------------

    'file
    Protected Sub NewModelMPS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MINewModelMPS.Click, MICNewModelMPS.Click
        ' This overload names the model from the running model counter, giving "Model1", "Model2"
        ' and so on.
        NewModel(eModelTypes.eiMPS)
    End Sub

    Protected Sub NewModelAMPL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MINewModelAMPL.Click, MICNewModelAMPL.Click
        NewModel(eModelTypes.eiAMPL)
    End Sub

    ''' <summary>
    ''' The context-menu MPL item is hidden by MainForm_Load when MPL is not registered.
    ''' </summary>
    Protected Sub NewModelMPL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MICNewModelMPL.Click
        NewModel(eModelTypes.eiMPL)
    End Sub


    Protected Sub NewModelTriplet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MINewModelTriplet.Click, MICNewModelTriplet.Click
        NewModel(eModelTypes.eiTriplet)
    End Sub
    ''' <summary>
    ''' Does the same as the context-menu handler above, for the main-menu MPL item.
    ''' </summary>
    Private Sub MINewModelMPL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MINewModelMPL.Click
        NewModel(eModelTypes.eiMPL)
    End Sub

    Protected Sub NewModelLindo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MINewModelLindo.Click, MICNewModelLindo.Click
        NewModel(eModelTypes.eiLindo)
    End Sub

    ''' <summary>
    ''' The model is added to Models only when OpenModel reports success. The command-line path
    ''' instead presets m_sFileNameModel and passes False.
    ''' </summary>
    Protected Sub OpenModel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MIOpenModel.Click
        Dim Model As CModel

        Model = New CModel()
        If Model.OpenModel(True) Then Models.Add(Model)
    End Sub

    Protected Sub OpenMPS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MIOpenFileMPS.Click, MICOpenMPS.Click
        ' Every open-file item passes an empty name and True; only the command-line and drop paths
        ' pass a real file name.
        OpenFile(eFileTypes.eiMPS, "", True)
    End Sub

    Protected Sub OpenAMPLMod_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MIOpenFileAMPLMod.Click, MICOpenMOD.Click
        OpenFile(eFileTypes.eiAMPLMod, "", True)
    End Sub

    Protected Sub OpenAMPLDat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MIOpenFileAMPLDat.Click, MICOpenDAT.Click
        OpenFile(eFileTypes.eiDat, "", True)
    End Sub

    Protected Sub OpenTriplet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MIOpenFileTriplet.Click, MICOpenTriplet.Click
        OpenFile(eFileTypes.eiTriplet, "", True)
    End Sub
    Private Sub MIOpenFileMPL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MIOpenFileMPL.Click
        OpenFile(eFileTypes.eiMPL, "", True)
    End Sub

    Protected Sub OpenLindo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MIOpenFileLindo.Click, MICOpenLindo.Click
        OpenFile(eFileTypes.eiLindo, "", True)
    End Sub
    Protected Sub OpenMPL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MICOpenMPL.Click
        OpenFile(eFileTypes.eiMPL, "", True)
    End Sub

    ''' <summary>
    ''' Has no Handles clause; in this code it is reached only from toolbar button 6.
    ''' </summary>
    Protected Sub OpenOther_Click(ByVal sender As Object, ByVal e As EventArgs)
        OpenFile(eFileTypes.eiOther, "", True)
    End Sub

    Protected Sub SaveModel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MISaveModel.Click
        ' Each save or edit command does nothing unless a model is active.
        If Not ModelIsActive() Then Exit Sub
        ActiveModel.SaveModel(False)
    End Sub

    Friend Sub SaveModelAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MISaveModelAs.Click
        If Not ModelIsActive() Then Exit Sub
        ActiveModel.SaveModel(True)
    End Sub

    Friend Sub SaveFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MISaveFile.Click
        ' A debug file that is the active document is saved first; if a model is also active, its
        ' active file is saved in the same click.
        If Not ActiveDebugFile() Is Nothing Then
            CType(sdManager.ActiveTabbedDocument, DebugFileForm).SaveFile(False)
        End If
        If Not ModelIsActive() Then Exit Sub
        ActiveModel.SaveActiveFile(False)
    End Sub

    Protected Sub SaveFileAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MISaveFileAs.Click
        If Not ActiveDebugFile() Is Nothing Then
            CType(sdManager.ActiveTabbedDocument, DebugFileForm).SaveFile(True)
        End If
        If Not ModelIsActive() Then Exit Sub
        ActiveModel.SaveActiveFile(True)
    End Sub


  
    Protected Sub CloseModel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MICloseModel.Click
        ' Closes only when the last activated window is exactly a ModelForm, since GetType Is does
        ' not match derived types.
        If Not m_lastActivatedWindow Is Nothing AndAlso m_lastActivatedWindow.GetType Is GetType(ModelForm) Then m_lastActivatedWindow.Close()
    End Sub

    Protected Sub CloseAllModels_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MICloseAllModels.Click
        Dim Model As CModel
        ' Each pass closes the first model in the 1-based Models collection. The loop ends only
        ' when closing a form removes its model from Models.
        While Models.Count >= 1
            Model = CType(Models.Item(1), CModel)
            ' Selected first so that the form being closed is the focused document.
            Model.ModelForm.Select()
            Model.ModelForm.Close()
        End While
    End Sub

    Private Sub MIExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MIExit.Click
        Close()
    End Sub

    'edit
    Private Sub EditUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIEditUndo.Click
        If Not ModelIsActive() Then Exit Sub
        ' Undo and Redo go through the editor's Source cast to IUndo; CType throws
        ' InvalidCastException if the source does not implement it.
        CType(ActiveModel.ActiveFileItem.PrinezoSyntaxEdit.Source, PRINEZOEditor.Editor.IUndo).Undo()
    End Sub

    Private Sub EditRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIEditRedo.Click
        If Not ModelIsActive() Then Exit Sub
        CType(ActiveModel.ActiveFileItem.PrinezoSyntaxEdit.Source, PRINEZOEditor.Editor.IUndo).Redo()
    End Sub

    Private Sub EditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIEditCopy.Click
        If Not ModelIsActive() Then Exit Sub
        ActiveModel.ActiveFileItem.PrinezoSyntaxEdit.Selection.Copy()
    End Sub

    Private Sub EditCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIEditCut.Click
        If Not ModelIsActive() Then Exit Sub
        ActiveModel.ActiveFileItem.PrinezoSyntaxEdit.Selection.Cut()
    End Sub

    Private Sub EditPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIEditPaste.Click
        If Not ModelIsActive() Then Exit Sub
        ActiveModel.ActiveFileItem.PrinezoSyntaxEdit.Selection.Paste()
    End Sub

    'view
    Private Sub ClearOutputWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIClearOutputWindow.Click
        ' The output editor is reached through fMainForm, so clearing waits until it exists.
        If fMainForm.PrinezoSyntaxEditOutput Is Nothing Then Exit Sub
        OutputClear()
    End Sub

    Private Sub ViewShowLineNumbers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIViewShowLineNumbers.Click
        'show line numbers for current window
        If Not ActiveDebugFile() Is Nothing Then
            ' When a debug file and a model are both active, both toggles run.
            ActiveDebugFile.bLineNumersVisible = Not ActiveDebugFile.bLineNumersVisible
        End If
        If Not ActiveModel() Is Nothing Then
            ActiveModel.ModelForm.ActiveFileItem.bLineNumersVisible = Not ActiveModel.ModelForm.ActiveFileItem.bLineNumersVisible
        End If
    End Sub

    Private Sub ViewShowOutputWindow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MIViewShowOutputWindow.Click
        Dim mi As MenuItem
        Dim guid As Guid
        Dim dc As TD.SandDock.DockControl

        ' The check mark decides the action. Opening looks up the dock control by a Guid stored as
        ' text in the clicked MenuItem's Tag, so sender must be that menu item.
        If MIViewShowOutputWindow.Checked Then
            dwOutput.Close()
        Else
            mi = CType(sender, MenuItem)
            guid = New Guid(CStr(mi.Tag))
            dc = sdManager.FindControl(guid)
            If Not dc Is Nothing Then dc.Open(TD.SandDock.WindowOpenMethod.OnScreenActivate)
            ' The check mark follows whether the opened control ended up collapsed.
            If Not dc Is Nothing Then MIViewShowOutputWindow.Checked = Not dc.Collapsed
        End If
    End Sub


    Private Sub ViewSemiMaximize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MISemiMaximize.Click

        Dim frmActiveModel As ModelForm
        Dim adcTmp As Array
        Dim i As Integer
        'first of all:
        'give the output window 25% of total height

        If Not dwOutput.Parent Is Nothing Then
            ' Example: a PanelMain height of 800 gives the output window's parent 200.
            dwOutput.Parent.Height = CInt(0.25 * PanelMain.Height)
        End If

        'then open all ModelForms and DebugFileForms that are closed
        'now only the opened ModelForms and DebugFileForms are dock to the documents
        'in the order they were opened. Or dock some clicked by the user
        frmActiveModel = m_lastActivatedModel

        ' Every ModelForm and DebugFileForm is opened together with the first dock control.
        adcTmp = sdManager.GetDockControls
        ' Each ModelForm and DebugFileForm among the dock controls is opened with element 0 as the
        ' target, so all of them are docked together with the first control.
        For i = 0 To adcTmp.Length - 1
            'first get all ModelForms opened
            If adcTmp(i).GetType Is GetType(ModelForm) And Not adcTmp(i) Is Nothing Then
                CType(adcTmp(i), ModelForm).OpenWith(CType(adcTmp(0), TD.SandDock.DockControl))
            End If
            'then get all DebugFileForms opened
            If adcTmp(i).GetType Is GetType(DebugFileForm) And Not adcTmp(i) Is Nothing Then
                CType(adcTmp(i), DebugFileForm).OpenWith(CType(adcTmp(0), TD.SandDock.DockControl))
            End If
        Next i
        'activate the last activated ModelForm
        If Not (frmActiveModel Is Nothing) AndAlso frmActiveModel.GetType Is GetType(ModelForm) Then
            frmActiveModel.Activate()
        End If
        adcTmp = Nothing
        frmActiveModel = Nothing
    End Sub

    'PRINEZO
    Private Sub PRINEZOCheckModelSyntax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIMOPSCheckModelSyntax.Click
        ' Syntax check and optimize both go through ExecOperation with different CurrentOp values.
        If ModelIsActive() Then ActiveModel.ExecOperation(CurrentOp.OpCheckSyntax)
    End Sub

    'windows
    Friend Sub SplitActiveModelVert(ByVal SplitModelForm As ModelForm)
        ' Used when a specific form asks to be split: the toolbar buttons show pushed only if that
        ' form also contains the focus.
        SplitModelForm.SplitVert_Click()
        ToolBarButtonSplitVert.Pushed = SplitModelForm.m_bVSplitOn And SplitModelForm.ContainsFocus
        ToolBarButtonSplitHor.Pushed = SplitModelForm.m_bHSplitOn And SplitModelForm.ContainsFocus
    End Sub
    ''' <summary>
    ''' Toolbar variant: it acts on the active model and copies its split flags to the buttons
    ''' without a focus test.
    ''' </summary>
    Friend Sub SplitActiveModelVert_Click()
        If Not ActiveModel() Is Nothing Then
            With ActiveModel.ModelForm
                .SplitVert_Click()
                ToolBarButtonSplitVert.Pushed = .m_bVSplitOn
                ToolBarButtonSplitHor.Pushed = .m_bHSplitOn
            End With
        End If
    End Sub

    Friend Sub SplitActiveModelHoriz(ByVal SplitModelForm As ModelForm)
        SplitModelForm.SplitHoriz_Click()
        ToolBarButtonSplitVert.Pushed = SplitModelForm.m_bVSplitOn And SplitModelForm.ContainsFocus
        ToolBarButtonSplitHor.Pushed = SplitModelForm.m_bHSplitOn And SplitModelForm.ContainsFocus
    End Sub

    Friend Sub SplitActiveModelHoriz_Click()
        If Not ActiveModel() Is Nothing Then
            With ActiveModel.ModelForm
                .SplitHoriz_Click()
                ToolBarButtonSplitVert.Pushed = .m_bVSplitOn
                ToolBarButtonSplitHor.Pushed = .m_bHSplitOn
            End With
        End If
    End Sub

    'PRINEZO
    Public Sub EnablePRINEZOButtons(ByVal DoEnable As Boolean)
        ' Callers off the UI thread are marshalled through the EnableHMOPSButtons delegate; Invoke
        ' waits until the UI thread has run this method again with the same value.
        If InvokeRequired Then
            Invoke(New EnableHMOPSButtons(AddressOf EnablePRINEZOButtons), New Object() {DoEnable})
            Return
        End If
        EnablePRINEZOOpItems = DoEnable
    End Sub

    Private Sub PRINEZOOptimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIMOPSOptimizeModel.Click
        If ModelIsActive() Then ActiveModel.ExecOperation(CurrentOp.OpOptimize)
    End Sub

    Private Sub MIParamTesting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIParamTest.Click
        ' Toggles the parameter-testing tab on the last activated model, not on ActiveModel.
        m_lastActivatedModel.ViewParamTestingTab = Not m_lastActivatedModel.ViewParamTestingTab
    End Sub

    Private Sub PRINEZOParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIMOPSParameters.Click
        If Not ModelIsActive() Then Exit Sub
        ActiveModel.ShowPRINEZOParameters()
    End Sub

    Private Sub ExecuteAMPL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIExecuteAMPL.Click
        If Not ModelIsActive() Then Exit Sub
        ' AMPL execution applies only to AMPL models; for any other type the click is ignored.
        If ActiveModel.ModelType <> eModelTypes.eiAMPL Then Exit Sub
        ActiveModel.ExecuteAMPL()
    End Sub

    Private Sub GNU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIGNU.Click
        ' Each state here is flipped rather than set, so the flag, check mark, AMPL item and AMPL
        ' button stay in agreement only if they agreed beforehand.
        m_bUseGNU = Not m_bUseGNU
        MIGNU.Checked = Not MIGNU.Checked
        MIExecuteAMPL.Enabled = Not MIExecuteAMPL.Enabled

        ToolBarButtonAMPL.Enabled = Not ToolBarButtonAMPL.Enabled
        ' From the toolbar (sender Nothing) the GNU button's Pushed state is left alone; from the
        ' menu it is flipped here.
        If Not (sender Is Nothing) Then ToolBarButtonGNU.Pushed = Not ToolBarButtonGNU.Pushed
    End Sub


    'tools
    Private Sub ToolsConvertModelToLindo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIConvertModelToLindo.Click
        If Not ModelIsActive() Then Exit Sub
        ' The False argument marks a plain conversion; the rename-variable handlers below pass
        ' True with the same file and format pairs.
        ConvertTo(eFileTypes.eiLindo, LanroVio.PRINEZOFileFormatType.Lindo, False)
    End Sub

    Private Sub ToolsConvertModelToMPS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIConvertModelToMPS.Click
        If Not ModelIsActive() Then Exit Sub
        ConvertTo(eFileTypes.eiMPS, LanroVio.PRINEZOFileFormatType.MPS, False)
    End Sub

    Private Sub ToolsConvertModelToTriplet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIConvertModelToTriplet.Click
        If Not ModelIsActive() Then Exit Sub
        ConvertTo(eFileTypes.eiTriplet, LanroVio.PRINEZOFileFormatType.Triplet, False)
    End Sub

    Private Sub ToolsRenameVariablesLindo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIRenameVariablesLindo.Click
        If Not ModelIsActive() Then Exit Sub
        ' Same target formats as the conversion items, with the rename flag True.
        ConvertTo(eFileTypes.eiLindo, LanroVio.PRINEZOFileFormatType.Lindo, True)
    End Sub

    Private Sub ToolsRenameVariablesMPS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIRenameVariablesMPS.Click
        If Not ModelIsActive() Then Exit Sub
        ConvertTo(eFileTypes.eiMPS, LanroVio.PRINEZOFileFormatType.MPS, True)
    End Sub

    Private Sub ToolsRenameVariablesTriplet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIRenameVariablesTriplet.Click
        If Not ModelIsActive() Then Exit Sub
        ConvertTo(eFileTypes.eiTriplet, LanroVio.PRINEZOFileFormatType.Triplet, True)
    End Sub

    Private Sub ToolsWriteDebugModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIWriteDebugModel.Click
        Dim sFile As String
        'Steps for opening a file:
        'Open the file, load the content into the code editor, parse and colorize the text, paint the text
        Dim DebugFile As New DebugFileForm()

        If Not ModelIsActive() Then Exit Sub

        sFile = Path.ChangeExtension(CType(sdManager.ActiveTabbedDocument, ModelForm).m_cModel.m_sFileNameModel, "debug.txt")

        ' WriteDebugModel returns the written path, or an empty string when nothing should be
        ' opened.
        sFile = WriteDebugModel(ActiveModel())
        If sFile <> "" Then
            'check if file is already open
            DebugFile = DebugFileFormOpened(sFile)
            If DebugFile Is Nothing Then DebugFile = New DebugFileForm()
            ' The active model's file name is passed along with the debug path.
            DebugFile.InitDebugFileForm(Me, sFile, CType(sdManager.ActiveTabbedDocument, ModelForm).m_cModel.m_sFileNameModel)
        End If

    End Sub
    Private Sub ToolsOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIToolsOptions.Click
        Dim OptForm As New OptionsForm

        ' The main form reference is set before LoadSettings, so loading can reach the main form's
        ' settings.
        OptForm.m_fMainForm = Me
        OptForm.LoadSettings()
        OptForm.ShowDialog(Me)
    End Sub

    Private Sub ToolsReportBug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIReportBug.Click
        Dim BugForm As New ReportBugForm

        ' Shown modally without an owner, unlike the options and update dialogs.
        BugForm.ShowDialog()
    End Sub

    'help

    Private Sub HelpTopics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIHelpTopics.Click
        Dim sPath As String
        ' The help file is expected in the same folder as the PRINEZO DLL.
        sPath = IO.Path.GetDirectoryName(m_sLocationOfMOPSDLL) & "\"

        ' The help path is the DLL folder plus a backslash and a fixed file name.
        Windows.Forms.Help.ShowHelp(Me, sPath & "PRINEZO_Help.chm")
    End Sub

    Private Sub HelpPRINEZOWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIHelpPRINEZOWeb.Click
        ' Without a HelpNavigator: Mono's Help ignores the navigator overloads.
        Windows.Forms.Help.ShowHelp(Me, "http://www.optimization-studio.example")
    End Sub

    Private Sub HelpUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIHelpUpdates.Click
        ' UpdateForm is a shared instance; MainForm_Load may already have run its load jobs.
        UpdateForm.ShowDialog(Me)
    End Sub

    Private Sub HelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIHelpAbout.Click
        Dim AboutBox As New AboutForm
        AboutBox.ShowDialog()
    End Sub

    'toolbar
    Private Sub ToolBarMain_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBarMain.ButtonClick

        ' Buttons are matched by their position in Buttons. Positions with no Case (5, 9, 12, 16,
        ' 22) do nothing, and inserting a button shifts every later case.
        Select Case Me.ToolBarMain.Buttons.IndexOf(e.Button)

            Case 0 'new
                ' The toolbar's "new" button always creates an AMPL model.
                NewModelAMPL_Click(Nothing, Nothing)
            Case 1 'open
                OpenModel_Click(Nothing, Nothing)
            Case 2 ' SaveModel
                SaveModel_Click(Nothing, Nothing)
            Case 3 ' SaveModelas
                SaveModelAs_Click(Nothing, Nothing)
            Case 4 'close
                CloseModel_Click(Nothing, Nothing)
            Case 6 'open file
                OpenOther_Click(Nothing, Nothing)
            Case 7 ' save file
                SaveFile_Click(Nothing, Nothing)
            Case 8 ' save file as
                SaveFileAs_Click(Nothing, Nothing)
            Case 10 'undo
                EditUndo_Click(Nothing, Nothing)
            Case 11 'redo
                EditRedo_Click(Nothing, Nothing)
            Case 13 ' semimax
                ViewSemiMaximize_Click(Nothing, Nothing)
            Case 14 'split vert
                SplitActiveModelVert_Click()
            Case 15 'split hor
                SplitActiveModelHoriz_Click()
            Case 17 ' check
                PRINEZOCheckModelSyntax_Click(Nothing, Nothing)
            Case 18 ' opt
                PRINEZOOptimize_Click(Nothing, Nothing)
            Case 19 'paramV
                PRINEZOParameters_Click(Nothing, Nothing)
            Case 20 'executeAMPL
                ExecuteAMPL_Click(Nothing, Nothing)
            Case 21 'gnu
                ' Passing Nothing tells GNU_Click not to flip the GNU button's Pushed state.
                GNU_Click(Nothing, Nothing)
            Case 23
                ToolsOptions_Click(Nothing, Nothing)
            Case 24
                HelpTopics_Click(Nothing, Nothing)
            Case 25 'report a bug
                ToolsReportBug_Click(Nothing, Nothing)
            Case 26
                HelpUpdates_Click(Nothing, Nothing)

        End Select
    End Sub

#End Region

   
    ''' <summary>
    ''' Activated fires each time the window regains focus, so every step here has to be safe to
    ''' repeat.
    ''' </summary>
    Private Sub MainForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        'for editor access

        fMainForm = Me
        'load command line parameter
        If m_sCmdLineFileName <> "" Then
            Dim sFile As String

            ' The field is cleared before opening, so the file is opened only on the first
            ' activation after Load.
            sFile = m_sCmdLineFileName
            m_sCmdLineFileName = ""
            Try
                ' Files ending in .msm open as models; the listed extensions open as files whose
                ' type comes from the name; any other extension is ignored, and any exception ends
                ' the open silently.
                Select Case Path.GetExtension(sFile).ToLower
                    Case ".msm"
                        Dim Model As CModel

                        Model = New CModel()
                        Model.m_sFileNameModel = sFile

                        ' The name is set first and False is passed, unlike the menu path, which
                        ' passes True with no name.
                        If Model.OpenModel(False) Then Models.Add(Model)
                        ViewSemiMaximize_Click(Nothing, Nothing)

                    Case ".mod", ".dat", ".trp", ".ltx", ".mps", ".mpl"
                        OpenFile(Helper.FileTypeFromFileName(sFile), sFile, True)
                        ViewSemiMaximize_Click(Nothing, Nothing)

                End Select
            Catch
            End Try
        End If
        ' A zero buffer size is replaced by the library's AMPL output buffer maximum.
        If m_iAMPLBufferMaxSize = 0 Then m_iAMPLBufferMaxSize = PRINEZOComCtrlGlobal.AMPLOutputBufferMaxSize
        ' Only GNU mode needs applying here; with m_bUseGNU False the items keep the state set by
        ' EnablePRINEZOOpItems.
        If m_bUseGNU Then
            MIGNU.Checked = True
            MIExecuteAMPL.Enabled = False
            ToolBarButtonAMPL.Enabled = False
            ToolBarButtonGNU.Pushed = True
        End If
    End Sub


    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        fMainForm = Me

        ' The output window is cleared before anything else can write to it.
        OutputClear()

        ' The library object must exist before InitPRINEZOProperties, the MPL check, the version
        ' check and MainForm_Activated use it.
        PRINEZOComCtrlGlobal = New LanroVio.PRINEZOModelClass()

        System.Windows.Forms.Application.EnableVisualStyles()

        ' Settings and the most-recently-used list are read before the library properties are
        ' initialised.
        LoadFromRegistry()
        CreateMRUMenueItems()
        BuildMenuMRUList()

        System.Threading.Thread.Sleep(100)


        InitPRINEZOProperties()
        ' A nonzero IsMPLAvailable counts as registered; that decides whether both MPL
        ' context-menu items are visible.
        IsMPLRegistered = (PRINEZOComCtrlGlobal.IsMPLAvailable <> 0)
        MICNewModelMPL.Visible = IsMPLRegistered
        MICOpenMPL.Visible = IsMPLRegistered

        ' Model commands start disabled until a model exists to act on.
        EnablePRINEZOOpItems = False
        MIViewShowOutputWindow.Checked = Me.dwOutput.Visible


        Try
            ' Compares a four-character slice of the DLL version string with a minimum version.
            ' Any exception, such as a string too short for the slice, leaves the DLL treated as
            ' abortable.
            m_IsAbortable = IsNewerVersion(sPRINEZODllAbortableMinVer, PRINEZOComCtrlGlobal.MOPSDLLVersion.Substring(6, 4))
        Catch ex As Exception
            m_IsAbortable = True
        End Try


        ' The GNU mode chosen for this session starts from the stored default; MainForm_Activated
        ' applies it to the menu and toolbar.
        m_bUseGNU = m_bUseGNUAsDefault

        'When the jobs are done, the updatechecker-form looses focus and
        'the main form get´s activated again.
        'This is leading to an endless loop if updatechecker is checking on activate, see
        'UpToDate.frm.Form_Activate
        If m_bCheckUpdates Then
            ' The update form's load jobs run here rather than on activation, so the check runs
            ' once per start.
            UpdateForm.ShowInTaskbar = True
            UpdateForm.DoLoadJobs()
        End If
        ' Read at the end of Load, so the first Activated event afterwards picks up the command
        ' line file. A name with spaces comes quoted and is taken without its quotes.
        m_sCmdLineFileName = Command().Trim(""""c)
    End Sub

    Private Sub MainForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' User settings are written back each time the main window closes.
        StoreToRegistryUser()
    End Sub


    'DRAG N DROPS

    Public Sub MainForm_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        Dim filename As String = ""

        ' A drag is accepted as a copy only when GetDDFilename can extract a file name from the
        ' data.
        If GetDDFilename(filename, e) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Public Sub MainForm_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Dim filename As String = ""

        If GetDDFilename(filename, e) Then
            ' Dropping uses the same filename extraction as DragEnter, then opens it as a file or
            ' as a new model.
            OpenFileOrNewModel(filename)
        End If
    End Sub

#Region " New Model Access "

    ''' <summary>
    ''' Overload with a caller-given name; it does not advance the model counter.
    ''' </summary>
    Private Sub NewModel(ByVal eiModelType As eModelTypes, ByVal ModelName As String)
        Dim Model As CModel

        Model = New CModel()
        Model.ModelType = eiModelType
        Model.CreateModelForm()
        Model.ModelName = ModelName
        Models.Add(Model)
    End Sub

    ''' <summary>
    ''' Opens an existing file as the model file of a new model. The model type comes from the file
    ''' type, and the name is the file name without folder or extension, so "C:\m\plan.mod" becomes
    ''' "plan".
    ''' </summary>
    Private Sub NewModel(ByVal eiFileType As eFileTypes, ByVal ModelFIsFileName As String, ByVal IsConverted As Boolean)
        Dim Model As CModel

        Model = New CModel()
        Model.ModelType = Helper.ModelTypeFromFileType(eiFileType)
        Model.CreateModelForm()
        Model.GetModelFItem.sFileName = ModelFIsFileName
        Model.GetModelFItem.LoadFile(False)
        Model.ModelName = Path.GetFileNameWithoutExtension(ModelFIsFileName)
        Models.Add(Model)

    End Sub

    Private Sub NewModel(ByVal eiModelType As eModelTypes)
        Dim Model As CModel

        Model = New CModel()
        Model.ModelType = eiModelType
        Model.CreateModelForm()
        ' Example: with m_NextModelNumber at 3 the model is named "Model3" and the counter becomes
        ' 4.
        Model.ModelName = "Model" & m_NextModelNumber.ToString
        m_NextModelNumber += 1
        Models.Add(Model)
        ' The test-parameter tab page is given its owning model only after the model has been
        ' added to Models.
        Model.ModelForm.m_fPrinezoTestParamsTabPage.ModelOwner = Model
    End Sub
#End Region
End Class
