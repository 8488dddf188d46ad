''' <summary>
''' Shared global state for the studio: the main form, the collection of open models and version and
''' update strings. Beside it sit helpers called from the forms. The file-type functions map an
''' extension to an eFileTypes value, and map that value to a dialog filter, a model type and back.
''' ActiveModel, ActiveDebugFile, ActiveModelIndex, FileOpened and the output helpers all go through
''' fMainForm, so it must be assigned before any of them is called. LoadVersionInfo fills the three
''' update fields, whose version strings are in the dotted form IsNewerVersion compares.
''' </summary>
Friend Module Helper
    Public fMainForm As MainForm
    ''' <summary>
    ''' A VB Collection, so it is 1-based; ActiveModelIndex counts from 1 to match.
    ''' </summary>
    Public Models As New Collection()
    '##ModelId=3D0ADED301D4
    Public axPRINEZO As LanroVio.PRINEZOModel
    Public sNewStudioVer As String
    Public sNewDllVer As String
    Public sDownloadLink As String
    'Wird benötigt, um in der Splash-Screen Versionsnummer anzuzeigen!
    Public sPRINEZOStudioVersion As String = "1.9.0"
    Public sPRINEZOModelVerAtLeast As String = "1.9.0"
    Public sPRINEZODllAbortableMinVer As String = "8.18"
    Public iLinesToShow As Integer = 20
    Public IsMPLRegistered As Boolean = False

    Delegate Function DisplaySaveDialogH( _
                                    ByRef sFileName As String, _
                                    ByVal sFilter As String, _
                                    ByVal sDefaultFileName As String, _
                                    ByVal sDefaultPath As String) As Boolean

    '##ModelId=3D177FD80355
    Function DisplaySaveDialog(ByRef sFileName As String, ByVal sFilter As String, ByVal sDefaultFileName As String, ByVal sDefaultPath As String) As Boolean
            ' The dialog is created per call, and the filter, default name and start folder come
            ' from the caller each time.
            Dim fileSaveDialog As New System.Windows.Forms.SaveFileDialog

            fileSaveDialog.Title = "Save Model As"
            fileSaveDialog.Filter = sFilter
            fileSaveDialog.FileName = sDefaultFileName
            fileSaveDialog.InitialDirectory = sDefaultPath

            ' sFileName is ByRef and is only written on OK with a non-Nothing name, so on cancel
            ' the caller's variable keeps its old value.
            If fileSaveDialog.ShowDialog() = DialogResult.OK Then

                'IF IS APPENDed, FileName is empty!
                If fileSaveDialog.FileName Is Nothing Then
                    MsgBox("File name is empty - file will not be saved.", MsgBoxStyle.Critical)
                    Return False
                Else
                    sFileName = fileSaveDialog.FileName
                End If
                ' The result is returned by assigning to the function name, so execution continues
                ' to the Dispose below before returning.
                DisplaySaveDialog = True
            Else
                DisplaySaveDialog = False
            End If
            fileSaveDialog.Dispose()

        End Function

    ''' <summary>
    ''' Same pattern as DisplaySaveDialog without the title or default name: returns True and writes
    ''' the chosen path into the ByRef sFileName only when the user presses OK.
    ''' </summary>
    Function DisplayLoadDialog(ByRef sFileName As String, ByVal sFilter As String, ByVal sDefaultPath As String) As Boolean
            Dim fileOpenDialog As System.Windows.Forms.OpenFileDialog

            fileOpenDialog = New System.Windows.Forms.OpenFileDialog
            fileOpenDialog.Filter = sFilter
            fileOpenDialog.InitialDirectory = sDefaultPath

            If fileOpenDialog.ShowDialog() = DialogResult.OK Then
                sFileName = fileOpenDialog.FileName
                DisplayLoadDialog = True
            Else
                DisplayLoadDialog = False
            End If

            fileOpenDialog.Dispose()
        End Function

        Public Function FileTypeFromFileName(ByVal sFileName As String) As eFileTypes
            Dim PartOfFile As String
            ' Takes the last four characters, lowercased, so "MODEL.MPS" gives ".mps"; a name
            ' shorter than four characters is compared whole and falls through to eiOther.
            PartOfFile = Right(sFileName, 4).ToLower

            ' Only six extensions are recognised here; .sta, .lps, .ips, .mss and anything else
            ' all map to eiOther.
            If PartOfFile = ".mps" Then
                Return eFileTypes.eiMPS
            ElseIf PartOfFile = ".mod" Then
                Return eFileTypes.eiAMPLMod
            ElseIf PartOfFile = ".dat" Then
                Return eFileTypes.eiDat
            ElseIf PartOfFile = ".trp" Then
                Return eFileTypes.eiTriplet
            ElseIf PartOfFile = ".ltx" Then
                Return eFileTypes.eiLindo
            ElseIf PartOfFile = ".mpl" Then
                Return eFileTypes.eiMPL
            Else : Return eFileTypes.eiOther
            End If
        End Function

        '##ModelId=3D193EAC0352
        Public Function FilterFromFileType(ByVal eiFT As eFileTypes) As String
            ' Each filter is made of "description|pattern" pairs as the Windows Forms file dialogs
            ' expect; a single type yields one pair, eiOther yields a combined list starting with
            ' All Files.
            Select Case eiFT
                Case eFileTypes.eiMPS
                    Return "MPS-Files (*.mps)|*.mps"
                Case eFileTypes.eiAMPLMod
                    Return "AMPL Model Files (*.mod)|*.mod"
                Case eFileTypes.eiTriplet
                    Return "PRINEZO Triplet Files (*.trp)|*.trp"
                Case eFileTypes.eiLindo
                    Return "Lindo (c) Files (*.ltx)|*.ltx"
                Case eFileTypes.eiDat
                    Return "Data Files (*.dat)|*.dat"
                Case eFileTypes.eiMPL
                    Return "MPL Model Files (*.mpl)|*.mpl"
                Case eFileTypes.eiSTA
                    Return "PRINEZO Statistic Files (*.sta)|*.sta"
                Case eFileTypes.eiLPS
                    Return "PRINEZO LP-Solution Files (*.lps)|*.lps"
                Case eFileTypes.eiIPS
                    Return "PRINEZO IP-Solution Files (*.ips)|*.ips"
                Case eFileTypes.eiMSS
                    Return "PRINEZO Solution Summary Files (*.mss)|*.mss"
                Case eFileTypes.eiOther
                    ' The MPL entry is offered only when MPL is registered; without it the .dat
                    ' entry is labelled as AMPL data.
                    If IsMPLRegistered Then
                        Return "All Files (*.*)|*.*|MPS-Files (*.mps)|*.mps|AMPL Model Files (*.mod)|*.mod|MPL Model Files (*.mpl)|*.mpl|Data Files (*.dat)|*.dat|PRINEZO Triplet Files (*.trp)|*.trp|Lindo(c) Files (*.ltx)|*.ltx|PRINEZO Statistic Files (*.sta)|*.sta|PRINEZO LP-Solution Files (*.lps)|*.lps|PRINEZO IP-Solution Files (*.ips)|*.ips|PRINEZO Solution Summary Files (*.mss)|*.mss"

                    Else
                        Return "All Files (*.*)|*.*|MPS-Files (*.mps)|*.mps|AMPL Model Files (*.mod)|*.mod|AMPL Data Files (*.dat)|*.dat|PRINEZO Triplet Files (*.trp)|*.trp|Lindo(c) Files (*.ltx)|*.ltx|PRINEZO Statistic Files (*.sta)|*.sta|PRINEZO LP-Solution Files (*.lps)|*.lps|PRINEZO IP-Solution Files (*.ips)|*.ips|PRINEZO Solution Summary Files (*.mss)|*.mss"

                    End If
                Case Else
                    Return "All Files (*.*)|*.*|"
            End Select


        End Function

        Public Function ModelTypeFromFileType(ByVal eiFT As eFileTypes) As eModelTypes
            ' Both .dat and .mod files belong to an AMPL model, so two file types collapse onto
            ' eiAMPL; every other recognised type has a same-named model type.
            If eiFT = eFileTypes.eiOther Then
                Return eModelTypes.eiNone
            ElseIf eiFT = eFileTypes.eiDat Or eiFT = eFileTypes.eiAMPLMod Then
                Return eModelTypes.eiAMPL
            ElseIf eiFT = eFileTypes.eiLindo Then
                Return eModelTypes.eiLindo
            ElseIf eiFT = eFileTypes.eiMPS Then
                Return eModelTypes.eiMPS
            ElseIf eiFT = eFileTypes.eiTriplet Then
                Return eModelTypes.eiTriplet
            ElseIf eiFT = eFileTypes.eiMPL Then
                Return eModelTypes.eiMPL
            Else : Return eiFT
            End If
        End Function

        '##ModelId=3D1519AB03E9
        Public Function AskAddToActiveModel(ByVal eiFT As eFileTypes, ByVal ModelType As eModelTypes) As Boolean
            ' Returns True only when the file type can join a model of the given type; .dat fits
            ' both AMPL and MPL models. Any other pairing reaches End Function with no Return and
            ' yields the Boolean default False.
            If eiFT = eFileTypes.eiDat And ModelType = eModelTypes.eiAMPL Then
                Return True
            ElseIf eiFT = eFileTypes.eiDat And ModelType = eModelTypes.eiMPL Then
                Return True
            ElseIf eiFT = eFileTypes.eiMPL And ModelType = eModelTypes.eiMPL Then
                Return True
            ElseIf eiFT = eFileTypes.eiAMPLMod And ModelType = eModelTypes.eiAMPL Then
                Return True
            ElseIf eiFT = eFileTypes.eiLindo And ModelType = eModelTypes.eiLindo Then
                Return True
            ElseIf eiFT = eFileTypes.eiMPS And ModelType = eModelTypes.eiMPS Then
                Return True
            ElseIf eiFT = eFileTypes.eiTriplet And ModelType = eModelTypes.eiTriplet Then
                Return True
            End If
        End Function

        '##ModelId=3D0B5D7F01BC
        Public Function ModFileTypeFromModelType(ByVal emFT As eModelTypes) As eFileTypes
            ' Reverse of ModelTypeFromFileType for the model file: an AMPL model maps to its .mod
            ' type, never to .dat, and eiNone maps to eiOther.
            If emFT = eModelTypes.eiNone Then
                Return eFileTypes.eiOther
            ElseIf emFT = eModelTypes.eiAMPL Then
                Return eFileTypes.eiAMPLMod
            ElseIf emFT = eModelTypes.eiLindo Then
                Return eFileTypes.eiLindo
            ElseIf emFT = eModelTypes.eiMPS Then
                Return eFileTypes.eiMPS
            ElseIf emFT = eModelTypes.eiTriplet Then
                Return eFileTypes.eiTriplet
            ElseIf emFT = eModelTypes.eiMPL Then
                Return eFileTypes.eiMPL
            Else : Return emFT
            End If
        End Function

        Public Function ActiveDebugFile() As DebugFileForm
            ' No active document means no debug file; this check must come first because GetType
            ' is called on the active document below.
            If fMainForm.sdManager.ActiveTabbedDocument Is Nothing Then
                Return Nothing
            End If

            ' The type check is exact, so a form derived from DebugFileForm would not be returned.
            If fMainForm.sdManager.ActiveTabbedDocument.GetType Is GetType(DebugFileForm) Then
                Return CType(fMainForm.sdManager.ActiveTabbedDocument, DebugFileForm)
            Else : Return Nothing
            End If
        End Function

        Public Function ClearSlashesFromPath(ByVal DirPath As String) As String
            ' Removes every trailing backslash, not just one: "C:\Data\\" becomes "C:\Data", and
            ' "C:\" becomes "C:". Forward slashes are left as they are.
            ClearSlashesFromPath = DirPath.TrimEnd("\"c)
        End Function

        Public Function ActiveModel() As CModel
            If fMainForm.sdManager.ActiveTabbedDocument Is Nothing Then
                Return Nothing
            End If

            ' Only a ModelForm counts, compared by exact type; its model object is returned, not
            ' the form itself.
            If fMainForm.sdManager.ActiveTabbedDocument.GetType Is GetType(ModelForm) Then
                Return CType(fMainForm.sdManager.ActiveTabbedDocument, ModelForm).m_cModel
            Else : Return Nothing
            End If
        End Function

        Public Function ActiveModelIndex() As Integer
            Dim oModel As CModel
            Dim iCounter As Integer = 1

            For Each oModel In Models
                ' Matches by reference between the active document and each model's form; the
                ' first match gives its 1-based position, and no match gives -1.
                If fMainForm.sdManager.ActiveTabbedDocument Is oModel.ModelForm Then
                    Return iCounter
                End If
                iCounter = iCounter + 1
            Next oModel

            Return -1
        End Function

        Public Function FileOpened(ByVal s_FileName As String) As Boolean
            Dim DockCntrArr As Array = fMainForm.sdManager.GetDockControls

            For i As Integer = 0 To DockCntrArr.Length - 1
                ' Only DebugFileForm dock controls are checked, and a form with no DebugFileName
                ' is skipped before ToUpper would be called on it.
                If DockCntrArr(i).GetType Is GetType(DebugFileForm) Then
                    If Not CType(DockCntrArr(i), DebugFileForm).DebugFileName Is Nothing Then
                        ' Both names are uppercased, so "c:\a.mps" and "C:\A.MPS" count as the
                        ' same open file.
                        If CType(DockCntrArr(i), DebugFileForm).DebugFileName.ToUpper = s_FileName.ToUpper Then
                            Return True
                        End If
                    End If
                End If
            Next i
            DockCntrArr = Nothing

            Return False

        End Function

        '##ModelId=3D1DAE380207
        Public Function IsFileExtensionValid( _
                        ByVal sFileName As String) As Boolean
            ' GetExtension keeps the dot, and ToLower makes the check case-insensitive, so "X.MPS"
            ' gives ".mps".
            Dim sFileExt As String = IO.Path.GetExtension(sFileName).ToLower

            '*.ltx,*.mps,*.mod,*.dat,*.trp,*.mpl
            If sFileExt = ".msm" Or sFileExt = ".mps" Or sFileExt = ".mod" _
                Or sFileExt = ".dat" Or sFileExt = ".trp" _
                Or sFileExt = ".ltx" Or sFileExt = ".txt" _
                Or (sFileExt = ".mpl" And IsMPLRegistered) Then
                Return True
            Else
                Return False
            End If
        End Function

        '##ModelId=3D22EC140340
        Public Sub OutputWriteLn( _
                        ByVal sMessage As String)
            ' Each line is ended with a carriage return only (vbCr), not CR+LF.
            fMainForm.OutputWrite(sMessage & vbCr)
        End Sub

        '##ModelId=3D2837F90038
        Public Sub OutputClear()
            fMainForm.OutputClear()

        End Sub

        Public Function LoadVersionInfo() As Boolean
            Dim xdVerInfo As New Xml.XmlDocument()
            Dim xnVerInfo As Xml.XmlNode
            Dim xrsVerInfo As New Xml.XmlReaderSettings()

            Try
                xdVerInfo.PreserveWhitespace = False
                ' DTDs in the downloaded document are ignored rather than processed.
                xrsVerInfo.DtdProcessing = Xml.DtdProcessing.Ignore
                Using xrVerInfo As Xml.XmlReader = Xml.XmlReader.Create("http://www.studio-updates.example/updates.xml", xrsVerInfo)
                    xdVerInfo.Load(xrVerInfo)
                End Using
                xnVerInfo = xdVerInfo.DocumentElement()
                ' The three values are read from the root element's children named studiover,
                ' dllver and downloadlink. If one is missing, Item returns Nothing and InnerText
                ' throws into the Catch, so fields assigned before it keep their new values while
                ' the function returns False.
                sNewStudioVer = xnVerInfo.Item("studiover").InnerText
                sNewDllVer = xnVerInfo.Item("dllver").InnerText
                sDownloadLink = xnVerInfo.Item("downloadlink").InnerText
            Catch e As Exception
                ' Any failure (network, XML parse or missing element) is reported only as False;
                ' the exception is not passed on.
                Return False
            End Try

            Return True
        End Function

        'sOld: Current Version
        'sNew: Downloadable (New) Version
        'Function checks, if sNew is newer than sOld version
        Public Function IsNewerVersion(ByVal sOld As String, ByVal sNew As String) As Boolean
            Dim arrOld, arrNew As Array

            ' Each component is converted with Val and compared as a number, not as text or as a
            ' decimal: for "8.18" against "8.2", 18 > 2 at the second component, so the result is
            ' False.
            arrOld = Split(sOld, ".")
            arrNew = Split(sNew, ".")

            ' A component that one version lacks counts as 0, so 1.9.1 is newer than 1.9.
            For i As Integer = 0 To Math.Max(arrOld.Length, arrNew.Length) - 1
                Dim dOld As Double = If(i < arrOld.Length, Val(arrOld(i)), 0)
                Dim dNew As Double = If(i < arrNew.Length, Val(arrNew(i)), 0)
                If dOld < dNew Then
                    Return True
                ElseIf dOld > dNew Then
                    Return False
                End If
            Next i

            ' Reached only when every component is equal, so equal versions are not newer.
            Return False
        End Function


        Public Function FileNameModelIsInUse(ByVal sFileNameModel As String, ByVal ParCModel As CModel) As Boolean
            Dim oModel As CModel
            For Each oModel In Models
                ' The model passed in is excluded by reference, so a model never conflicts with
                ' its own file name; only other open models count.
                If oModel.m_sFileNameModel = sFileNameModel And Not oModel Is ParCModel Then
                    Return True
                End If
            Next
            Return False
        End Function

        Public Function AddStrSequenceUpToLen(ByVal StrToFormat As String, ByVal AddStrSequence As String, ByVal StrLength As Integer) As String
            Dim sTmp As String = StrToFormat
            ' Pads with spaces until the appended sequence will land at the end of StrLength.
            ' Example: "ab", "xy", 6 pads to "ab  " and returns "ab  xy". A string already too
            ' long gets no padding but still has the sequence appended.
            While sTmp.Length < StrLength - AddStrSequence.Length
                sTmp += " "
            End While
            sTmp += AddStrSequence
            AddStrSequenceUpToLen = sTmp
        End Function

        Public Sub SubstituteFile(ByVal SrcFile As String, ByVal DestFile As String)
            ' File.Copy without the overwrite flag throws if the destination exists, so the old
            ' file is deleted first.
            If IO.File.Exists(DestFile) Then
                IO.File.Delete(DestFile)
            End If
            IO.File.Copy(SrcFile, DestFile)
        End Sub

End Module
