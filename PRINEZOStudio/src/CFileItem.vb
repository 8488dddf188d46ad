' Wraps one text file of a model as a tab page holding a syntax editor, and keeps the editor, the
' file on disk and the owning ModelForm's model in step. A constructor picks a dialog filter,
' suffix and tab text from the file type and derives the file name from the model's file name;
' InitPrinezoSyntaxEdit then styles the editor, and LoadFile, LoadFromStream and SaveFile move
' text between disk and editor. A FileSystemWatcher on the file offers a reload, or reloads
' statistics silently, when it changes outside. The shared flags bIsDirty and
' bFileLoadedCompletely gate the change handler and the watcher, so loads mark the item dirty
' first and callers clear it afterwards.
Imports System.IO
Imports PRINEZOEditor.Editor
Imports PRINEZOEditor.Syntax

Public Class CFileItem

    Private m_sPath As String
    ''' <summary>
    ''' Selects the constructor's filter, suffix and tab text, the editor's font, gutter, lexer and
    ''' margin colour, and the Watcher_Changed branch.
    ''' </summary>
    Public eiFileType As eFileTypes
    ''' <summary>
    ''' True once the text differs from the file; it also makes PrinezoSyntaxEdit_Change do nothing,
    ''' which LoadFile uses to hide its own edits.
    ''' </summary>
    Public bIsDirty As Boolean = False
    ''' <summary>
    ''' When the main form loads only first lines, items start as not completely loaded.
    ''' DoEnableWatcher and PrinezoSyntaxEdit_Change then do nothing for them.
    ''' </summary>
    Public bFileLoadedCompletely As Boolean = Not Helper.fMainForm.m_bDoLoadFirstLines
    Public sFileName As String
    ''' <summary>
    ''' Set together with sFileName by the constructors and by a full save.
    ''' </summary>
    Public sSourceFileName As String
    Public sFilter As String
    Public sSuffix As String
    ''' <summary>
    ''' Decides whether the watcher is set up; true for model, data and statistics files, false for
    ''' solution, log and other files.
    ''' </summary>
    Private bIsModelFile As Boolean = False
    ''' <summary>
    ''' Set after the double-click prompt so the next mouse entry into SyntaxEditPanel re-enables
    ''' the editor.
    ''' </summary>
    Private bDoProcessEscape As Boolean = False
    ''' <summary>Raises its events on the main window's thread, where the studio's questions and loads run.</summary>
    Private WithEvents Watcher As New FileSystemWatcher With {.SynchronizingObject = Helper.fMainForm}
    ''' <summary>
    ''' Starts True; only the five-argument constructor changes it.
    ''' </summary>
    Private m_bBindToDefaultProfile As Boolean = True
    Friend fModelForm As ModelForm

    Public Property BindToDefaultProfile() As Boolean
        Get
            Return m_bBindToDefaultProfile
        End Get
        Set(ByVal Value As Boolean)
            m_bBindToDefaultProfile = Value
        End Set
    End Property

    Public Property sPath() As String
        Get
            ' Falls back to the model's directory with a trailing backslash when no path was set,
            ' e.g. model "C:\p\m.mps" gives "C:\p\".
            If m_sPath Is Nothing And Not fModelForm.m_cModel.m_sFileNameModel Is Nothing Then
                Return Path.GetDirectoryName(fModelForm.m_cModel.m_sFileNameModel) & "\"
            End If
            Return m_sPath
        End Get
        Set(ByVal value As String)
            m_sPath = value
        End Set
    End Property

    Public Property sSuffixOfFileName() As String
        Get
            ' Returns from the last dot on, e.g. "x.mps" gives ".mps"; sFileName must contain a
            ' dot, or Substring gets -1 and throws.
            Return Me.sFileName.Substring(Me.sFileName.LastIndexOf("."))
        End Get
        Set(ByVal Value As String)
            ' Drops exactly the last four characters before appending, so "x.mps" with ".lps"
            ' gives "x.lps"; a suffix of another length leaves a wrong name.
            Me.sFileName = Me.sFileName.Remove(Me.sFileName.Length - 4, 4) & Value
        End Set
    End Property

    Public Property bLineNumersVisible() As Boolean
        Get
            ' Reads False whenever the editor is hidden, whatever the gutter flag says.
            Return PrinezoSyntaxEdit.Visible AndAlso (PrinezoSyntaxEdit.Gutter.Options And GutterOptions.gShowLineNumbers) <> 0
        End Get
        Set(ByVal Value As Boolean)
            ' The flag is first cleared, then ORed back in only through a mask built from Value;
            ' for False that mask is zero, so the flag ends cleared. The menu check mark follows
            ' Value.
            PrinezoSyntaxEdit.Gutter.Options = (PrinezoSyntaxEdit.Gutter.Options And Not GutterOptions.gShowLineNumbers) Or (GutterOptions.gShowLineNumbers And -Value)
            Helper.fMainForm.MIViewShowLineNumbers.Checked = Value
        End Set
    End Property
    Public Sub DoEnableWatcher(ByVal DoEnable As Boolean)
        ' An item showing only its first lines never gets watcher events, even when enabling is
        ' asked for.
        Me.Watcher.EnableRaisingEvents = DoEnable And Me.bFileLoadedCompletely
    End Sub

    Public Sub InitPrinezoSyntaxEdit(ByVal eFT As eFileTypes, ByVal LoadFileComplete As Boolean)
        ' Layout of the tab control is suspended while the editor is reconfigured and resumed just
        ' before Readonly is set.
        fModelForm.TabCtrlModel1.SuspendLayout()
        Me.PrinezoSyntaxEdit.Parent = Me.SyntaxEditPanel
        Me.PrinezoSyntaxEdit.Dock = DockStyle.Fill
        Me.PrinezoSyntaxEdit.BorderStyle = PRINEZOEditor.Common.EditBorderStyle.None
        Me.PrinezoSyntaxEdit.Gutter.Width = 21
        Me.PrinezoSyntaxEdit.Outlining.AllowOutlining = True
        ' Open and closing braces are paired by index: { with }, ( with ), [ with ].
        Me.PrinezoSyntaxEdit.Braces.OpenBraces(0) = "{"c
        Me.PrinezoSyntaxEdit.Braces.OpenBraces(1) = "("c
        Me.PrinezoSyntaxEdit.Braces.OpenBraces(2) = "["c
        Me.PrinezoSyntaxEdit.Braces.ClosingBraces(0) = "}"c
        Me.PrinezoSyntaxEdit.Braces.ClosingBraces(1) = ")"c
        Me.PrinezoSyntaxEdit.Braces.ClosingBraces(2) = "]"c
        Me.PrinezoSyntaxEdit.Braces.BracesOptions = BracesOptions.bInnerText Or BracesOptions.bHighlightBraces Or BracesOptions.bOutline
        Me.PrinezoSyntaxEdit.Braces.ForeColor = Color.DarkGray
        ' Resets the gutter to outlining only, which also clears the line-number flag, so
        ' bLineNumersVisible reads False after every call.
        Me.PrinezoSyntaxEdit.Gutter.Options = GutterOptions.gOutlining
        ' Defines the two named line styles the editor can show; RemoveLineMarkers clears whatever
        ' line styles are applied.
        Me.PrinezoSyntaxEdit.LineStyles.AddLineStyle("breakpoint", Color.White, Color.Red, Color.Empty, 12, LineStyleOptions.StaticSpan)
        Me.PrinezoSyntaxEdit.LineStyles.AddLineStyle("streamloaded", Color.Gray, Color.White, Color.Empty, 12, LineStyleOptions.ClearLineMarker)

        If LoadFileComplete Then
            ' Both fonts are made; 9 pt stays for solution, log and other files, the 10 pt one for
            ' model and data types.
            Dim fontPrinezoSyntaxEdit As New Font("Courier New", 10.0!)
            Dim fontOutput As New Font("Courier New", 9.0!)

            Me.PrinezoSyntaxEdit.Font = fontOutput
            Me.PrinezoSyntaxEdit.ForeColor = Color.Black
            Me.PrinezoSyntaxEdit.ContextMenuStrip = Nothing

            If eFT = eFileTypes.eiMPS Or eFT = eFileTypes.eiTriplet Or eFT = eFileTypes.eiLindo _
                Or eFT = eFileTypes.eiAMPLMod Or eFT = eFileTypes.eiMPL Or eFT = eFileTypes.eiDat Then
                Me.PrinezoSyntaxEdit.Font = fontPrinezoSyntaxEdit
                ' Only the font the editor no longer uses is disposed.
                fontOutput.Dispose()
                Me.PrinezoSyntaxEdit.AllowDrop = True
            Else
                ' Non-model types get no gutter at all, so no margin and no line numbers.
                Me.PrinezoSyntaxEdit.Gutter.Visible = False
                fontPrinezoSyntaxEdit.Dispose()
            End If
            Me.InitPrinezoEditorLang(eFT)
        Else
            ' A partially shown file is drawn in gray italic and made read-only at the end of the
            ' method, so it cannot be edited or saved as a truncated file.
            Dim fontOutput As New Font("Courier New", 9.0!, FontStyle.Italic)

            Me.PrinezoSyntaxEdit.Font = fontOutput
            Me.PrinezoSyntaxEdit.ForeColor = Color.Gray

            fontOutput = Nothing
        End If

        Me.PrinezoSyntaxEdit.AllowDrop = True
        Me.PrinezoSyntaxEdit.TabStop = False
        Me.PrinezoSyntaxEdit.BringToFront()
        Me.PrinezoSyntaxEdit.UseDefaultMenu = False

        ' Called for every type; types outside SetLeftMarginColor's cases keep their current
        ' gutter colour.
        Me.SetLeftMarginColor(eFT)
        fModelForm.TabCtrlModel1.ResumeLayout()
        Me.PrinezoSyntaxEdit.Readonly = Not LoadFileComplete
    End Sub

    ''' <summary>
    ''' This handles both DragEnter and DragOver. Only a drag of exactly one file name is
    ''' considered; a drag without file names (a text) is refused. If Copy is not allowed, Effect
    ''' is left unchanged.
    ''' </summary>
    Public Sub PrinezoSyntaxEdit_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PrinezoSyntaxEdit.DragEnter, PrinezoSyntaxEdit.DragOver
        Dim sDraggedFileName As String = ""

        If (e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy Then
            If Helper.fMainForm.GetDDFilename(sDraggedFileName, e) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    Public Sub PrinezoSyntaxEdit_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PrinezoSyntaxEdit.DragDrop
        Dim sDraggedFileName As String

        ' Takes only the first name of the dropped file list and hands it to the main form, which
        ' opens it or starts a new model.
        sDraggedFileName = e.Data.GetData(DataFormats.FileDrop).GetValue(0)
        Me.fModelForm.Activate()
        Helper.fMainForm.OpenFileOrNewModel(sDraggedFileName)
    End Sub

    Public Sub SetLeftMarginColor(ByVal eFT As eFileTypes)
        ' Colours the gutter by model or data type; statistics, solution, log and other files are
        ' not matched and keep their colour.
        Select Case eFT
            Case eFileTypes.eiAMPLMod
                Me.PrinezoSyntaxEdit.Gutter.BrushColor = System.Drawing.Color.FromArgb(CType(254, Byte), CType(193, Byte), CType(7, Byte))
            Case eFileTypes.eiDat
                Me.PrinezoSyntaxEdit.Gutter.BrushColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(236, Byte), CType(156, Byte))
            Case eFileTypes.eiLindo
                Me.PrinezoSyntaxEdit.Gutter.BrushColor = System.Drawing.Color.FromArgb(CType(148, Byte), CType(215, Byte), CType(254, Byte))
            Case eFileTypes.eiMPS
                Me.PrinezoSyntaxEdit.Gutter.BrushColor = System.Drawing.Color.FromArgb(CType(233, Byte), CType(87, Byte), CType(0, Byte))
            Case eFileTypes.eiTriplet
                Me.PrinezoSyntaxEdit.Gutter.BrushColor = System.Drawing.Color.FromArgb(CType(88, Byte), CType(177, Byte), CType(0, Byte))
            Case eFileTypes.eiMPL
                Me.PrinezoSyntaxEdit.Gutter.BrushColor = System.Drawing.Color.FromArgb(CType(223, Byte), CType(163, Byte), CType(7, Byte))
        End Select
    End Sub

    ''' <summary>
    ''' Every other constructor runs this one first; it puts the item into the active tab control
    ''' but does not add it to the model's colFileItems.
    ''' </summary>
    Public Sub New(ByVal eFT As eFileTypes, ByRef fMF As ModelForm)
        MyBase.New()
        Me.eiFileType = eFT
        Me.fModelForm = fMF
        InitializeComponent()
        Me.SyntaxEditPanel.Parent = Me
        Me.SyntaxEditPanel.Dock = DockStyle.Fill
        ' Added to the tab control before the type switch, so the item is on screen even when no
        ' file name can be derived.
        Me.fModelForm.ActivePrinezoTabCtrl().Controls.Add(Me)

        Select Case eFT
            Case eFileTypes.eiMPS
                Me.sFilter = "MPS-Files (*.mps)|*.mps"
                Me.sSuffix = ".mps"
                Me.TabPageType = Me.eiFileType
                Me.Text = "Model"
                Me.bIsModelFile = True
            Case eFileTypes.eiAMPLMod
                Me.sFilter = "AMPL Model Files (*.mod)|*.mod"
                Me.sSuffix = ".mod"
                Me.TabPageType = Me.eiFileType
                Me.Text = "Model"
                Me.bIsModelFile = True
            Case eFileTypes.eiTriplet
                Me.sFilter = "PRINEZO Triplet Files (*.trp)|*.trp"
                Me.sSuffix = ".trp"
                Me.TabPageType = Me.eiFileType
                Me.Text = "Model"
                Me.bIsModelFile = True
            Case eFileTypes.eiLindo
                Me.sFilter = "Lindo (c) Files (*.ltx)|*.ltx"
                Me.sSuffix = ".ltx"
                Me.TabPageType = Me.eiFileType
                Me.Text = "Model"
                Me.bIsModelFile = True
            Case eFileTypes.eiMPL
                Me.sFilter = "MPL Model Files (*.mpl)|*.mpl"
                Me.sSuffix = ".mpl"
                Me.TabPageType = Me.eiFileType
                Me.Text = "Model"
                Me.bIsModelFile = True
            Case eFileTypes.eiDat
                Me.sFilter = "Data Files (*.dat)|*.dat"
                Me.sSuffix = ".dat"
                Me.TabPageType = Me.eiFileType
                Me.Text = "Data"
                Me.bIsModelFile = True
            Case eFileTypes.eiSTA
                Me.sFilter = "PRINEZO Statistic Files (*.sta)|*.sta"
                Me.sSuffix = ".sta"
                Me.TabPageType = Me.eiFileType
                Me.Text = "Statistics"
                Me.bIsModelFile = True
            Case eFileTypes.eiLPS
                Me.sFilter = "PRINEZO LP-Solution Files (*.lps)|*.lps"
                Me.sSuffix = ".lps"
                Me.TabPageType = Me.eiFileType
                Me.Text = "LP Solution"
                Me.bIsModelFile = False
            Case eFileTypes.eiIPS
                Me.sFilter = "PRINEZO IP-Solution Files (*.ips)|*.ips"
                Me.sSuffix = ".ips"
                Me.TabPageType = Me.eiFileType
                Me.Text = "IP Solution"
                Me.bIsModelFile = False
            Case eFileTypes.eiMSS
                Me.sFilter = "PRINEZO Solution Summary Files (*.mss)|*.mss"
                Me.sSuffix = ".mss"
                Me.TabPageType = Me.eiFileType
                Me.Text = "Solution Summary"
                Me.bIsModelFile = False
            Case eFileTypes.eiLog
                Me.sFilter = "PRINEZO Log Files (*.log)|*.log"
                Me.sSuffix = ".log"
                Me.TabPageType = Me.eiFileType
                Me.Text = "Log"
                Me.bIsModelFile = False
            Case eFileTypes.eiOther
                ' eiOther offers a filter list with every known type, the MPL entry only when
                ' Helper.IsMPLRegistered.
                Me.sFilter = "All Files (*.*)|*.*" _
                    & "|MPS-Files (*.mps)|*.mps" _
                    & "|AMPL Model Files (*.mod)|*.mod" _
                    & "|Data Files (*.dat)|*.dat" _
                    & "|PRINEZO Triplet Files (*.trp)|*.trp" _
                    & "|Lindo(c) Files (*.ltx)|*.ltx" _
                    & "|PRINEZO Statistic Files (*.sta)|*.sta" _
                    & "|PRINEZO LP-Solution Files (*.lps)|*.lps" _
                    & "|PRINEZO IP-Solution Files (*.ips)|*.ips" _
                    & "|PRINEZO Solution Summary Files (*.mss)|*.mss" _
                    & "|PRINEZO Log Files (*.log)|*.log"
                If Helper.IsMPLRegistered Then
                    Me.sFilter = Me.sFilter & "|MPL Model Files (*.mpl)|*.mpl"
                End If
                Me.sSuffix = ".oth"
                Me.TabPageType = Me.eiFileType
                Me.Text = "Other"
                Me.bIsModelFile = False
            Case Else
        End Select

        ' Derives the file from the model's file name by swapping the extension, e.g. model
        ' "C:\m\x.mps" with eiDat gives "C:\m\x.dat"; with no model name yet the result is
        ' Nothing.
        Me.sFileName = Path.ChangeExtension(Me.fModelForm.m_cModel.m_sFileNameModel, Me.sSuffix)
        Me.sSourceFileName = Me.sFileName
        Me.InitPrinezoSyntaxEdit(eFT, True)

        ' The watcher is armed only for model-type files of a model that already has a file name,
        ' and only for writes to this one file.
        If Me.bIsModelFile And Not Me.Watcher Is Nothing _
            And Not Me.fModelForm.m_cModel.m_sFileNameModel Is Nothing Then
            Me.Watcher.Path = Path.GetDirectoryName(Me.sFileName)
            Me.Watcher.Filter = Path.GetFileName(Me.sFileName)
            Me.Watcher.NotifyFilter = IO.NotifyFilters.LastWrite
            Me.Watcher.EnableRaisingEvents = Me.bIsModelFile
        End If
    End Sub

    Public Sub New(ByVal eFT As eFileTypes, ByRef fMF As ModelForm, ByVal TabText As String, ByVal FileName As String)
        Me.New(eFT, fMF)
        Dim i As Integer = 0

        Me.Text = TabText
        ' Makes the tab text a unique key in colFileItems by appending a counter to the original
        ' text, e.g. with "Model" and "Model1" taken the item becomes "Model2".
        While Me.fModelForm.m_cModel.colFileItems.Contains(Me.Text)
            i = i + 1
            Me.Text = TabText & i.ToString
        End While

        ' The explicit file name replaces the one derived from the model, so the watcher filter is
        ' retargeted, but its directory stays the model's.
        Me.sFileName = FileName
        Me.sSourceFileName = FileName
        If Me.bIsModelFile Then
            Me.Watcher.Filter = Path.GetFileName(Me.sFileName)
        End If
        Me.fModelForm.m_cModel.colFileItems.Add(Me, Me.Text)
        ' Loads without a dialog; bIsDirty is cleared afterwards because LoadFile may have set it
        ' to mute change events.
        Me.LoadFile(False)
        Me.bIsDirty = False
    End Sub

    Public Sub New(ByVal eFT As eFileTypes, ByRef fMF As ModelForm, ByVal TabText As String, ByVal FileName As String, ByVal IsDefaultItem As Boolean)
        Me.New(eFT, fMF, TabText, FileName)
        ' The item is fully built and registered before the binding flag is overwritten.
        Me.BindToDefaultProfile = IsDefaultItem
    End Sub

    Public Sub New(ByVal eFT As eFileTypes, ByRef fMF As ModelForm, ByVal TabText As String)
        Me.New(eFT, fMF)
        Dim i As Integer = 0

        Me.Text = TabText
        While Me.fModelForm.m_cModel.colFileItems.Contains(Me.Text)
            i = i + 1
            Me.Text = TabText & i.ToString
        End While

        ' Registers an empty item under the unique tab text; no file is loaded, so the editor
        ' stays empty until LoadFile is called.
        Me.fModelForm.m_cModel.colFileItems.Add(Me, Me.Text)
        Me.bIsDirty = False
    End Sub

    Public Sub New(ByVal eFT As eFileTypes, ByRef fMF As ModelForm, ByVal TabText As String, ByVal ShowInTabCtrl As PrinezoTabControl)
        Me.New(eFT, fMF)
        Dim i As Integer = 0

        Me.Text = TabText
        While Me.fModelForm.m_cModel.colFileItems.Contains(Me.Text)
            i = i + 1
            Me.Text = TabText & i.ToString
        End While

        ' Moves the item from the active tab control, where the base constructor put it, into the
        ' given one.
        Me.Parent = ShowInTabCtrl
        Me.fModelForm.m_cModel.colFileItems.Add(Me, Me.Text)
    End Sub

    ''' <summary>
    ''' Returns False if the dialog is cancelled, the file is missing or the load throws; on True,
    ''' sFileName names the loaded file.
    ''' </summary>
    Public Function LoadFile(ByVal bAskForFileName As Boolean) As Boolean
        Dim sFileToLoad As String = Me.sFileName

        ' A missing file name always forces the dialog, even when bAskForFileName is False.
        If sFileToLoad Is Nothing Or bAskForFileName Then
            If Not Helper.DisplayLoadDialog(sFileToLoad, Me.sFilter, "") Then Return False
        End If

        Try
            ' Marking the item dirty before the load makes PrinezoSyntaxEdit_Change ignore the
            ' TextChanged events the load raises, so the model is not flagged and line markers
            ' survive. An empty editor is not marked. Callers reset bIsDirty afterwards.
            If Me.PrinezoSyntaxEdit.Text.Length > 0 Then
                Me.bIsDirty = True
            End If
            If File.Exists(sFileToLoad) Then
                Me.fModelForm.LoadFileIntoPrinezoSyntaxEdit(Me.PrinezoSyntaxEdit, sFileToLoad)
            Else
                Return False
            End If
        Catch ex As Exception
            ' On failure the attempted name is still recorded and shown in the status bar when
            ' visible, and the error goes to the output window.
            Me.sFileName = sFileToLoad
            If Me.PrinezoSyntaxEdit.Visible Then
                Helper.fMainForm.SetSBPFileNameText(sPath & Path.GetFileName(sFileName))
            End If
            Me.bIsDirty = False
            Beep()
            Helper.OutputWriteLn("Error while loading file '" & sFileToLoad & "'." & ControlChars.CrLf & "System message: " & ex.Message)
            Return False
        End Try
        ' The file loaded, which may be one chosen in the dialog, is the item's file from now on.
        Me.sFileName = sFileToLoad

        If Not Me.fModelForm.m_cModel.m_sFileNameModel Is Nothing Then
            ' Directories are compared case-insensitively via ToUpper; files outside the model's
            ' directory, non-model files, or loads during a running operation leave the watcher as
            ' it was.
            If Path.GetDirectoryName(Me.fModelForm.m_cModel.m_sFileNameModel).ToUpper = Path.GetDirectoryName(Me.sFileName).ToUpper _
                And Me.bIsModelFile And Me.fModelForm.m_cModel.CurrOp = CurrentOp.OpNone Then
                Me.Watcher.Path = Path.GetDirectoryName(Me.sFileName)
                Me.Watcher.Filter = Path.GetFileName(Me.sFileName)
                Me.Watcher.EnableRaisingEvents = True
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns False on cancel or error; on success bIsDirty is cleared and the status bar shows
    ''' the new name.
    ''' </summary>
    Public Function SaveFile(ByVal bAskForFileName As Boolean) As Boolean
        Dim sFileToSave As String = Me.sFileName
        Dim fd As SaveFileDialog

        ' Turned off first so the item's own write does not reach Watcher_Changed and prompt for a
        ' reload.
        Me.Watcher.EnableRaisingEvents = False
        If sFileToSave Is Nothing Or bAskForFileName Then
            fd = New SaveFileDialog
            fd.Filter = Me.sFilter
            If fd.ShowDialog() = DialogResult.OK Then
                If fd.FileName Is Nothing Then
                    MsgBox("File name is empty - file will not be saved.", MsgBoxStyle.Critical)
                    Return False
                End If
                sFileToSave = fd.FileName
            Else
                Return False
            End If
        End If

        Try
            Helper.OutputWriteLn("Saving: " & sFileToSave)
            ' A partly loaded editor holds only the first lines plus a banner, so it is not
            ' written; for a save-as Helper.SubstituteFile gets the old and new names instead, and
            ' a plain save writes nothing.
            If Me.bFileLoadedCompletely Then
                Me.PrinezoSyntaxEdit.SaveFile(sFileToSave, ExportFormat.Props_Can)
                Me.sFileName = sFileToSave
                Me.sSourceFileName = Me.sFileName
            Else
                If bAskForFileName Then
                    Helper.SubstituteFile(Me.sFileName, sFileToSave)
                End If
            End If

            ' ==================================================================
            ' The next call is needed since otherwise the scroll thumb of the 
            ' syntaxedit component is still visible at the moved to point.
            ' ================================================================== 
            If Not Helper.fMainForm.InvokeRequired Then System.Windows.Forms.Application.DoEvents()
        Catch exc As Exception
            MsgBox("Error while saving file '" & Me.sFileName & "'" & ControlChars.CrLf _
                    & "System message: " & exc.Message, MsgBoxStyle.Critical)
            Return False
        End Try

        If Me.PrinezoSyntaxEdit.Visible Then
            Helper.fMainForm.SetSBPFileNameText(Me.sFileName)
        End If
        Me.bIsDirty = False

        If Not (Me.fModelForm.m_cModel.m_sFileNameModel Is Nothing) Then
            ' The watcher comes back only after a plain save into the model's directory; after a
            ' save-as it stays off, and during a running operation it is left disabled.
            If Me.bIsModelFile And Not bAskForFileName _
                And Path.GetDirectoryName(Me.fModelForm.m_cModel.m_sFileNameModel).ToUpper = Path.GetDirectoryName(Me.sFileName).ToUpper Then
                Me.Watcher.Path = Path.GetDirectoryName(Me.sFileName)
                Me.Watcher.Filter = Path.GetFileName(Me.sFileName)
                Me.Watcher.EnableRaisingEvents = Me.fModelForm.m_cModel.CurrOp = CurrentOp.OpNone
            End If
        End If

        Return True
    End Function

    Friend Sub RemoveLineMarkers()
        ' Clears every line style in the source, including breakpoint and streamloaded markers,
        ' then repaints.
        Me.PrinezoSyntaxEdit.Source.LineStyles.Clear()
        Me.PrinezoSyntaxEdit.Invalidate()
    End Sub

    Friend Sub PrinezoSyntaxEdit_Change(ByVal sender As Object, ByVal e As EventArgs) Handles PrinezoSyntaxEdit.TextChanged
        ' Acts once per dirty period: the first edit flags the model, stars the title and drops
        ' markers; later edits find bIsDirty set and return.
        If Not bIsDirty And Me.bFileLoadedCompletely Then
            Me.fModelForm.m_cModel.ModelIsDirty = True
            bIsDirty = True
            Me.fModelForm.TitelAsterix(True)
            Me.RemoveLineMarkers()
        End If
    End Sub

    Private Sub InitPrinezoEditorLang(ByVal eFT As eFileTypes)
        ' VB's And binds tighter than Or, so a .dat file gets the AMPL lexer in an AMPL model and
        ' the MPL lexer in an MPL model; types matched by no test keep their current lexer.
        If eFT = eFileTypes.eiDat And Me.fModelForm.m_cModel.ModelType = eModelTypes.eiAMPL _
            Or eFT = eFileTypes.eiAMPLMod And Me.fModelForm.m_cModel.ModelType = eModelTypes.eiAMPL Then
            Me.PrinezoSyntaxEdit.Lexer = Me.fModelForm.LangPrsAMPL
        End If
        If eFT = eFileTypes.eiDat And Me.fModelForm.m_cModel.ModelType = eModelTypes.eiMPL _
            Or eFT = eFileTypes.eiMPL And Me.fModelForm.m_cModel.ModelType = eModelTypes.eiMPL Then
            Me.PrinezoSyntaxEdit.Lexer = Me.fModelForm.LangPrsMPL
        End If
        If eFT = eFileTypes.eiLindo Then
            Me.PrinezoSyntaxEdit.Lexer = Me.fModelForm.LangPrsLindo
        End If
        If eFT = eFileTypes.eiTriplet Then
            Me.PrinezoSyntaxEdit.Lexer = Me.fModelForm.LangPrsTriplet
        End If
        If eFT = eFileTypes.eiMPS Then
            Me.PrinezoSyntaxEdit.Lexer = Me.fModelForm.LangPrsMPS
        End If
    End Sub

    Private Sub Watcher_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles Watcher.Changed
        ' Statistics files reload without asking, become read-only and scroll to the last line,
        ' Lines.Count - 1 being the zero-based last index; every other watched type asks first.
        If Me.eiFileType = eFileTypes.eiSTA And Not Me.fModelForm.m_cModel.GetFIFromFIType(eFileTypes.eiSTA) Is Nothing Then
            Dim fi As CFileItem = Me.fModelForm.m_cModel.GetFIFromFIType(eFileTypes.eiSTA)

            fi.LoadFile(False)
            fi.PrinezoSyntaxEdit.Readonly = True
            Me.fModelForm.MoveToLineInPrinezoSyntaxEdit(fi.PrinezoSyntaxEdit.Lines.Count - 1, fi.PrinezoSyntaxEdit)

            fi = Nothing
        ElseIf Me.eiFileType <> eFileTypes.eiSTA Then
            Dim iAnswer As MsgBoxResult

            iAnswer = MsgBox("File " & Me.sFileName & " had been changed out of its project or from another application. Would you like to reload it?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If iAnswer = MsgBoxResult.Yes Then
                ' Reloads only on Yes, then clears bIsDirty, which LoadFile may have set while
                ' loading.
                Me.LoadFile(False)
                Me.bIsDirty = False
            End If
        End If
    End Sub

    Public Function GetFileItemFromTPType(ByVal pTPType As eFileTypes) As CFileItem
        Dim fi As CFileItem

        ' Linear search of colFileItems by TabPageType; the first match wins.
        For Each fi In Me.fModelForm.m_cModel.colFileItems
            If fi.TabPageType = pTPType Then
                Return fi
            End If
        Next
        ' With no match a new item is built with the two-argument constructor, which places it in
        ' the active tab control but leaves colFileItems unchanged.
        fi = New CFileItem(pTPType, Me.fModelForm)

        Return fi
    End Function

    Private Sub PrinezoSyntaxEdit_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrinezoSyntaxEdit.GotFocus
        ' Shows the full path in the status bar, using sPath's fallback to the model's directory.
        Helper.fMainForm.SBPFileName.Text = Me.sPath & Path.GetFileName(Me.sFileName)
        Me.UpdateLineColPos(sender)
    End Sub

    Private Sub PrinezoSyntaxEdit_KeyUpEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PrinezoSyntaxEdit.KeyUp
        Me.UpdateLineColPos(sender)
    End Sub

    Private Sub PrinezoSyntaxEdit_MouseUpEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PrinezoSyntaxEdit.MouseUp
        Me.UpdateLineColPos(sender)
    End Sub

    Public Sub UpdateLineColPos(ByRef PrinezoSyntaxEdit As SyntaxEdit)
        Helper.fMainForm.SBPLine.Text = "Line " & CStr(PrinezoSyntaxEdit.Source.Position.Y + 1)
        Helper.fMainForm.SBPCol.Text = "Col " & CStr((PrinezoSyntaxEdit.Source.Position.X + 1))
    End Sub

    Private Sub PrinezoSyntaxEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PrinezoSyntaxEdit.KeyDown
        ' Ctrl+F4 in any editor closes the whole model form, not just this tab.
        If e.Control And e.KeyCode = Keys.F4 Then
            Me.fModelForm.Close()
        End If
    End Sub

    Public Sub DisableWatcher()
        ' Unlike DoEnableWatcher this ignores bFileLoadedCompletely and always switches events
        ' off.
        If Not Me.Watcher Is Nothing Then
            Me.Watcher.EnableRaisingEvents = False
        End If
    End Sub

    Public Sub LoadFromStream(ByVal sFileName As String)
        ' Clears the editor first, so both branches start from empty text.
        Me.PrinezoSyntaxEdit.Lines.Clear()

        ' The threshold is m_iFileBiggerThanMBs megabytes in bytes, e.g. 5 gives 5,242,880; only
        ' model-type files still marked incomplete are cut, so if bFileLoadedCompletely started
        ' True the full branch is always taken.
        If FileLen(sFileName) > Helper.fMainForm.m_iFileBiggerThanMBs * 1024 * 1024 And Me.bIsModelFile And Not Me.bFileLoadedCompletely Then
            Dim oStrReader As StreamReader

            oStrReader = File.OpenText(sFileName)

            ' No lexer is set for the partial view, so its banner and lines are not highlighted.
            Me.PrinezoSyntaxEdit.Lexer = Nothing
            Me.PrinezoSyntaxEdit.Lines.Add("##############################################################################################")
            Me.PrinezoSyntaxEdit.Lines.Add(Helper.AddStrSequenceUpToLen("# This model is bigger than " & Helper.fMainForm.m_iFileBiggerThanMBs.ToString & " MB", "#", 94))
            Me.PrinezoSyntaxEdit.Lines.Add("# Because of performance reasons, only the first " & Helper.iLinesToShow.ToString & " lines have been loaded                   #")
            Me.PrinezoSyntaxEdit.Lines.Add("# For editing the file, please double-click this window, and the model will load completely  #")
            Me.PrinezoSyntaxEdit.Lines.Add("##############################################################################################")
            Me.PrinezoSyntaxEdit.Lines.Add("")
            Me.PrinezoSyntaxEdit.Lines.Add("")
            Try
                ' Seven header lines come first (five banner, two blank), so the loop adds
                ' iLinesToShow file lines, e.g. 100 stops at 107.
                While Me.PrinezoSyntaxEdit.Lines.Count < Helper.iLinesToShow + 7
                    Me.PrinezoSyntaxEdit.Lines.Add(oStrReader.ReadLine())
                End While
            Finally
                oStrReader.Close()
            End Try
            oStrReader = Nothing
            Me.bFileLoadedCompletely = False
            Me.PrinezoSyntaxEdit.MoveToLine(0)
        Else
            Me.PrinezoSyntaxEdit.LoadFile(sFileName)
            Me.bFileLoadedCompletely = True
        End If

        ' Reinitialises the editor for the outcome: a partial view becomes gray italic and
        ' read-only, a full load gets the normal look and lexer.
        Me.InitPrinezoSyntaxEdit(Me.eiFileType, Me.bFileLoadedCompletely)
        Me.Focus()
    End Sub

    Private Sub PrinezoSyntaxEdit_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PrinezoSyntaxEdit.MouseDown
        ' Only a double-click on a partly loaded file prompts; single clicks and fully loaded
        ' files are ignored.
        If e.Clicks > 1 Then
            If Not Me.bFileLoadedCompletely Then
                ' The editor stays disabled whatever the answer until the mouse next enters
                ' SyntaxEditPanel.
                Me.PrinezoSyntaxEdit.Enabled = False
                If MsgBox("This file is larger than " & Helper.fMainForm.m_iFileBiggerThanMBs.ToString & " MB. Load entire file into project?",
                          MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    ' Set before LoadFile so DoEnableWatcher and the change handler treat the item
                    ' as complete, and LoadFromStream's partial branch is no longer open to it.
                    Me.bFileLoadedCompletely = True
                    Me.LoadFile(False)
                    Me.bIsDirty = False
                End If
                Me.bDoProcessEscape = True
            End If
        End If
    End Sub

    Private Sub SyntaxEditPanel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SyntaxEditPanel.MouseEnter
        ' Re-enables the editor once after the prompt and clears the flag so later mouse entries
        ' do nothing.
        If Me.bDoProcessEscape Then
            Me.bDoProcessEscape = False
            Me.PrinezoSyntaxEdit.Enabled = True
        End If
    End Sub

End Class
