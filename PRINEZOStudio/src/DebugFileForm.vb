' Shows a debug text file in a syntax editor that docks as a tabbed document inside the main
' form's dock manager. InitDebugFileForm places the tab and loads the file. The form's Load event
' then builds the editor control. Caret moves, focus and drops report to the main form: its status
' bar shows the file name and position, and dropped files are opened there. LoadFile and SaveFile
' swap the shown file and keep DebugFileName as the path of the current file.
Imports PRINEZOEditor.Other
Imports PRINEZOEditor.Syntax
Imports System.ComponentModel
Imports System.IO
Imports PRINEZOEditor.Editor
Imports PRINEZOEditor.Common
Imports System.Drawing.Drawing2D

Public Class DebugFileForm

    Public DebugFileName As String
    Public ModelProFile As String
    Public sFilter As String
    ''' <summary>
    ''' Set only by InitDebugFileForm; the parameterless constructor leaves it unset, so members
    ''' that reach the status bar, menu or image list need that call first.
    ''' </summary>
    Private fMainForm As MainForm


#Region "Form Code"

#Region "Form Initialization"

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The setter writes the same text to both the window caption and the dock tab.
    ''' </summary>
    Public Property ShowTabText() As String
        Get
            Return m_ShowTabText
        End Get
        Set(ByVal Value As String)
            m_ShowTabText = Value
            Me.Text = m_ShowTabText
            TabText = m_ShowTabText
        End Set
    End Property

    Private m_ShowTabText As String

    Public Property bLineNumersVisible() As Boolean
        Get
            ' Reads the ShowLineNumbers bit of the gutter flags; any nonzero result means the
            ' numbers are shown.
            Return Not ((PrinezoSyntaxEditDEBUG.Gutter.Options And PRINEZOEditor.Editor.GutterOptions.ShowLineNumbers) = 0)
        End Get
        Set(ByVal Value As Boolean)
            ' Boolean True converts to -1, so the And keeps the ShowLineNumbers flag, and False
            ' gives 0. The other gutter options stay as they are.
            PrinezoSyntaxEditDEBUG.Gutter.Options = (PrinezoSyntaxEditDEBUG.Gutter.Options And Not PRINEZOEditor.Editor.GutterOptions.ShowLineNumbers) Or (PRINEZOEditor.Editor.GutterOptions.ShowLineNumbers And Value)
            ' Keeps the main form's menu check mark in step with the gutter.
            fMainForm.MIViewShowLineNumbers.Checked = Value
        End Set
    End Property

    '---
    'Purpose: init new form. Called from MinForm when creating a new window.
    '---
    Public Sub New(ByVal f_fMainForm As MainForm, ByVal s_DebugFileName As String, ByVal s_ModelProFile As String)
        InitializeComponent()
        InitDebugFileForm(f_fMainForm, s_DebugFileName, s_ModelProFile)
    End Sub

    ''' <summary>
    ''' Manager is assigned before OpenWith and Split because both place this window relative to the
    ''' active tabbed document of that manager.
    ''' </summary>
    Public Sub InitDebugFileForm(ByVal f_fMainForm As MainForm, ByVal s_DebugFileName As String, ByVal s_ModelProFile As String)

        DebugFileName = s_DebugFileName
        fMainForm = f_fMainForm

        ' Both dialogs use this filter, which limits the listing to .txt files.
        sFilter = "Debug Files (*.txt)|*.txt"

        ' The tab gets a "Debug " prefix, while Text is then set back to the bare path.
        ShowTabText = "Debug " & DebugFileName
        Text = DebugFileName
        Manager = f_fMainForm.sdManager
        OpenWith(Manager.ActiveTabbedDocument)
        Split(TD.SandDock.DockSide.Right)

        PrinezoSyntaxEditDEBUG.LoadFile(DebugFileName)
        Activate()

    End Sub

    Private Sub DebugForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        SetIcon()

        CreateSyntaxEdit()

    End Sub

#End Region

#Region "Form Components"

    Public Sub SetSyntaxEditFocus()
        ' Called from another thread, it re-runs itself through the delegate on the form's thread
        ' and returns.
        If InvokeRequired Then
            Invoke(New SetHSyntaxEditFocus(AddressOf SetSyntaxEditFocus))
            Return
        End If
        ' Focuses the editor only while the control exists and the form is not being disposed.
        If Not PrinezoSyntaxEditDEBUG Is Nothing And Not Disposing Then PrinezoSyntaxEditDEBUG.Focus()
    End Sub

    Public Sub SetIcon()
        TabImage = fMainForm.ILModelIcons.Images(1)
    End Sub

    Public Sub SetLeftMarginColor()
        PrinezoSyntaxEditDEBUG.Gutter.BrushColor = Color.FromArgb(252, 255, 215)
    End Sub

    Public Sub CreateSyntaxEdit()
        ' The field is the target of Handles clauses, so assigning a new instance moves the focus,
        ' key, mouse and drag handlers to this control.
        PrinezoSyntaxEditDEBUG = New PRINEZOEditor.Editor.SyntaxEdit
        PrinezoSyntaxEditDEBUG.Name = "PrinezoSyntaxEditDEBUG"
        PrinezoSyntaxEditDEBUG.Parent = Panel1
        PrinezoSyntaxEditDEBUG.Dock = DockStyle.Fill
        PrinezoSyntaxEditDEBUG.TabStop = False
        ' The font is disposed together with the editor, so its lifetime follows the control.
        Dim f As New Font("Courier New", 10)
        PrinezoSyntaxEditDEBUG.Font = f
        AddHandler PrinezoSyntaxEditDEBUG.Disposed, Sub() f.Dispose()
        SetLeftMarginColor()

        ' Without this the DragEnter, DragOver and DragDrop handlers below would not fire.
        PrinezoSyntaxEditDEBUG.AllowDrop = True
    End Sub

    Public Sub UpdateLineColPos(ByRef PrinezoSyntaxEdit As PRINEZOEditor.Editor.SyntaxEdit)
        fMainForm.SBPLine.Text = "Line " & (PrinezoSyntaxEdit.Source.Position.Y + 1)
        fMainForm.SBPCol.Text = "Col " & (PrinezoSyntaxEdit.Source.Position.X + 1)
    End Sub

    Private Sub PrinezoSyntaxEdit_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles PrinezoSyntaxEditDEBUG.GotFocus
        fMainForm.SBPFileName.Text = DebugFileName
        UpdateLineColPos(sender)
    End Sub

    Private Sub PrinezoSyntaxEdit_KeyUpEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PrinezoSyntaxEditDEBUG.KeyUp
        UpdateLineColPos(sender)
    End Sub

    Private Sub PrinezoSyntaxEdit_MouseUpEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PrinezoSyntaxEditDEBUG.MouseUp
        UpdateLineColPos(sender)
    End Sub

    'DragDrop of files in the DebugForm
    Public Sub PrinezoSyntaxEditDEBUG_Dragover(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PrinezoSyntaxEditDEBUG.DragEnter, PrinezoSyntaxEditDEBUG.DragOver
        Dim draggedFileName As String = ""
        ' Only sources that permit copying get an answer; for others the effect is left unchanged.
        If (e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy Then
            ' The main form decides whether the drag data yields a file name; the name itself is
            ' not used here.
            If fMainForm.GetDDFilename(draggedFileName, e) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    Public Sub PrinezoSyntaxEditDEBUG_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PrinezoSyntaxEditDEBUG.DragDrop

        ' Only the first dropped file is taken, and it opens through the main form rather than in
        ' this window.
        Dim fileToOpen As String = e.Data.GetData(DataFormats.FileDrop).GetValue(0)

        fMainForm.OpenFileOrNewModel(fileToOpen)
    End Sub

    '---
    ' Purpose: Load the debug file and
    '          use OpenFileDialog if necessary if bAskForFileName
    ' Returns: True if ok
    '          False if there was an error or if the dialog was canceled
    '---
    Public Function LoadFile(ByVal bAskForFileName As Boolean) As Boolean
        Dim strFileName As String = DebugFileName

        ' A dialog is shown when no file is known yet or the caller asks for one; cancelling
        ' returns False.
        If strFileName Is Nothing Or bAskForFileName Then
            If Helper.DisplayLoadDialog(strFileName, sFilter, "") = False Then
                Return False
            End If
        End If

        Try
            PrinezoSyntaxEditDEBUG.LoadFile(strFileName)
        Catch ex As Exception
            ' A failed load returns False without a message and leaves DebugFileName unchanged.
            Return False
        End Try

        DebugFileName = strFileName
        Return True
    End Function

    Public Function SaveFile(ByVal bAskForFileName As Boolean) As Boolean
        Dim strFileName As String = DebugFileName

        If strFileName Is Nothing Or bAskForFileName Then
            ' Each branch disposes the dialog before leaving the With block.
            With New SaveFileDialog()
                .Filter = sFilter
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    If .FileName Is Nothing Then
                        MsgBox("File name is empty - file will not be saved.", MsgBoxStyle.Critical)
                        .Dispose()
                        Return False
                    End If
                    strFileName = .FileName
                    .Dispose()
                Else
                    .Dispose()
                    Return False
                End If
            End With
        End If

        Try
            ' On failure the user sees the system message and the method returns False, so the
            ' file name and tab keep their old values.
            PrinezoSyntaxEditDEBUG.SaveFile(strFileName, PRINEZOEditor.Editor.ExportFormat.Default)
        Catch ex As Exception
            MsgBox("Error while saving file '" & DebugFileName & "'" & vbCrLf & "System message: " & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try

        ' The file saved to is the window's file from now on, and its tab shows it.
        DebugFileName = strFileName
        ShowTabText = "Debug " & DebugFileName
        Text = DebugFileName
        Return True
    End Function

#End Region
#End Region
End Class
