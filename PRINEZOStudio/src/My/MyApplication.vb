' Hands the command line of a second launch to the running main window. The StartupNextInstance
' handler joins the new arguments into one string and stores it in the main form's
' m_sCmdLineFileName field.
Namespace My
    Partial Class MyApplication


        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            If (TypeOf Me.MainForm Is PRINEZOStudio.MainForm) Then
                ' With no arguments nothing is written, so any earlier value in the field stays.
                If (e.CommandLine.Count > 0) Then
                    CType(Me.MainForm, PRINEZOStudio.MainForm).m_sCmdLineFileName = CommandLineParam(e)
                End If
            End If
        End Sub

        Private Function CommandLineParam(ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) As String
            Dim sTemp As String = ""
            Dim i As Integer

            For i = 0 To e.CommandLine.Count - 1
                ' The arguments are joined with spaces: "a" and "b.mod" give "a b.mod".
                sTemp = sTemp & " " & e.CommandLine(i)
            Next

            ' LTrim removes the space that the first join puts in front.
            CommandLineParam = LTrim(sTemp)
            sTemp = Nothing
            i = Nothing
        End Function
    End Class
End Namespace
