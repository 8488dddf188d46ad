Public Class AboutForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Real label texts are set on load; the designer texts are only placeholders.
    ''' </summary>
    Private Sub AboutForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.LabelTitel.Text = "PRINEZO Studio " & Helper.sPRINEZOStudioVersion
        Me.LabelCR.Text = "PRINEZO Studio Limited Student Edition." & vbNewLine & "Copyright 2007 by Prof. Dr. J. Doe and R. Roe"
        Me.LabelPRINEZO.Text = "This program may be copied and used free of charge for any non-commercial purpose. In any other case a formal license and the allowance of the authors is necessary."
        Me.LabelAMPL.Text = "This program installs and uses ampl.exe which is protected by international copyright law. Please refer to the AMPL website for detailed information about copyright and licensing modalities:"
    End Sub

    Private Sub LinkAMPL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkAMPL.Click
        ' The shell opens this URL in the default browser; keep it matching the designer's link
        ' text.
        Help.ShowHelp(Me, "http://www.ampl.com")
    End Sub

End Class
