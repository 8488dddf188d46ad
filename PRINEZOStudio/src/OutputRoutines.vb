' Shows program output in the main form's output editor and lets files be opened by dropping them
' on it. Write appends text and scrolls to the end, and Clear empties the editor. Both go through
' the shared fMainForm reference and do nothing while its output editor is Nothing. The drag
' handlers test only the first dropped file name and hand it to fMainForm.OpenFileOrNewModel.
Imports System.Windows.Forms
Imports TD.SandDock
Imports PRINEZOEditor.Editor

Public Class OutputRoutines
    Inherits Panel
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Delegate Sub WriteH(ByVal s As String)
    ''' <summary>
    ''' Can be called from any thread; off the UI thread it re-enters itself through a synchronous
    ''' Invoke, so the text is changed only on the UI thread.
    ''' </summary>
    Public Sub Write(ByVal s As String)
        If Me.InvokeRequired Then
            Me.Invoke(New WriteH(AddressOf Write), New Object() {s})
        Else
            If fMainForm.PrinezoSyntaxEditOutput Is Nothing = False Then
                fMainForm.PrinezoSyntaxEditOutput.Source.Text = fMainForm.PrinezoSyntaxEditOutput.Source.Text & s
                fMainForm.PrinezoSyntaxEditOutput.MoveToLine(fMainForm.PrinezoSyntaxEditOutput.Lines.Count - 1)
            End If
        End If
    End Sub

    Public Sub Clear()
        If fMainForm.PrinezoSyntaxEditOutput Is Nothing = False Then fMainForm.PrinezoSyntaxEditOutput.Text = ""
    End Sub

    ''' <summary>
    ''' Blanks the line, column and file name fields of the status bar when the output editor gets
    ''' focus.
    ''' </summary>
    Private Sub PrinezoSyntaxEditOutput_SetFocusEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        fMainForm.SBPLine.Text = ""
        fMainForm.SBPCol.Text = ""
        fMainForm.SBPFileName.Text = ""
    End Sub

    ''' <summary>
    ''' A dragged text leaves the name empty, and that empty name then decides the effect through
    ''' IsFileExtensionValid.
    ''' </summary>
    Public Sub PrinezoSyntaxEditOutput_DragOver(ByVal sender As Object, _
       ByVal e As DragEventArgs)
        Dim strFilename As String = ""
        ' The file names come as a string array, and a dragged text has none.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then strFilename = e.Data.GetData(DataFormats.FileDrop)(0)
        If (IsFileExtensionValid(strFilename)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Public Sub PrinezoSyntaxEditOutput_DragDrop(ByVal sender As Object, _
       ByVal e As DragEventArgs)
        Dim strFilename As String = ""
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then strFilename = e.Data.GetData(DataFormats.FileDrop)(0)
        ' Only the first file of a multi-file drop is opened.
        If IsFileExtensionValid(strFilename) Then
            fMainForm.OpenFileOrNewModel(strFilename)
        End If
    End Sub

End Class
