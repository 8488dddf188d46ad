' Loads files and whole models into the main form and keeps the application's settings and
' recent-file list. OpenFile decides whether a file joins the active model or starts a new one,
' loads it into a CFileItem and selects its tab. OpenFileOrNewModel, the recent-file menu and drag
' and drop all lead either into OpenFile or into opening a .msm model directly. LoadFromRegistry
' fills defaults first and then overrides them: tool locations come from HKLM and user options
' plus up to four recent entries come from HKCU. The recent-file collection is 1-based with the
' newest entry last, and CreateMRUMenueItems must create the four menu items before
' BuildMenuMRUList maps the collection onto them. Output and status-bar writers re-enter
' themselves through Invoke when called off the UI thread.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports PRINEZOEditor.Editor
Imports PRINEZOStudio.Helper


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' eiFT picks the dialog filter and the file item to fill; eiOther means the type is derived
    ''' from the file name. An empty sFileName shows the open dialog in the last used folder, and
    ''' cancelling returns with nothing changed. After loading, the matching tab is selected, and a
    ''' model that already has a model file is saved at once.
    ''' </summary>
    Private Sub OpenFile(ByVal eiFT As eFileTypes, ByVal sFileName As String, ByVal bAddToMRUList As Boolean)
        Dim LoadInto As CFileItem

        If sFileName = "" Then
            OFDialog.Filter = FilterFromFileType(eiFT)
            OFDialog.FileName = ""
            If Not m_sLastDir Is Nothing Then
                OFDialog.InitialDirectory = m_sLastDir
            End If

            If OFDialog.ShowDialog <> DialogResult.OK Then Return
            sFileName = OFDialog.FileName
            If sFileName Is Nothing Then
                Return
            End If
        End If

        ' A .txt name that contains "debug" in any case, e.g. C:\run\Debug01.TXT, opens a
        ' DebugFileForm instead and returns early. m_sLastDir and the recent list are left
        ' untouched for it.
        If InStr(sFileName.ToUpper, "debug".ToUpper) And System.IO.Path.GetExtension(sFileName).ToUpper = ".txt".ToUpper Then
            Dim dfDebugFile As New DebugFileForm
            dfDebugFile.InitDebugFileForm(Me, sFileName, "")
            Return
        End If
        ' Remembered so that the next open dialog starts in this folder.
        m_sLastDir = System.IO.Path.GetDirectoryName(sFileName)
        ' Resolved here because the model type for NewModel and the target file item below are
        ' both derived from eiFT.
        If eiFT = eFileTypes.eiOther Then eiFT = Helper.FileTypeFromFileName(sFileName)
        If bAddToMRUList Then AddToMRULIst(sFileName)

        If Helper.ActiveModel Is Nothing Then
            'No model is open. Create a new one
            NewModel(Helper.ModelTypeFromFileType(eiFT), System.IO.Path.GetFileNameWithoutExtension(sFileName))
        Else
            ' AskAddToActiveModel decides whether this file type may be offered to the active
            ' model's type. When it returns False, a new model is always created without asking.
            If Helper.AskAddToActiveModel(eiFT, Helper.ActiveModel.ModelType) Then
                Dim eAnswer As MsgBoxResult
                eAnswer = MsgBox("Should file be loaded into active model?" & vbCrLf & _
                                 "If 'No' is selected a new model will be created.", _
                                 MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
                ' Cancel leaves everything unchanged. No creates a new model named after the file,
                ' then falls through to load the file into that new model.
                If eAnswer = MsgBoxResult.Cancel Then Exit Sub
                If eAnswer = MsgBoxResult.No Then NewModel(Helper.ModelTypeFromFileType(eiFT), System.IO.Path.GetFileName(System.IO.Path.GetFileNameWithoutExtension(sFileName)))
                ' On Yes, appending goes ahead only when CurrOp is OpNone and
                ' ContainsCompletelyLoadedItems is True. Otherwise nothing is loaded.
                If eAnswer = MsgBoxResult.Yes And _
                  ((Not ActiveModel.CurrOp = CurrentOp.OpNone) Or (Not ActiveModel.ContainsCompletelyLoadedItems)) Then
                    MsgBox("Cannot append to a partly loaded or processing model!")
                    Return
                End If
            Else
                NewModel(Helper.ModelTypeFromFileType(eiFT), System.IO.Path.GetFileName(System.IO.Path.GetFileNameWithoutExtension(sFileName)))
            End If
        End If
        ' Data files for AMPL or MPL models are handed to a new CFileItem built from the full path
        ' instead of reusing the item from GetFIFromFIType. The LoadFile and dirty-flag steps of
        ' the other branch are not run here.
        If eiFT = eFileTypes.eiDat And (Helper.ActiveModel.ModelType = eModelTypes.eiAMPL Or Helper.ActiveModel.ModelType = eModelTypes.eiMPL) Then
            LoadInto = New CFileItem(eFileTypes.eiDat, ActiveModel().ModelForm, System.IO.Path.GetFileNameWithoutExtension(sFileName), sFileName)
            ' For MPL, the data file reference in the model file is set to the model tab text, a
            ' dot and the data file name. For example, tab "Plan" and "costs.dat" give
            ' "Plan.costs.dat", the form the output hint below asks for.
            If Helper.ActiveModel.ModelType = eModelTypes.eiMPL Then
                Helper.ActiveModel.SetDatNameInMPL(Helper.ActiveModel.GetModelFItem(), System.IO.Path.GetFileName(sFileName), _
                                                   Helper.ActiveModel.ModelForm.Text & "." & System.IO.Path.GetFileName(sFileName))
            End If
        Else
            'If needed, first close the current file
            LoadInto = Helper.ActiveModel.GetFIFromFIType(eiFT)
            ' An existing item of this type is reused. Its tab text takes the new name and the
            ' model is marked dirty because the content is replaced.
            If Not LoadInto Is Nothing Then
                Helper.ActiveModel.ModelForm.ShowTabText = System.IO.Path.GetFileNameWithoutExtension(sFileName)
                ' An item without a file name gets its watcher disabled before sFileName is
                ' assigned below.
                If LoadInto.sFileName Is Nothing Then
                    LoadInto.DisableWatcher()
                End If
                Helper.ActiveModel.ModelIsDirty = True
            Else
                LoadInto = New CFileItem(eiFT, ActiveModel().ModelForm, System.IO.Path.GetFileNameWithoutExtension(sFileName), sFileName)
            End If
            LoadInto.fModelForm.TitelAsterix(True)
            LoadInto.sFileName = sFileName
            LoadInto.sSourceFileName = sFileName
            ' Applies only when the load-first option is on. With m_iFileBiggerThanMBs = 5 the
            ' limit is 5*1024*1024 = 5242880 bytes, so a 6 MB file is flagged as not completely
            ' loaded before LoadFile runs. Such a model then refuses later appends through the
            ' check above, and ConvertTo keeps its temp file.
            If ((FileSystem.FileLen(LoadInto.sFileName) > Helper.fMainForm.m_iFileBiggerThanMBs * 1024 * 1024) And m_bDoLoadFirstLines) Then
                LoadInto.bFileLoadedCompletely = False
            End If
            LoadInto.LoadFile(False)
            LoadInto.fModelForm.m_cModel.ModelIsDirty = True
            LoadInto = Nothing
        End If
        If eiFT = eFileTypes.eiDat Then
            'If we have data then auto. jump to datasection
            Helper.ActiveModel().ModelForm.ActivePrinezoTabCtrl.SelectPrinezoTabPageByType(eFileTypes.eiDat)
            'Data model loaded with MPL -> Inform abot new data file name
            If Helper.ActiveModel.ModelType = eModelTypes.eiMPL Then
                Beep()
                Helper.OutputWriteLn("Data filenames in Main MPL Model File must be set as follows: DATAFILE(""<MyModelName>.<MyDataFileName>.dat"")")
            End If
        Else
            Helper.ActiveModel().ModelForm.ActivePrinezoTabCtrl.SelectPrinezoTabPageByType(eiFT)
        End If
        ' Only models that already have a model file name are saved right away; a model without
        ' one stays unsaved.
        If (Not Helper.ActiveModel.m_sFileNameModel Is Nothing) Then Helper.ActiveModel().SaveModel(False)
    End Sub

    ''' <summary>
    ''' Writes the active model in format eiMTF to a temp-folder file named after the model, then
    ''' reads that file back as a new model of type eiFT. The PRINEZO model instance is created on
    ''' first use, and a failed syntax check returns before anything is written. Errors from writing
    ''' or reading go to the output window instead of propagating.
    ''' </summary>
    Public Sub ConvertTo(ByVal eiFT As eFileTypes, ByVal eiMTF As LanroVio.PRINEZOFileFormatType, ByVal bRenameVariables As Boolean)
        Dim sModelName As String
        Dim sErr As String

        With ActiveModel()
            If .PrinezoModelInstance Is Nothing Then
                .PrinezoModelInstance = New LanroVio.PRINEZOModelClass
                .InitPRINEZOProperties()
            End If
            If Not .CheckModelSyntax() Then Return    'Quit if syntax check fails

            ' The temp path already ends with a separator, so "C:\Temp\" plus model "plan" gives
            ' C:\Temp\plan; no extension is added here.
            sModelName = System.IO.Path.GetTempPath() & .ModelName()
            If bRenameVariables Then     'Rename Variables -> AMPL Parser/Lang. processor limits length at 8. Convert enforces this limit 
                .PrinezoModelInstance.AutoRenameVariables()
            End If
            Try
                .PrinezoModelInstance.WriteModel(sModelName, eiMTF)
                Helper.OutputWriteLn("Model conversion done.")
                ' Reads the written file as a new model; the success line follows only when
                ' NewModel returns without throwing.
                NewModel(eiFT, sModelName, True)
                Helper.OutputWriteLn("Converted model sucessfully read.")
                ' The temp file is deleted only when the new model loaded it completely; otherwise
                ' it stays on disk.
                If ActiveModel().GetModelFItem.bFileLoadedCompletely Then System.IO.File.Delete(sModelName)
            Catch e As Exception
                sErr = "Error while converting model." & vbCrLf & _
                       "System message: " & e.Message
                Helper.OutputWriteLn(sErr)
                ' Only an exception whose message ends this way gets the rename hint. Calling
                ' ConvertTo with bRenameVariables True shortens the names before writing.
                If e.Message.EndsWith("longer than 8 characters.") Then
                    Helper.OutputWriteLn("Use 'Rename Variables and Convert to' to generate short variable names.")
                End If
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Prepares DebugModel like ConvertTo, creating the model instance when needed and running the
    ''' syntax check, then shows a modal DebugModelForm. The result is the text left in the dialog's
    ''' file name box after it closes, or an empty string when the syntax check fails.
    ''' </summary>
    Public Function WriteDebugModel(ByVal DebugModel As CModel) As String
        Dim DebugModelForm As DebugModelForm

        With DebugModel
            If .PrinezoModelInstance Is Nothing Then
                .PrinezoModelInstance = New LanroVio.PRINEZOModelClass
                .InitPRINEZOProperties()
            End If
            If Not .CheckModelSyntax() Then Return ""    'Quit if syntax check fails
        End With
        DebugModelForm = New DebugModelForm
        DebugModelForm.Init(DebugModel)
        DebugModelForm.ShowDialog()
        Return DebugModelForm.TBFileName.Text
    End Function

    ''' <summary>
    ''' A .msm file in any case is opened as a whole model and added to Models only when OpenModel
    ''' returns True. The current directory of the whole process is switched to the file's folder
    ''' first. Other extensions go through OpenFile with the type taken from the name and are added
    ''' to the recent list; .msm files are not added here.
    ''' </summary>
    Public Sub OpenFileOrNewModel(ByVal sFileName As String)
        Dim oModel As CModel
        Dim eiFT As eFileTypes
        Dim sExtension As String

        sExtension = System.IO.Path.GetExtension(sFileName).ToLower()
        If sExtension = ".msm" Then
            oModel = New CModel()
            System.IO.Directory.SetCurrentDirectory(System.IO.Path.GetDirectoryName(sFileName))
            oModel.m_sFileNameModel = sFileName
            If oModel.OpenModel(False) Then Models.Add(oModel)
        Else
            eiFT = FileTypeFromFileName(sFileName)
            OpenFile(eiFT, sFileName, True)
        End If
    End Sub

#Region "Mainform Utilities"
    ''' <summary>
    ''' Returns True when a model is active. Otherwise, when no dock windows exist and the output
    ''' pane is visible, a single open model is activated and counts as active. With several models
    ''' the user is asked to click one. Every other case returns False without a message.
    ''' </summary>
    Private Function ModelIsActive() As Boolean
        Dim oModel As CModel

        If ActiveModel() Is Nothing Then
            If sdManager.GetDockControls.Length = 0 And dcOutput.Visible Then 'Mainform is visible, no model form
                If Models.Count = 1 Then
                    oModel = CType(Models.Item(1), CModel)
                    oModel.ModelForm.Activate()
                    Return True
                Else
                    MsgBox("No model is presently active. Click on model to activate.", MsgBoxStyle.Information)
                End If
            End If
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub NoActiveModelWarning()
        MsgBox("No active model. Please activate a model by clicking on its window", MsgBoxStyle.Information)
    End Sub

#End Region

#Region "Registry Utilities"

    ''' <summary>
    ''' Writes the four tool locations under HKLM\SOFTWARE\PRINEZOStudio and creates the key if
    ''' needed. Writing to HKLM normally needs administrator rights; any exception shows a message
    ''' and returns False.
    ''' </summary>
    Public Function StoreToRegistryMachine() As Boolean
        Dim SoftwareKey As RegistryKey
        Dim MyAppKey As RegistryKey

        Try
            SoftwareKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE", True)
            MyAppKey = SoftwareKey.CreateSubKey("PRINEZOStudio")
            MyAppKey.SetValue("m_sLocationOfMOPSDLL", m_sLocationOfMOPSDLL)
            MyAppKey.SetValue("m_sLocationOfAMPLEXE", m_sLocationOfAMPLEXE)
            MyAppKey.SetValue("m_sLocationOfMOPSAMPLEXE", m_sLocationOfMOPSAMPLEXE)
            MyAppKey.SetValue("m_sLocationOfMathProgDLL", m_sLocationOfMathProgDLL)
        Catch e As Exception
            MsgBox("Information could not be stored to the registry. Maybe you don't have appropriate user rights.", MsgBoxStyle.Critical)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Saves user options and the recent list under HKCU\SOFTWARE\PRINEZOStudio. The value names
    ''' m_bDoLoadFirstMBs and m_iDoLoadFirstMBs hold m_bDoLoadFirstLines and m_iFileBiggerThanMBs.
    ''' LoadFromRegistry reads the same names, so both functions must change together.
    ''' </summary>
    Public Function StoreToRegistryUser() As Boolean
        Dim SoftwareUserKey As RegistryKey
        Dim MyAppKey As RegistryKey

        Dim i As Integer
        Try
            SoftwareUserKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE", True)
            MyAppKey = SoftwareUserKey.CreateSubKey("PRINEZOStudio")
            MyAppKey.SetValue("m_sWorkingDir", m_sWorkingDir)
            MyAppKey.SetValue("m_bSepDirs", m_bSepDirs)
            MyAppKey.SetValue("m_bCheckUpdates", m_bCheckUpdates)
            MyAppKey.SetValue("m_bWriteSolSummaries", m_bWriteSolSummaries)
            MyAppKey.SetValue("m_bDoLoadFirstMBs", m_bDoLoadFirstLines)
            MyAppKey.SetValue("m_iDoLoadFirstMBs", m_iFileBiggerThanMBs)
            MyAppKey.SetValue("m_iAMPLBufferMaxSize", m_iAMPLBufferMaxSize)
            MyAppKey.SetValue("m_bUseGNUAsDefault", m_bUseGNUAsDefault)
            ' Slots 1 to Count take the entries in collection order, and the remaining slots up to
            ' 4 are blanked so stale entries from a longer earlier list do not return on load. For
            ' example, 2 entries write slots 1 and 2 and clear slots 3 and 4.
            For i = 1 To m_colMRUList.Count
                MyAppKey.SetValue("m_colMRUList" & i.ToString, m_colMRUList.Item(i))
            Next
            For i = m_colMRUList.Count + 1 To 4
                MyAppKey.SetValue("m_colMRUList" & i.ToString, "")
            Next
        Catch e As Exception
            MsgBox("User specific information could not be stored to the registry. " & vbCrLf & "Maybe you don't have appropriate user rights.", MsgBoxStyle.Critical)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Sets defaults first so every GetValue below falls back to them, then overrides them from
    ''' HKLM and HKCU. A missing application key is created by writing the current values, and the
    ''' function returns False for this load. Any exception shows a message and returns False.
    ''' </summary>
    Public Function LoadFromRegistry() As Boolean
        Dim bNoErrors As Boolean = True
        Dim i As Integer
        Dim sTemp As String
        Dim sProgFiles As String

        'Retrieve default values. These values should be initialized sensibly in setup
        sProgFiles = System.Environment.GetEnvironmentVariable("ProgramFiles")
        m_sLocationOfMOPSDLL = sProgFiles & "\PRINEZOStudio\prinezo.dll"
        m_sLocationOfAMPLEXE = sProgFiles & "\PRINEZOStudio\ampl.exe"
        m_sLocationOfMOPSAMPLEXE = sProgFiles & "\PRINEZOStudio\mopsampl.exe"
        m_sLocationOfMathProgDLL = sProgFiles & "\PRINEZOStudio\mathprog.dll"
        m_sWorkingDir = System.Environment.GetEnvironmentVariable("USERPROFILE")
        m_iAMPLBufferMaxSize = 2097152    '2MB      
        m_bUseGNUAsDefault = False

        Dim HKLM As RegistryKey
        Dim SoftwareKey As RegistryKey

        Dim HKCU As RegistryKey
        Dim SoftwareUserKey As RegistryKey
        Dim RegKeyMyDocsFolder As RegistryKey

        Try
            'Get machine related values
            HKLM = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE")
            SoftwareKey = HKLM.OpenSubKey("PRINEZOStudio")
            If Not SoftwareKey Is Nothing Then
                m_sLocationOfMOPSDLL = SoftwareKey.GetValue("m_sLocationOfMOPSDLL", m_sLocationOfMOPSDLL)
                m_sLocationOfAMPLEXE = SoftwareKey.GetValue("m_sLocationOfAMPLEXE", m_sLocationOfAMPLEXE)
                m_sLocationOfMOPSAMPLEXE = SoftwareKey.GetValue("m_sLocationOfMOPSAMPLEXE", m_sLocationOfMOPSAMPLEXE)
                m_sLocationOfMathProgDLL = SoftwareKey.GetValue("m_sLocationOfMathProgDLL", m_sLocationOfMathProgDLL)
            Else
                ' Writes the defaults so the key exists on the next start; this load still reports
                ' False.
                StoreToRegistryMachine()
                bNoErrors = False
            End If

            'Get user related values
            HKCU = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE")
            ' The working folder first becomes the Documents folder from the Explorer "Personal"
            ' value, and a stored m_sWorkingDir, when present, overrides it.
            RegKeyMyDocsFolder = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders")
            m_sWorkingDir = RegKeyMyDocsFolder.GetValue("Personal", m_sWorkingDir)
            SoftwareUserKey = HKCU.OpenSubKey("PRINEZOStudio")
            If Not SoftwareUserKey Is Nothing Then
                m_sWorkingDir = SoftwareUserKey.GetValue("m_sWorkingDir", m_sWorkingDir)
                ' Booleans were written by SetValue as strings such as "True" and are converted
                ' back when assigned.
                m_bSepDirs = SoftwareUserKey.GetValue("m_bSepDirs", m_bSepDirs)
                m_bCheckUpdates = SoftwareUserKey.GetValue("m_bCheckUpdates", m_bCheckUpdates)
                m_bWriteSolSummaries = SoftwareUserKey.GetValue("m_bWriteSolSummaries", m_bWriteSolSummaries)
                m_bDoLoadFirstLines = SoftwareUserKey.GetValue("m_bDoLoadFirstMBs", m_bDoLoadFirstLines)
                m_iFileBiggerThanMBs = SoftwareUserKey.GetValue("m_iDoLoadFirstMBs", m_iFileBiggerThanMBs)
                m_iAMPLBufferMaxSize = SoftwareUserKey.GetValue("m_iAMPLBufferMaxSize", m_iAMPLBufferMaxSize)
                m_bUseGNUAsDefault = SoftwareUserKey.GetValue("m_bUseGNUAsDefault", m_bUseGNUAsDefault)
                ' The list is rebuilt from slots 1 to 4 in order, and empty slots are skipped so
                ' gaps close up. The menu is not rebuilt here.
                m_colMRUList.Clear()
                For i = 1 To 4
                    sTemp = SoftwareUserKey.GetValue("m_colMRUList" & i.ToString, "")
                    If sTemp <> "" Then m_colMRUList.Add(sTemp)
                Next
            Else
                StoreToRegistryUser()
                bNoErrors = False
            End If
        Catch e As Exception
            MsgBox("Settings could not be loaded from the registry. Maybe you don't have appropriate user rights.", MsgBoxStyle.Critical)
            Return False
        End Try
        Return bNoErrors
    End Function

    ''' <summary>
    ''' Copies the loaded locations and buffer size onto the shared PRINEZOComCtrlGlobal object and
    ''' keeps it in axPRINEZO. It reads the fields set by LoadFromRegistry, so it needs to run after
    ''' that load. An exception only shows a message.
    ''' </summary>
    Public Sub InitPRINEZOProperties()
        Try
            PRINEZOComCtrlGlobal.LocationOfMOPSDLL = m_sLocationOfMOPSDLL
            PRINEZOComCtrlGlobal.LocationOfAMPLEXE = m_sLocationOfAMPLEXE
            PRINEZOComCtrlGlobal.LocationOfMOPSAMPLEXE = m_sLocationOfMOPSAMPLEXE
            PRINEZOComCtrlGlobal.LocationOfMathProgDLL = m_sLocationOfMathProgDLL
            PRINEZOComCtrlGlobal.AMPLOutputBufferMaxSize = m_iAMPLBufferMaxSize
            axPRINEZO = PRINEZOComCtrlGlobal
        Catch e As Exception
            MsgBox("Error while initializing PRINEZO properties. " & vbCrLf & "Message" & e.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

#Region "MRUList Update"

    ''' <summary>
    ''' A path already in the list is ignored, so its position stays unchanged. With 4 entries the
    ''' oldest, item 1, is removed before the new one is appended, e.g. [a,b,c,d] plus e gives
    ''' [b,c,d,e]. The menu is rebuilt after each change.
    ''' </summary>
    Public Sub AddToMRULIst(ByVal s As String)
        Dim v As Object

        For Each v In m_colMRUList
            If v = s Then Exit Sub
        Next

        If m_colMRUList.Count = 4 Then m_colMRUList.Remove(1)
        m_colMRUList.Add(s)
        BuildMenuMRUList()
    End Sub

    ''' <summary>
    ''' Hides all four items, then shows one per entry, with item i-1 taking collection entry i.
    ''' Labels count down so the newest, last entry is numbered 1; with 3 entries, entries 1, 2 and
    ''' 3 are labelled 3, 2 and 1. Paths longer than 30 characters are shortened, e.g.
    ''' C:\Projects\Models\Transport\big.mod becomes C:\...\big.mod.
    ''' </summary>
    Private Sub BuildMenuMRUList()
        Dim i As Integer
        Dim s As String
        Dim sFNPart As String
        Dim sPathRoot As String

        For i = 0 To 3
            m_miaMRUList(i).Visible = False
        Next

        If m_colMRUList.Count > 0 Then
            For i = 1 To m_colMRUList.Count
                s = m_colMRUList.Item(i)
                If s.Length > 30 Then
                    sFNPart = System.IO.Path.GetFileName(s)
                    sPathRoot = System.IO.Path.GetPathRoot(s)
                    s = sPathRoot & "..." & "\" & sFNPart
                End If
                s = (m_colMRUList.Count - i + 1).ToString & " " & s
                m_miaMRUList(i - 1).Text = s
                m_miaMRUList(i - 1).Visible = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' Finds which of the four items raised the click and opens collection entry index+1. A .msm
    ''' entry that is already open in Models is ignored, and any other .msm opens as a new model.
    ''' Other files go through OpenFile without touching the recent list, so their order stays as it
    ''' is.
    ''' </summary>
    Public Sub MRUList_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer = 0
        Dim sFileName As String
        Dim eiFT As eFileTypes
        Dim oModel As CModel
        Dim cActiveModel As CModel

        Do While i <= 3
            If sender Is m_miaMRUList(i) Then
                sFileName = m_colMRUList.Item(i + 1)
                If System.IO.Path.GetExtension(sFileName) = ".msm" Then
                    'Ist das Modell schon geöffnet
                    For Each cActiveModel In Models
                        If cActiveModel.m_sFileNameModel = sFileName Then Exit Sub
                    Next
                    oModel = New CModel()
                    oModel.m_sFileNameModel = sFileName
                    If oModel.OpenModel(False) Then Models.Add(oModel)
                Else
                    eiFT = FileTypeFromFileName(sFileName)
                    OpenFile(eiFT, sFileName, False)
                End If
            End If
            i = i + 1
        Loop
    End Sub

#End Region

    ''' <summary>
    ''' Items are created from index 3 down to 0 and appended, so item 3 sits highest in the File
    ''' menu. Combined with the numbering in BuildMenuMRUList, the newest entry appears first,
    ''' labelled 1. This must run before AddToMRULIst or BuildMenuMRUList use the array.
    ''' </summary>
    Private Sub CreateMRUMenueItems()
        Dim i As Integer

        For i = 3 To 0 Step -1
            m_miaMRUList(i) = New System.Windows.Forms.MenuItem("", New EventHandler(AddressOf MRUList_Click))
            m_miaMRUList(i).Visible = True
            MIFile.MenuItems.Add(m_miaMRUList(i))
        Next
    End Sub

    Friend Function GetDDFilename(ByRef sFileName As String, ByVal e As System.Windows.Forms.DragEventArgs) As Boolean

        ' Only a copy drop of exactly one file name with a valid extension is accepted; a drag
        ' without file names (a text) has no FileDrop data.
        If (e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy Then
            Dim sNames As Array
            sNames = e.Data.GetData(DataFormats.FileDrop)
            If sNames IsNot Nothing AndAlso (sNames.Length = 1 And sNames.GetValue(0).GetType Is GetType(String)) Then
                ' sFileName is assigned before the extension check, so a rejected drop can still
                ' leave the ByRef argument changed.
                sFileName = sNames(0)
                Return IsFileExtensionValid(sFileName)
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Splits the last activated window downward, but only when its layout holds at least two
    ''' controls; with fewer, nothing happens.
    ''' </summary>
    Private Sub MItemNewHorGrp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not m_lastActivatedWindow Is Nothing Then
            If m_lastActivatedWindow.LayoutSystem.Controls.Count >= 2 Then
                m_lastActivatedWindow.Split(TD.SandDock.DockSide.Bottom)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the horizontal split, but the new group is placed to the right.
    ''' </summary>
    Private Sub MitemNewVertGrp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not m_lastActivatedWindow Is Nothing Then
            If m_lastActivatedWindow.LayoutSystem.Controls.Count >= 2 Then
                m_lastActivatedWindow.Split(TD.SandDock.DockSide.Right)
            End If
        End If
    End Sub

#Region " Text into SBP "

#Region "   Threaded calls "
#Region "       delegated member functions/subs"
    ''' <summary>
    ''' Can be called from any thread. Off the UI thread it calls itself again through Invoke and
    ''' waits until the UI thread has set the text.
    ''' </summary>
    Public Sub SetSBPFileNameText(ByVal s_FileName As String)
        If InvokeRequired Then
            Me.Invoke(New DelSetSBPFileNameText(AddressOf SetSBPFileNameText), New Object() {s_FileName})
        Else
            SBPFileName.Text = s_FileName
        End If
    End Sub

#End Region
#End Region
#End Region

#Region "Waiting for ServerThreads"

    ''' <summary>
    ''' True while any open model has an operation running, i.e. CurrOp is not OpNone. An empty
    ''' model list gives False.
    ''' </summary>
    Friend Function ModelOperates() As Boolean
        Dim oModel As CModel

        For Each oModel In Helper.Models
            If oModel.CurrOp <> CurrentOp.OpNone Then Return True
        Next
        Return False
    End Function

#End Region


    ''' <summary>
    ''' The line-number toggle is enabled only when a model and an active file item exist, and its
    ''' check mark mirrors that item's setting.
    ''' </summary>
    Private Sub MIView_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIView.Popup
        Dim currForm As ModelForm
        If Not Helper.ActiveModel() Is Nothing Then
            MIViewShowLineNumbers.Enabled = True
            currForm = Helper.ActiveModel().ModelForm()
            If Not currForm.m_cModel.ActiveFileItem Is Nothing Then
                MIViewShowLineNumbers.Enabled = True
                MIViewShowLineNumbers.Checked = (currForm.ActiveFileItem.bLineNumersVisible)
            Else
                MIViewShowLineNumbers.Enabled = False
            End If
            currForm = Nothing
        Else
            MIViewShowLineNumbers.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Repeats GetDDFilename's checks at drop time, so only an accepted single file reaches
    ''' OpenFileOrNewModel.
    ''' </summary>
    Private Sub dckPanel_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PanelMain.DragDrop
        Dim s As String = ""

        If GetDDFilename(s, e) Then
            OpenFileOrNewModel(s)
        End If
    End Sub

    ''' <summary>
    ''' The Copy effect is shown only for drops GetDDFilename accepts; every other drag shows None
    ''' and cannot be dropped.
    ''' </summary>
    Private Sub dckPanel_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PanelMain.DragEnter
        Dim s As String = ""
        If GetDDFilename(s, e) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub MIFile_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIFile.Popup
        'Ensure that the "Open MPL Model" Menuitem is only visible if MathProgDLL is present
        MIOpenFileMPL.Visible = IsMPLRegistered
        MINewModelMPL.Visible = IsMPLRegistered
    End Sub

    ''' <summary>
    ''' Activates the dock window whose model file name matches sModelFileName ignoring case and
    ''' returns True. Non-model windows and models without a file name are skipped. Off the UI
    ''' thread the call is passed through Invoke, and its boxed result is converted with CBool.
    ''' </summary>
    Public Function ProjectOpened(ByVal sModelFileName As String) As Boolean
        Dim dcDockControls() As Object
        Dim i As Integer
        If InvokeRequired Then
            Return CBool(Me.Invoke(New ProjectHOpened(AddressOf ProjectOpened), New Object() {sModelFileName}))
        Else
            dcDockControls = sdManager.GetDockControls
            For i = 0 To dcDockControls.Length - 1
                If dcDockControls(i).GetType Is GetType(ModelForm) Then
                    If Not (CType(dcDockControls(i), ModelForm).m_cModel.m_sFileNameModel Is Nothing) Then
                        If CType(dcDockControls(i), ModelForm).m_cModel.m_sFileNameModel.ToUpper = sModelFileName.ToUpper Then
                            CType(dcDockControls(i), TD.SandDock.DockControl).Activate()
                            dcDockControls = Nothing
                            Return True
                        End If
                    End If
                End If
            Next
            dcDockControls = Nothing
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the open DebugFileForm whose DebugFileName equals s_DebugFileName, or Nothing.
    ''' Unlike ProjectOpened, it neither activates the window nor passes the call to the UI thread.
    ''' </summary>
    Public Function DebugFileFormOpened(ByVal s_DebugFileName As String) As DebugFileForm
        Dim dcDockControls() As Object
        Dim i As Integer

        dcDockControls = sdManager.GetDockControls
        For i = 0 To dcDockControls.Length - 1
            If dcDockControls(i).GetType Is GetType(DebugFileForm) Then
                If CType(dcDockControls(i), DebugFileForm).DebugFileName = s_DebugFileName Then
                    Return CType(dcDockControls(i), DebugFileForm)
                End If
            End If
        Next
        dcDockControls = Nothing
        Return Nothing
    End Function

#Region " Utilitiy Routines for Mainform output window "

    ''' <summary>
    ''' Keeps the View menu check in step when the output window is closed.
    ''' </summary>
    Private Sub dwOutput_Closing(ByVal sender As Object, ByVal e As TD.SandDock.DockControlClosingEventArgs) Handles dwOutput.Closing
        MIViewShowOutputWindow.Checked = False
    End Sub

#Region "Threaded call"
    ''' <summary>
    ''' Worker threads are routed through Invoke. The text is appended without adding a line break,
    ''' and the view moves to the last line. Nothing happens while the output editor does not exist.
    ''' </summary>
    Public Sub OutputWrite(ByVal s As String)
        If InvokeRequired Then
            Me.Invoke(New OutputWriteH(AddressOf OutputWrite), New Object() {s})
        Else
            If Helper.fMainForm.PrinezoSyntaxEditOutput Is Nothing Then Exit Sub
            Helper.fMainForm.PrinezoSyntaxEditOutput.Source.Text += s
            Helper.fMainForm.PrinezoSyntaxEditOutput.MoveToLine(Helper.fMainForm.PrinezoSyntaxEditOutput.Lines.Count - 1)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Resets the output editor to a single "Ready." line.
    ''' </summary>
    Public Sub OutputClear()
        PrinezoSyntaxEditOutput.Lines.Clear()
        PrinezoSyntaxEditOutput.Text = "Ready." & vbCr
    End Sub

    ''' <summary>
    ''' Unlike the main panel, this drop opens the first dropped name without GetDDFilename's
    ''' single-file and extension checks.
    ''' </summary>
    Private Sub PrinezoSyntaxEditOutput_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PrinezoSyntaxEditOutput.DragDrop
        Dim data As Object = e.Data.GetData(DataFormats.FileDrop)
        Dim sFileName As String = data.GetValue(0)
        Helper.fMainForm.OpenFileOrNewModel(sFileName)
    End Sub
#End Region

End Class
