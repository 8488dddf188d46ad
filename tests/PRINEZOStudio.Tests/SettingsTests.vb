Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports PRINEZOStudio

''' <summary>Tools > Options and the settings in the registry, the command line, the update check.</summary>
Public Class SettingsTests
    Private ReadOnly m As MainForm = Studio.Main

    ''' <summary>The settings that Tools > Options edits, by their fields on the main window.</summary>
    Private Shared ReadOnly Settings As String() = {"m_sLocationOfMOPSDLL", "m_sLocationOfAMPLEXE", "m_sLocationOfMOPSAMPLEXE",
        "m_sLocationOfMathProgDLL", "m_iAMPLBufferMaxSize", "m_sWorkingDir", "m_bSepDirs", "m_bCheckUpdates",
        "m_bWriteSolSummaries", "m_bUseGNUAsDefault", "m_bDoLoadFirstLines", "m_iFileBiggerThanMBs"}

    Private Function Snapshot() As Object()
        Return Studio.UI(Function() Settings.Select(Function(n) GetType(MainForm).GetField(n).GetValue(m)).ToArray())
    End Function

    Private Sub SetFields(ByVal Values As Object())
        Studio.UI(Sub()
                      For i As Integer = 0 To Settings.Length - 1
                          GetType(MainForm).GetField(Settings(i)).SetValue(m, Values(i))
                      Next
                  End Sub)
    End Sub

    ''' <summary>Tools > Options as the menu opens it, shown.</summary>
    Private Function OpenOptions() As OptionsForm
        Return Studio.UI(Function()
                             Dim f As New OptionsForm
                             f.m_fMainForm = m
                             f.LoadSettings()
                             f.Show(m)
                             Return f
                         End Function)
    End Function

    ''' <summary>Waits for the studio's message box and clicks its button.</summary>
    Private Shared Sub Answer(ByVal Button As String)
        Dim box As Form = Nothing
        Studio.WaitFor(Function()
                           box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                           Return box IsNot Nothing
                       End Function)
        Studio.UI(Sub() box.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = Button).PerformClick())
        Studio.WaitFor(Function() Not box.Visible)
    End Sub

    <Fact>
    Public Sub OptionsRefuseAMissingFileAndABufferBelow1024()
        Dim f As OptionsForm = OpenOptions()
        Try
            Dim saved As Object() = Snapshot()
            Studio.UI(Sub() f.TBLocationOfMOPSDLL.Text = "/no/such/prinezo.dll")
            m.BeginInvoke(New Action(Sub() f.ButtonOK.PerformClick()))
            Answer("Abort")
            ' Abort puts the saved path back and keeps the dialog open; nothing is stored.
            Studio.WaitFor(Function() f.TBLocationOfMOPSDLL.Text = m.m_sLocationOfMOPSDLL)
            Assert.True(Studio.UI(Function() f.Visible))

            Studio.UI(Sub() f.TBAMPLBufferMaxSize.Text = "1023")
            m.BeginInvoke(New Action(Sub() f.ValidateChildren()))
            Answer("OK")
            Studio.WaitFor(Function() f.TBAMPLBufferMaxSize.Text = CStr(m.m_iAMPLBufferMaxSize))
            Assert.Equal(saved, Snapshot())
        Finally
            Studio.UI(Sub() f.ButtonCancel.PerformClick())
        End Try
    End Sub

    <Fact>
    Public Sub OptionsGoToTheRegistryAndTheEngineAndComeBackAfterARestart()
        Dim saved As Object() = Snapshot()
        Dim dir As String = Studio.NewFolder()
        Dim exe As String = Path.Combine(dir, "ampl.exe")
        File.WriteAllText(exe, "")
        Dim f As OptionsForm = OpenOptions()
        Try
            Studio.UI(Sub()
                          f.TBLocationOfMOPSDLL.Text = exe
                          f.TBLocationOfAMPLEXE.Text = exe
                          f.TBLocationOfMOPSAMPLEXE.Text = exe
                          f.TBLocationOfMathProgDLL.Text = "/usr/bin/glpsol"
                          f.TBAMPLBufferMaxSize.Text = "4096"
                          f.TBWorkingDirectory.Text = dir
                          f.CBSepDirs.Checked = True
                          f.CBCheckUpdates.Checked = False
                          f.CBWriteSolSum.Checked = False
                          f.CBUseGNUAsDefault.Checked = True
                          f.CBLoadFirstLines.Checked = True
                          f.NUDLoadFirstMBs.Value = 7
                      End Sub)
            m.BeginInvoke(New Action(Sub() f.ButtonOK.PerformClick()))
            Studio.WaitFor(Function() Not f.Visible)
            Dim typed As Object() = {exe, exe, exe, "/usr/bin/glpsol", 4096, dir, True, False, False, True, True, 7}
            Assert.Equal(typed, Snapshot())
            Assert.Equal(exe, Studio.UI(Function() m.PRINEZOComCtrlGlobal.LocationOfAMPLEXE))
            Assert.Equal(4096, Studio.UI(Function() m.PRINEZOComCtrlGlobal.AMPLOutputBufferMaxSize))

            ' A restart reads them back over whatever the fields held.
            SetFields(saved)
            Studio.UI(Sub() m.LoadFromRegistry())
            Assert.Equal(typed, Snapshot())
        Finally
            SetFields(saved)
            Studio.UI(Sub()
                          m.StoreToRegistryMachine()
                          m.StoreToRegistryUser()
                          m.InitPRINEZOProperties()
                      End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub AFileGivenToASecondStartOpensInTheRunningStudio()
        Dim sFile As String = Path.Combine(Studio.NewFolder(), "second start.mps")
        File.WriteAllText(sFile, "NAME t" & vbLf & "ROWS" & vbLf & " N obj" & vbLf & "ENDATA" & vbLf)
        ' The test host's own command line names no file.
        Studio.UI(Sub() m.m_sCmdLineFileName = "")
        Try
            ' Mono's Visual Basic runtime hands the arguments over to the running studio and ends.
            Dim psi As New ProcessStartInfo("mono", """" & GetType(MainForm).Assembly.Location & """ """ & sFile & """")
            psi.UseShellExecute = False
            Using p As Process = Process.Start(psi)
                Assert.True(p.WaitForExit(60000))
                Assert.Equal(0, p.ExitCode)
            End Using
            Studio.WaitFor(Function() m.m_sCmdLineFileName <> "")
            ' The window manager activates the running studio, which then opens the file.
            Studio.UI(Sub() Studio.Raise(m, "OnActivated", EventArgs.Empty))
            Assert.Equal(sFile, Studio.UI(Function() Helper.ActiveModel.GetModelFItem.sFileName))
        Finally
            Studio.UI(Sub()
                          For Each cm As CModel In Helper.Models.Cast(Of CModel).ToList()
                              cm.ModelIsDirty = False
                              cm.ModelForm.Close()
                          Next
                          ' The model items stay as the last model left them; the studio starts without.
                          m.EnablePRINEZOOpItems = False
                      End Sub)
        End Try
    End Sub

    ''' <summary>Runs the update check of UpdateForm (as at start-up) and returns its message; OK is clicked if asked.</summary>
    Private Function CheckForUpdates(Optional ByVal ClickOK As Boolean = False) As String
        Dim f As UpdateForm = Studio.UI(Function() New UpdateForm)
        Studio.UI(Sub() f.DoLoadJobs())
        Studio.WaitFor(Function() f.ProgressBar1.Value = 100)
        Dim s As String = Studio.UI(Function() f.LabelAvail.Text)
        If ClickOK Then Studio.UI(Sub() f.ButtonOK.PerformClick())
        Studio.UI(Sub() f.Dispose())
        Return s
    End Function

    ''' <summary>Makes the help viewer that Mono's Help runs (MONO_HELP_VIEWER) a script in the folder
    ''' that notes what it got, and returns the file it notes it in.</summary>
    Private Shared Function UseHelpViewer(ByVal Dir As String) As String
        Dim opened As String = Path.Combine(Dir, "opened")
        Dim viewer As String = Path.Combine(Dir, "viewer")
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & opened & """" & vbLf)
        Process.Start("chmod", "+x """ & viewer & """").WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        Return opened
    End Function

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    <Fact>
    Public Sub TheUpdateCheckTellsANewerTheSameOrNoVersion()
        Dim xml As String = Path.Combine(Studio.NewFolder(), "updates.xml")
        Dim port As Integer = FreePort()
        Dim dir As String = AppContext.BaseDirectory
        Do Until Directory.Exists(Path.Combine(dir, "stubs", "update-server"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        ' The stand-in for the update server, as the README starts it; the studio reaches it as its
        ' proxy (what http_proxy sets), so the address in the code stays.
        Dim psi As New ProcessStartInfo("csharp", """" & Path.Combine(dir, "stubs", "update-server", "UpdateServer.cs") & """ -- " & port & " """ & xml & """")
        psi.UseShellExecute = False
        Dim server As Process = Process.Start(psi)
        Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
        Try
            Studio.WaitFor(Function()
                               Try
                                   Using c As New TcpClient("127.0.0.1", port)
                                   End Using
                                   Return True
                               Catch ex As SocketException
                                   Return False
                               End Try
                           End Function)
            WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port)
            ' Studio 1.9.0 and the engine stand-in's 9.00 against what the server offers; versions
            ' compare by number, so 1.10 is newer than 1.9. OK opens the download link, whole
            ' though the dialog wraps it, in the program that shows addresses (MONO_HELP_VIEWER).
            Dim link As String = "www.studio-updates.example/downloads/studio/releases/1.10.0/setup-with-engine.exe"
            File.WriteAllText(xml, "<updates><studiover>1.10.0</studiover><dllver>9.00</dllver><downloadlink>" & link & "</downloadlink></updates>")
            Dim opened As String = UseHelpViewer(Path.GetDirectoryName(xml))
            Assert.Equal("A new version is available:", CheckForUpdates(True))
            Studio.WaitFor(Function() File.Exists(opened))
            Assert.Equal({"http://" & link}, File.ReadAllLines(opened))
            File.WriteAllText(xml, "<updates><studiover>1.9.0</studiover><dllver>9.00</dllver><downloadlink>www.studio-updates.example/download</downloadlink></updates>")
            Assert.Equal("You are using the latest version.", CheckForUpdates())
            server.Kill()
            server.WaitForExit()
            Assert.StartsWith("Online check was not successfull", CheckForUpdates())
        Finally
            Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
            If Not server.HasExited Then server.Kill()
            server.Dispose()
            WebRequest.DefaultWebProxy = proxy
        End Try
    End Sub

    <Fact>
    Public Sub TheAboutAndReportBugLinksGoToTheProgramThatShowsThem()
        Dim opened As String = UseHelpViewer(Studio.NewFolder())
        Try
            Studio.UI(Sub()
                          Using a As New AboutForm, r As New ReportBugForm
                              a.Show(m)
                              r.Show(m)
                              Studio.Raise(a.LinkAMPL, "OnClick", EventArgs.Empty)
                              Studio.Raise(r.LinkPeter, "OnClick", EventArgs.Empty)
                          End Using
                      End Sub)
            Studio.WaitFor(Function() File.Exists(opened) AndAlso File.ReadAllLines(opened).Length = 2)
            Assert.Equal({"http://www.ampl.com", "mailto:support@ab.example"}, File.ReadAllLines(opened).OrderBy(Function(l) l))
        Finally
            Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
        End Try
    End Sub
End Class
