Imports Microsoft.Win32

Imports PRINEZOStudio.Helper

Partial Public Class OptionsForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The main form whose fields LoadSettings reads and ButtonOK_Click overwrites.
    ''' </summary>
    Public m_fMainForm As MainForm

    ''' <summary>
    ''' Each missing path raises a prompt. Abort restores the stored value and keeps the dialog
    ''' open, Retry keeps the typed text and stays open, and Ignore moves on to the next check. The
    ''' MathProg DLL path is copied without any existence check.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim iRetVal As MsgBoxResult
        If Not IO.File.Exists(TBLocationOfMOPSDLL.Text) Then
            iRetVal = MsgBox("File PRINEZO.DLL does not exist!", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Critical)
            If iRetVal = MsgBoxResult.Abort Then
                TBLocationOfMOPSDLL.Text = m_fMainForm.m_sLocationOfMOPSDLL
            End If
            If iRetVal <> MsgBoxResult.Ignore Then Exit Sub
        End If
        If Not IO.File.Exists(TBLocationOfAMPLEXE.Text) Then
            iRetVal = MsgBox("File AMPL.EXE does not exist!", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Critical)
            If iRetVal = MsgBoxResult.Abort Then
                TBLocationOfAMPLEXE.Text = m_fMainForm.m_sLocationOfAMPLEXE
            End If
            If iRetVal <> MsgBoxResult.Ignore Then Exit Sub
        End If
        If Not IO.File.Exists(TBLocationOfMOPSAMPLEXE.Text) Then
            iRetVal = MsgBox("File MOPSAMPL.EXE does not exist!", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Critical)
            If iRetVal = MsgBoxResult.Abort Then
                TBLocationOfMOPSAMPLEXE.Text = m_fMainForm.m_sLocationOfMOPSAMPLEXE
            End If
            If iRetVal <> MsgBoxResult.Ignore Then Exit Sub
        End If
        If Not IO.Directory.Exists(TBWorkingDirectory.Text) Then
            iRetVal = MsgBox("Default directory does not exist!", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Critical)
            If iRetVal = MsgBoxResult.Abort Then
                TBWorkingDirectory.Text = m_fMainForm.m_sWorkingDir
            End If
            If iRetVal <> MsgBoxResult.Ignore Then Exit Sub
        End If

        ' Values are copied only after every check has passed or been ignored, so an early Exit
        ' Sub leaves the main form untouched.
        m_fMainForm.m_sLocationOfMOPSDLL = TBLocationOfMOPSDLL.Text
        m_fMainForm.m_sLocationOfAMPLEXE = TBLocationOfAMPLEXE.Text
        m_fMainForm.m_sLocationOfMOPSAMPLEXE = TBLocationOfMOPSAMPLEXE.Text
        m_fMainForm.m_sLocationOfMathProgDLL = TBLocationOfMathProgDLL.Text

        ' TBAMPLBufferMaxSize_Validating has already required a number from 1024 to the Integer
        ' maximum. CInt rounds any fraction to even, so "2048.5" is stored as 2048.
        m_fMainForm.m_iAMPLBufferMaxSize = CInt(TBAMPLBufferMaxSize.Text)
        m_fMainForm.m_sWorkingDir = ClearSlashesFromPath(TBWorkingDirectory.Text)
        m_fMainForm.m_bSepDirs = CBSepDirs.Checked
        m_fMainForm.m_bCheckUpdates = CBCheckUpdates.Checked
        m_fMainForm.m_bWriteSolSummaries = CBWriteSolSum.Checked
        m_fMainForm.m_bUseGNUAsDefault = CBUseGNUAsDefault.Checked
        m_fMainForm.m_bDoLoadFirstLines = CBLoadFirstLines.Checked
        ' NUDLoadFirstMBs.Value is a Decimal, so CInt converts it to the whole number of megabytes
        ' stored in the main form.
        m_fMainForm.m_iFileBiggerThanMBs = CInt(NUDLoadFirstMBs.Value)

        ' Both registry writes and the re-initialisation run after all fields are updated, so they
        ' see the new values.
        m_fMainForm.StoreToRegistryMachine()
        m_fMainForm.StoreToRegistryUser()
        m_fMainForm.InitPRINEZOProperties()

        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub ButtonDLLPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDLLPath.Click
        ' The filter limits the picker to .dll files, and a cancelled dialog leaves the text box
        ' unchanged.
        Dim fd As New OpenFileDialog
        fd.Filter = "DLL Files (*.dll)|*.dll"

        If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
            TBLocationOfMOPSDLL.Text = fd.FileName

            'Display version of PRINEZO.DLL
            Dim saveOldValue As String
            ' The global control is pointed at the chosen file only long enough to read its
            ' version, then restored, so the active DLL path changes only when OK is pressed.
            saveOldValue = fMainForm.PRINEZOComCtrlGlobal.LocationOfMOPSDLL
            fMainForm.PRINEZOComCtrlGlobal.LocationOfMOPSDLL = TBLocationOfMOPSDLL.Text ' the new path
            LMOPSDLLVersion.Text = fMainForm.PRINEZOComCtrlGlobal.MOPSDLLVersion
            LMOPSDLLVersion.Update()
            fMainForm.PRINEZOComCtrlGlobal.LocationOfMOPSDLL = saveOldValue ' back to the old path
        End If
    End Sub

    Private Sub ButtonAMPLEXE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAMPLEXE.Click
        Dim fd As New OpenFileDialog
        fd.Filter = "EXE Files (*.exe)|*.exe"

        If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
            TBLocationOfAMPLEXE.Text = fd.FileName
        End If
    End Sub

    Private Sub ButtonMOPSAMPLEXE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMOPSAMPLEXE.Click
        Dim fd As New OpenFileDialog
        fd.Filter = "EXE Files (*.exe)|*.exe"

        If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
            TBLocationOfMOPSAMPLEXE.Text = fd.FileName
        End If
    End Sub

    Private Sub ButtonWorkingDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWorkingDirectory.Click
        Dim bfd As New FolderBrowserDialog
        ' The folder browser offers a New Folder button, so a working directory can be created
        ' from the dialog.
        bfd.ShowNewFolderButton = True
        If bfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TBWorkingDirectory.Text = bfd.SelectedPath
        End If
    End Sub

    Private Sub ButtonMathProgDLL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMathProgDLL.Click
        Dim fd As New OpenFileDialog
        fd.Filter = "DLL Files (*.dll)|*.dll"

        If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
            TBLocationOfMathProgDLL.Text = fd.FileName
        End If
    End Sub

    ''' <summary>
    ''' Call after m_fMainForm is set and before the form is shown; it fills every control from the
    ''' stored settings.
    ''' </summary>
    Public Sub LoadSettings()
        TBLocationOfMOPSDLL.Text = m_fMainForm.m_sLocationOfMOPSDLL
        TBWorkingDirectory.Text = m_fMainForm.m_sWorkingDir
        CBSepDirs.Checked = m_fMainForm.m_bSepDirs
        CBCheckUpdates.Checked = m_fMainForm.m_bCheckUpdates
        CBWriteSolSum.Checked = fMainForm.m_bWriteSolSummaries
        CBLoadFirstLines.Checked = fMainForm.m_bDoLoadFirstLines
        NUDLoadFirstMBs.Value = fMainForm.m_iFileBiggerThanMBs
        ' Set directly because CheckedChanged does not fire when the loaded value equals the
        ' checkbox's current state.
        NUDLoadFirstMBs.Enabled = CBLoadFirstLines.Checked

        LMOPSDLLVersion.Text = fMainForm.PRINEZOComCtrlGlobal.MOPSDLLVersion

        Dim st As String
        Try
            ' Get GUID from PRINEZOModel
            Dim modelType As Type = Type.GetTypeFromProgID("prinezo.mopsmodel")
            ' Get PRINEZOModel guid
            Dim modelGuidKey As String = "{" & modelType.GUID.ToString() & "}"
            ' Get Path to com library
            Dim regGuid As Microsoft.Win32.RegistryKey = Registry.ClassesRoot.OpenSubKey("CLSID").OpenSubKey(modelGuidKey)
            ' The ProgID resolves to a CLSID, and the default value of
            ' HKCR\CLSID\{guid}\InprocServer32 is the registered DLL path. An unregistered ProgID
            ' or a missing key throws, and the Catch reports "unknown".
            Dim comDllPath As String = regGuid.OpenSubKey("InprocServer32").GetValue("")

            ' Check version
            Dim ver As FileVersionInfo = FileVersionInfo.GetVersionInfo(comDllPath)
            st = ver.FileMajorPart & "." & ver.FileMinorPart & "." & ver.FileBuildPart & "." & ver.FilePrivatePart
        Catch ex As Exception
            st = "unknown"
        End Try

        LMOPSCtrlVersion.Text = st
        TBLocationOfAMPLEXE.Text = m_fMainForm.m_sLocationOfAMPLEXE
        TBLocationOfMOPSAMPLEXE.Text = m_fMainForm.m_sLocationOfMOPSAMPLEXE
        TBAMPLBufferMaxSize.Text = CType(m_fMainForm.m_iAMPLBufferMaxSize, String)

        TBLocationOfMathProgDLL.Text = m_fMainForm.m_sLocationOfMathProgDLL
        TBMPBufferMaxSize.Text = CType(m_fMainForm.m_iAMPLBufferMaxSize, String)
        CBUseGNUAsDefault.Checked = m_fMainForm.m_bUseGNUAsDefault
    End Sub

    ''' <summary>
    ''' Rejects text that is not numeric or lies outside 1024 to Integer.MaxValue. For example,
    ''' "500" shows the message and the box reverts to the stored size. e.Cancel is not set, so
    ''' focus still moves on.
    ''' </summary>
    Private Sub TBAMPLBufferMaxSize_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TBAMPLBufferMaxSize.Validating
        If Not IsNumeric(TBAMPLBufferMaxSize.Text) OrElse CDbl(TBAMPLBufferMaxSize.Text) < 1024 OrElse CDbl(TBAMPLBufferMaxSize.Text) > Integer.MaxValue Then
            MsgBox("AMPL output buffer size must be at least 1024 bytes and at most " & Integer.MaxValue & " bytes.", MsgBoxStyle.Exclamation)
            TBAMPLBufferMaxSize.Text = m_fMainForm.m_iAMPLBufferMaxSize
        End If
    End Sub

    Private Sub CBLoadFirstLines_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBLoadFirstLines.CheckedChanged
        ' The megabyte threshold can be edited only while loading first lines is switched on.
        NUDLoadFirstMBs.Enabled = CBLoadFirstLines.Checked
    End Sub

    Private Sub OptionsForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Rebuilt on every activation from iLinesToShow, so a value of 100 reads "100 lines of
        ' models bigger than ".
        LabelLines.Text = iLinesToShow.ToString & " lines of models bigger than "
    End Sub

End Class
