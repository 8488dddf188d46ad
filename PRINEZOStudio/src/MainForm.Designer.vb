Option Strict On
Option Explicit On 

Partial Public Class MainForm
       Inherits System.Windows.Forms.Form


       <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
           Me.components = New System.ComponentModel.Container
           Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
           Me.StatusBar1 = New System.Windows.Forms.StatusBar
           Me.SBPLine = New System.Windows.Forms.StatusBarPanel
           Me.SBPCol = New System.Windows.Forms.StatusBarPanel
           Me.SBPFileName = New System.Windows.Forms.StatusBarPanel
           Me.MainMenu = New System.Windows.Forms.MainMenu(Me.components)
           Me.MIFile = New System.Windows.Forms.MenuItem
           Me.MINewModel = New System.Windows.Forms.MenuItem
           Me.MINewModelMPS = New System.Windows.Forms.MenuItem
           Me.MINewModelAMPL = New System.Windows.Forms.MenuItem
           Me.MINewModelTriplet = New System.Windows.Forms.MenuItem
           Me.MINewModelLindo = New System.Windows.Forms.MenuItem
           Me.MINewModelMPL = New System.Windows.Forms.MenuItem
           Me.MISeparator1 = New System.Windows.Forms.MenuItem
           Me.MIOpenModel = New System.Windows.Forms.MenuItem
           Me.MenuItemOpenFile = New System.Windows.Forms.MenuItem
           Me.MIOpenFileMPS = New System.Windows.Forms.MenuItem
           Me.MIOpenFileAMPLMod = New System.Windows.Forms.MenuItem
           Me.MIOpenFileAMPLDat = New System.Windows.Forms.MenuItem
           Me.MIOpenFileTriplet = New System.Windows.Forms.MenuItem
           Me.MIOpenFileLindo = New System.Windows.Forms.MenuItem
           Me.MIOpenFileMPL = New System.Windows.Forms.MenuItem
           Me.MISeparator2 = New System.Windows.Forms.MenuItem
           Me.MISaveModel = New System.Windows.Forms.MenuItem
           Me.MISaveModelAs = New System.Windows.Forms.MenuItem
           Me.MISaveFile = New System.Windows.Forms.MenuItem
           Me.MISaveFileAs = New System.Windows.Forms.MenuItem
           Me.MISeparator3 = New System.Windows.Forms.MenuItem
           Me.MICloseModel = New System.Windows.Forms.MenuItem
           Me.MICloseAllModels = New System.Windows.Forms.MenuItem
           Me.MenuItem2 = New System.Windows.Forms.MenuItem
           Me.MIExit = New System.Windows.Forms.MenuItem
           Me.MenuItem3 = New System.Windows.Forms.MenuItem
           Me.MIEdit = New System.Windows.Forms.MenuItem
           Me.MIEditUndo = New System.Windows.Forms.MenuItem
           Me.MIEditRedo = New System.Windows.Forms.MenuItem
           Me.MISeparator4 = New System.Windows.Forms.MenuItem
           Me.MIEditCut = New System.Windows.Forms.MenuItem
           Me.MIEditCopy = New System.Windows.Forms.MenuItem
           Me.MIEditPaste = New System.Windows.Forms.MenuItem
           Me.MIView = New System.Windows.Forms.MenuItem
           Me.MIViewShowOutputWindow = New System.Windows.Forms.MenuItem
           Me.MIClearOutputWindow = New System.Windows.Forms.MenuItem
           Me.MISeparator5 = New System.Windows.Forms.MenuItem
           Me.MISemiMaximize = New System.Windows.Forms.MenuItem
           Me.MenuItem1 = New System.Windows.Forms.MenuItem
           Me.MIViewShowLineNumbers = New System.Windows.Forms.MenuItem
           Me.MIMOPS = New System.Windows.Forms.MenuItem
           Me.MIMOPSCheckModelSyntax = New System.Windows.Forms.MenuItem
           Me.MIMOPSOptimizeModel = New System.Windows.Forms.MenuItem
           Me.MIParamTest = New System.Windows.Forms.MenuItem
           Me.MIMOPSParameters = New System.Windows.Forms.MenuItem
           Me.MIExecuteAMPL = New System.Windows.Forms.MenuItem
           Me.MIGNU = New System.Windows.Forms.MenuItem
           Me.MITools = New System.Windows.Forms.MenuItem
           Me.MIConvertModelTo = New System.Windows.Forms.MenuItem
           Me.MIConvertModelToMPS = New System.Windows.Forms.MenuItem
           Me.MIConvertModelToTriplet = New System.Windows.Forms.MenuItem
           Me.MIConvertModelToLindo = New System.Windows.Forms.MenuItem
           Me.MIRenameVariables = New System.Windows.Forms.MenuItem
           Me.MIRenameVariablesMPS = New System.Windows.Forms.MenuItem
           Me.MIRenameVariablesTriplet = New System.Windows.Forms.MenuItem
           Me.MIRenameVariablesLindo = New System.Windows.Forms.MenuItem
           Me.MIWriteDebugModel = New System.Windows.Forms.MenuItem
           Me.MIReportBug = New System.Windows.Forms.MenuItem
           Me.MIToolsOptions = New System.Windows.Forms.MenuItem
           Me.MIHelp = New System.Windows.Forms.MenuItem
           Me.MIHelpTopics = New System.Windows.Forms.MenuItem
           Me.MIHelpPRINEZOWeb = New System.Windows.Forms.MenuItem
           Me.MenuItem6 = New System.Windows.Forms.MenuItem
           Me.MIHelpUpdates = New System.Windows.Forms.MenuItem
           Me.MenuItem4 = New System.Windows.Forms.MenuItem
           Me.MIHelpAbout = New System.Windows.Forms.MenuItem
           Me.SFDialog = New System.Windows.Forms.SaveFileDialog
           Me.OFDialog = New System.Windows.Forms.OpenFileDialog
           Me.ToolBarMain = New System.Windows.Forms.ToolBar
           Me.ToolBarButtonNewModel = New System.Windows.Forms.ToolBarButton
           Me.ContextMenuNewModel = New System.Windows.Forms.ContextMenu
           Me.MICNewModelMPS = New System.Windows.Forms.MenuItem
           Me.MICNewModelAMPL = New System.Windows.Forms.MenuItem
           Me.MICNewModelTriplet = New System.Windows.Forms.MenuItem
           Me.MICNewModelLindo = New System.Windows.Forms.MenuItem
           Me.MICNewModelMPL = New System.Windows.Forms.MenuItem
           Me.ToolBarButtonOpenModel = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonSaveModel = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonSaveModelAs = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonCloseModel = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonSep1 = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonOpenFile = New System.Windows.Forms.ToolBarButton
           Me.ContextMenuOpenFile = New System.Windows.Forms.ContextMenu
           Me.MICOpenMPS = New System.Windows.Forms.MenuItem
           Me.MICOpenMOD = New System.Windows.Forms.MenuItem
           Me.MICOpenDAT = New System.Windows.Forms.MenuItem
           Me.MICOpenTriplet = New System.Windows.Forms.MenuItem
           Me.MICOpenLindo = New System.Windows.Forms.MenuItem
           Me.MICOpenMPL = New System.Windows.Forms.MenuItem
           Me.ToolBarButtonSaveFile = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonSaveFileAs = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonSep2 = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonUndo = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonRedo = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonSep3 = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonSemi = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonSplitVert = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonSplitHor = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonSep4 = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonCkeck = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonOptimize = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonPrinezoParameter = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonAMPL = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonGNU = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonSep5 = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonSettings = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonHelp = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonReportBug = New System.Windows.Forms.ToolBarButton
           Me.ToolBarButtonUpdate = New System.Windows.Forms.ToolBarButton
           Me.ILToolbarIcons32 = New System.Windows.Forms.ImageList(Me.components)
           Me.sdManager = New TD.SandDock.SandDockManager
           Me.PanelMain = New System.Windows.Forms.Panel
           Me.dcOutput = New TD.SandDock.DockContainer
           Me.dwOutput = New TD.SandDock.DockableWindow
           Me.PrinezoSyntaxEditOutput = New PRINEZOEditor.Editor.SyntaxEdit(Me.components)
           Me.ILModelIcons = New System.Windows.Forms.ImageList(Me.components)
           Me.MICWindowFloat = New System.Windows.Forms.ToolStripMenuItem
           Me.MICWindowDock = New System.Windows.Forms.ToolStripMenuItem
           Me.MICWindowAutoHide = New System.Windows.Forms.ToolStripMenuItem
           Me.toolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
           Me.MICWindowClose = New System.Windows.Forms.ToolStripMenuItem
           Me.ContextMenuDockCtrls = New System.Windows.Forms.ContextMenuStrip(Me.components)
           Me.MICWindowNewHorizontalTabGroup = New System.Windows.Forms.ToolStripMenuItem
           Me.MICWindowNewVerticalTabGroup = New System.Windows.Forms.ToolStripMenuItem
           CType(Me.SBPLine, System.ComponentModel.ISupportInitialize).BeginInit()
           CType(Me.SBPCol, System.ComponentModel.ISupportInitialize).BeginInit()
           CType(Me.SBPFileName, System.ComponentModel.ISupportInitialize).BeginInit()
           Me.PanelMain.SuspendLayout()
           Me.dcOutput.SuspendLayout()
           Me.dwOutput.SuspendLayout()
           Me.ContextMenuDockCtrls.SuspendLayout()
           Me.SuspendLayout()
           '
           'StatusBar1
           '
           Me.StatusBar1.Location = New System.Drawing.Point(0, 374)
           Me.StatusBar1.Name = "StatusBar1"
           Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.SBPLine, Me.SBPCol, Me.SBPFileName})
           Me.StatusBar1.ShowPanels = True
           Me.StatusBar1.Size = New System.Drawing.Size(926, 22)
           Me.StatusBar1.TabIndex = 1
           '
           'SBPLine
           '
           Me.SBPLine.Name = "SBPLine"
           Me.SBPLine.Width = 65
           '
           'SBPCol
           '
           Me.SBPCol.Name = "SBPCol"
           Me.SBPCol.Width = 65
           '
           'SBPFileName
           '
           Me.SBPFileName.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
           Me.SBPFileName.Name = "SBPFileName"
           Me.SBPFileName.Width = 779
           '
           'MainMenu
           '
           Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MIFile, Me.MIEdit, Me.MIView, Me.MIMOPS, Me.MITools, Me.MIHelp})
           '
           'MIFile
           '
           Me.MIFile.Index = 0
           Me.MIFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MINewModel, Me.MISeparator1, Me.MIOpenModel, Me.MenuItemOpenFile, Me.MISeparator2, Me.MISaveModel, Me.MISaveModelAs, Me.MISaveFile, Me.MISaveFileAs, Me.MISeparator3, Me.MICloseModel, Me.MICloseAllModels, Me.MenuItem2, Me.MIExit, Me.MenuItem3})
           Me.MIFile.Text = "File"
           '
           'MINewModel
           '
           Me.MINewModel.Index = 0
           Me.MINewModel.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MINewModelMPS, Me.MINewModelAMPL, Me.MINewModelTriplet, Me.MINewModelLindo, Me.MINewModelMPL})
           Me.MINewModel.Text = "New Model"
           '
           'MINewModelMPS
           '
           Me.MINewModelMPS.Index = 0
           Me.MINewModelMPS.Text = "MPS"
           '
           'MINewModelAMPL
           '
           Me.MINewModelAMPL.Index = 1
           Me.MINewModelAMPL.Text = "AMPL"
           '
           'MINewModelTriplet
           '
           Me.MINewModelTriplet.Index = 2
           Me.MINewModelTriplet.Text = "Triplet"
           '
           'MINewModelLindo
           '
           Me.MINewModelLindo.Index = 3
           Me.MINewModelLindo.Text = "Lindo"
           '
           'MINewModelMPL
           '
           Me.MINewModelMPL.Index = 4
           Me.MINewModelMPL.Text = "MPL"
           '
           'MISeparator1
           '
           Me.MISeparator1.Index = 1
           Me.MISeparator1.Text = "-"
           '
           'MIOpenModel
           '
           Me.MIOpenModel.Index = 2
           Me.MIOpenModel.Shortcut = System.Windows.Forms.Shortcut.CtrlO
           Me.MIOpenModel.Text = "Open Model ..."
           '
           'MenuItemOpenFile
           '
           Me.MenuItemOpenFile.Index = 3
           Me.MenuItemOpenFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MIOpenFileMPS, Me.MIOpenFileAMPLMod, Me.MIOpenFileAMPLDat, Me.MIOpenFileTriplet, Me.MIOpenFileLindo, Me.MIOpenFileMPL})
           Me.MenuItemOpenFile.Text = "Open File"
           '
           'MIOpenFileMPS
           '
           Me.MIOpenFileMPS.Index = 0
           Me.MIOpenFileMPS.Text = "MPS"
           '
           'MIOpenFileAMPLMod
           '
           Me.MIOpenFileAMPLMod.Index = 1
           Me.MIOpenFileAMPLMod.Text = "AMPL.Mod"
           '
           'MIOpenFileAMPLDat
           '
           Me.MIOpenFileAMPLDat.Index = 2
           Me.MIOpenFileAMPLDat.Text = "Data File"
           '
           'MIOpenFileTriplet
           '
           Me.MIOpenFileTriplet.Index = 3
           Me.MIOpenFileTriplet.Text = "Triplet"
           '
           'MIOpenFileLindo
           '
           Me.MIOpenFileLindo.Index = 4
           Me.MIOpenFileLindo.Text = "Lindo"
           '
           'MIOpenFileMPL
           '
           Me.MIOpenFileMPL.Index = 5
           Me.MIOpenFileMPL.Text = "MPL"
           '
           'MISeparator2
           '
           Me.MISeparator2.Index = 4
           Me.MISeparator2.Text = "-"
           '
           'MISaveModel
           '
           Me.MISaveModel.Index = 5
           Me.MISaveModel.Shortcut = System.Windows.Forms.Shortcut.CtrlS
           Me.MISaveModel.Text = "Save Model"
           '
           'MISaveModelAs
           '
           Me.MISaveModelAs.Index = 6
           Me.MISaveModelAs.Text = "Save Model As.."
           '
           'MISaveFile
           '
           Me.MISaveFile.Index = 7
           Me.MISaveFile.Text = "Save File"
           '
           'MISaveFileAs
           '
           Me.MISaveFileAs.Index = 8
           Me.MISaveFileAs.Text = "Save File As..."
           '
           'MISeparator3
           '
           Me.MISeparator3.Index = 9
           Me.MISeparator3.Text = "-"
           '
           'MICloseModel
           '
           Me.MICloseModel.Index = 10
           Me.MICloseModel.Text = "Close Model"
           '
           'MICloseAllModels
           '
           Me.MICloseAllModels.Index = 11
           Me.MICloseAllModels.Text = "Close All Models"
           '
           'MenuItem2
           '
           Me.MenuItem2.Index = 12
           Me.MenuItem2.Text = "-"
           '
           'MIExit
           '
           Me.MIExit.Index = 13
           Me.MIExit.Text = "Exit"
           '
           'MenuItem3
           '
           Me.MenuItem3.Index = 14
           Me.MenuItem3.Text = "-"
           '
           'MIEdit
           '
           Me.MIEdit.Index = 1
           Me.MIEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MIEditUndo, Me.MIEditRedo, Me.MISeparator4, Me.MIEditCut, Me.MIEditCopy, Me.MIEditPaste})
           Me.MIEdit.Text = "Edit"
           '
           'MIEditUndo
           '
           Me.MIEditUndo.Index = 0
           Me.MIEditUndo.Text = "Undo"
           '
           'MIEditRedo
           '
           Me.MIEditRedo.Index = 1
           Me.MIEditRedo.Text = "Redo"
           '
           'MISeparator4
           '
           Me.MISeparator4.Index = 2
           Me.MISeparator4.Text = "-"
           '
           'MIEditCut
           '
           Me.MIEditCut.Index = 3
           Me.MIEditCut.Text = "Cut"
           '
           'MIEditCopy
           '
           Me.MIEditCopy.Index = 4
           Me.MIEditCopy.Text = "Copy"
           '
           'MIEditPaste
           '
           Me.MIEditPaste.Index = 5
           Me.MIEditPaste.Text = "Paste"
           '
           'MIView
           '
           Me.MIView.Index = 2
           Me.MIView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MIViewShowOutputWindow, Me.MIClearOutputWindow, Me.MISeparator5, Me.MISemiMaximize, Me.MenuItem1, Me.MIViewShowLineNumbers})
           Me.MIView.Text = "View"
           '
           'MIViewShowOutputWindow
           '
           Me.MIViewShowOutputWindow.Index = 0
           Me.MIViewShowOutputWindow.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftO
           Me.MIViewShowOutputWindow.Tag = "ca8fa1d3-5e9c-463b-b815-0fda4ca1ebea"
           Me.MIViewShowOutputWindow.Text = "Show Output Window"
           '
           'MIClearOutputWindow
           '
           Me.MIClearOutputWindow.Index = 1
           Me.MIClearOutputWindow.Text = "Clear Output Window"
           '
           'MISeparator5
           '
           Me.MISeparator5.Index = 2
           Me.MISeparator5.Text = "-"
           '
           'MISemiMaximize
           '
           Me.MISemiMaximize.Index = 3
           Me.MISemiMaximize.Text = "Semi-Maximize Model Window"
           '
           'MenuItem1
           '
           Me.MenuItem1.Index = 4
           Me.MenuItem1.Text = "-"
           '
           'MIViewShowLineNumbers
           '
           Me.MIViewShowLineNumbers.Index = 5
           Me.MIViewShowLineNumbers.Text = "Show Line Numbers"
           '
           'MIMOPS
           '
           Me.MIMOPS.Index = 3
           Me.MIMOPS.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MIMOPSCheckModelSyntax, Me.MIMOPSOptimizeModel, Me.MIParamTest, Me.MIMOPSParameters, Me.MIExecuteAMPL, Me.MIGNU})
           Me.MIMOPS.Text = "PRINEZO"
           '
           'MIMOPSCheckModelSyntax
           '
           Me.MIMOPSCheckModelSyntax.Index = 0
           Me.MIMOPSCheckModelSyntax.Shortcut = System.Windows.Forms.Shortcut.ShiftF5
           Me.MIMOPSCheckModelSyntax.Text = "Check Model Syntax"
           '
           'MIMOPSOptimizeModel
           '
           Me.MIMOPSOptimizeModel.Index = 1
           Me.MIMOPSOptimizeModel.Shortcut = System.Windows.Forms.Shortcut.F5
           Me.MIMOPSOptimizeModel.Text = "Optimize Model"
           '
           'MIParamTest
           '
           Me.MIParamTest.Index = 2
           Me.MIParamTest.Text = "Parameter Test"
           '
           'MIMOPSParameters
           '
           Me.MIMOPSParameters.Index = 3
           Me.MIMOPSParameters.RadioCheck = True
           Me.MIMOPSParameters.Text = "PRINEZO Parameters"
           '
           'MIExecuteAMPL
           '
           Me.MIExecuteAMPL.Index = 4
           Me.MIExecuteAMPL.Text = "Execute AMPL"
           '
           'MIGNU
           '
           Me.MIGNU.Index = 5
           Me.MIGNU.Text = "Use GNU MathProg"
           '
           'MITools
           '
           Me.MITools.Index = 4
           Me.MITools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MIConvertModelTo, Me.MIRenameVariables, Me.MIWriteDebugModel, Me.MIReportBug, Me.MIToolsOptions})
           Me.MITools.Text = "Tools"
           '
           'MIConvertModelTo
           '
           Me.MIConvertModelTo.Index = 0
           Me.MIConvertModelTo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MIConvertModelToMPS, Me.MIConvertModelToTriplet, Me.MIConvertModelToLindo})
           Me.MIConvertModelTo.Text = "Convert Model to"
           '
           'MIConvertModelToMPS
           '
           Me.MIConvertModelToMPS.Index = 0
           Me.MIConvertModelToMPS.Text = "MPS"
           '
           'MIConvertModelToTriplet
           '
           Me.MIConvertModelToTriplet.Index = 1
           Me.MIConvertModelToTriplet.Text = "Triplet"
           '
           'MIConvertModelToLindo
           '
           Me.MIConvertModelToLindo.Index = 2
           Me.MIConvertModelToLindo.Text = "Lindo"
           '
           'MIRenameVariables
           '
           Me.MIRenameVariables.Index = 1
           Me.MIRenameVariables.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MIRenameVariablesMPS, Me.MIRenameVariablesTriplet, Me.MIRenameVariablesLindo})
           Me.MIRenameVariables.Text = "Rename Variables and Convert to"
           '
           'MIRenameVariablesMPS
           '
           Me.MIRenameVariablesMPS.Index = 0
           Me.MIRenameVariablesMPS.Text = "MPS"
           '
           'MIRenameVariablesTriplet
           '
           Me.MIRenameVariablesTriplet.Index = 1
           Me.MIRenameVariablesTriplet.Text = "Triplet"
           '
           'MIRenameVariablesLindo
           '
           Me.MIRenameVariablesLindo.Index = 2
           Me.MIRenameVariablesLindo.Text = "Lindo"
           '
           'MIWriteDebugModel
           '
           Me.MIWriteDebugModel.Index = 2
           Me.MIWriteDebugModel.Text = "Write Debug Model File"
           '
           'MIReportBug
           '
           Me.MIReportBug.Index = 3
           Me.MIReportBug.Text = "Report Bug"
           '
           'MIToolsOptions
           '
           Me.MIToolsOptions.Index = 4
           Me.MIToolsOptions.Text = "Options..."
           '
           'MIHelp
           '
           Me.MIHelp.Index = 5
           Me.MIHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MIHelpTopics, Me.MIHelpPRINEZOWeb, Me.MenuItem6, Me.MIHelpUpdates, Me.MenuItem4, Me.MIHelpAbout})
           Me.MIHelp.Text = "Help"
           '
           'MIHelpTopics
           '
           Me.MIHelpTopics.Index = 0
           Me.MIHelpTopics.Text = "Help Topics"
           '
           'MIHelpPRINEZOWeb
           '
           Me.MIHelpPRINEZOWeb.Index = 1
           Me.MIHelpPRINEZOWeb.Text = "PRINEZO on the Web"
           '
           'MenuItem6
           '
           Me.MenuItem6.Index = 2
           Me.MenuItem6.Text = "-"
           '
           'MIHelpUpdates
           '
           Me.MIHelpUpdates.Index = 3
           Me.MIHelpUpdates.Text = "Check for Updates"
           '
           'MenuItem4
           '
           Me.MenuItem4.Index = 4
           Me.MenuItem4.Text = "-"
           '
           'MIHelpAbout
           '
           Me.MIHelpAbout.Index = 5
           Me.MIHelpAbout.Text = "About PRINEZO Studio"
           '
           'ToolBarMain
           '
           Me.ToolBarMain.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
           Me.ToolBarMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButtonNewModel, Me.ToolBarButtonOpenModel, Me.ToolBarButtonSaveModel, Me.ToolBarButtonSaveModelAs, Me.ToolBarButtonCloseModel, Me.ToolBarButtonSep1, Me.ToolBarButtonOpenFile, Me.ToolBarButtonSaveFile, Me.ToolBarButtonSaveFileAs, Me.ToolBarButtonSep2, Me.ToolBarButtonUndo, Me.ToolBarButtonRedo, Me.ToolBarButtonSep3, Me.ToolBarButtonSemi, Me.ToolBarButtonSplitVert, Me.ToolBarButtonSplitHor, Me.ToolBarButtonSep4, Me.ToolBarButtonCkeck, Me.ToolBarButtonOptimize, Me.ToolBarButtonPrinezoParameter, Me.ToolBarButtonAMPL, Me.ToolBarButtonGNU, Me.ToolBarButtonSep5, Me.ToolBarButtonSettings, Me.ToolBarButtonHelp, Me.ToolBarButtonReportBug, Me.ToolBarButtonUpdate})
           Me.ToolBarMain.ButtonSize = New System.Drawing.Size(39, 38)
           Me.ToolBarMain.DropDownArrows = True
           Me.ToolBarMain.ImageList = Me.ILToolbarIcons32
           Me.ToolBarMain.Location = New System.Drawing.Point(0, 0)
           Me.ToolBarMain.Name = "ToolBarMain"
           Me.ToolBarMain.ShowToolTips = True
           Me.ToolBarMain.Size = New System.Drawing.Size(926, 44)
           Me.ToolBarMain.TabIndex = 5
           Me.ToolBarMain.Wrappable = False
           '
           'ToolBarButtonNewModel
           '
           Me.ToolBarButtonNewModel.DropDownMenu = Me.ContextMenuNewModel
           Me.ToolBarButtonNewModel.ImageIndex = 0
           Me.ToolBarButtonNewModel.Name = "ToolBarButtonNewModel"
           Me.ToolBarButtonNewModel.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
           Me.ToolBarButtonNewModel.ToolTipText = "New Model"
           '
           'ContextMenuNewModel
           '
           Me.ContextMenuNewModel.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MICNewModelMPS, Me.MICNewModelAMPL, Me.MICNewModelTriplet, Me.MICNewModelLindo, Me.MICNewModelMPL})
           '
           'MICNewModelMPS
           '
           Me.MICNewModelMPS.Index = 0
           Me.MICNewModelMPS.Text = "MPS"
           '
           'MICNewModelAMPL
           '
           Me.MICNewModelAMPL.Index = 1
           Me.MICNewModelAMPL.Text = "AMPL"
           '
           'MICNewModelTriplet
           '
           Me.MICNewModelTriplet.Index = 2
           Me.MICNewModelTriplet.Text = "Triplet"
           '
           'MICNewModelLindo
           '
           Me.MICNewModelLindo.Index = 3
           Me.MICNewModelLindo.Text = "Lindo"
           '
           'MICNewModelMPL
           '
           Me.MICNewModelMPL.Index = 4
           Me.MICNewModelMPL.Text = "MPL"
           '
           'ToolBarButtonOpenModel
           '
           Me.ToolBarButtonOpenModel.ImageIndex = 1
           Me.ToolBarButtonOpenModel.Name = "ToolBarButtonOpenModel"
           Me.ToolBarButtonOpenModel.ToolTipText = "Open Model"
           '
           'ToolBarButtonSaveModel
           '
           Me.ToolBarButtonSaveModel.ImageIndex = 2
           Me.ToolBarButtonSaveModel.Name = "ToolBarButtonSaveModel"
           Me.ToolBarButtonSaveModel.ToolTipText = "Save Model"
           '
           'ToolBarButtonSaveModelAs
           '
           Me.ToolBarButtonSaveModelAs.ImageIndex = 3
           Me.ToolBarButtonSaveModelAs.Name = "ToolBarButtonSaveModelAs"
           Me.ToolBarButtonSaveModelAs.ToolTipText = "Save Model As..."
           '
           'ToolBarButtonCloseModel
           '
           Me.ToolBarButtonCloseModel.ImageIndex = 4
           Me.ToolBarButtonCloseModel.Name = "ToolBarButtonCloseModel"
           Me.ToolBarButtonCloseModel.ToolTipText = "Close Model"
           '
           'ToolBarButtonSep1
           '
           Me.ToolBarButtonSep1.Name = "ToolBarButtonSep1"
           Me.ToolBarButtonSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
           '
           'ToolBarButtonOpenFile
           '
           Me.ToolBarButtonOpenFile.DropDownMenu = Me.ContextMenuOpenFile
           Me.ToolBarButtonOpenFile.ImageIndex = 5
           Me.ToolBarButtonOpenFile.Name = "ToolBarButtonOpenFile"
           Me.ToolBarButtonOpenFile.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
           Me.ToolBarButtonOpenFile.ToolTipText = "Open File"
           '
           'ContextMenuOpenFile
           '
           Me.ContextMenuOpenFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MICOpenMPS, Me.MICOpenMOD, Me.MICOpenDAT, Me.MICOpenTriplet, Me.MICOpenLindo, Me.MICOpenMPL})
           '
           'MICOpenMPS
           '
           Me.MICOpenMPS.Index = 0
           Me.MICOpenMPS.Text = "MPS"
           '
           'MICOpenMOD
           '
           Me.MICOpenMOD.Index = 1
           Me.MICOpenMOD.Text = "AMPL.Mod"
           '
           'MICOpenDAT
           '
           Me.MICOpenDAT.Index = 2
           Me.MICOpenDAT.Text = "Data File"
           '
           'MICOpenTriplet
           '
           Me.MICOpenTriplet.Index = 3
           Me.MICOpenTriplet.Text = "Triplet"
           '
           'MICOpenLindo
           '
           Me.MICOpenLindo.Index = 4
           Me.MICOpenLindo.Text = "Lindo"
           '
           'MICOpenMPL
           '
           Me.MICOpenMPL.Index = 5
           Me.MICOpenMPL.Text = "MPL"
           '
           'ToolBarButtonSaveFile
           '
           Me.ToolBarButtonSaveFile.ImageIndex = 6
           Me.ToolBarButtonSaveFile.Name = "ToolBarButtonSaveFile"
           Me.ToolBarButtonSaveFile.ToolTipText = "Save File"
           '
           'ToolBarButtonSaveFileAs
           '
           Me.ToolBarButtonSaveFileAs.ImageIndex = 7
           Me.ToolBarButtonSaveFileAs.Name = "ToolBarButtonSaveFileAs"
           Me.ToolBarButtonSaveFileAs.ToolTipText = "Save File As..."
           '
           'ToolBarButtonSep2
           '
           Me.ToolBarButtonSep2.Name = "ToolBarButtonSep2"
           Me.ToolBarButtonSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
           '
           'ToolBarButtonUndo
           '
           Me.ToolBarButtonUndo.ImageIndex = 8
           Me.ToolBarButtonUndo.Name = "ToolBarButtonUndo"
           Me.ToolBarButtonUndo.ToolTipText = "Undo"
           '
           'ToolBarButtonRedo
           '
           Me.ToolBarButtonRedo.ImageIndex = 9
           Me.ToolBarButtonRedo.Name = "ToolBarButtonRedo"
           Me.ToolBarButtonRedo.ToolTipText = "Redo"
           '
           'ToolBarButtonSep3
           '
           Me.ToolBarButtonSep3.Name = "ToolBarButtonSep3"
           Me.ToolBarButtonSep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
           '
           'ToolBarButtonSemi
           '
           Me.ToolBarButtonSemi.ImageIndex = 10
           Me.ToolBarButtonSemi.Name = "ToolBarButtonSemi"
           Me.ToolBarButtonSemi.ToolTipText = "Semi-maximize Model Window"
           '
           'ToolBarButtonSplitVert
           '
           Me.ToolBarButtonSplitVert.ImageIndex = 21
           Me.ToolBarButtonSplitVert.Name = "ToolBarButtonSplitVert"
           Me.ToolBarButtonSplitVert.ToolTipText = "Split Tabs Vertical"
           '
           'ToolBarButtonSplitHor
           '
           Me.ToolBarButtonSplitHor.ImageIndex = 20
           Me.ToolBarButtonSplitHor.Name = "ToolBarButtonSplitHor"
           Me.ToolBarButtonSplitHor.ToolTipText = "Split Tabs Horizontal"
           '
           'ToolBarButtonSep4
           '
           Me.ToolBarButtonSep4.Name = "ToolBarButtonSep4"
           Me.ToolBarButtonSep4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
           '
           'ToolBarButtonCkeck
           '
           Me.ToolBarButtonCkeck.ImageIndex = 11
           Me.ToolBarButtonCkeck.Name = "ToolBarButtonCkeck"
           Me.ToolBarButtonCkeck.ToolTipText = "Check Model Syntax"
           '
           'ToolBarButtonOptimize
           '
           Me.ToolBarButtonOptimize.ImageIndex = 12
           Me.ToolBarButtonOptimize.Name = "ToolBarButtonOptimize"
           Me.ToolBarButtonOptimize.ToolTipText = "Optimize Model"
           '
           'ToolBarButtonPrinezoParameter
           '
           Me.ToolBarButtonPrinezoParameter.ImageIndex = 13
           Me.ToolBarButtonPrinezoParameter.Name = "ToolBarButtonPrinezoParameter"
           Me.ToolBarButtonPrinezoParameter.ToolTipText = "Set Prinezo Parameters"
           '
           'ToolBarButtonAMPL
           '
           Me.ToolBarButtonAMPL.ImageIndex = 14
           Me.ToolBarButtonAMPL.Name = "ToolBarButtonAMPL"
           Me.ToolBarButtonAMPL.ToolTipText = "Execute AMPL"
           '
           'ToolBarButtonGNU
           '
           Me.ToolBarButtonGNU.ImageIndex = 15
           Me.ToolBarButtonGNU.Name = "ToolBarButtonGNU"
           Me.ToolBarButtonGNU.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
           Me.ToolBarButtonGNU.ToolTipText = "Use GNU MathProg"
           '
           'ToolBarButtonSep5
           '
           Me.ToolBarButtonSep5.Name = "ToolBarButtonSep5"
           Me.ToolBarButtonSep5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
           '
           'ToolBarButtonSettings
           '
           Me.ToolBarButtonSettings.ImageIndex = 16
           Me.ToolBarButtonSettings.Name = "ToolBarButtonSettings"
           Me.ToolBarButtonSettings.ToolTipText = "PRINEZO Studio Settings"
           '
           'ToolBarButtonHelp
           '
           Me.ToolBarButtonHelp.ImageIndex = 17
           Me.ToolBarButtonHelp.Name = "ToolBarButtonHelp"
           Me.ToolBarButtonHelp.ToolTipText = "Help"
           '
           'ToolBarButtonReportBug
           '
           Me.ToolBarButtonReportBug.ImageIndex = 18
           Me.ToolBarButtonReportBug.Name = "ToolBarButtonReportBug"
           Me.ToolBarButtonReportBug.ToolTipText = "Report Bug"
           '
           'ToolBarButtonUpdate
           '
           Me.ToolBarButtonUpdate.ImageIndex = 19
           Me.ToolBarButtonUpdate.Name = "ToolBarButtonUpdate"
           Me.ToolBarButtonUpdate.ToolTipText = "Check for Updates"
           '
           'ILToolbarIcons32
           '
           Me.ILToolbarIcons32.ImageStream = CType(resources.GetObject("ILToolbarIcons32.ImageStream"), System.Windows.Forms.ImageListStreamer)
           Me.ILToolbarIcons32.TransparentColor = System.Drawing.Color.Transparent
           Me.ILToolbarIcons32.Images.SetKeyName(0, "")
           Me.ILToolbarIcons32.Images.SetKeyName(1, "")
           Me.ILToolbarIcons32.Images.SetKeyName(2, "")
           Me.ILToolbarIcons32.Images.SetKeyName(3, "")
           Me.ILToolbarIcons32.Images.SetKeyName(4, "")
           Me.ILToolbarIcons32.Images.SetKeyName(5, "")
           Me.ILToolbarIcons32.Images.SetKeyName(6, "")
           Me.ILToolbarIcons32.Images.SetKeyName(7, "")
           Me.ILToolbarIcons32.Images.SetKeyName(8, "")
           Me.ILToolbarIcons32.Images.SetKeyName(9, "")
           Me.ILToolbarIcons32.Images.SetKeyName(10, "")
           Me.ILToolbarIcons32.Images.SetKeyName(11, "")
           Me.ILToolbarIcons32.Images.SetKeyName(12, "")
           Me.ILToolbarIcons32.Images.SetKeyName(13, "")
           Me.ILToolbarIcons32.Images.SetKeyName(14, "")
           Me.ILToolbarIcons32.Images.SetKeyName(15, "")
           Me.ILToolbarIcons32.Images.SetKeyName(16, "")
           Me.ILToolbarIcons32.Images.SetKeyName(17, "")
           Me.ILToolbarIcons32.Images.SetKeyName(18, "")
           Me.ILToolbarIcons32.Images.SetKeyName(19, "Updates32.ico")
           Me.ILToolbarIcons32.Images.SetKeyName(20, "Folder_Horizontal32.ico")
           Me.ILToolbarIcons32.Images.SetKeyName(21, "Folder_Vertical32.ico")
           '
           'sdManager
           '
           Me.sdManager.AutoSaveLayout = True
           Me.sdManager.BorderStyle = TD.SandDock.Rendering.BorderStyle.None
           Me.sdManager.DockSystemContainer = Me.PanelMain
           Me.sdManager.DocumentOverflow = TD.SandDock.DocumentOverflowMode.Menu
           Me.sdManager.OwnerForm = Me
           Me.sdManager.SelectTabsOnDrag = True
           '
           'PanelMain
           '
           Me.PanelMain.AllowDrop = True
           Me.PanelMain.BackColor = System.Drawing.SystemColors.AppWorkspace
           Me.PanelMain.Controls.Add(Me.dcOutput)
           Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
           Me.PanelMain.Location = New System.Drawing.Point(0, 44)
           Me.PanelMain.Name = "PanelMain"
           Me.PanelMain.Size = New System.Drawing.Size(926, 330)
           Me.PanelMain.TabIndex = 7
           '
           'dcOutput
           '
           Me.dcOutput.ContentSize = 142
           Me.dcOutput.Controls.Add(Me.dwOutput)
           Me.dcOutput.Dock = System.Windows.Forms.DockStyle.Bottom
           Me.dcOutput.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.dcOutput.LayoutSystem = New TD.SandDock.SplitLayoutSystem(New System.Drawing.SizeF(648.0!, 170.0!), System.Windows.Forms.Orientation.Vertical, New TD.SandDock.LayoutSystemBase() {New TD.SandDock.ControlLayoutSystem(New System.Drawing.SizeF(385.0!, 170.0!), New TD.SandDock.DockControl() {Me.dwOutput}, Me.dwOutput)})
           Me.dcOutput.Location = New System.Drawing.Point(0, 184)
           Me.dcOutput.Manager = Me.sdManager
           Me.dcOutput.Name = "dcOutput"
           Me.dcOutput.Size = New System.Drawing.Size(926, 146)
           Me.dcOutput.TabIndex = 5
           '
           'dwOutput
           '
           Me.dwOutput.BorderStyle = TD.SandDock.Rendering.BorderStyle.Flat
           Me.dwOutput.Controls.Add(Me.PrinezoSyntaxEditOutput)
           Me.dwOutput.Cursor = System.Windows.Forms.Cursors.Default
           Me.dwOutput.Guid = New System.Guid("ca8fa1d3-5e9c-463b-b815-0fda4ca1ebea")
           Me.dwOutput.Location = New System.Drawing.Point(0, 22)
           Me.dwOutput.Name = "dwOutput"
           Me.dwOutput.ShowOptions = False
           Me.dwOutput.Size = New System.Drawing.Size(926, 100)
           Me.dwOutput.TabImage = CType(resources.GetObject("dwOutput.TabImage"), System.Drawing.Image)
           Me.dwOutput.TabIndex = 0
           Me.dwOutput.Text = "Output"
           Me.dwOutput.ToolTipText = "Output"
           '
           'PrinezoSyntaxEditOutput
           '
           Me.PrinezoSyntaxEditOutput.BackColor = System.Drawing.SystemColors.Window
           Me.PrinezoSyntaxEditOutput.BorderStyle = PRINEZOEditor.Common.EditBorderStyle.None
           Me.PrinezoSyntaxEditOutput.Cursor = System.Windows.Forms.Cursors.IBeam
           Me.PrinezoSyntaxEditOutput.Dock = System.Windows.Forms.DockStyle.Fill
           Me.PrinezoSyntaxEditOutput.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.PrinezoSyntaxEditOutput.Gutter.Options = PRINEZOEditor.Editor.GutterOptions.PaintLineModificators
           Me.PrinezoSyntaxEditOutput.Gutter.Visible = False
           Me.PrinezoSyntaxEditOutput.Location = New System.Drawing.Point(1, 1)
           Me.PrinezoSyntaxEditOutput.Margin = New System.Windows.Forms.Padding(0)
           Me.PrinezoSyntaxEditOutput.Name = "PrinezoSyntaxEditOutput"
           Me.PrinezoSyntaxEditOutput.Outlining.AllowOutlining = True
           Me.PrinezoSyntaxEditOutput.Readonly = True
           Me.PrinezoSyntaxEditOutput.Size = New System.Drawing.Size(924, 98)
           Me.PrinezoSyntaxEditOutput.SyntaxErrorsHints = False
           Me.PrinezoSyntaxEditOutput.TabIndex = 7
           Me.PrinezoSyntaxEditOutput.Text = ""
           '
           'ILModelIcons
           '
           Me.ILModelIcons.ImageStream = CType(resources.GetObject("ILModelIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
           Me.ILModelIcons.TransparentColor = System.Drawing.Color.Transparent
           Me.ILModelIcons.Images.SetKeyName(0, "MPS.ico")
           Me.ILModelIcons.Images.SetKeyName(1, "bug_edit16.ico")
           Me.ILModelIcons.Images.SetKeyName(2, "Dat.ico")
           Me.ILModelIcons.Images.SetKeyName(3, "Ltx.ico")
           Me.ILModelIcons.Images.SetKeyName(4, "Mod.ico")
           Me.ILModelIcons.Images.SetKeyName(5, "Mpl.ico")
           Me.ILModelIcons.Images.SetKeyName(6, "Trp.ico")
           '
           'MICWindowFloat
           '
           Me.MICWindowFloat.Name = "MICWindowFloat"
           Me.MICWindowFloat.Size = New System.Drawing.Size(210, 22)
           Me.MICWindowFloat.Text = "&Float"
           '
           'MICWindowDock
           '
           Me.MICWindowDock.Name = "MICWindowDock"
           Me.MICWindowDock.Size = New System.Drawing.Size(210, 22)
           Me.MICWindowDock.Text = "&Dock"
           '
           'MICWindowAutoHide
           '
           Me.MICWindowAutoHide.Name = "MICWindowAutoHide"
           Me.MICWindowAutoHide.Size = New System.Drawing.Size(210, 22)
           Me.MICWindowAutoHide.Text = "&Auto Hide"
           '
           'toolStripMenuItem1
           '
           Me.toolStripMenuItem1.Name = "toolStripMenuItem1"
           Me.toolStripMenuItem1.Size = New System.Drawing.Size(207, 6)
           '
           'MICWindowClose
           '
           Me.MICWindowClose.Name = "MICWindowClose"
           Me.MICWindowClose.Size = New System.Drawing.Size(210, 22)
           Me.MICWindowClose.Text = "&Close"
           '
           'ContextMenuDockCtrls
           '
           Me.ContextMenuDockCtrls.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MICWindowNewHorizontalTabGroup, Me.MICWindowNewVerticalTabGroup, Me.MICWindowFloat, Me.MICWindowDock, Me.MICWindowAutoHide, Me.toolStripMenuItem1, Me.MICWindowClose})
           Me.ContextMenuDockCtrls.Name = "ctxWindow"
           Me.ContextMenuDockCtrls.Size = New System.Drawing.Size(211, 142)
           '
           'MICWindowNewHorizontalTabGroup
           '
           Me.MICWindowNewHorizontalTabGroup.Image = CType(resources.GetObject("MICWindowNewHorizontalTabGroup.Image"), System.Drawing.Image)
           Me.MICWindowNewHorizontalTabGroup.Name = "MICWindowNewHorizontalTabGroup"
           Me.MICWindowNewHorizontalTabGroup.Size = New System.Drawing.Size(210, 22)
           Me.MICWindowNewHorizontalTabGroup.Text = "New Hori&zontal Tab Group"
           '
           'MICWindowNewVerticalTabGroup
           '
           Me.MICWindowNewVerticalTabGroup.Image = CType(resources.GetObject("MICWindowNewVerticalTabGroup.Image"), System.Drawing.Image)
           Me.MICWindowNewVerticalTabGroup.Name = "MICWindowNewVerticalTabGroup"
           Me.MICWindowNewVerticalTabGroup.Size = New System.Drawing.Size(210, 22)
           Me.MICWindowNewVerticalTabGroup.Text = "New &Vertical Tab Group"
           '
           'MainForm
           '
           Me.AllowDrop = True
           Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
           Me.ClientSize = New System.Drawing.Size(926, 396)
           Me.Controls.Add(Me.PanelMain)
           Me.Controls.Add(Me.ToolBarMain)
           Me.Controls.Add(Me.StatusBar1)
           Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
           Me.IsMdiContainer = True
           Me.Menu = Me.MainMenu
           Me.Name = "MainForm"
           Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
           Me.Text = "PRINEZO Studio"
           CType(Me.SBPLine, System.ComponentModel.ISupportInitialize).EndInit()
           CType(Me.SBPCol, System.ComponentModel.ISupportInitialize).EndInit()
           CType(Me.SBPFileName, System.ComponentModel.ISupportInitialize).EndInit()
           Me.PanelMain.ResumeLayout(False)
           Me.dcOutput.ResumeLayout(False)
           Me.dwOutput.ResumeLayout(False)
           Me.ContextMenuDockCtrls.ResumeLayout(False)
           Me.ResumeLayout(False)
           Me.PerformLayout()

       End Sub

   End Class
