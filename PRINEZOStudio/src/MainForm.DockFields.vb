' Declares the form's docking fields: a SandDock container and dockable window for output, and a
' context menu strip whose items cover new tab groups, floating, docking, auto-hide and closing.
#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports Statements "

Imports Microsoft.Win32

#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents lets Handles clauses anywhere in this partial class bind to these fields' events.
    ''' </summary>
    Private WithEvents dcOutput As TD.SandDock.DockContainer
    Private WithEvents dwOutput As TD.SandDock.DockableWindow
    Private WithEvents MICWindowNewHorizontalTabGroup As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MICWindowNewVerticalTabGroup As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MICWindowFloat As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MICWindowDock As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MICWindowAutoHide As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents MICWindowClose As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Holds the MICWindow items declared above.
    ''' </summary>
    Private WithEvents ContextMenuDockCtrls As System.Windows.Forms.ContextMenuStrip

#End Region

End Class
