Imports System.Linq
Imports System.Threading
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the studio once, through its application's own start-up (My.MyApplication.Main), on a
''' UI thread of its own. Tests hand their steps to that thread and wait for what the studio shows.
''' </summary>
Friend Module Studio
    Private m_UIThread As Thread
    ''' <summary>What the main window showed when it had started: the output, and whether the
    ''' model operations were offered.</summary>
    Public StartOutput As String
    Public StartOpItemsEnabled As Boolean

    ''' <summary>The main window, started on first use.</summary>
    Public ReadOnly Property Main() As PRINEZOStudio.MainForm
        Get
            If m_UIThread Is Nothing Then Start()
            Return PRINEZOStudio.Helper.fMainForm
        End Get
    End Property

    Private Sub Start()
        ' The studio keeps its settings in the registry: the tests use a registry of their own
        ' (Mono's emulation reads its folder from MONO_REGISTRY_PATH), new for each run.
        Dim sRegistry As String = NewFolder()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", sRegistry)
        ' That moves only HKEY_LOCAL_MACHINE: Mono keeps HKEY_CURRENT_USER in ~/.mono/registry,
        ' fixed from HOME at start-up, so its store folder is set before the first registry use.
        GetType(Registry).Assembly.GetType("Microsoft.Win32.KeyHandler")?.GetField("user_store", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)?.SetValue(Nothing, sRegistry)
        ' Windows provides the user's documents folder; Mono's registry has to be given it.
        Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders").SetValue("Personal", Path.GetTempPath)
        m_UIThread = New Thread(Sub() PRINEZOStudio.My.MyApplication.Main(New String() {}))
        m_UIThread.SetApartmentState(ApartmentState.STA)
        m_UIThread.IsBackground = True
        m_UIThread.Start()
        ' Mono raises the main window's Load inside its CreateHandle (from the WM_SHOWWINDOW of the new
        ' window), before that records the UI thread: until then InvokeRequired is False and Invoke runs
        ' a step on the calling thread, making the studio's windows there. So the wait is for InvokeRequired.
        Dim t As DateTime = Now.AddSeconds(60)
        Do Until PRINEZOStudio.Helper.fMainForm IsNot Nothing AndAlso PRINEZOStudio.Helper.fMainForm.InvokeRequired
            If Now > t Then Throw New TimeoutException("The studio did not start.")
            Thread.Sleep(100)
        Loop
        ' The command line is read last in MainForm_Load.
        WaitFor(Function() Main.Visible AndAlso Main.m_sCmdLineFileName IsNot Nothing)
        StartOutput = Output()
        StartOpItemsEnabled = UI(Function() Main.ToolBarButtonOptimize.Enabled)
    End Sub

    ''' <summary>Runs a step on the studio's UI thread.</summary>
    Public Sub UI(ByVal a As Action)
        Main.Invoke(a)
    End Sub

    Public Function UI(Of T)(ByVal f As Func(Of T)) As T
        Return DirectCast(Main.Invoke(f), T)
    End Function

    ''' <summary>Starts a step on the UI thread without waiting for it: a step that opens a modal dialog.</summary>
    Public Sub UIBegin(ByVal a As Action)
        Main.BeginInvoke(a)
    End Sub

    ''' <summary>
    ''' Waits for a modal dialog of the studio's UI thread (a message box or a file dialog), the
    ''' one on top, types FileName into a file dialog, clicks the button named and returns the
    ''' dialog's title.
    ''' </summary>
    Public Function Answer(ByVal Button As String, Optional ByVal FileName As String = Nothing) As String
        Dim dlg As Form = Nothing
        WaitFor(Function()
                    dlg = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                    Return dlg IsNot Nothing
                End Function)
        Dim title As String = UI(Function()
                                     For Each c As Control In dlg.Controls
                                         If FileName IsNot Nothing AndAlso c.GetType Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = FileName
                                     Next
                                     dlg.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = Button).PerformClick()
                                     Return dlg.Text
                                 End Function)
        WaitFor(Function() Not dlg.Visible)
        Return title
    End Function

    ''' <summary>Closes a model's window, unsaved changes dropped.</summary>
    Public Sub CloseModel(ByVal m As PRINEZOStudio.CModel)
        UI(Sub()
               m.ModelIsDirty = False
               m.ModelForm.Close()
           End Sub)
    End Sub

    ''' <summary>Closes every model and debug viewer, unsaved changes dropped.</summary>
    Public Sub CloseAll()
        UI(Sub()
               For Each m As PRINEZOStudio.CModel In PRINEZOStudio.Helper.Models
                   m.ModelIsDirty = False
               Next
               For Each d As TD.SandDock.DockControl In Main.sdManager.GetDockControls
                   If TypeOf d Is TD.SandDock.TabbedDocument Then d.Close()
               Next
           End Sub)
        Assert.Equal(0, UI(Function() PRINEZOStudio.Helper.Models.Count))
    End Sub

    ''' <summary>Raises an event of a control (or component) as the user's action would, through its
    ''' protected On... method (OnDragDrop, OnMouseDown, ...).</summary>
    Public Sub Raise(ByVal Target As Object, ByVal OnEvent As String, ByVal e As EventArgs)
        Target.GetType.GetMethod(OnEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {e.GetType}, Nothing).Invoke(Target, New Object() {e})
    End Sub

    ''' <summary>Waits until the condition, read on the UI thread, holds.</summary>
    Public Sub WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 60)
        Dim t As DateTime = Now.AddSeconds(Seconds)
        Do Until UI(Condition)
            If Now > t Then Throw New TimeoutException("Timed out; output was:" & vbLf & Output())
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>The text of the output window.</summary>
    Public Function Output() As String
        Return UI(Function() Main.PrinezoSyntaxEditOutput.Text)
    End Function

    ''' <summary>A new empty folder for a test's files.</summary>
    Public Function NewFolder() As String
        Dim s As String = Path.Combine(Path.GetTempPath, "prinezo-test-" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Directory.CreateDirectory(s)
        Return s
    End Function
End Module
