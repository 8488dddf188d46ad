''' <summary>
''' Grid where each row holds one parameter and each value column holds one candidate value,
''' entered through a control placed over the cell. The controls are kept in PrinezoCtrlsCol.
''' </summary>
Public Class PrinezoProfileDGVEditor

#Region "Variable declaration"

  ''' <summary>
  ''' Number used in the name and header of the next value column made by AddColumn; RenameColumns
  ''' resets it to ColumnCount after a removal, so numbering continues from the last header.
  ''' </summary>
  Private ColValuesIndex As Integer = 1
  Private OldCellValue As String = ""
  Private EscKeyPressed As Boolean = False
  ''' <summary>
  ''' Text of the first entry of the parameter list; DoOnCellValueChanged turns it into an empty
  ''' string in a cell, so elsewhere an empty Value in the name column means no parameter is chosen
  ''' on that row.
  ''' </summary>
  Private Const ParamEmptyStr As String = "(Select from list)"
  ''' <summary>
  ''' FillColumnComboBoxes skips a parameter when its name occurs anywhere in this string, since
  ''' String.Contains tests for a substring and not for a whole comma-separated entry.
  ''' </summary>
  Private ParamExcludeList As String = _
      "xbatyp, xbound, xcbnnd, xdata, xfnbai, xfnbao, xfnips, " & _
      "xfnlog, xfnlps, xfnmps, xfnmsg, xfnpro, xfnsav," & _
      "xfnsta, xfrbas, xfrite, xfrlog, xfrnds, ximrrw, xlpmip, xmallc, xminmx, " & _
      "xmmax, xmreal, xobj, xoutlv, xrange, xrhs, xstart, xwrmps, " & _
      "xmxmin, xmxtlp"

  ''' <summary>
  ''' Engine model used both to list the parameters with their info and, in SaveProfilesInDirectory,
  ''' to set values and write each profile file.
  ''' </summary>
  Private PrinezoParamReader As New LanroVio.PRINEZOModel
  ''' <summary>
  ''' Parameter info per row, keyed "col row" with the name column's index as col, which is the key
  ''' GetPRINEZOParameterOnRow looks up for a row.
  ''' </summary>
  Friend PrinezoParamsCol As New Collection
  ''' <summary>
  ''' Overlay controls keyed "col row" by their cell; a move to another column must remove the entry
  ''' and add it again under the new key, as a Collection key cannot be changed in place.
  ''' </summary>
  Friend PrinezoCtrlsCol As New Collection
  Friend PrinezoProfiles As New Collection
  ''' <summary>
  ''' Tab page whose min/max panel and time-limit text boxes SaveProfilesInDirectory reads; it must
  ''' be set before profiles are generated.
  ''' </summary>
  Friend TestParamsTabOwner As TestParamsTabPage
#End Region

#Region "Code: Declaration of the DGridView and its columns"

  ''' <summary>
  ''' Builds the grid with its context menu and a single name column; value columns come later
  ''' through AddColumn, and the grid starts with one empty row.
  ''' </summary>
  Public Sub New()

    MyBase.New()
    Me.components = New System.ComponentModel.Container
    Me.CMSDgvEditor = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.TSMIAddValCol = New System.Windows.Forms.ToolStripMenuItem
    Me.TSMIRemValCol = New System.Windows.Forms.ToolStripMenuItem
    Me.TSMIRemParam = New System.Windows.Forms.ToolStripMenuItem
    Me.CMSDgvEditor.SuspendLayout()
    CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'DGridParamValues
    '
    'this must be here, if not it does some pricks with column handling
    Me.Columns.Clear()
    Me.Rows.Clear()
    '
    'CMSDgvEditor
    '
    Me.CMSDgvEditor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMIAddValCol, Me.TSMIRemValCol, Me.TSMIRemParam})
    Me.CMSDgvEditor.Name = "CMSDgvEditor"
    Me.CMSDgvEditor.Size = New System.Drawing.Size(182, 114)
    '
    'TSMIAddValCol
    '
    Me.TSMIAddValCol.Name = "TSMIAddValCol"
    Me.TSMIAddValCol.Size = New System.Drawing.Size(181, 22)
    Me.TSMIAddValCol.Text = "Add Values Column"
    '
    'TSMIRemValCol
    '
    Me.TSMIRemValCol.Name = "TSMIRemValCol"
    Me.TSMIRemValCol.Size = New System.Drawing.Size(181, 22)
    Me.TSMIRemValCol.Text = "Remove Selected Value"
    '
    'TSMIRemParam
    '
    Me.TSMIRemParam.Name = "TSMIRemParam"
    Me.TSMIRemParam.Size = New System.Drawing.Size(181, 22)
    Me.TSMIRemParam.Text = "Remove Parameter"
    Me.colParameterName = New System.Windows.Forms.DataGridViewComboBoxColumn
    ' Hidden combo box, not placed on the grid; its Items run parallel to colParameterName's
    ' Items, so the same index gives a parameter's engine ID.
    Me.colParameterID = New System.Windows.Forms.ComboBox
    Me.AllowUserToResizeColumns = False
    Me.AllowUserToResizeRows = False
    Me.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
    Me.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
    Me.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    ' Only the name column is added here, so it sits at index 0 and value columns start at index
    ' 1, which the loops starting at column 1 rely on.
    Me.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colParameterName})
    Me.GridColor = System.Drawing.SystemColors.ButtonFace
    Me.Location = New System.Drawing.Point(0, 0)
    Me.Name = "DGridViewProfiles"
    Me.ReadOnly = False
    Me.RowHeadersVisible = False
    Me.RowHeadersWidth = 18
    Me.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.RowHeaderSelect
    Me.ContextMenuStrip = Me.CMSDgvEditor
    Me.CMSDgvEditor.ResumeLayout(False)
    CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

    colParameterName.HeaderText = "Parameter name"
    colParameterName.Name = "colParameterName"
    colParameterName.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
    colParameterName.DisplayStyleForCurrentCellOnly = True
    colParameterName.ReadOnly = False
    colParameterName.AutoComplete = True
    colParameterName.Resizable = DataGridViewTriState.[False]
    colParameterName.SortMode = DataGridViewColumnSortMode.NotSortable
    '
    colParameterID.Visible = False
    colParameterID.Name = "colParameterID"
    '
    FillColumnComboBoxes()
    ' Mono's grid drops its first edit when it creates the BindingContext on demand, and keeps the
    ' grid's own new row apart until the edit ends: so the grid gets its BindingContext here and
    ' adds its empty rows itself.
    Me.BindingContext = New BindingContext
    Me.AllowUserToAddRows = False
    ' With AllowUserToAddRows off, the grid gets its first row here; later rows come from
    ' cbCol_SelectedIndexChanged when a parameter is set on the last row.
    AddRow()
    Me.ResumeLayout(False)
  End Sub

#End Region

#Region "Code: Basic Procedures and Functions of the DGridView"

  ''' <summary>
  ''' Fills the name list and the parallel ID list from the engine, with the empty entry first and
  ''' its ID "-1", so both lists keep the same indexes.
  ''' </summary>
  Private Sub FillColumnComboBoxes()

    ' fills the parameter name column with all parameters from the PRINEZO dll
    Dim i As Int32 = 1
    Dim TmpPRINEZOParameter As New CustomDataTypes.PrinezoParameter(PrinezoParamReader)

    Me.colParameterName.Items.Clear()
    Me.colParameterID.Items.Clear()

    Me.colParameterName.Items.Add(ParamEmptyStr)
    Me.colParameterID.Items.Add("-1")

    ' Reads IDs 1 up to NumberOfParameters - 1; a parameter is listed only if its control kind is
    ' not eNix2 and its name is not in ParamExcludeList, and its ID and name are added together to
    ' keep the two lists aligned.
    While i < PrinezoParamReader.NumberOfParameters
      TmpPRINEZOParameter.ParamID = i
      PrinezoParamReader.GetParameterInfo( _
        TmpPRINEZOParameter.ParamID, _
        TmpPRINEZOParameter.ParamType, _
        TmpPRINEZOParameter.ParamName, _
        TmpPRINEZOParameter.ParamMinVal, _
        TmpPRINEZOParameter.ParamMaxVal, _
        TmpPRINEZOParameter.ParamDefaultVal, _
        TmpPRINEZOParameter.ParamCurrVal, _
        TmpPRINEZOParameter.ParamStrLen, _
        TmpPRINEZOParameter.ParamNumOfOpt, _
        TmpPRINEZOParameter.ParamDescr, _
        TmpPRINEZOParameter.ParamCat, _
        TmpPRINEZOParameter.ParamCtrl)
      If TmpPRINEZOParameter.ParamCtrl <> CustomDataTypes.eControl.eNix2 And Not ParamExcludeList.Contains(TmpPRINEZOParameter.ParamName) Then
        Me.colParameterID.Items.Add(TmpPRINEZOParameter.ParamID)
        Me.colParameterName.Items.Add(TmpPRINEZOParameter.ParamName)
      End If
      i += 1
    End While
    TmpPRINEZOParameter = Nothing
  End Sub

  ''' <summary>
  ''' Appends a value column. Example: with ColValuesIndex 3 the column is named "Profile3" with
  ''' header "Values 3". It is read-only because values come from the overlay controls, not from
  ''' typing in the cell.
  ''' </summary>
  Friend Sub AddColumn()
    Me.Columns.Add("Profile" & ColValuesIndex.ToString, "Values " & ColValuesIndex.ToString)
    Me.Columns(Me.ColumnCount - 1).Width = 180
    Me.Columns(Me.ColumnCount - 1).MinimumWidth = 81
    Me.Columns(Me.ColumnCount - 1).ReadOnly = True
    Me.Columns(Me.ColumnCount - 1).Resizable = DataGridViewTriState.True
    Me.Columns(Me.ColumnCount - 1).SortMode = DataGridViewColumnSortMode.NotSortable
    ColValuesIndex += 1
  End Sub

  ''' <summary>
  ''' Adds an empty row 21 pixels high; the overlay controls take their height from the cell
  ''' rectangle.
  ''' </summary>
  Private Sub AddRow()
    Dim TheRow As Int32 = Me.Rows.Add()
    Me.Rows(TheRow).Height = 21
  End Sub

  ''' <summary>
  ''' Emptiness is judged by the Tag of each value cell, which holds the control's value, not by the
  ''' shown text. When all are empty the name cell is set to ParamEmptyStr, which
  ''' DoOnCellValueChanged then clears to "".
  ''' </summary>
  Private Sub DeleteRowIfEmpty(ByVal RowIndex As Int32)
    ' checks if a row is empty, so that it can be deleted
    ' the first column is always set
    Dim i As Int32 = 1
    Dim RowIsEmpty As Boolean = True
    While i < Me.ColumnCount
      If Me.Item(i, RowIndex).Tag <> "" Then
        RowIsEmpty = False
      End If
      i += 1
    End While
    If RowIsEmpty Then Me.Item(colParameterName.Index, RowIndex).Value = ParamEmptyStr
  End Sub

  ''' <summary>
  ''' Walks from the last column down so a removal does not shift columns not yet checked; it stops
  ''' at index 2, so the first value column is kept even when empty.
  ''' </summary>
  Private Sub DeleteEmptyColumns()
    Dim ColIndex As Int32 = Me.ColumnCount - 1
    While ColIndex >= 2
      DeleteColumnIfEmpty(ColIndex)
      ColIndex -= 1
    End While
  End Sub

  ''' <summary>
  ''' A column counts as empty only when no row has a Tag in it. Removing it raises ColumnRemoved,
  ''' which runs RenameColumns and MovePRINEZOCtrls.
  ''' </summary>
  Private Sub DeleteColumnIfEmpty(ByVal ColumnIndex As Int32)
    ' checks if a column (value column) is empty, so that it can be deleted
    ' the first column is always set
    Dim i As Int32 = 0
    Dim ColIsEmpty As Boolean = True
    While i < Me.RowCount
      If Me.Item(ColumnIndex, i).Tag <> "" Then
        ColIsEmpty = False
      End If
      i += 1
    End While
    If ColIsEmpty Then
      ' The column's controls go with it, and the controls right of it move one column left
      ' with their cells.
      ClearPrinezoCtrlsInCol(ColumnIndex)
      Me.Columns.RemoveAt(ColumnIndex)
      ' Only needed when columns remained to the right of the removed one;
      ' RefreshPRINEZOCtrlCollectionByCol shifts their controls and keys down by one.
      If ColumnIndex < Me.ColumnCount Then RefreshPRINEZOCtrlCollectionByCol(ColumnIndex)
    End If
  End Sub

  Private Function MustSetDefaultValueInCell( _
    ByVal ThePRINEZOParameter As CustomDataTypes.PrinezoParameter, _
    ByVal RowIndex As Int32) As Boolean
    ' if ThePRINEZOCtrl is an edit box, then the default value must
    ' be only set on the first column (to avoid mess in INI).
    Dim Res As Boolean = True
    ' For an edit box a value is filled only in column 1. Another column gets one only when column 1
    ' has no Tag.
    If ThePRINEZOParameter.ParamCtrl = CustomDataTypes.eControl.eEditBox Then
      ' Example: an edit-box parameter whose column 1 already has a Tag gives False, so other
      ' columns get a control only through a double click; any other control kind gives True.
      If Me.Item(1, RowIndex).Tag <> "" Then
        Res = False
      End If
    End If
    Return Res
  End Function

  Private Sub AttachCtrlToCell(ByRef PrinezoCtrl As CustomDataTypes.PRINEZOCtrl)

    ' tooltip text set on the First cell of row
    Me.Item(colParameterName.Index, PrinezoCtrl.RowIndex).ToolTipText = PrinezoCtrl.PRINEZOParamOwner.ParamDescr
    ' Left is the cell's right edge minus the full column width, so a cell partly scrolled off on
    ' the left still gets a control of full width with its hidden part outside the grid.
    Dim TheRect As Rectangle = Me.GetCellDisplayRectangle(PrinezoCtrl.ColumnIndex, PrinezoCtrl.RowIndex, False)
    PrinezoCtrl.Left = TheRect.Right - Columns(PrinezoCtrl.ColumnIndex).Width
    PrinezoCtrl.Top = TheRect.Top
    PrinezoCtrl.Width = Me.Columns(PrinezoCtrl.ColumnIndex).Width
    PrinezoCtrl.Height = TheRect.Height - 1
    PrinezoCtrl.DockParamWinControl()
    Me.Refresh()
    TheRect = Nothing
  End Sub

  ''' <summary>
  ''' Returns Nothing when no parameter has been chosen on the row, so callers that use the result
  ''' need a chosen parameter first.
  ''' </summary>
  Private Function GetPRINEZOParameterOnRow(ByVal RowIndex As Int32) As CustomDataTypes.PrinezoParameter
    Dim ThePrinezoParam As CustomDataTypes.PrinezoParameter = Nothing
    If PrinezoParamsCol.Contains(CStr(colParameterName.Index) & " " & CStr(RowIndex)) Then
      ThePrinezoParam = CType(PrinezoParamsCol(CStr(colParameterName.Index) & " " & CStr(RowIndex)), CustomDataTypes.PrinezoParameter)
    End If
    Return ThePrinezoParam
  End Function

  ''' <summary>
  ''' True when no row other than the current one already holds ParamName; the current row is
  ''' skipped because its cell has just been set to that name. Needs a current cell.
  ''' </summary>
  Private Function ParamNotInColumn(ByVal ParamName As String) As Boolean
    Dim iRow As Int32 = 0
    While iRow < Me.RowCount
      If Me.Item(colParameterName.Index, iRow).Value = ParamName And iRow <> Me.CurrentCell.RowIndex Then
        Return False
      End If
      iRow += 1
    End While
    Return True
  End Function

  ''' <summary>
  ''' Repositions controls after scrolling or a width change; only controls that are shown or marked
  ''' to remain visible are moved, others are placed again when their cell is entered.
  ''' </summary>
  Private Sub MovePRINEZOCtrls()
    ' when the cells are moved within the DGridView
    Dim PrinezoCtrl As CustomDataTypes.PRINEZOCtrl
    For Each PrinezoCtrl In PrinezoCtrlsCol
      If PrinezoCtrl.Visible Or PrinezoCtrl.PWinCtrlRemainsVisible Then
        AttachCtrlToCell(PrinezoCtrl)
        PrinezoCtrl.Refresh()
      End If
    Next
    Me.Refresh()
  End Sub

  ''' <summary>
  ''' Closes the gap left by a removed value on one row. Example: controls in columns 1, 2 and 3
  ''' with column 1 removed: column 2's control gets key "1 row" and column 3's gets "2 row", each
  ''' cell takes its control's Tag and text, and cell 3 is left cleared.
  ''' </summary>
  Private Sub ShiftCtrlsLeftOnRowAfterColumn(ByVal ColumnIndex As Int32, ByVal RowIndex As Int32)
    Dim PrinezoCtrl As CustomDataTypes.PRINEZOCtrl
    Dim iCol As Int32 = ColumnIndex + 1
    Me.Item(ColumnIndex, RowIndex).Tag = ""
    Me.Item(ColumnIndex, RowIndex).Value = ""
    While iCol < Me.Columns.Count
      If PrinezoCtrlsCol.Contains(CStr(iCol) & " " & CStr(RowIndex)) Then
        PrinezoCtrl = DirectCast(PrinezoCtrlsCol(CStr(iCol) & " " & CStr(RowIndex)), CustomDataTypes.PRINEZOCtrl)
        Me.Item(PrinezoCtrl.ColumnIndex, RowIndex).Tag = ""
        ' The caller must already have removed the control at ColumnIndex from PrinezoCtrlsCol.
        ' Moving left to right keeps each target key free, so the Add below does not hit a
        ' duplicate key.
        Me.Item(PrinezoCtrl.ColumnIndex, RowIndex).Value = ""
        PrinezoCtrlsCol.Remove(CStr(iCol) & " " & CStr(RowIndex))
        PrinezoCtrl.ColumnIndex = PrinezoCtrl.ColumnIndex - 1
        PrinezoCtrlsCol.Add(PrinezoCtrl, CStr(PrinezoCtrl.ColumnIndex) & " " & CStr(RowIndex), , )
        AttachCtrlToCell(PrinezoCtrl)
        Me.Item(PrinezoCtrl.ColumnIndex, PrinezoCtrl.RowIndex).Tag = PrinezoCtrl.ParamWinControl.Tag
        Me.Item(PrinezoCtrl.ColumnIndex, PrinezoCtrl.RowIndex).Value = PrinezoCtrl.ShowParamValInCell
      End If
      iCol += 1
    End While
  End Sub

  ''' <summary>
  ''' For each value column of the row a missing control is created; with ParamChanged True each
  ''' existing control is disposed and built again for the row's current parameter.
  ''' CreatePrinezoCtrlInCell may decline, so columns beyond the parameter's options stay empty.
  ''' </summary>
  Private Sub UpdateValuesInRow(ByVal iRow As Int32, ByVal ParamChanged As Boolean)
    Dim iCol As Int32 = 1
    While iCol < Me.ColumnCount
      If Me.Item(colParameterName.Index, iRow).Value <> "" Then
        If Not PrinezoCtrlsCol.Contains(CStr(iCol) & " " & CStr(iRow)) Then
          CreatePrinezoCtrlInCell(iCol, iRow, False)
          SetPrinezoCtrlProperties(iCol, iRow)
        End If
        If ParamChanged And PrinezoCtrlsCol.Contains(CStr(iCol) & " " & CStr(iRow)) Then
          ' delete and remove this ctrl
          DirectCast(PrinezoCtrlsCol(CStr(iCol) & " " & CStr(iRow)), Control).Visible = False
          DirectCast(PrinezoCtrlsCol(CStr(iCol) & " " & CStr(iRow)), Control).Dispose()
          Me.Item(iCol, iRow).Tag = Nothing
          Me.Item(iCol, iRow).Value = ""
          PrinezoCtrlsCol.Remove(CStr(iCol) & " " & CStr(iRow))
          CreatePrinezoCtrlInCell(iCol, iRow, False)
          SetPrinezoCtrlProperties(iCol, iRow)
        End If
      End If
      iCol += 1
    End While
  End Sub

  ''' <summary>
  ''' Runs UpdateValuesInCol on every value column, so each row with a parameter gets its missing
  ''' controls.
  ''' </summary>
  Private Sub UpdateValueCols(ByVal ParamChanged As Boolean)
    Dim iCol As Int32 = 1
    While iCol < Me.ColumnCount
      UpdateValuesInCol(iCol, ParamChanged)
      iCol += 1
    End While
  End Sub

  ''' <summary>
  ''' Same work as UpdateValuesInRow, but down one column across all rows; rows whose name cell is
  ''' empty are skipped.
  ''' </summary>
  Private Sub UpdateValuesInCol(ByVal iCol As Int32, ByVal ParamChanged As Boolean)
    Dim iRow As Int32 = 0
    While iRow < Me.RowCount
      If Me.Item(colParameterName.Index, iRow).Value <> "" Then
        If Not PrinezoCtrlsCol.Contains(CStr(iCol) & " " & CStr(iRow)) Then
          CreatePrinezoCtrlInCell(iCol, iRow, False)
          SetPrinezoCtrlProperties(iCol, iRow)
        End If
        If ParamChanged And PrinezoCtrlsCol.Contains(CStr(iCol) & " " & CStr(iRow)) Then
          ' delete and remove this ctrl
          DirectCast(PrinezoCtrlsCol(CStr(iCol) & " " & CStr(iRow)), Control).Visible = False
          DirectCast(PrinezoCtrlsCol(CStr(iCol) & " " & CStr(iRow)), Control).Dispose()
          Me.Item(iCol, iRow).Tag = Nothing
          Me.Item(iCol, iRow).Value = ""
          PrinezoCtrlsCol.Remove(CStr(iCol) & " " & CStr(iRow))
          CreatePrinezoCtrlInCell(iCol, iRow, False)
          SetPrinezoCtrlProperties(iCol, iRow)
        End If
      End If
      iRow += 1
    End While
  End Sub

  ''' <summary>
  ''' For each other control on the row in columns 1 to ParamNumOfOpt - 1, the given box is set to
  ''' the opposite of that box's state, so with one other box the two end up opposite.
  ''' </summary>
  Private Sub CheckChBoxValue(ByRef TheCheckBox As CustomDataTypes.PRINEZOCtrl)
    ' makes the checkboxes work like radio buttons
    Dim ChBox As CheckBox
    Dim iCol As Int32 = 1
    While iCol < TheCheckBox.PRINEZOParamOwner.ParamNumOfOpt
      If PrinezoCtrlsCol.Contains(CStr(iCol) & " " & CStr(TheCheckBox.RowIndex)) And Not iCol = TheCheckBox.ColumnIndex Then
        ChBox = DirectCast(DirectCast(PrinezoCtrlsCol(CStr(iCol) & " " & CStr(TheCheckBox.RowIndex)), CustomDataTypes.PRINEZOCtrl).ParamWinControl, CheckBox)
        DirectCast(TheCheckBox.ParamWinControl, CheckBox).Checked = Not ChBox.Checked
      End If
      iCol += 1
    End While
  End Sub


  ''' <summary>
  ''' Sets the width of the controls in the given column to the column's width; every control is
  ''' invalidated, whatever its column.
  ''' </summary>
  Private Sub SetPRINEZOCtrlsWidthinACol(ByVal ACol As DataGridViewColumn)
    Dim PrinezoCtrl As CustomDataTypes.PRINEZOCtrl
    For Each PrinezoCtrl In PrinezoCtrlsCol
      If PrinezoCtrl.ColumnIndex = ACol.Index Then PrinezoCtrl.Width = ACol.Width
      PrinezoCtrl.Invalidate()
    Next
  End Sub

  ' when a new PrinezoCtrl is created the properties (both of the cell and of the control)
  ' have to be set
  Private Sub SetPrinezoCtrlProperties(ByVal ColumnIndex As Int32, ByVal RowIndex As Int32)
    Dim PrinezoCtrl As CustomDataTypes.PRINEZOCtrl
    Dim PrinezoCtrlKey As String = CStr(ColumnIndex) & " " & RowIndex.ToString
    If PrinezoCtrlsCol.Contains(PrinezoCtrlKey) Then
      PrinezoCtrl = DirectCast(PrinezoCtrlsCol(PrinezoCtrlKey), CustomDataTypes.PRINEZOCtrl)
      PrinezoCtrl.Visible = Me.Item(PrinezoCtrl.ColumnIndex, PrinezoCtrl.RowIndex).Displayed
      ' The final visibility comes from PWinCtrlRemainsVisible, so when a cell is left its control
      ' stays shown only if it is marked to remain visible.
      PrinezoCtrl.Visible = PrinezoCtrl.PWinCtrlRemainsVisible
      Me.ResumeLayout()
    End If
  End Sub

  ''' <summary>
  ''' Clears value and Tag of every cell on the row that holds a control, removes those controls
  ''' from PrinezoCtrlsCol and disposes them; the row's entry in PrinezoParamsCol is left as it is.
  ''' </summary>
  Private Sub ClearPrinezoCtrlsInRow(ByVal RowIndex As Int32)
    Dim PrinezoCtrl As CustomDataTypes.PRINEZOCtrl
    For Each PrinezoCtrl In PrinezoCtrlsCol
      If PrinezoCtrl.RowIndex = RowIndex Then
        Me.Item(PrinezoCtrl.ColumnIndex, PrinezoCtrl.RowIndex).Value = ""
        Me.Item(PrinezoCtrl.ColumnIndex, PrinezoCtrl.RowIndex).Tag = ""
        PrinezoCtrlsCol.Remove(CStr(PrinezoCtrl.ColumnIndex) & " " & CStr(PrinezoCtrl.RowIndex))
        PrinezoCtrl.Dispose()
      End If
    Next
  End Sub

  ''' <summary>
  ''' Removes and disposes the controls of one column; cell contents are not touched, as the column
  ''' is removed right after.
  ''' </summary>
  Private Sub ClearPrinezoCtrlsInCol(ByVal ColumnIndex As Int32)
    Dim PrinezoCtrl As CustomDataTypes.PRINEZOCtrl
    For Each PrinezoCtrl In PrinezoCtrlsCol
      If PrinezoCtrl.ColumnIndex = ColumnIndex Then
        PrinezoCtrlsCol.Remove(CStr(PrinezoCtrl.ColumnIndex) & " " & CStr(PrinezoCtrl.RowIndex))
        PrinezoCtrl.Dispose()
      End If
    Next
  End Sub

  ''' <summary>
  ''' Renumbers headers to match positions. Example: four columns give "Values 1" to "Values 3" and
  ''' ColValuesIndex 4. Column names set by AddColumn stay as they were.
  ''' </summary>
  Private Sub RenameColumns()
    Dim iCol As Int32 = 1
    While iCol < Me.ColumnCount
      Me.Columns(iCol).HeaderText = "Values " & iCol.ToString
      iCol += 1
    End While
    ColValuesIndex = iCol
  End Sub

  ''' <summary>
  ''' Gives the controls of a newly chosen parameter different starting values, in PrinezoCtrlsCol's
  ''' insertion order: check boxes alternate checked and unchecked, and combo or radio controls take
  ''' SelectedIndex 0, 1, 2 and so on. Other control kinds keep their values.
  ''' </summary>
  Private Sub SetCtrlValues(ByVal PrinezoParam As CustomDataTypes.PrinezoParameter)
    Dim PrinezoCtrl As CustomDataTypes.PRINEZOCtrl
    Select Case PrinezoParam.ParamCtrl
      Case CustomDataTypes.eControl.eCheckBox
        Dim ChBoxSwitchToVal As Boolean = True
        For Each PrinezoCtrl In PrinezoCtrlsCol
          If PrinezoCtrl.PRINEZOParamOwner Is PrinezoParam Then
            DirectCast(PrinezoCtrl.ParamWinControl, CheckBox).Checked = ChBoxSwitchToVal
            ChBoxSwitchToVal = Not ChBoxSwitchToVal
          End If
        Next
      Case CustomDataTypes.eControl.eRadioButton, CustomDataTypes.eControl.eComboBox
        Dim cbNextIdx As Int32 = 0
        Dim cbCurrParamWinCtrl As ComboBox
        For Each PrinezoCtrl In PrinezoCtrlsCol
          If PrinezoCtrl.PRINEZOParamOwner Is PrinezoParam Then
            cbCurrParamWinCtrl = DirectCast(PrinezoCtrl.ParamWinControl, ComboBox)
            cbCurrParamWinCtrl.SelectedIndex = cbNextIdx
            cbNextIdx += 1
          End If
        Next
    End Select
  End Sub

  ''' <summary>
  ''' Called after column ColumnIndex was removed. Controls right of it go into a temporary
  ''' collection, then are decremented and added back under their new keys, so no new key meets an
  ''' old one still in PrinezoCtrlsCol. Example: removing column 2 moves the controls of column 3 to
  ''' key "2 row".
  ''' </summary>
  Private Sub RefreshPRINEZOCtrlCollectionByCol(ByVal ColumnIndex As Int32)
    Dim PrinezoCtrlCol As New Collection
    PrinezoCtrlCol.Clear()
    Dim PrinezoCtrl As CustomDataTypes.PRINEZOCtrl
    ' first remove all ctrls with cols > parameter between cols
    For Each PrinezoCtrl In PrinezoCtrlsCol
      If PrinezoCtrl.ColumnIndex > ColumnIndex Then
        PrinezoCtrlsCol.Remove(CStr(PrinezoCtrl.ColumnIndex) & " " & CStr(PrinezoCtrl.RowIndex))
        PrinezoCtrlCol.Add(PrinezoCtrl, CStr(PrinezoCtrl.ColumnIndex) & " " & CStr(PrinezoCtrl.RowIndex), , )
      End If
    Next

    ' add the ctrls from the col after the column deleted, decrementing
    ' the column index by 1
    For Each PrinezoCtrl In PrinezoCtrlCol
      PrinezoCtrl.ColumnIndex -= 1
      PrinezoCtrlsCol.Add(PrinezoCtrl, CStr(PrinezoCtrl.ColumnIndex) & " " & CStr(PrinezoCtrl.RowIndex), , )
      AttachCtrlToCell(PrinezoCtrl)

    Next
    PrinezoCtrlCol.Clear()
    PrinezoCtrlCol = Nothing
    ' Then fills any cell of a remaining value column that still lacks a control for its row's
    ' parameter.
    UpdateValueCols(False)
    Me.Refresh()
  End Sub

  ''' <summary>
  ''' Creates the overlay control for a cell when the parameter allows one there, shows it at once
  ''' if the cell is displayed, and registers it under "col row". PrinezoCtrlsCol.Add throws on an
  ''' existing key, so callers check Contains first.
  ''' </summary>
  Private Sub CreatePrinezoCtrlInCell(ByVal ColumnIndex As Int32, ByVal RowIndex As Int32, ByVal CellDoubleClicked As Boolean)
    Me.SuspendLayout()
    ' CInt(True) is -1, so "ParamNumOfOpt And -1" stays ParamNumOfOpt, while CInt(False) is 0.
    ' Example: ParamNumOfOpt 3 with a non-4 control allows columns 1 to 3. A type 4 control is
    ' created only when column 1 has no value yet or the cell was double-clicked. The row must
    ' already hold a parameter, since GetPRINEZOParameterOnRow returns Nothing otherwise, and none
    ' of these terms short-circuit.
    Dim PrinezoCtrlCanBeCreated As Boolean = _
        (ColumnIndex <= (GetPRINEZOParameterOnRow(RowIndex).ParamNumOfOpt And CInt(GetPRINEZOParameterOnRow(RowIndex).ParamCtrl <> CustomDataTypes.eControl.eEditBox))) _
      Or ((GetPRINEZOParameterOnRow(RowIndex).ParamCtrl = CustomDataTypes.eControl.eEditBox) _
      And (MustSetDefaultValueInCell(GetPRINEZOParameterOnRow(RowIndex), RowIndex) Or CellDoubleClicked))
    Dim PrinezoCtrlKey As String = CStr(ColumnIndex) & " " & CStr(RowIndex)
    If PrinezoCtrlCanBeCreated Then
      Dim PrinezoCtrl As New CustomDataTypes.PRINEZOCtrl(GetPRINEZOParameterOnRow(RowIndex), Me, ColumnIndex, RowIndex)
      PrinezoCtrl.Visible = Item(ColumnIndex, RowIndex).Displayed Or PrinezoCtrl.PWinCtrlRemainsVisible
      AttachCtrlToCell(PrinezoCtrl)
      PrinezoCtrlsCol.Add(PrinezoCtrl, PrinezoCtrlKey, , )
    End If
    Me.ResumeLayout()
  End Sub

  ''' <summary>
  ''' True when any value cell on the row has a Tag; ExtractMatrix uses it to skip rows with a
  ''' parameter but no values.
  ''' </summary>
  Private Function ValuesOnRowNotEmpty(ByVal RowIndex As Integer) As Boolean
    Dim iColValue As Int32 = 1
    While iColValue < Me.ColumnCount
      If Me.Item(iColValue, RowIndex).Tag <> "" Then
        Return True
      End If
      iColValue += 1
    End While
    Return False
  End Function

#End Region

#Region "Code: Create, edit, import and export of profiles"

  ''' <summary>
  ''' Collects one entry per row that has a parameter and at least one value: index 0 of the first
  ''' dimension holds the name, indexes 1 onward the Tags of the value columns. Example: row A with
  ''' 5 and 7 and row B with 2 and an empty cell, over two value columns, give {A,5,7} and {B,2,NA}.
  ''' </summary>
  Private Sub ExtractMatrix(ByRef ResMatrix As String(,))
    Dim RowIndex As Int32 = 0
    Dim ColIndex As Int32 = 0
    Dim ParamValue As String = ""
    Dim ProfileIndex As Int32 = 0
    For RowIndex = 0 To Me.RowCount - 1
      ParamValue = Me.Item(colParameterName.Index, RowIndex).Value
      If ParamValue <> "" And ValuesOnRowNotEmpty(RowIndex) Then
        ReDim Preserve ResMatrix(Me.ColumnCount - 1, ProfileIndex)
        ResMatrix(0, ProfileIndex) = ParamValue
        For ColIndex = 1 To Me.ColumnCount - 1
          ' An empty cell gives "NA" in the matrix only; its Tag stays empty for the grid's checks.
          ResMatrix(ColIndex, ProfileIndex) = CStr(Me.Item(ColIndex, RowIndex).Tag)
          If ResMatrix(ColIndex, ProfileIndex) = "" Then ResMatrix(ColIndex, ProfileIndex) = "NA"
        Next
        ProfileIndex += 1
      End If
    Next
  End Sub

  ''' <summary>
  ''' Replaces ValueMatrix with every combination of the value columns across parameters; each later
  ''' parameter repeats each value MaxValues times longer. Example: two value columns and two
  ''' parameters give ProfilesSize 4; parameter 0 runs v1,v2,v1,v2 and parameter 1 runs v1,v1,v2,v2,
  ''' covering all four pairs.
  ''' </summary>
  Private Sub BuildProfilesMatrix(ByRef ValueMatrix As String(,))
    Dim RowIndex As Int32 = 0
    Dim ColIndex As Int32 = 0
    Dim MaxProfiles As Int32 = ValueMatrix.GetUpperBound(1)
    Dim MaxValues As Int32 = ValueMatrix.GetUpperBound(0)

    ' The combination count is MaxValues to the power of the parameter count; entry 0 of
    ' ResMatrix's second dimension is the names header, so entries 1 to ProfilesSize hold
    ' combinations.
    Dim ProfilesSize As Int32 = CInt(MaxValues ^ (MaxProfiles + 1))

    Dim ResMatrix(MaxProfiles, ProfilesSize) As String

    Dim iOuterRow As Int32 = 0
    Dim iOuterCol As Int32 = 0
    Dim iInnerRow As Int32 = 1
    Dim iOuterStep As Int32 = 0
    Dim iInnerStep As Int32 = 0

    ' copy the header
    For ColIndex = 0 To MaxProfiles
      ResMatrix(ColIndex, 0) = ValueMatrix(0, ColIndex)
    Next

    For iOuterCol = 0 To MaxProfiles
      iInnerRow = 1
      ' Each pass of the For blocks writes MaxValues times iOuterStep entries, which divides
      ' ProfilesSize, so the While loop fills entries 1 to ProfilesSize exactly.
      While iInnerRow <= ProfilesSize
        iOuterStep = CInt(MaxValues ^ iOuterCol)
        For iOuterRow = 1 To MaxValues
          For iInnerStep = 1 To iOuterStep
            ResMatrix(iOuterCol, iInnerRow) = ValueMatrix(iOuterRow, iOuterCol)
            iInnerRow += 1
          Next
        Next
      End While
    Next

    ' clean-up the results
    ValueMatrix = ClearEmptyProfilesFromMatrix(ResMatrix)
  End Sub

  ''' <summary>
  ''' Keeps only combinations with no "NA", so a value left empty in one column drops every
  ''' combination that would use it. In the ExtractMatrix example, B's NA removes two of the four
  ''' combinations, leaving A=5,B=2 and A=7,B=2.
  ''' </summary>
  Private Function ClearEmptyProfilesFromMatrix(ByVal ValueMatrix As String(,)) As String(,)
    Dim iCol As Int32 = 0
    Dim iRow As Int32 = 0
    Dim ResMatrix(,) As String = New String(-1, -1) {}
    Dim ProfileHasEmptyParam As Boolean = False
    Dim i As Int32 = 1
    For iRow = 0 To ValueMatrix.GetUpperBound(1)
      For iCol = 0 To ValueMatrix.GetUpperBound(0)
        If ValueMatrix(iCol, iRow) = "NA" Then ProfileHasEmptyParam = True
      Next
      If Not ProfileHasEmptyParam Then AddRowToArr(ResMatrix, ValueMatrix, iRow, 0)
      ProfileHasEmptyParam = False
    Next
    Return ResMatrix
  End Function

  ''' <summary>
  ''' Appends column iRow of SourceArr as a new last entry of DestArr's second dimension, copying
  ''' from StartByCol on.
  ''' </summary>
  Private Sub AddRowToArr(ByRef DestArr As String(,), ByVal SourceArr As String(,), _
    ByVal iRow As Int32, ByVal StartByCol As Int32)
    ReDim Preserve DestArr(SourceArr.GetUpperBound(0), DestArr.GetUpperBound(1) + 1)
    Dim iCol As Int32
    For iCol = StartByCol To SourceArr.GetUpperBound(0)
      DestArr(iCol, DestArr.GetUpperBound(1)) = SourceArr(iCol, iRow)
    Next
  End Sub

  ''' <summary>
  ''' Writes one profile file per combination, at second-dimension index 1 onward, named
  ''' "Profile_1", "Profile_2" and so on; index 0 of the second dimension holds the parameter names.
  ''' </summary>
  Private Sub SaveProfilesInDirectory(ByVal ProfilesMatrix As String(,), ByVal sPath As String, ByRef colProfiles As Collection)
    Dim iCol As Int32 = 0
    Dim iRow As Int32 = 0
    Dim TempProfile As CPrinezoProfile
    If ProfilesMatrix.Length > 0 Then
      Try
        ' Each run starts from the engine's defaults, so values of an earlier run do not carry over.
        PrinezoParamReader.ResetParameters()
        ' the first column has the name of the params, so start from the col idx 1
        For iCol = 1 To ProfilesMatrix.GetUpperBound(1)
          TempProfile = New CPrinezoProfile(sPath, "Profile_" & CStr(iCol), iCol)
          For iRow = 0 To ProfilesMatrix.GetUpperBound(0)
            ' The engine gets values with commas turned into dots, while the profile's custom
            ' parameter keeps the text as entered.
            PrinezoParamReader.set_Parameter(ProfilesMatrix(iRow, 0).ToString, _
              ProfilesMatrix(iRow, iCol).ToString.Replace(",", "."))
            TempProfile.CustomParameters.AddCustomParam(ProfilesMatrix(iRow, 0).ToString, _
              ProfilesMatrix(iRow, iCol).ToString, True)
          Next
          ' to avoid time-out of the DLL (slow PCs),  max allowable running time of a solved problem is specified. Both are updated upon opening the prob
          TempProfile.CustomParameters.AddCustomParam("xmxmin", "120", False)
          TempProfile.CustomParameters.AddCustomParam("xmxtlp", "120", False)
          ' The first three letters of the chosen item, lower-cased, go to the engine as xminmx;
          ' this value is not added to the profile's custom parameters.
          If TestParamsTabOwner.PanelMinMax.Visible Then _
          PrinezoParamReader.set_Parameter("xminmx", TestParamsTabOwner.CbBoxMinOrMax.SelectedItem.ToString.Substring(0, 3).ToLower)
          ' A non-blank text box overrides the default of 120 in both the engine and the profile.
          If (TestParamsTabOwner.TextBoxXMXMIN.Text.Trim <> "") Then
            PrinezoParamReader.set_Parameter("xmxmin", TestParamsTabOwner.TextBoxXMXMIN.Text)
            TempProfile.CustomParameters("xmxmin").ParamValue = TestParamsTabOwner.TextBoxXMXMIN.Text
          End If
          If (TestParamsTabOwner.TextBoxXMXTLP.Text.Trim <> "") Then
            PrinezoParamReader.set_Parameter("xmxtlp", TestParamsTabOwner.TextBoxXMXTLP.Text)
            TempProfile.CustomParameters("xmxtlp").ParamValue = TestParamsTabOwner.TextBoxXMXTLP.Text
          End If

          ' After the file is written the profile is added to colProfiles; Add throws on a name
          ' already held, which, like any failure, ends the loop through the Catch, and profiles
          ' added before it stay in the collection.
          PrinezoParamReader.WriteProfile(TempProfile.PROFileName)
          ' save the parameters in the colln
          colProfiles.Add(TempProfile, TempProfile.NameOfProfile)
        Next
      Catch ex As Exception
        ' Errors are reported by a beep and a line of output; the caller gets no exception.
        Beep()
        Helper.OutputWriteLn(ex.Message)
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Public entry: reads the grid into a matrix, expands it into all combinations and writes one
  ''' profile per combination under sPath, adding each to colProfiles.
  ''' </summary>
  Public Sub GeneratePRINEZOProfiles(ByVal sPath As String, ByRef colProfiles As Collection)
    Dim MatrixFromFile(,) As String = New String(-1, -1) {}
    ExtractMatrix(MatrixFromFile)
    BuildProfilesMatrix(MatrixFromFile)
    SaveProfilesInDirectory(MatrixFromFile, sPath, colProfiles)
    MatrixFromFile = Nothing
  End Sub

#End Region

#Region "Code: Events for the DataGridView"

  ''' <summary>
  ''' Right arrow on the last column adds a value column, so the user can step past the right edge.
  ''' </summary>
  Private Sub DoOnKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If Not Me.CurrentCell Is Nothing Then
      If e.KeyData = Keys.Right And Me.CurrentCell.ColumnIndex = Me.ColumnCount - 1 Then
        AddColumn()
      End If
    End If
  End Sub

  ''' <summary>
  ''' The grid reuses its combo editing control, so the handler is removed before it is added,
  ''' keeping one subscription per control.
  ''' </summary>
  Private Sub DoOnEditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Me.EditingControlShowing
    If e.Control.GetType IsNot GetType(DataGridViewComboBoxEditingControl) Then Exit Sub
    Dim TheCbBox As ComboBox = DirectCast(e.Control, ComboBox)
    If Not TheCbBox Is Nothing Then
      RemoveHandler TheCbBox.SelectedIndexChanged, AddressOf cbCol_SelectedIndexChanged
      AddHandler TheCbBox.SelectedIndexChanged, AddressOf cbCol_SelectedIndexChanged
    End If

  End Sub

  ''' <summary>
  ''' Runs on each pick in the name column's list and sets up the row for the chosen parameter;
  ''' picking ParamEmptyStr clears the row's controls.
  ''' </summary>
  Private Sub cbCol_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim CurrCellRowIndex As Int32 = Me.CurrentCell.RowIndex
    Dim CurrCellColumnIndex As Int32 = Me.CurrentCell.ColumnIndex
    Dim TheCbBox As ComboBox = DirectCast(sender, ComboBox)
    If CurrCellRowIndex >= 0 And Not TheCbBox Is Nothing Then
      If TheCbBox.Text = ParamEmptyStr Then
        Me.Item(CurrCellColumnIndex, CurrCellRowIndex).Value = ""
        ClearPrinezoCtrlsInRow(CurrCellRowIndex)
      End If
      If CurrCellColumnIndex = colParameterName.Index And _
         TheCbBox.Text <> ParamEmptyStr And _
         Me.CurrentCell.Value <> TheCbBox.Text Then
        Me.CurrentCell.Value = TheCbBox.Text
        ' A name already on another row is refused and the cell reset to ParamEmptyStr.
        If Not ParamNotInColumn(Me.Item(colParameterName.Index, CurrCellRowIndex).Value) And CurrCellColumnIndex = colParameterName.Index Then
          MsgBox("Parameter already chosen!")
          TheCbBox.Text = ParamEmptyStr
          Me.Item(CurrCellColumnIndex, CurrCellRowIndex).Value = ParamEmptyStr
        Else
          ' fetch the PRINEZO description for the current PRINEZO parameter
          Dim TmpPRINEZOParameter As New CustomDataTypes.PrinezoParameter(PrinezoParamReader)
          Dim PrinezoParamKey As String = CStr(CurrCellColumnIndex) & " " & CStr(CurrCellRowIndex)
          'set the value returned in ComboBox
          TmpPRINEZOParameter.ParamID = CType(colParameterID.Items(TheCbBox.SelectedIndex), Int32)
          ' fetch the description of this param and put in the collection
          PrinezoParamReader.GetParameterInfo( _
            TmpPRINEZOParameter.ParamID, _
            TmpPRINEZOParameter.ParamType, _
            TmpPRINEZOParameter.ParamName, _
            TmpPRINEZOParameter.ParamMinVal, _
            TmpPRINEZOParameter.ParamMaxVal, _
            TmpPRINEZOParameter.ParamDefaultVal, _
            TmpPRINEZOParameter.ParamCurrVal, _
            TmpPRINEZOParameter.ParamStrLen, _
            TmpPRINEZOParameter.ParamNumOfOpt, _
            TmpPRINEZOParameter.ParamDescr, _
            TmpPRINEZOParameter.ParamCat, _
            TmpPRINEZOParameter.ParamCtrl)
          ' A row that already had a parameter loses its old entry and controls before the new one
          ' is stored under the same key.
          If PrinezoParamsCol.Contains(PrinezoParamKey) Then
            PrinezoParamsCol.Remove(PrinezoParamKey)
            ClearPrinezoCtrlsInRow(CurrCellRowIndex)
          End If
          PrinezoParamsCol.Add(TmpPRINEZOParameter, PrinezoParamKey, , )
          ' change to the number of cols if needed
          If (ColumnCount - 1) <= TmpPRINEZOParameter.ParamNumOfOpt Then
            Do While ColumnCount - 1 < TmpPRINEZOParameter.ParamNumOfOpt
              AddColumn()
            Loop
          End If
          ' Builds the row's controls, removes value columns left without any Tag, gives the
          ' controls distinct starting values, and adds a new empty row when the last row was
          ' used, since the grid adds none itself.
          UpdateValuesInRow(CurrCellRowIndex, True)
          DeleteEmptyColumns()
          SetCtrlValues(TmpPRINEZOParameter)
          If CurrCellRowIndex = RowCount - 1 Then AddRow()
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Ensures at least one value column exists once any cell changes.
  ''' </summary>
  Private Sub DoOnCellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Me.CellValueChanged
    ' add the initial value column
    If Me.ColumnCount <= 1 Then AddColumn()
    ' a maybe confusing but very efficient way to avoid empty values
    ' in DGridView
    If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
      ' Turns ParamEmptyStr into "", so other code checks for an empty Value instead of that text.
      If Me.Item(e.ColumnIndex, e.RowIndex).Value = ParamEmptyStr Then
        Me.Item(e.ColumnIndex, e.RowIndex).Value = ""
      End If
    End If
  End Sub

  ''' <summary>
  ''' Shows the cell's control if hidden, placing it first, and gives focus to its inner control so
  ''' keys go there.
  ''' </summary>
  Private Sub DoOnCellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Me.CellEnter
    'only if column > 0 and parameter column is set
    Dim PrinezoCtrlKey As String = CStr(e.ColumnIndex) & " " & CStr(e.RowIndex)
    If e.ColumnIndex > colParameterName.Index And Me.Item(colParameterName.Index, e.RowIndex).Value <> "" And PrinezoCtrlsCol.Contains(PrinezoCtrlKey) Then
      Dim PrinezoCtrl As CustomDataTypes.PRINEZOCtrl = DirectCast(PrinezoCtrlsCol(PrinezoCtrlKey), CustomDataTypes.PRINEZOCtrl)
      If Not PrinezoCtrl.Visible Then
        AttachCtrlToCell(PrinezoCtrl)
        PrinezoCtrl.Visible = True
      End If
      PrinezoCtrl.ParamWinControl.Focus()
    End If
    PrinezoCtrlKey = Nothing
  End Sub

  ''' <summary>
  ''' A double click on a value cell with no control creates one with CellDoubleClicked True, which
  ''' is how an edit-box parameter gets a control past column 1.
  ''' </summary>
  Private Sub DoOnCellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Me.CellDoubleClick
    If e.ColumnIndex >= 0 And e.RowIndex >= 0 AndAlso (e.ColumnIndex <> colParameterName.Index And Me.Item(colParameterName.Index, e.RowIndex).Value <> "") Then
      Dim PrinezoCtrlKey As String = CStr(e.ColumnIndex) & " " & CStr(e.RowIndex)
      ' check if the ctrl can be created for current parameter
      If Not PrinezoCtrlsCol.Contains(PrinezoCtrlKey) Then
        CreatePrinezoCtrlInCell(e.ColumnIndex, e.RowIndex, True)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Reapplies the visibility rule to the control of the cell being left.
  ''' </summary>
  Private Sub DoOnCellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Me.CellLeave
    If PrinezoCtrlsCol.Count > 0 Then SetPrinezoCtrlProperties(e.ColumnIndex, e.RowIndex)
  End Sub

  ''' <summary>
  ''' The controls are laid over the grid, not inside cells, so after scrolling they must be placed
  ''' again.
  ''' </summary>
  Private Sub DoOnScroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
    Me.Refresh()
    MovePRINEZOCtrls()
  End Sub

  Private Sub DoOnColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Me.ColumnWidthChanged
    Me.Refresh()
    MovePRINEZOCtrls()
  End Sub

  ''' <summary>
  ''' After a removal the headers are renumbered and the controls placed again.
  ''' </summary>
  Private Sub DoOnColumnRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Me.ColumnRemoved
    ' set the new names of the columns
    RenameColumns()
    Me.Refresh()
    MovePRINEZOCtrls()
  End Sub

  ''' <summary>
  ''' "Remove Selected Value" is enabled only when the current cell has a control whose inner
  ''' control is enabled.
  ''' </summary>
  Private Sub CMSDgvEditor_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMSDgvEditor.Opening
    TSMIRemValCol.Enabled = False
    If Not Me.CurrentCell Is Nothing Then
      Dim CurrPrinezoCtrlKey As String = CStr(Me.CurrentCell.ColumnIndex) & " " & CStr(Me.CurrentCell.RowIndex)
      If PrinezoCtrlsCol.Contains(CurrPrinezoCtrlKey) Then
        TSMIRemValCol.Enabled = DirectCast(PrinezoCtrlsCol(CurrPrinezoCtrlKey), CustomDataTypes.PRINEZOCtrl).ParamWinControl.Enabled
      End If
    End If
  End Sub

  Private Sub TSMIAddValCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMIAddValCol.Click
    AddColumn()
  End Sub

  ''' <summary>
  ''' Removes the current cell's control, shifts the row's later controls left, and then drops the
  ''' last column if no row has a Tag in it. The control leaves PrinezoCtrlsCol before the shift, as
  ''' ShiftCtrlsLeftOnRowAfterColumn requires.
  ''' </summary>
  Private Sub TSMIRemValCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMIRemValCol.Click
    If Not Me.CurrentCell Is Nothing Then
      If Me.CurrentCell.ColumnIndex <> colParameterName.Index Then
        Dim CurrPrinezoCtrlKey As String = CStr(Me.CurrentCell.ColumnIndex) & " " & CStr(Me.CurrentCell.RowIndex)
        If PrinezoCtrlsCol.Contains(CurrPrinezoCtrlKey) Then
          Dim PrinezoCtrl As CustomDataTypes.PRINEZOCtrl
          PrinezoCtrl = DirectCast(PrinezoCtrlsCol(CurrPrinezoCtrlKey), CustomDataTypes.PRINEZOCtrl)
          PrinezoCtrlsCol.Remove(CurrPrinezoCtrlKey)
          ShiftCtrlsLeftOnRowAfterColumn(Me.CurrentCell.ColumnIndex, Me.CurrentCell.RowIndex)
          PrinezoCtrl.Dispose()
        End If
        DeleteColumnIfEmpty(Me.Columns.Count - 1)
        CurrPrinezoCtrlKey = Nothing
      End If
    End If
    Me.Refresh()
  End Sub

  ''' <summary>
  ''' The name cell is set to ParamEmptyStr, which DoOnCellValueChanged turns into "", and the row's
  ''' controls are cleared.
  ''' </summary>
  Private Sub TSMIRemParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMIRemParam.Click
    If Not Me.CurrentRow Is Nothing Then
      Me.Item(colParameterName.Index, CurrentRow.Index).Value = ParamEmptyStr
      ClearPrinezoCtrlsInRow(CurrentRow.Index)
    End If
  End Sub

#End Region

End Class
