' Shows a bug-report dialog: Load fills two labels with fixed text, and each of the two link
' clicks passes a mailto address to Help.ShowHelp so the default mail client opens.
Partial Public Class ReportBugForm

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

#Region "Form-Load"
    ''' <summary>
    ''' Runs after the constructor's InitializeComponent has created the labels, so their text can
    ''' be set here.
    ''' </summary>
    Private Sub ReportBugForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load

        LabelIntro.Text = _
            "PRINEZO Studio is still in an early version and bugs are more than likely." & vbCrLf & _
            "Please help us to improve this application by reporting bugs" & vbCrLf & _
            "or 'odd' behaviour to:"

        LabelPeter.Text = _
            "for bugs in the PRINEZO Studio application, PRINEZO Component etc." & _
            " as well as for general comments." & vbCrLf & _
            "You may also call +49 (123) 45 67 89 -10."

    End Sub
#End Region

#Region "Helper method"

    Private Sub LinkPeter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkPeter.Click
        ' A mailto URL makes ShowHelp start a new mail message instead of opening a help file.
        Help.ShowHelp(Me, "mailto:support@ab.example")
    End Sub

    Private Sub LinkUwe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkUwe.Click
        Help.ShowHelp(Me, "mailto:core@numerics.example")
    End Sub
#End Region

End Class
