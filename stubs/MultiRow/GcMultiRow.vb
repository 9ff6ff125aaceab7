' Stands in for the commercial multi-row grid (not available here): a small replacement built on
' System.Windows.Forms.DataGridView. This file: the grid control, its event arguments, the numeric
' editing control and the Enter-key action (move to the next TabStop cell, wrapping to the next row).
' Item(rowIndex, cell) takes the ROW first and returns a Cell acting on that row's cell.
Namespace GrapeCity.Win.MultiRow

    Public Class GcMultiRow
        Inherits DataGridView

        Public Shadows Event CellValidating As EventHandler(Of CellValidatingEventArgs)
        Public Shadows Event CellEnter As EventHandler(Of CellEventArgs)
        Public Shadows Event CellContentClick As EventHandler(Of CellEventArgs)
        Public Shadows Event EditingControlShowing As EventHandler(Of EditingControlShowingEventArgs)

        Private mtpl As Template
        Private mudtEditMode As EditMode
        Private mintInEnter As Integer
        Private mblnValidating As Boolean
        Private mintRemove As Integer = -1

        Public ReadOnly Property ShortcutKeyManager As New ShortcutKeyManager
        ''' <summary>
        ''' Only stored: nothing in this stub reads it, so setting it changes no drawing, unlike the
        ''' real grid, where it hides the selection while the control lacks focus.
        ''' </summary>
        Public Property HideSelection As Boolean

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            MultiSelect = False
            SelectionMode = DataGridViewSelectionMode.CellSelect
            EnableHeadersVisualStyles = False
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        End Sub

        Public Shadows Property EditMode As EditMode
            Get
                Return mudtEditMode
            End Get
            Set(ByVal value As EditMode)
                mudtEditMode = value
                MyBase.EditMode = If(value = EditMode.EditOnEnter, DataGridViewEditMode.EditOnEnter, DataGridViewEditMode.EditOnKeystrokeOrF2)
            End Set
        End Property

        ' テンプレートの行のセルから列を作る（Location.X の順、幅、見出しは同じ X の見出しセルの Value）
        Public Property Template As Template
            Get
                Return mtpl
            End Get
            Set(ByVal value As Template)
                mtpl = value
                MyBase.Rows.Clear()
                Columns.Clear()
                RowHeadersVisible = False
                Dim secHead As ColumnHeaderSection = mtpl.ColumnHeaders.FirstOrDefault()
                If secHead IsNot Nothing Then ColumnHeadersHeight = Math.Max(secHead.Height, 4)
                RowTemplate.Height = mtpl.Row.Height
                For Each c As Cell In mtpl.Row.Cells.OrderBy(Function(x) x.Location.X)
                    If TypeOf c Is RowHeaderCell Then
                        RowHeadersVisible = True
                        RowHeadersWidth = Math.Max(c.Size.Width, 4)
                        Continue For
                    End If
                    Dim col As DataGridViewColumn
                    If TypeOf c Is CheckBoxCell Then
                        col = New DataGridViewColumn(New ChkCell) With {.ReadOnly = True}   '自分では切り替えない
                    ElseIf TypeOf c Is NumericUpDownCell Then
                        col = New DataGridViewColumn(New NumCell)
                    Else
                        col = New DataGridViewTextBoxColumn
                    End If
                    With col
                        .Name = c.Name
                        .Tag = c
                        .Width = c.Size.Width
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        If Not c.Enabled Then .ReadOnly = True
                        subStyle(.DefaultCellStyle, c.Style)
                        If secHead IsNot Nothing Then
                            Dim hc As Cell = secHead.Cells.FirstOrDefault(Function(x) x.Location.X = c.Location.X)
                            If hc IsNot Nothing Then
                                .HeaderText = CStr(hc.Value)
                                subStyle(.HeaderCell.Style, hc.Style, False)   'Mono は大きい字の見出しを描かない
                            End If
                        End If
                    End With
                    Columns.Add(col)
                Next
            End Set
        End Property

        Private Sub subStyle(ByVal dst As DataGridViewCellStyle, ByVal src As CellStyle, Optional ByVal blnFont As Boolean = True)
            If src Is Nothing Then Exit Sub
            If Not src.BackColor.IsEmpty Then dst.BackColor = src.BackColor
            If Not src.ForeColor.IsEmpty Then dst.ForeColor = src.ForeColor
            If src.Font IsNot Nothing AndAlso blnFont Then dst.Font = src.Font
            dst.Alignment = CType(CInt(src.TextAlign), DataGridViewContentAlignment)
        End Sub

        ' 行が先：mrsSYOHN(行, "JAN") / mrsSYOHN(行, セル番号)（セル番号はテンプレートの Row.Cells の順）
        Default Public Shadows ReadOnly Property Item(ByVal rowIndex As Integer, ByVal cellName As String) As Cell
            Get
                Return New Cell(MyBase.Rows(rowIndex).Cells(cellName))
            End Get
        End Property

        Default Public Shadows ReadOnly Property Item(ByVal rowIndex As Integer, ByVal cellIndex As Integer) As Cell
            Get
                Return Item(rowIndex, mtpl.Row.Cells(cellIndex).Name)
            End Get
        End Property

        Public Shadows ReadOnly Property CurrentCell As Cell
            Get
                Return If(MyBase.CurrentCell Is Nothing, Nothing, New Cell(MyBase.CurrentCell))
            End Get
        End Property

        Private Function fncArgs(ByVal intRow As Integer, ByVal intCol As Integer) As CellEventArgs
            Dim strName As String = Columns(intCol).Name
            Return New CellEventArgs(intRow, mtpl.Row.Cells.FindIndex(Function(x) x.Name = strName), strName)
        End Function

        ' 新しい行にテンプレートの Value を入れる
        Protected Overrides Sub OnRowsAdded(ByVal e As DataGridViewRowsAddedEventArgs)
            For r As Integer = e.RowIndex To e.RowIndex + e.RowCount - 1
                For Each col As DataGridViewColumn In Columns
                    Dim objV As Object = CType(col.Tag, Cell).Value
                    If objV IsNot Nothing Then MyBase.Rows(r).Cells(col.Index).Value = objV
                Next
            Next
            MyBase.OnRowsAdded(e)
        End Sub

        ' 行ヘッダーに行番号
        Protected Overrides Sub OnRowPostPaint(ByVal e As DataGridViewRowPostPaintEventArgs)
            MyBase.OnRowPostPaint(e)
            If RowHeadersVisible Then
                TextRenderer.DrawText(e.Graphics, CStr(e.RowIndex + 1), Font,
                    New Rectangle(e.RowBounds.Left, e.RowBounds.Top, RowHeadersWidth, e.RowBounds.Height), ForeColor)
            End If
        End Sub

        ' 空で抜けたセルの FormattedValue は Nothing
        Protected Overrides Sub OnCellValidating(ByVal e As DataGridViewCellValidatingEventArgs)
            Dim a As CellEventArgs = fncArgs(e.RowIndex, e.ColumnIndex)
            Dim objV As Object = e.FormattedValue
            If TypeOf objV Is String AndAlso Trim(CStr(objV)) = "" Then objV = Nothing
            Dim args As New CellValidatingEventArgs(a.RowIndex, a.CellIndex, a.CellName, objV)
            mblnValidating = True
            Try
                RaiseEvent CellValidating(Me, args)
            Finally
                mblnValidating = False
            End Try
            e.Cancel = args.Cancel
            MyBase.OnCellValidating(e)
            ' チェック中に消された行は、入力を取り消してから消す
            If mintRemove >= 0 Then
                e.Cancel = True
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf subRemove)) Else subRemove()
            End If
        End Sub

        Private Sub subRemove()
            Dim intRow As Integer = mintRemove
            mintRemove = -1
            CancelEdit()
            If intRow < RowCount Then MyBase.Rows.RemoveAt(intRow)
        End Sub

        Public Shadows ReadOnly Property Rows As GcRows
            Get
                Return New GcRows(Me)
            End Get
        End Property

        Public Class GcRows
            Private mgrd As GcMultiRow
            Friend Sub New(ByVal grd As GcMultiRow)
                mgrd = grd
            End Sub
            Public Sub RemoveAt(ByVal index As Integer)
                If mgrd.mblnValidating Then mgrd.mintRemove = index Else CType(mgrd, DataGridView).Rows.RemoveAt(index)
            End Sub
        End Class

        Protected Overrides Sub OnCellEnter(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellEnter(e)
            mintInEnter += 1
            Try
                RaiseEvent CellEnter(Me, fncArgs(e.RowIndex, e.ColumnIndex))
            Finally
                mintInEnter -= 1
            End Try
        End Sub

        Protected Overrides Sub OnCellClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellClick(e)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then RaiseEvent CellContentClick(Me, fncArgs(e.RowIndex, e.ColumnIndex))
        End Sub

        Protected Overrides Sub OnEditingControlShowing(ByVal e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            RaiseEvent EditingControlShowing(Me, New EditingControlShowingEventArgs(e.Control))
        End Sub

        Protected Overrides Sub OnDataError(ByVal displayErrorDialogIfNoHandler As Boolean, ByVal e As DataGridViewDataErrorEventArgs)
            MyBase.OnDataError(False, e)
        End Sub

        ' 登録したキー（Enter など）は登録した動作を行う
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If fncShortcut(keyData) Then Return True
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            If fncShortcut(e.KeyData) Then Return True
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        ' 編集中のキー（Mono はここで止め、フォームへ回さない）
        Protected Overrides Function ProcessKeyPreview(ByRef m As Message) As Boolean
            If m.Msg = &H100 AndAlso fncShortcut(CType(m.WParam.ToInt32(), Keys) Or ModifierKeys) Then Return True
            Return MyBase.ProcessKeyPreview(m)
        End Function

        Private Function fncShortcut(ByVal keyData As Keys) As Boolean
            Dim act As IAction = Nothing
            If Not ShortcutKeyManager.mdicKeys.TryGetValue(keyData, act) Then Return False
            act.Execute(Me)
            Return True
        End Function

        ' 次の TabStop のセルへ（行の最後なら次の行の最初へ）。CellEnter の中からは後で行う
        Friend Sub subMoveNext()
            If mintInEnter > 0 AndAlso IsHandleCreated Then
                BeginInvoke(New MethodInvoker(AddressOf subMoveNext))
                Exit Sub
            End If
            Dim cur As DataGridViewCell = MyBase.CurrentCell
            If cur Is Nothing Then Exit Sub
            Dim lstCol As List(Of DataGridViewColumn) = Columns.Cast(Of DataGridViewColumn)().
                Where(Function(c) c.Visible AndAlso CType(c.Tag, Cell).TabStop).OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim colNext As DataGridViewColumn = lstCol.FirstOrDefault(Function(c) c.DisplayIndex > cur.OwningColumn.DisplayIndex)
            Dim intRow As Integer = cur.RowIndex
            If colNext Is Nothing Then
                colNext = lstCol.FirstOrDefault()
                intRow += 1
            End If
            If colNext Is Nothing OrElse intRow >= RowCount Then Exit Sub
            Try
                MyBase.CurrentCell = MyBase.Rows(intRow).Cells(colNext.Index)
            Catch ex As InvalidOperationException
                '入力チェックで留まった
            End Try
        End Sub

    End Class

    ' 数値セル（JAN など）：編集は NumericUpDownEditingControl、空欄の値は Nothing、入力は Decimal
    Friend Class NumCell
        Inherits DataGridViewTextBoxCell
        ' Mono の文字セルは EditType を見ずに自前の編集コントロールを使うので、ここで DataGridView の編集コントロールに値を入れる
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            DataGridView.EditingControl.Text = If(initialFormattedValue Is Nothing, "", initialFormattedValue.ToString())
        End Sub
        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(NumericUpDownEditingControl)
            End Get
        End Property
        Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle,
                ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
            Dim strV As String = Trim(CStr(formattedValue))
            Return If(strV = "", Nothing, CObj(CDec(strV)))
        End Function
    End Class

    ' チェックセル：値（0/1/True/False/Nothing）をチェックの形で描く。自分では切り替えない（読み取り専用の列）
    Friend Class ChkCell
        Inherits DataGridViewTextBoxCell
        Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer,
                ByVal cellState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String,
                ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, "", errorText, cellStyle, advancedBorderStyle, paintParts)
            Dim blnOn As Boolean = value IsNot Nothing AndAlso Not TypeOf value Is DBNull AndAlso CBool(value)
            ControlPaint.DrawCheckBox(graphics, cellBounds.X + (cellBounds.Width - 14) \ 2, cellBounds.Y + (cellBounds.Height - 14) \ 2, 14, 14,
                                      If(blnOn, ButtonState.Checked, ButtonState.Normal))
        End Sub
    End Class

    ''' <summary>
    ''' A plain text box with no spin buttons and no Minimum/Maximum range, unlike the real control,
    ''' which is an up-down control; Value also reads empty text as 0 here instead of keeping a
    ''' clamped number.
    ''' </summary>
    Public Class NumericUpDownEditingControl
        Inherits DataGridViewTextBoxEditingControl
        Public Property Value As Decimal
            Get
                Return If(Trim(Text) = "", 0D, CDec(Text))
            End Get
            Set(ByVal value As Decimal)
                Text = value.ToString()
            End Set
        End Property
        ' Home/End はこのコントロールの KeyDown へ、Enter と F キーはグリッドとフォームへ
        Public Overrides Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Home, Keys.End : Return True
                Case Keys.Enter, Keys.F1 To Keys.F24 : Return False
            End Select
            Return MyBase.EditingControlWantsInputKey(keyData, dataGridViewWantsInputKey)
        End Function
        ''' <summary>
        ''' Only digits and control characters get through, so a minus sign or decimal separator is
        ''' refused, whereas a NumericUpDown accepts both while typing.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub
    End Class

    Public Class CellEventArgs
        Inherits EventArgs
        Public Sub New(ByVal intRow As Integer, ByVal intCell As Integer, ByVal strName As String)
            RowIndex = intRow
            CellIndex = intCell
            CellName = strName
        End Sub
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property CellIndex As Integer
        Public ReadOnly Property CellName As String
    End Class

    Public Class CellValidatingEventArgs
        Inherits CellEventArgs
        Public Sub New(ByVal intRow As Integer, ByVal intCell As Integer, ByVal strName As String, ByVal objValue As Object)
            MyBase.New(intRow, intCell, strName)
            FormattedValue = objValue
        End Sub
        Public ReadOnly Property FormattedValue As Object
        Public Property Cancel As Boolean
    End Class

    Public Class EditingControlShowingEventArgs
        Inherits EventArgs
        Public Sub New(ByVal ctl As Control)
            Control = ctl
        End Sub
        Public ReadOnly Property Control As Control
    End Class

    Public Enum EditMode
        EditOnEnter
        EditOnKeystrokeOrShortcutKey
    End Enum

    Public Interface IAction
        Sub Execute(ByVal target As GcMultiRow)
    End Interface

    Public NotInheritable Class SelectionActions
        Public Shared ReadOnly Property MoveToNextCell As IAction = New MoveToNextCellAction

        Private Class MoveToNextCellAction
            Implements IAction
            Public Sub Execute(ByVal target As GcMultiRow) Implements IAction.Execute
                target.subMoveNext()
            End Sub
        End Class
    End Class

    Public Class ShortcutKeyManager
        Friend mdicKeys As New Dictionary(Of Keys, IAction)
        Public Sub Register(ByVal action As IAction, ByVal keys As Keys)
            mdicKeys(keys) = action
        End Sub
    End Class

End Namespace
