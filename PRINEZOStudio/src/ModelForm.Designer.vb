<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModelForm
    Inherits TD.SandDock.TabbedDocument

    'TabbedDocument overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the TabbedDocument Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the TabbedDocument Designer
    'It can be modified using the TabbedDocument Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ModelForm))
        Me.PanelPrgAbort = New System.Windows.Forms.Panel
        Me.PanelPrBars = New System.Windows.Forms.Panel
        Me.PrgBarCurrOp = New System.Windows.Forms.ProgressBar
        Me.PrgBarAll = New System.Windows.Forms.ProgressBar
        Me.LabelNonVStyles = New System.Windows.Forms.Label
        Me.PanelBtnAbort = New System.Windows.Forms.Panel
        Me.BtnAbort = New System.Windows.Forms.Button
        Me.PanelLabels = New System.Windows.Forms.Panel
        Me.LabelCurrOp = New System.Windows.Forms.Label
        Me.LabelProgress = New System.Windows.Forms.Label
        Me.PanelCommon = New System.Windows.Forms.Panel
        Me.TabCtrlModel1 = New PrinezoTabControl
        Me.CtxtMenuStripPrinezoTCtrl = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMItemAddNewDataFile = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMItemChangeTabTitle = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMItemRemoveFromModel = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMIRemoveFromModelAndDeleteFile = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMItemCloseTab = New System.Windows.Forms.ToolStripMenuItem
        Me.Splitter3To4 = New System.Windows.Forms.Splitter
        Me.TabCtrlModel2 = New PrinezoTabControl
        Me.LangPrsMPS = New PRINEZOEditor.Syntax.Schemes.LanguageParser
        Me.LangPrsAMPL = New PRINEZOEditor.Syntax.Schemes.LanguageParser
        Me.LangPrsTriplet = New PRINEZOEditor.Syntax.Schemes.LanguageParser
        Me.LangPrsLindo = New PRINEZOEditor.Syntax.Schemes.LanguageParser
        Me.LangPrsMPL = New PRINEZOEditor.Syntax.Schemes.LanguageParser
        Me.PanelPrgAbort.SuspendLayout()
        Me.PanelPrBars.SuspendLayout()
        Me.PanelBtnAbort.SuspendLayout()
        Me.PanelLabels.SuspendLayout()
        Me.PanelCommon.SuspendLayout()
        Me.CtxtMenuStripPrinezoTCtrl.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelPrgAbort
        '
        Me.PanelPrgAbort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelPrgAbort.Controls.Add(Me.PanelPrBars)
        Me.PanelPrgAbort.Controls.Add(Me.LabelNonVStyles)
        Me.PanelPrgAbort.Controls.Add(Me.PanelBtnAbort)
        Me.PanelPrgAbort.Controls.Add(Me.PanelLabels)
        Me.PanelPrgAbort.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelPrgAbort.Location = New System.Drawing.Point(0, 325)
        Me.PanelPrgAbort.Name = "PanelPrgAbort"
        Me.PanelPrgAbort.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.PanelPrgAbort.Size = New System.Drawing.Size(778, 72)
        Me.PanelPrgAbort.TabIndex = 17
        Me.PanelPrgAbort.Visible = False
        '
        'PanelPrBars
        '
        Me.PanelPrBars.Controls.Add(Me.PrgBarCurrOp)
        Me.PanelPrBars.Controls.Add(Me.PrgBarAll)
        Me.PanelPrBars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPrBars.Location = New System.Drawing.Point(161, 1)
        Me.PanelPrBars.Name = "PanelPrBars"
        Me.PanelPrBars.Size = New System.Drawing.Size(501, 69)
        Me.PanelPrBars.TabIndex = 10
        '
        'PrgBarCurrOp
        '
        Me.PrgBarCurrOp.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.PrgBarCurrOp.ForeColor = System.Drawing.Color.Lime
        Me.PrgBarCurrOp.Location = New System.Drawing.Point(15, 15)
        Me.PrgBarCurrOp.Margin = New System.Windows.Forms.Padding(0)
        Me.PrgBarCurrOp.MarqueeAnimationSpeed = 50
        Me.PrgBarCurrOp.Name = "PrgBarCurrOp"
        Me.PrgBarCurrOp.Size = New System.Drawing.Size(471, 12)
        Me.PrgBarCurrOp.Step = 1
        Me.PrgBarCurrOp.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.PrgBarCurrOp.TabIndex = 0
        '
        'PrgBarAll
        '
        Me.PrgBarAll.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.PrgBarAll.ForeColor = System.Drawing.Color.Lime
        Me.PrgBarAll.Location = New System.Drawing.Point(15, 43)
        Me.PrgBarAll.Margin = New System.Windows.Forms.Padding(0)
        Me.PrgBarAll.Name = "PrgBarAll"
        Me.PrgBarAll.Size = New System.Drawing.Size(471, 12)
        Me.PrgBarAll.Step = 1
        Me.PrgBarAll.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PrgBarAll.TabIndex = 1
        Me.PrgBarAll.UseWaitCursor = True
        '
        'LabelNonVStyles
        '
        Me.LabelNonVStyles.AutoSize = True
        Me.LabelNonVStyles.Location = New System.Drawing.Point(236, 16)
        Me.LabelNonVStyles.Name = "LabelNonVStyles"
        Me.LabelNonVStyles.Size = New System.Drawing.Size(0, 13)
        Me.LabelNonVStyles.TabIndex = 9
        '
        'PanelBtnAbort
        '
        Me.PanelBtnAbort.Controls.Add(Me.BtnAbort)
        Me.PanelBtnAbort.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelBtnAbort.Location = New System.Drawing.Point(662, 1)
        Me.PanelBtnAbort.Name = "PanelBtnAbort"
        Me.PanelBtnAbort.Size = New System.Drawing.Size(114, 69)
        Me.PanelBtnAbort.TabIndex = 8
        '
        'BtnAbort
        '
        Me.BtnAbort.Enabled = False
        Me.BtnAbort.Location = New System.Drawing.Point(8, 15)
        Me.BtnAbort.Name = "BtnAbort"
        Me.BtnAbort.Size = New System.Drawing.Size(96, 40)
        Me.BtnAbort.TabIndex = 3
        Me.BtnAbort.Text = "Abort"
        Me.BtnAbort.UseVisualStyleBackColor = True
        '
        'PanelLabels
        '
        Me.PanelLabels.Controls.Add(Me.LabelCurrOp)
        Me.PanelLabels.Controls.Add(Me.LabelProgress)
        Me.PanelLabels.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLabels.Location = New System.Drawing.Point(0, 1)
        Me.PanelLabels.Name = "PanelLabels"
        Me.PanelLabels.Size = New System.Drawing.Size(161, 69)
        Me.PanelLabels.TabIndex = 6
        '
        'LabelCurrOp
        '
        Me.LabelCurrOp.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelCurrOp.Location = New System.Drawing.Point(6, 15)
        Me.LabelCurrOp.Name = "LabelCurrOp"
        Me.LabelCurrOp.Size = New System.Drawing.Size(149, 13)
        Me.LabelCurrOp.TabIndex = 6
        Me.LabelCurrOp.Text = "Current operation"
        Me.LabelCurrOp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelProgress
        '
        Me.LabelProgress.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelProgress.Location = New System.Drawing.Point(1, 42)
        Me.LabelProgress.Name = "LabelProgress"
        Me.LabelProgress.Size = New System.Drawing.Size(160, 13)
        Me.LabelProgress.TabIndex = 5
        Me.LabelProgress.Text = "Progress"
        Me.LabelProgress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelCommon
        '
        Me.PanelCommon.Controls.Add(Me.TabCtrlModel1)
        Me.PanelCommon.Controls.Add(Me.Splitter3To4)
        Me.PanelCommon.Controls.Add(Me.TabCtrlModel2)
        Me.PanelCommon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCommon.Location = New System.Drawing.Point(0, 0)
        Me.PanelCommon.Name = "PanelCommon"
        Me.PanelCommon.Size = New System.Drawing.Size(778, 325)
        Me.PanelCommon.TabIndex = 20
        '
        'TabCtrlModel1
        '
        Me.TabCtrlModel1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabCtrlModel1.AllowDrop = True
        Me.TabCtrlModel1.ContextMenuStrip = Me.CtxtMenuStripPrinezoTCtrl
        Me.TabCtrlModel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCtrlModel1.Location = New System.Drawing.Point(0, 0)
        Me.TabCtrlModel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCtrlModel1.Name = "TabCtrlModel1"
        Me.TabCtrlModel1.Owner = Nothing
        Me.TabCtrlModel1.Padding = New System.Drawing.Point(9, 3)
        Me.TabCtrlModel1.SelectedIndex = 0
        Me.TabCtrlModel1.Size = New System.Drawing.Size(774, 325)
        Me.TabCtrlModel1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabCtrlModel1.TabIndex = 18
        '
        'CtxtMenuStripPrinezoTCtrl
        '
        Me.CtxtMenuStripPrinezoTCtrl.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CtxtMenuStripPrinezoTCtrl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMItemAddNewDataFile, Me.TSMItemChangeTabTitle, Me.TSMItemRemoveFromModel, Me.TSMIRemoveFromModelAndDeleteFile, Me.TSMItemCloseTab})
        Me.CtxtMenuStripPrinezoTCtrl.Name = "CtxtMenuStripPrinezoTCtrl"
        Me.CtxtMenuStripPrinezoTCtrl.Size = New System.Drawing.Size(256, 114)
        '
        'TSMItemAddNewDataFile
        '
        Me.TSMItemAddNewDataFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TSMItemAddNewDataFile.Name = "TSMItemAddNewDataFile"
        Me.TSMItemAddNewDataFile.Size = New System.Drawing.Size(255, 22)
        Me.TSMItemAddNewDataFile.Text = "Add New Data File"
        Me.TSMItemAddNewDataFile.Visible = False
        '
        'TSMItemChangeTabTitle
        '
        Me.TSMItemChangeTabTitle.Name = "TSMItemChangeTabTitle"
        Me.TSMItemChangeTabTitle.Size = New System.Drawing.Size(255, 22)
        Me.TSMItemChangeTabTitle.Text = "Change Description"
        '
        'TSMItemRemoveFromModel
        '
        Me.TSMItemRemoveFromModel.Name = "TSMItemRemoveFromModel"
        Me.TSMItemRemoveFromModel.Size = New System.Drawing.Size(255, 22)
        Me.TSMItemRemoveFromModel.Text = "Remove From Model"
        '
        'TSMIRemoveFromModelAndDeleteFile
        '
        Me.TSMIRemoveFromModelAndDeleteFile.Name = "TSMIRemoveFromModelAndDeleteFile"
        Me.TSMIRemoveFromModelAndDeleteFile.Size = New System.Drawing.Size(255, 22)
        Me.TSMIRemoveFromModelAndDeleteFile.Text = "Exclude From Model And Delete File"
        '
        'TSMItemCloseTab
        '
        Me.TSMItemCloseTab.Name = "TSMItemCloseTab"
        Me.TSMItemCloseTab.Size = New System.Drawing.Size(255, 22)
        Me.TSMItemCloseTab.Text = "Close Tab"
        Me.TSMItemCloseTab.Visible = False
        '
        'Splitter3To4
        '
        Me.Splitter3To4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Splitter3To4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter3To4.Location = New System.Drawing.Point(774, 0)
        Me.Splitter3To4.Name = "Splitter3To4"
        Me.Splitter3To4.Size = New System.Drawing.Size(4, 325)
        Me.Splitter3To4.TabIndex = 20
        Me.Splitter3To4.TabStop = False
        Me.Splitter3To4.Visible = False
        '
        'TabCtrlModel2
        '
        Me.TabCtrlModel2.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabCtrlModel2.AllowDrop = True
        Me.TabCtrlModel2.ContextMenuStrip = Me.CtxtMenuStripPrinezoTCtrl
        Me.TabCtrlModel2.HotTrack = True
        Me.TabCtrlModel2.Location = New System.Drawing.Point(348, 0)
        Me.TabCtrlModel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCtrlModel2.Name = "TabCtrlModel2"
        Me.TabCtrlModel2.Owner = Nothing
        Me.TabCtrlModel2.Padding = New System.Drawing.Point(9, 3)
        Me.TabCtrlModel2.SelectedIndex = 0
        Me.TabCtrlModel2.ShowToolTips = True
        Me.TabCtrlModel2.Size = New System.Drawing.Size(439, 154)
        Me.TabCtrlModel2.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabCtrlModel2.TabIndex = 19
        '
        'LangPrsMPS
        '
        Me.LangPrsMPS.DefaultState = 0
        Me.LangPrsMPS.Language = PRINEZOEditor.Syntax.Schemes.Languages.MPS
        Me.LangPrsMPS.XmlScheme = resources.GetString("LangPrsMPS.XmlScheme")
        '
        'LangPrsAMPL
        '
        Me.LangPrsAMPL.DefaultState = 0
        Me.LangPrsAMPL.Language = PRINEZOEditor.Syntax.Schemes.Languages.MPS
        Me.LangPrsAMPL.XmlScheme = resources.GetString("LangPrsAMPL.XmlScheme")
        '
        'LangPrsTriplet
        '
        Me.LangPrsTriplet.DefaultState = 0
        Me.LangPrsTriplet.Language = PRINEZOEditor.Syntax.Schemes.Languages.MPS
        Me.LangPrsTriplet.XmlScheme = resources.GetString("LangPrsTriplet.XmlScheme")
        '
        'LangPrsLindo
        '
        Me.LangPrsLindo.DefaultState = 0
        Me.LangPrsLindo.Language = PRINEZOEditor.Syntax.Schemes.Languages.MPS
        Me.LangPrsLindo.XmlScheme = resources.GetString("LangPrsLindo.XmlScheme")
        '
        'LangPrsMPL
        '
        Me.LangPrsMPL.DefaultState = 0
        Me.LangPrsMPL.Language = PRINEZOEditor.Syntax.Schemes.Languages.MPS
        Me.LangPrsMPL.XmlScheme = resources.GetString("LangPrsMPL.XmlScheme")
        '
        'ModelForm
        '
        Me.Controls.Add(Me.PanelCommon)
        Me.Controls.Add(Me.PanelPrgAbort)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Size = New System.Drawing.Size(778, 397)
        Me.Text = ""
        Me.PanelPrgAbort.ResumeLayout(False)
        Me.PanelPrgAbort.PerformLayout()
        Me.PanelPrBars.ResumeLayout(False)
        Me.PanelBtnAbort.ResumeLayout(False)
        Me.PanelLabels.ResumeLayout(False)
        Me.PanelCommon.ResumeLayout(False)
        Me.CtxtMenuStripPrinezoTCtrl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelPrgAbort As System.Windows.Forms.Panel
    Friend WithEvents LabelNonVStyles As System.Windows.Forms.Label
    Friend WithEvents PanelBtnAbort As System.Windows.Forms.Panel
    Friend WithEvents BtnAbort As System.Windows.Forms.Button
    Friend WithEvents PanelLabels As System.Windows.Forms.Panel
    Friend WithEvents LabelCurrOp As System.Windows.Forms.Label
    Friend WithEvents LabelProgress As System.Windows.Forms.Label
    Friend WithEvents PrgBarAll As System.Windows.Forms.ProgressBar
    Friend WithEvents TabCtrlModel2 As PrinezoTabControl
    Friend WithEvents PanelCommon As System.Windows.Forms.Panel
    Friend WithEvents Splitter3To4 As System.Windows.Forms.Splitter
    Friend WithEvents CtxtMenuStripPrinezoTCtrl As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMItemAddNewDataFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMItemChangeTabTitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMItemRemoveFromModel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMIRemoveFromModelAndDeleteFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabCtrlModel1 As PrinezoTabControl
    Friend WithEvents PanelPrBars As System.Windows.Forms.Panel
    Friend WithEvents PrgBarCurrOp As System.Windows.Forms.ProgressBar
    Friend WithEvents TSMItemCloseTab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LangPrsMPS As PRINEZOEditor.Syntax.Schemes.LanguageParser
    Friend WithEvents LangPrsAMPL As PRINEZOEditor.Syntax.Schemes.LanguageParser
    Friend WithEvents LangPrsTriplet As PRINEZOEditor.Syntax.Schemes.LanguageParser
    Friend WithEvents LangPrsLindo As PRINEZOEditor.Syntax.Schemes.LanguageParser
    Friend WithEvents LangPrsMPL As PRINEZOEditor.Syntax.Schemes.LanguageParser
End Class
