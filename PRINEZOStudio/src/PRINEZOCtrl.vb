Namespace CustomDataTypes
    ''' <summary>
    ''' The control laid over a value cell of the parameter test grid: a check box (control kind 2),
    ''' a combo box of the engine's options (1 and 3) or an edit box (4). Every value it takes is
    ''' written to its ParamWinControl.Tag and to the cell's Tag, which the grid reads when it
    ''' builds the profiles, and shown as the cell's text.
    ''' </summary>
    Public Class PRINEZOCtrl
        Inherits Panel

        Private m_Grid As DataGridView
        Private m_iColumnIndex As Integer
        Private m_iRowIndex As Integer
        Private m_Param As PrinezoParameter
        Private m_OptionValues As New List(Of Integer)
        Public ParamWinControl As Control
        Public PWinCtrlRemainsVisible As Boolean

        Public Sub New(ByVal Param As PrinezoParameter, ByVal Grid As DataGridView, ByVal ColumnIndex As Integer, ByVal RowIndex As Integer)
            m_Param = Param
            m_Grid = Grid
            m_iColumnIndex = ColumnIndex
            m_iRowIndex = RowIndex
            Select Case Param.ParamCtrl
                Case eControl.eCheckBox
                    Dim ChBox As New CheckBox
                    ChBox.Checked = CDbl(Param.ParamDefaultVal) <> 0
                    AddHandler ChBox.CheckedChanged, AddressOf ValueChanged
                    ParamWinControl = ChBox
                    PWinCtrlRemainsVisible = True
                Case eControl.eRadioButton, eControl.eComboBox
                    Dim CbBox As New ComboBox
                    CbBox.DropDownStyle = ComboBoxStyle.DropDownList
                    Dim iValue As Integer, sName As String = Nothing
                    For i As Integer = 0 To Param.ParamNumOfOpt - 1
                        Param.ParamReader.GetParameterOption(Param.ParamID, i, iValue, sName)
                        m_OptionValues.Add(iValue)
                        CbBox.Items.Add(sName)
                    Next
                    CbBox.SelectedIndex = Math.Max(0, m_OptionValues.IndexOf(CInt(Param.ParamDefaultVal)))
                    AddHandler CbBox.SelectedIndexChanged, AddressOf ValueChanged
                    ParamWinControl = CbBox
                    PWinCtrlRemainsVisible = True
                Case Else
                    Dim TxtBox As New TextBox
                    TxtBox.Text = Convert.ToString(Param.ParamDefaultVal, Globalization.CultureInfo.InvariantCulture)
                    AddHandler TxtBox.TextChanged, AddressOf ValueChanged
                    ParamWinControl = TxtBox
                    PWinCtrlRemainsVisible = False
            End Select
            Controls.Add(ParamWinControl)
            ' A click into the control, or the focus coming to it, makes its cell the grid's current
            ' cell, which the grid's menu acts on.
            AddHandler ParamWinControl.MouseDown, AddressOf MakeCellCurrent
            AddHandler ParamWinControl.Enter, AddressOf MakeCellCurrent
            Grid.Controls.Add(Me)
            ValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Property ColumnIndex() As Integer
            Get
                Return m_iColumnIndex
            End Get
            Set(ByVal value As Integer)
                m_iColumnIndex = value
            End Set
        End Property

        Public ReadOnly Property RowIndex() As Integer
            Get
                Return m_iRowIndex
            End Get
        End Property

        Public ReadOnly Property PRINEZOParamOwner() As PrinezoParameter
            Get
                Return m_Param
            End Get
        End Property

        ''' <summary>The text the cell shows for the current value.</summary>
        Public Function ShowParamValInCell() As String
            If TypeOf ParamWinControl Is CheckBox Then
                Return IIf(DirectCast(ParamWinControl, CheckBox).Checked, "On", "Off")
            End If
            Return ParamWinControl.Text
        End Function

        Public Sub DockParamWinControl()
            ParamWinControl.Dock = DockStyle.Fill
        End Sub

        Private Sub MakeCellCurrent(ByVal sender As Object, ByVal e As EventArgs)
            m_Grid.CurrentCell = m_Grid.Item(m_iColumnIndex, m_iRowIndex)
        End Sub

        Private Sub ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            If TypeOf ParamWinControl Is CheckBox Then
                ParamWinControl.Tag = IIf(DirectCast(ParamWinControl, CheckBox).Checked, "1", "0")
            ElseIf TypeOf ParamWinControl Is ComboBox Then
                Dim iIdx As Integer = DirectCast(ParamWinControl, ComboBox).SelectedIndex
                ParamWinControl.Tag = IIf(iIdx >= 0, CStr(m_OptionValues(Math.Max(iIdx, 0))), "")
            Else
                ParamWinControl.Tag = ParamWinControl.Text.Trim
            End If
            If m_iColumnIndex < m_Grid.ColumnCount And m_iRowIndex < m_Grid.RowCount Then
                m_Grid.Item(m_iColumnIndex, m_iRowIndex).Tag = ParamWinControl.Tag
                m_Grid.Item(m_iColumnIndex, m_iRowIndex).Value = ShowParamValInCell()
            End If
        End Sub
    End Class
End Namespace
