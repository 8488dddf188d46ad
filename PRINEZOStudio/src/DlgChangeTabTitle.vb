''' <summary>
''' Modal dialog that accepts a tab title only if it contains none of the characters / \ : * ? "
''' &lt; &gt;. On OK with a valid title it closes with DialogResult.OK; otherwise it shows an error
''' and puts focus back in the text box. Cancel closes with DialogResult.Cancel.
''' </summary>
Public Class DlgChangeTabTitle

    Private Function IsValidFileName(ByVal sFileName As String) As Boolean
        Return Not sFileName Like "*[/\:*?""<>]*"
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Not IsValidFileName(TxtBoxTabTitle.Text) Then
            MsgBox("Following characters are not allowed: / \ : * ? "" < > """, MsgBoxStyle.Critical)
            TxtBoxTabTitle.Focus()
            Return
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
