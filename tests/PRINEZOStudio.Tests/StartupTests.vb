Public Class StartupTests
    <Fact>
    Public Sub TheStudioStartsToItsMainWindow()
        Dim f As PRINEZOStudio.MainForm = Studio.Main
        Studio.WaitFor(Function() f.PrinezoSyntaxEditOutput.Text.StartsWith("Ready."))
        Assert.True(Studio.UI(Function() f.Menu.MenuItems.Count >= 5 And f.ToolBarMain.Buttons.Count > 20))
        ' The model operations wait for a model.
        Assert.False(Studio.UI(Function() f.ToolBarButtonOptimize.Enabled))
        Assert.Equal(0, Studio.UI(Function() PRINEZOStudio.Helper.Models.Count))
    End Sub
End Class
