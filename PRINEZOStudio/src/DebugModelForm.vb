' Lets the user pick an output file and a row and column range of the active model, then asks the
' model to write a debug dump of that range. Init fills the range with the whole model and
' proposes a file name. Unchecking the whole-model box unlocks the four range boxes. Each box's
' Validating handler and the OK button run CheckIndices, which stores the resolved indices in the
' four shared fields. WriteDebugModel then receives those fields, so CheckIndices must succeed
' first.
Imports LanroVio

Public Class DebugModelForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Each field holds a Long when its box parses as a number and the raw text otherwise.
    ''' CheckIndices then replaces it with whatever get_ColIndex or get_RowIndex returns.
    ''' </summary>
    Dim m_oStartRow, m_oEndRow, m_oStartCol, m_oEndCol As Object

    ''' <summary>
    ''' The file name keeps the model file's path and swaps its extension, so "plant.mdl" becomes
    ''' "plant.debug.txt".
    ''' </summary>
    Public Function Init(ByRef cM As CModel) As Boolean
        SetStartEndWhole()

        Me.TBFileName.Text = System.IO.Path.ChangeExtension(cM.m_sFileNameModel, "debug.txt")
        Me.ButtonOK.Focus()
    End Function

    Private Sub CheckBoxWholeModel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxWholeModel.CheckedChanged
        If CheckBoxWholeModel.Checked Then
            SetEnable(False)
            SetStartEndWhole()
        Else
            SetEnable(True)
        End If
    End Sub

    ''' <summary>
    ''' Reads the active model through Helper rather than the model passed to Init. A model with 5
    ''' columns and 8 rows gives columns 1 to 5 and rows 1 to 8.
    ''' </summary>
    Sub SetStartEndWhole()
        Me.TBStartCol.Text = CStr(1)
        Me.TBEndCol.Text = Helper.ActiveModel.PrinezoModelInstance.NumberOfCols.ToString
        Me.TBStartRow.Text = CStr(1)
        Me.TBEndRow.Text = Helper.ActiveModel.PrinezoModelInstance.NumberOfRows.ToString
    End Sub

    Sub SetEnable(ByVal b As Boolean)
        Me.LabelStartCol.Enabled = b
        Me.LabelEndCol.Enabled = b
        Me.LabelStartRow.Enabled = b
        Me.LabelEndRow.Enabled = b
        Me.TBStartCol.Enabled = b
        Me.TBEndCol.Enabled = b
        Me.TBStartRow.Enabled = b
        Me.TBEndRow.Enabled = b
        Me.LabelHint.Enabled = b

    End Sub

    ''' <summary>
    ''' The file name changes only when the save dialog is confirmed; cancelling keeps the previous
    ''' name.
    ''' </summary>
    Private Sub ButtonMOPSAMPLEXE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMOPSAMPLEXE.Click
        Dim FDlg As New SaveFileDialog
        If FDlg.ShowDialog() = DialogResult.OK Then
            Me.TBFileName.Text = FDlg.FileName
        End If

    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        If TBFileName.Text <> "" Then
            ' Asks before overwriting when the file exists or FileOpened reports it open.
            ' Answering No leaves the dialog open and writes nothing.
            If FileOpened(Me.TBFileName.Text) Or System.IO.File.Exists(Me.TBFileName.Text) Then

                If MsgBox("File '" & Me.TBFileName.Text & "' exists! Do you want to overwrite the old file?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                End If

            End If

            If Not Me.CheckIndices Then
                Exit Sub
            End If

            Try
                If Not ActiveModel() Is Nothing Then
                    ActiveModel.PrinezoModelInstance.WriteDebugModel(Me.TBFileName.Text, m_oStartRow, m_oEndRow, m_oStartCol, m_oEndCol)
                    OutputWriteLn("Debug model successfully written to " & Me.TBFileName.Text)
                End If
            Catch ex As Exception
                OutputWriteLn("Error writing debug model file: " & ex.Message)
            End Try

            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' The first pass converts each box with CLng, so "3" becomes 3 and "A" stays "A". The second
    ''' pass resolves start column, end column, start row, then end row. It stops at the first value
    ''' the model rejects, names that value in a message and returns False. Fields after that point
    ''' keep their parsed, unresolved values.
    ''' </summary>
    Public Function CheckIndices() As Boolean
        'Return false on failure

        Try
            m_oStartCol = CLng(Me.TBStartCol.Text)
        Catch ex As Exception
            m_oStartCol = Me.TBStartCol.Text
        End Try

        Try
            m_oEndCol = CLng(Me.TBEndCol.Text)
        Catch ex As Exception
            m_oEndCol = Me.TBEndCol.Text
        End Try

        Try
            m_oStartRow = CLng(Me.TBStartRow.Text)
        Catch ex As Exception
            m_oStartRow = Me.TBStartRow.Text
        End Try

        Try
            m_oEndRow = CLng(Me.TBEndRow.Text)
        Catch ex As Exception
            m_oEndRow = Me.TBEndRow.Text
        End Try

        Try
            m_oStartCol = ActiveModel.PrinezoModelInstance.get_ColIndex(m_oStartCol)
        Catch ex As Exception
            MsgBox("Column " & m_oStartCol.ToString & " does not exist.", MsgBoxStyle.Exclamation)
            Return False
        End Try

        Try
            m_oEndCol = ActiveModel.PrinezoModelInstance.get_ColIndex(m_oEndCol)
        Catch ex As Exception
            MsgBox("Column " & m_oEndCol.ToString & " does not exist.", MsgBoxStyle.Exclamation)
            Return False
        End Try

        Try
            m_oStartRow = ActiveModel.PrinezoModelInstance.get_RowIndex(m_oStartRow)
        Catch ex As Exception
            MsgBox("Row " & m_oStartRow.ToString & " does not exist.", MsgBoxStyle.Exclamation)
            Return False
        End Try

        Try
            m_oEndRow = ActiveModel.PrinezoModelInstance.get_RowIndex(m_oEndRow)
        Catch ex As Exception
            MsgBox("Row " & m_oEndRow.ToString & " does not exist.", MsgBoxStyle.Exclamation)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' This checks all four boxes, not only this one. On failure it resets this box to its
    ''' whole-model value. e.Cancel is never set, so focus can still leave the box.
    ''' </summary>
    Private Sub TBStartCol_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TBStartCol.Validating
        If Not CheckIndices() Then
            TBStartCol.Text = "1"
        End If

    End Sub

    Private Sub TBEndCol_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TBEndCol.Validating
        If Not CheckIndices() Then
            TBEndCol.Text = CStr(ActiveModel.PrinezoModelInstance.NumberOfCols)
        End If
    End Sub

    Private Sub TBStartRow_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TBStartRow.Validating
        If Not CheckIndices() Then
            TBStartRow.Text = "1"
        End If

    End Sub

    Private Sub TBEndRow_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TBEndRow.Validating
        If Not CheckIndices() Then
            TBEndRow.Text = CStr(ActiveModel.PrinezoModelInstance.NumberOfRows)
        End If
    End Sub

    ''' <summary>
    ''' Only clears the file name; this handler neither writes nor closes the form.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.TBFileName.Text = ""
    End Sub
End Class
