' Defines the application's main window. It holds the recent-file list, solver file locations,
' preference flags and the controls of its menus, toolbar, status bar and docking area. The
' constructor runs the base Form constructor and then InitializeComponent, so the WithEvents
' controls are created before any handler can fire. Dispose releases the designer's component
' container only on an explicit dispose, then always passes the call to the base Form.
Imports System.IO
Imports LanroVio
Imports PRINEZOEditor.Editor
Imports System.Drawing
Imports System.Resources
Imports TD.SandDock

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'MANAGES STARTUP FILE
    Dim m_colMRUList As New Collection              'to Manage Most Recently Used list
    ''' <summary>
    ''' The bound 4 is the upper index, so this array has five slots; the MRU list fills and reads
    ''' only 0 to 3, one for each of its four entries.
    ''' </summary>
    Dim m_miaMRUList(4) As MenuItem                 'the array of menu items for MRU list
    'Most recently used file specification
    Dim m_CFileItemActive As CFileItem       'active mru file name
    ''' <summary>
    ''' This starts False. MainForm_Load sets it from the engine's version (True when the version
    ''' can't be read).
    ''' </summary>
    Dim m_IsAbortable As Boolean = False

    ''' <summary>
    ''' Has no initializer, so it is Nothing until some code assigns it. Any read must allow for
    ''' Nothing, for example before a first document window has been recorded.
    ''' </summary>
    Dim m_lastActivatedWindow As DockControl
    ''' <summary>
    ''' Like the window field above, this starts as Nothing and must be checked before use. The type
    ''' ModelForm is used here as it stands.
    ''' </summary>
    Dim m_lastActivatedModel As ModelForm
    ''' <summary>
    ''' Friend rather than Dim, so code elsewhere in the same assembly can set it directly. Until
    ''' then it is Nothing, not an empty string.
    ''' </summary>
    Friend m_sCmdLineFileName As String

    'PROPERTIES OF APPLICATION
    '----------------------------------------------------------------

    Public m_NextModelNumber As Integer = 1
    ''' <summary>
    ''' This and the next three location strings have no initializer, so each is Nothing until
    ''' assigned. Test them before building paths or loading files from them.
    ''' </summary>
    Public m_sLocationOfMOPSDLL As String
    Public m_sLocationOfAMPLEXE As String
    Public m_sLocationOfMOPSAMPLEXE As String 'the one that uses the MODEL file name
    Public m_sLocationOfMathProgDLL As String 'used with GNU
    ''' <summary>
    ''' With no initializer this is 0 until assigned. A check that compares a size against it would
    ''' reject everything while it stays 0.
    ''' </summary>
    Public m_iAMPLBufferMaxSize As Integer
    ''' <summary>
    ''' Initialized to False explicitly. The next flag has no initializer, but as a Boolean it also
    ''' starts False.
    ''' </summary>
    Public m_bUseGNU As Boolean = False
    Public m_bUseGNUAsDefault As Boolean
    ''' <summary>
    ''' These three flags start True, True and False. Each is a Public field, so any code holding
    ''' the form can change it.
    ''' </summary>
    Public m_bCheckUpdates As Boolean = True
    Public m_bWriteSolSummaries As Boolean = True
    Public m_bDoLoadFirstLines As Boolean = False
    ''' <summary>
    ''' The name states the unit as MBs, and the field starts at 20. So, reading the name as given,
    ''' a file of 25 of that unit would count as bigger than the limit.
    ''' </summary>
    Public m_iFileBiggerThanMBs As Integer = 20
    Public m_sWorkingDir As String  'this is asked only when a model is saved or solved
    Public m_sModelDir As String    'this is asked only when a model is saved or solved
    Public m_bSepDirs As Boolean    'not saved in Preferences class
    ''' <summary>
    ''' Has no initializer and is Nothing until set. Code that passes it to a dialog as a starting
    ''' folder must handle Nothing.
    ''' </summary>
    Public m_sLastDir As String
    '----------------------------------------------------------------
    'max buffer size for interacting with AMPL (DAT files are easy)

    Public PRINEZOComCtrlGlobal As PRINEZOModel

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' MyBase.New must come first so the Form itself exists. InitializeComponent then creates and
    ''' wires the controls declared below. Any code that touches those controls must follow it, or
    ''' it will meet Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, and other managed objects may
        ' already be gone. So the component container is released only when disposing is True.
        If disposing Then
            ' The container can be Nothing when the form holds no designer components that need
            ' one. This check stops a NullReferenceException in that case.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whether disposing is True or False, so the base Form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub
    ''' <summary>
    ''' Because these fields are WithEvents, handlers that use a Handles clause attach when a
    ''' control is assigned to the field. Assigning a different control moves those handlers to the
    ''' new one.
    ''' </summary>
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents SFDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OFDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItemOpenFile As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The toolbar buttons, from here through the bug-report button, are separate WithEvents
    ''' fields. A handler can therefore name each one in its own Handles clause.
    ''' </summary>
    Friend WithEvents ToolBarButtonNewModel As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonCloseModel As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonOpenModel As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonSaveFile As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonSaveFileAs As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonSaveModel As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonSaveModelAs As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonUndo As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonRedo As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonPrinezoParameter As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonOptimize As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonOpenFile As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Context menus hold their own MenuItem objects. The MIC-prefixed items further down are
    ''' declared as separate fields from the MI-prefixed items in the main menu.
    ''' </summary>
    Friend WithEvents ContextMenuNewModel As System.Windows.Forms.ContextMenu
    Friend WithEvents ToolBarButtonSettings As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents ContextMenuOpenFile As System.Windows.Forms.ContextMenu
    Friend WithEvents ToolBarMain As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButtonCkeck As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonReportBug As System.Windows.Forms.ToolBarButton

    ''' <summary>
    ''' Top-level and nested main-menu items are declared one field per item. A new menu entry needs
    ''' its own field here as well as its creation in InitializeComponent.
    ''' </summary>
    Friend WithEvents MIFile As System.Windows.Forms.MenuItem
    Friend WithEvents MINewModel As System.Windows.Forms.MenuItem
    Friend WithEvents MINewModelMPS As System.Windows.Forms.MenuItem
    Friend WithEvents MINewModelAMPL As System.Windows.Forms.MenuItem
    Friend WithEvents MINewModelTriplet As System.Windows.Forms.MenuItem
    Friend WithEvents MINewModelLindo As System.Windows.Forms.MenuItem
    Friend WithEvents MIOpenModel As System.Windows.Forms.MenuItem
    Friend WithEvents MIOpenFileMPS As System.Windows.Forms.MenuItem
    Friend WithEvents MIOpenFileAMPLMod As System.Windows.Forms.MenuItem
    Friend WithEvents MIOpenFileAMPLDat As System.Windows.Forms.MenuItem
    Friend WithEvents MIOpenFileTriplet As System.Windows.Forms.MenuItem
    Friend WithEvents MIOpenFileLindo As System.Windows.Forms.MenuItem
    Friend WithEvents MISaveModel As System.Windows.Forms.MenuItem
    Friend WithEvents MISaveModelAs As System.Windows.Forms.MenuItem
    Friend WithEvents MISaveFile As System.Windows.Forms.MenuItem
    Friend WithEvents MISaveFileAs As System.Windows.Forms.MenuItem
    Friend WithEvents MICloseModel As System.Windows.Forms.MenuItem
    Friend WithEvents MICloseAllModels As System.Windows.Forms.MenuItem
    Friend WithEvents MIEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MIEditCut As System.Windows.Forms.MenuItem
    Friend WithEvents MIEditCopy As System.Windows.Forms.MenuItem
    Friend WithEvents MIEditPaste As System.Windows.Forms.MenuItem
    Friend WithEvents MIMOPS As System.Windows.Forms.MenuItem
    Friend WithEvents MIMOPSOptimizeModel As System.Windows.Forms.MenuItem
    Friend WithEvents MIMOPSParameters As System.Windows.Forms.MenuItem
    Friend WithEvents MIMOPSCheckModelSyntax As System.Windows.Forms.MenuItem
    Friend WithEvents MIHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MIHelpTopics As System.Windows.Forms.MenuItem
    Friend WithEvents MIHelpPRINEZOWeb As System.Windows.Forms.MenuItem
    Friend WithEvents MIHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MIView As System.Windows.Forms.MenuItem
    Friend WithEvents MIViewShowOutputWindow As System.Windows.Forms.MenuItem
    Friend WithEvents MITools As System.Windows.Forms.MenuItem
    Friend WithEvents MIToolsOptions As System.Windows.Forms.MenuItem
    Friend WithEvents MICNewModelMPS As System.Windows.Forms.MenuItem
    Friend WithEvents MICNewModelAMPL As System.Windows.Forms.MenuItem
    Friend WithEvents MICNewModelTriplet As System.Windows.Forms.MenuItem
    Friend WithEvents MICNewModelLindo As System.Windows.Forms.MenuItem
    Friend WithEvents MICOpenMPS As System.Windows.Forms.MenuItem
    Friend WithEvents MICOpenMOD As System.Windows.Forms.MenuItem
    Friend WithEvents MICOpenDAT As System.Windows.Forms.MenuItem
    Friend WithEvents MICOpenTriplet As System.Windows.Forms.MenuItem
    Friend WithEvents MICOpenLindo As System.Windows.Forms.MenuItem
    Friend WithEvents MIConvertModelTo As System.Windows.Forms.MenuItem
    Friend WithEvents MIReportBug As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu

    ''' <summary>
    ''' Separator items are still MenuItem fields. Code that loops over a menu's items will meet
    ''' them too.
    ''' </summary>
    Friend WithEvents MISeparator1 As System.Windows.Forms.MenuItem
    Friend WithEvents MISeparator2 As System.Windows.Forms.MenuItem
    Friend WithEvents MISeparator3 As System.Windows.Forms.MenuItem
    Friend WithEvents MIEditUndo As System.Windows.Forms.MenuItem
    Friend WithEvents MIEditRedo As System.Windows.Forms.MenuItem
    Friend WithEvents MISeparator4 As System.Windows.Forms.MenuItem
    Friend WithEvents MIViewShowLineNumbers As System.Windows.Forms.MenuItem
    Friend WithEvents MIClearOutputWindow As System.Windows.Forms.MenuItem
    Friend WithEvents MISeparator5 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' SBPFileName, SBPLine and SBPCol are panels that StatusBar1 can show side by side.
    ''' </summary>
    Friend WithEvents SBPFileName As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MIConvertModelToMPS As System.Windows.Forms.MenuItem
    Friend WithEvents MIConvertModelToTriplet As System.Windows.Forms.MenuItem
    Friend WithEvents MIConvertModelToLindo As System.Windows.Forms.MenuItem
    Friend WithEvents MIRenameVariables As System.Windows.Forms.MenuItem
    Friend WithEvents MIRenameVariablesMPS As System.Windows.Forms.MenuItem
    Friend WithEvents MIRenameVariablesLindo As System.Windows.Forms.MenuItem
    Friend WithEvents MIRenameVariablesTriplet As System.Windows.Forms.MenuItem
    Friend WithEvents MISemiMaximize As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' MenuItem1 to MenuItem4 and MenuItem6 keep their designer-default names. Use them as they
    ''' stand when adding a handler.
    ''' </summary>
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents SBPLine As System.Windows.Forms.StatusBarPanel
    Friend WithEvents SBPCol As System.Windows.Forms.StatusBarPanel

    ''' <summary>
    ''' The toolbar separator buttons are numbered 1 to 5, and ToolBarButtonSep3 is declared after
    ''' ToolBarButtonSep5.
    ''' </summary>
    Friend WithEvents ToolBarButtonSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonSep4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonSep5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonSemi As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonSep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents MIWriteDebugModel As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButtonAMPL As System.Windows.Forms.ToolBarButton
    Friend WithEvents MIExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButtonGNU As System.Windows.Forms.ToolBarButton
    Friend WithEvents MIGNU As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MIHelpUpdates As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButtonUpdate As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonSplitVert As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonSplitHor As System.Windows.Forms.ToolBarButton
    Friend WithEvents MICNewModelMPL As System.Windows.Forms.MenuItem
    Friend WithEvents MICOpenMPL As System.Windows.Forms.MenuItem
    Friend WithEvents MINewModelMPL As System.Windows.Forms.MenuItem
    Friend WithEvents MIOpenFileMPL As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The SandDock manager comes from the TD.SandDock library imported at the top. The DockControl
    ''' type of the last-activated window field comes from the same library.
    ''' </summary>
    Friend WithEvents sdManager As TD.SandDock.SandDockManager
    ''' <summary>
    ''' Image lists supply images to controls by index or key. Reordering images inside them changes
    ''' what a control that uses an index will show.
    ''' </summary>
    Friend WithEvents ILModelIcons As System.Windows.Forms.ImageList
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    ''' <summary>
    ''' A SyntaxEdit control from the imported PRINEZOEditor.Editor namespace, used in place of a
    ''' standard text box.
    ''' </summary>
    Friend WithEvents PrinezoSyntaxEditOutput As PRINEZOEditor.Editor.SyntaxEdit
    Friend WithEvents ILToolbarIcons32 As System.Windows.Forms.ImageList
    Friend WithEvents MIParamTest As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The last designer-declared control. New controls added through the designer are declared
    ''' after it, inside this region.
    ''' </summary>
    Friend WithEvents MIExecuteAMPL As System.Windows.Forms.MenuItem

#End Region

End Class
