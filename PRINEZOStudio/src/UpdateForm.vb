''' <summary>
''' Shows the installed PRINEZO Studio and DLL versions, checks online for newer ones, and offers a
''' download link. Load calls DoLoadJobs, which parses the DLL version, clears the result labels and
''' starts BackgroundWorker1. DoWork only calls Helper.LoadVersionInfo and stores its success flag.
''' RunWorkerCompleted compares that result against the parsed version and fills the labels. The
''' link label's text is the address that both the link click and the OK button open.
''' </summary>
Public Class UpdateForm


    ''' <summary>
    ''' Starts as the raw DLL version string and ends up holding only its number part, or "unknown",
    ''' which RunWorkerCompleted passes to Helper.IsNewerVersion.
    ''' </summary>
    Private sPRINEZODllVersion As String
    ''' <summary>
    ''' Written by DoWork on the worker thread and read in RunWorkerCompleted after the work has
    ''' finished.
    ''' </summary>
    Private bCheckSuccessfull As Boolean
    Private bNewStudioAvail As Boolean
    Private bNewDllAvail As Boolean

    Public Sub DoLoadJobs()
        sPRINEZODllVersion = Helper.fMainForm.PRINEZOComCtrlGlobal.MOPSDLLVersion
        LabelStudioVer.Text = "PRINEZO Studio v" & Helper.sPRINEZOStudioVersion
        If sPRINEZODllVersion = "unknown" Then
            LabelDLLVer.Text = "PRINEZO.DLL Version is unknown."
        Else
            sPRINEZODllVersion = sPRINEZODllVersion.ToUpper
            Try
                ' Keeps text after the first V: "PRINEZO V7.06, X64" gives "7.06, X64"; with no V the
                ' whole string stays.
                sPRINEZODllVersion = sPRINEZODllVersion.Substring(sPRINEZODllVersion.IndexOf("V") + 1)
                ' Keeps only the text before the first comma, so "7.06, X64" gives "7.06"; if
                ' there is no comma, IndexOf returns -1, Substring throws and the Catch sets
                ' "unknown".
                sPRINEZODllVersion = sPRINEZODllVersion.Substring(0, sPRINEZODllVersion.IndexOf(","))
            Catch ex As Exception
                sPRINEZODllVersion = "unknown"
            End Try

            LabelDLLVer.Text = "PRINEZO.DLL v" & sPRINEZODllVersion
        End If
        ' Empties the result labels so that text from an earlier run is not shown while the new
        ' check is running.
        LabelAvail.Text = ""
        LabelNewStudioVer.Text = ""
        LabelNewDLLVer.Text = ""
        LabelClick.Text = ""
        LinkLabelPRINEZO.Text = ""
        ProgressBar1.Value = 10
        ' RunWorkerAsync throws if the worker is already running, so a call made during an
        ' unfinished check does not start it again.
        If BackgroundWorker1.IsBusy <> True Then
            ' Start the asynchronous operation.
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub UpdateForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DoLoadJobs()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Runs off the UI thread, so it sets only the flag; the labels are filled in
        ' RunWorkerCompleted.
        bCheckSuccessfull = Helper.LoadVersionInfo
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ProgressBar1.Value = 100
        If bCheckSuccessfull = True Then
            ' The update is offered when either the DLL or the Studio version is newer; Or
            ' evaluates both comparisons.
            If Helper.IsNewerVersion(sPRINEZODllVersion, Helper.sNewDllVer) Or Helper.IsNewerVersion(Helper.sPRINEZOStudioVersion, Helper.sNewStudioVer) Then
                LabelAvail.Text = "A new version is available:"
                LabelNewStudioVer.Text = "PRINEZO Studio v" & Helper.sNewStudioVer
                LabelNewDLLVer.Text = "PRINEZO.DLL v" & Helper.sNewDllVer
                LabelClick.Text = "Click 'OK' to proceed to the following download-page:"
                ' Wraps a link longer than 68 characters on the label only; the click opens it
                ' without the line break.
                LinkLabelPRINEZO.Text = Helper.sDownloadLink
                If Helper.sDownloadLink.Length > 68 Then
                    LinkLabelPRINEZO.Text = Helper.sDownloadLink.Insert(68, vbCrLf)
                End If
                ButtonOK.Enabled = True
                ButtonOK.Focus()
                ' Shows the form if it is hidden, so a check started without the form on screen
                ' appears only when an update exists.
                If Not Me.Visible Then
                    Me.Show()
                End If
            Else
                LabelAvail.Text = "You are using the latest version."
                LabelClick.Text = "Further information might be available at this website:"
                LinkLabelPRINEZO.Text = "www.solver-updates.example"
            End If
        Else
            LabelAvail.Text = "Online check was not successfull (maybe network error or firewalled)."
            LabelClick.Text = "Please go to the following website and look if there is a new version:"
            LinkLabelPRINEZO.Text = "www.solver-updates.example"
        End If
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        BackgroundWorker1.CancelAsync()
        Me.Close()
    End Sub

    Private Sub LinkLabelPRINEZO_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelPRINEZO.LinkClicked
        ' The label holds the address without a scheme, a long one wrapped.
        Help.ShowHelp(Me, "http://" & LinkLabelPRINEZO.Text.Replace(vbCrLf, ""))
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' Passes Nothing for both arguments, because the handler reads only the label text.
        LinkLabelPRINEZO_LinkClicked(Nothing, Nothing)
        Me.Close()
    End Sub
End Class
