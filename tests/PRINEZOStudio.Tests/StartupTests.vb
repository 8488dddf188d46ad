''' <summary>
''' Checks that the shared studio start-up reached a main window whose output begins with "Ready.",
''' with its menu and toolbar built and its model operations off.
''' </summary>
Public Class StartupTests
    <Fact>
    Public Sub TheStudioStartsToItsMainWindow()
        Dim f As PRINEZOStudio.MainForm = Studio.Main
        Assert.StartsWith("Ready.", Studio.StartOutput)
        Assert.True(Studio.UI(Function() f.Menu.MenuItems.Count >= 5 And f.ToolBarMain.Buttons.Count > 20))
        ' The model operations wait for a model.
        Assert.False(Studio.StartOpItemsEnabled)
    End Sub
End Class
