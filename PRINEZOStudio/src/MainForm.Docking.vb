Imports System.IO
Imports System.Threading
Imports TD.SandDock
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Xml.Serialization

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Controls"
#End Region

#Region "Delegates"


    ''' <summary>Just sets the text in the engine status bar</summary>
    ''' <param name="s_FileName"></param>
    ''' <remarks></remarks>
    Public Delegate Sub DelSetSBPFileNameText(ByVal s_FileName As String)

    ''' <summary>Will enable any of the buttons that start a PRINEZO Op once the engine has loaded its param file</summary>
    ''' <param name="DoEnable"></param>
    ''' <remarks></remarks>
    Public Delegate Sub EnableHMOPSButtons(ByVal DoEnable As Boolean)

    ''' <summary>writes to output window on correct thread</summary>
    ''' <param name="s"></param>
    ''' <remarks>Use this handler to write to the output window when on a different thread</remarks>
    Public Delegate Sub OutputWriteH(ByVal s As String)
    ''' <summary>Checks if a project is already opened</summary>
    ''' <param name="sModelFileName">
    ''' Name of project file to check
    ''' </param>
    ''' <returns>True if project already opened</returns>
    ''' <remarks></remarks>
    Public Delegate Function ProjectHOpened(ByVal sModelFileName As String) As Boolean

#End Region

    Private Sub PrinezoSyntaxEditOutput_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PrinezoSyntaxEditOutput.DragOver
        Dim FileString As String = ""

        ' When the source does not allow Copy, e.Effect is left as it was.
        If (e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy Then
            If GetDDFilename(FileString, e) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

#Region "..:: Window Activation ::.."
    'Sets the ops buttons
    Public Sub TabOpsHandler()
        ' Nothing to update until a window has been activated, or while the form is being torn
        ' down.
        If m_lastActivatedWindow Is Nothing Or Me.Disposing = True Then Exit Sub

        ' This is an exact type match, so a class derived from ModelForm takes the Else branch.
        If m_lastActivatedWindow.GetType Is GetType(ModelForm) Then
            m_lastActivatedModel = CType(m_lastActivatedWindow, ModelForm)
            'lets disable the op items when in an op
            EnablePRINEZOOpItems = ((m_lastActivatedModel.m_cModel.CurrOp = CurrentOp.OpNone) And Not (m_lastActivatedModel.m_cModel.ModelType = eModelTypes.eiNone))

            'add code to set push button state according to model view
            Helper.fMainForm.ToolBarButtonSplitHor.Pushed = m_lastActivatedModel.m_bHSplitOn
            Helper.fMainForm.ToolBarButtonSplitVert.Pushed = m_lastActivatedModel.m_bVSplitOn

            ' Without an active file item, the status bar keeps the text of the previous window.
            If Not m_lastActivatedModel.m_cModel.ActiveFileItem Is Nothing Then SetSBPFileNameText(m_lastActivatedModel.m_cModel.ActiveFileItem.sFileName)

            MIParamTest.Checked = m_lastActivatedModel.ViewParamTestingTab


        Else
            ' For other windows only the split buttons are reset. MIParamTest and the op items
            ' keep their last state.
            Helper.fMainForm.ToolBarButtonSplitHor.Pushed = False
            Helper.fMainForm.ToolBarButtonSplitVert.Pushed = False
        End If

    End Sub
#End Region

#Region "..:: Context Menu Dock ::.."

    Private Sub ctxWindow_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuDockCtrls.Opening

        Dim canDockState As Boolean
        ' These are exact type matches, and Or evaluates both sides, so m_lastActivatedWindow must
        ' not be Nothing here.
        Dim isDocumentWindow As Boolean = (m_lastActivatedWindow.GetType Is GetType(ModelForm)) Or (m_lastActivatedWindow.GetType Is GetType(DebugFileForm))

        ' A new tab group takes a window out of its current group, which needs at least two
        ' windows in that layout.
        Dim canCreateNewGroup As Boolean = m_lastActivatedWindow.LayoutSystem.Controls.Count >= 2

        ' check if the MICWindowNewHorizontalTabGroup and MICWindowNewVerticalTabGroup menus should be enabled or disabled.
        MICWindowNewHorizontalTabGroup.Visible = isDocumentWindow
        MICWindowNewHorizontalTabGroup.Enabled = canCreateNewGroup

        MICWindowNewVerticalTabGroup.Visible = isDocumentWindow
        MICWindowNewVerticalTabGroup.Enabled = canCreateNewGroup

        ' check if the Float, Docked and AutoHide menus should be enabled or disabled.
        canDockState = m_lastActivatedWindow.GetType Is GetType(DockableWindow)
        ' Float, Dock and Auto Hide are shown only for a DockableWindow. Documents never get them.
        MICWindowDock.Visible = canDockState
        MICWindowDock.Enabled = m_lastActivatedWindow.DockSituation = DockSituation.Floating

        MICWindowFloat.Visible = canDockState
        ' A collapsed (auto-hidden) window can't be floated directly.
        MICWindowFloat.Enabled = ((m_lastActivatedWindow.DockSituation = DockSituation.Docked) And (m_lastActivatedWindow.Collapsed = False))

        MICWindowAutoHide.Visible = canDockState
        MICWindowAutoHide.Enabled = m_lastActivatedWindow.DockSituation = DockSituation.Docked
        MICWindowAutoHide.Checked = m_lastActivatedWindow.Collapsed

        ' The label follows CloseAction: a disposing close reads Close, anything else reads Hide.
        MICWindowClose.Text = IIf(m_lastActivatedWindow.CloseAction = DockControlCloseAction.Dispose, "&Close", "&Hide")

    End Sub


    Private Sub mnuWindowNewHorizontalTabGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MICWindowNewHorizontalTabGroup.Click
        ' These reuse the main menu handlers, so both menus behave the same.
        MItemNewHorGrp_Click(sender, e)
    End Sub

    Private Sub mnuWindowNewVerticalTabGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MICWindowNewVerticalTabGroup.Click
        MitemNewVertGrp_Click(sender, e)
    End Sub

    Private Sub mnuWindowFloat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MICWindowFloat.Click
        m_lastActivatedWindow.OpenFloating()
    End Sub

    Private Sub sdManager_ShowControlContextMenu(ByVal sender As Object, ByVal e As TD.SandDock.ShowControlContextMenuEventArgs) Handles sdManager.ShowControlContextMenu
        ContextMenuDockCtrls.Show(e.DockControl, e.Position)
    End Sub

    Private Sub sdManager_ActiveTabbedDocumentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sdManager.ActiveTabbedDocumentChanged
        TabOpsHandler()
    End Sub

    Private Sub sdManager_DockControlRemoved(ByVal sender As System.Object, ByVal e As TD.SandDock.DockControlEventArgs) Handles sdManager.DockControlRemoved
        ' Skipped during disposal, so controls that are being destroyed are not touched.
        If Not Me.Disposing Then
            ' This may be Nothing when no tabbed document remains. TabOpsHandler then exits early.
            m_lastActivatedWindow = sdManager.ActiveTabbedDocument
            'add code to uncheck the checks for line numbers
            MIViewShowLineNumbers.Checked = False
            TabOpsHandler()
        End If
    End Sub


    Private Sub SandDockManager_DockControlActivated(ByVal sender As Object, ByVal e As DockControlEventArgs) Handles sdManager.DockControlActivated
        ' Every activation, docked or document, becomes the target of the context menu actions.
        m_lastActivatedWindow = e.DockControl
        TabOpsHandler()
    End Sub

    Private Sub mnuWindowClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MICWindowClose.Click
        m_lastActivatedWindow.Close()
    End Sub

    Private Sub mnuWindowDock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MICWindowDock.Click
        m_lastActivatedWindow.OpenDocked(WindowOpenMethod.OnScreenActivate)
    End Sub

    Private Sub mnuWindowAutoHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MICWindowAutoHide.Click
        ' This toggles auto-hide. The menu only enables it while the window is docked.
        m_lastActivatedWindow.Collapsed = Not (m_lastActivatedWindow.Collapsed)
    End Sub

#End Region

#Region "..:: MainForm_FormClosing ::.."


    'Checks any open models for changes before closing PrineZo studio
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim TempModel As CModel
        ' Only dirty models have their forms closed here. e.Cancel is never set, so the main form
        ' still closes whatever those forms do.
        For Each TempModel In Helper.Models
            If TempModel.ModelIsDirty = True Then
                TempModel.ModelForm.Close()
            End If
        Next
    End Sub
#End Region

End Class
