' Stand-in for GrapeCity.Win.ElTabelle.MultiRowSheet : a grid whose records span several lines, shown
' by an inner DataGridView (one DataGridView row a line); the cursor moves by cell key within a record.
Namespace GrapeCity.Win.ElTabelle
    Public Class MultiRowSheet
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Friend Const LINE_H As Integer = 22

        Public Event EnterEdit(ByVal sender As Object, ByVal e As MEnterEditEventArgs)
        Public Event LeaveCell(ByVal sender As Object, ByVal e As MLeaveCellEventArgs)
        Public Event CellNotify(ByVal sender As Object, ByVal e As MCellNotifyEventArgs)

        Public ReadOnly Property ColumnHeaders As MColumnHeaders
        Public ReadOnly Property RowHeaders As MRowHeaders
        Public ReadOnly Property RowFooters As New MRowFooters
        Public ReadOnly Property Shortcuts As New MShortcuts
        Public Property KeepHighlighted As Boolean
        Public Property HighlightEditText As Boolean = True
        Public Property ExitOnArrows As Boolean
        Public Property AllowUserToAddMRows As Boolean

        Private WithEvents mgrd As New SheetGrid
        Private mData As TemplateData
        Private mdicCell As New Dictionary(Of String, TemplateCell)
        Private mcelAt(,) As TemplateCell
        Private mintLines As Integer = 1
        Private mintRow As Integer = -1
        Private mstrKey As String = ""
        Private menmEdit As EditType = EditType.LineEdit
        Private mblnAlt As Boolean
        Private mcolPattern() As Color
        Private mblnInLeave, mblnBusy As Boolean
        Private mctlEdit As Control

        Public Sub New()
            ColumnHeaders = New MColumnHeaders(Me)
            RowHeaders = New MRowHeaders(Me)
            With mgrd
                .Dock = DockStyle.Fill
                .BorderStyle = BorderStyle.None
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .AllowUserToResizeColumns = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .StandardTab = True
                .RowHeadersWidth = 40
                .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True
                .RowTemplate.Height = LINE_H
                .msht = Me
            End With
            Controls.Add(mgrd)
            BorderStyle = BorderStyle.FixedSingle
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ' Setting the template builds the columns and header captions; records are dropped.
        Public Property Data As TemplateData
            Get
                Return mData
            End Get
            Set(ByVal value As TemplateData)
                mData = value
                mgrd.Rows.Clear()
                mgrd.Columns.Clear()
                mdicCell.Clear()
                mintRow = -1
                Dim intCols As Integer = 1
                mintLines = 1
                For Each c As TemplateCell In value.Cells
                    intCols = Math.Max(intCols, c.Col + 1)
                    mintLines = Math.Max(mintLines, c.Line + 1)
                    mdicCell(c.Key) = c
                Next
                ReDim mcelAt(intCols - 1, mintLines - 1)
                For i As Integer = 0 To intCols - 1
                    mgrd.Columns.Add(New DataGridViewTextBoxColumn With {.SortMode = DataGridViewColumnSortMode.NotSortable})
                Next
                For Each c As TemplateCell In value.Cells
                    mcelAt(c.Col, c.Line) = c
                Next
                For Each c As TemplateCell In value.Cells
                    If c.Line = 0 OrElse mcelAt(c.Col, 0) Is Nothing Then mgrd.Columns(c.Col).Width = c.Width
                Next
                mgrd.ColumnHeadersHeight = LINE_H * mintLines
                For i As Integer = 0 To intCols - 1
                    subHeaderText(i)
                Next
            End Set
        End Property

        Public Property MaxMRows As Integer
            Get
                Return mgrd.Rows.Count \ mintLines
            End Get
            Set(ByVal value As Integer)
                Dim intOld As Integer = MaxMRows
                If value < intOld Then
                    subEndEdit()
                    For i As Integer = mgrd.Rows.Count - 1 To value * mintLines Step -1
                        mgrd.Rows.RemoveAt(i)
                    Next
                    If mintRow >= value Then
                        mintRow = value - 1
                        subShow()
                    End If
                End If
                For r As Integer = intOld To value - 1
                    mgrd.Rows.Add(mintLines)
                    For Each c As TemplateCell In mData.Cells
                        If c.Kind <> "check" Then Continue For
                        mgrd.Rows(r * mintLines + c.Line).Cells(c.Col) = New DataGridViewCheckBoxCell With {.Value = False}
                        mgrd.Rows(r * mintLines + c.Line).Cells(c.Col).ReadOnly = True
                    Next
                Next
                If mintRow < 0 AndAlso value > 0 Then
                    mintRow = 0
                    mstrKey = mData.Cells(0).Key
                End If
                subColors()
            End Set
        End Property

        Public Sub Clear()
            subEndEdit()
            For Each row As DataGridViewRow In mgrd.Rows
                row.HeaderCell.Value = Nothing
                For Each cell As DataGridViewCell In row.Cells
                    cell.Value = If(TypeOf cell Is DataGridViewCheckBoxCell, CObj(False), Nothing)
                Next
            Next
            subShow()
        End Sub

        Default Public ReadOnly Property Item(ByVal intRow As Integer, ByVal strKey As String) As MCell
            Get
                Return New MCell(Me, intRow, strKey)
            End Get
        End Property

        Public ReadOnly Property ActiveCell As MCell
            Get
                Return New MCell(Me, mintRow, mstrKey)
            End Get
        End Property

        Public ReadOnly Property ActiveMRowIndex As Integer
            Get
                Return mintRow
            End Get
        End Property

        ' Setting it moves to that cell of the active record; LeaveCell is raised first (not from
        ' inside a LeaveCell handler), and Cancel keeps the cursor.
        Public Property ActiveCellKey As String
            Get
                Return mstrKey
            End Get
            Set(ByVal value As String)
                If mintRow < 0 OrElse value = mstrKey OrElse Not mdicCell.ContainsKey(value) Then Return
                If fncLeave() Then mstrKey = value
                subShow()
            End Set
        End Property

        Public Property EditType As EditType
            Get
                Return menmEdit
            End Get
            Set(ByVal value As EditType)
                menmEdit = value
                If value = EditType.ReadOnly Then subEndEdit() Else subShow()
            End Set
        End Property

        Public Property AlternateMRowColor As Boolean
            Get
                Return mblnAlt
            End Get
            Set(ByVal value As Boolean)
                mblnAlt = value
                subColors()
            End Set
        End Property

        Public Property MRowColorPattern As Color()
            Get
                Return mcolPattern
            End Get
            Set(ByVal value As Color())
                mcolPattern = value
                subColors()
            End Set
        End Property

        Public Property ScrollBars As ScrollBars
            Get
                Return mgrd.ScrollBars
            End Get
            Set(ByVal value As ScrollBars)
                mgrd.ScrollBars = value
            End Set
        End Property

        ' FirstCell and LeftCell move without LeaveCell; RightCell raises it, then goes to the next
        ' unlocked cell (on to the next record); at the last one the cursor stays.
        Public Sub KeyAction(ByVal enmAction As MKeyAction)
            If mintRow < 0 Then Return
            Select Case enmAction
                Case MKeyAction.FirstCell
                    mintRow = 0
                    mstrKey = mData.Cells(0).Key
                Case MKeyAction.LeftCell
                    mstrKey = mData.Cells(0).Key
                Case MKeyAction.RightCell
                    If fncLeave() Then subStep(1)
            End Select
            subShow()
        End Sub

        Private Sub subStep(ByVal intDir As Integer)
            Dim n As Integer = mData.Cells.Count
            Dim p As Integer = mintRow * n + mData.Cells.IndexOf(mdicCell(mstrKey))
            Do
                p += intDir
                If p < 0 OrElse p >= MaxMRows * n Then Return
            Loop While mData.Cells(p Mod n).Locked
            mintRow = p \ n
            mstrKey = mData.Cells(p Mod n).Key
        End Sub

        ' Commits the edit text and raises LeaveCell; False when the handler cancels.
        Private Function fncLeave() As Boolean
            If mintRow < 0 OrElse mblnInLeave Then Return True
            mblnInLeave = True
            Dim e As New MLeaveCellEventArgs(MoveStatus.Normal)
            Dim blnFocus As Boolean = mgrd.ContainsFocus
            Try
                subEndEdit()
                RaiseEvent LeaveCell(Me, e)
            Finally
                mblnInLeave = False
            End Try
            ' A message box shown by the handler may leave the focus nowhere.
            If blnFocus AndAlso Not mgrd.ContainsFocus Then mgrd.Focus()
            Return Not e.Cancel
        End Function

        ' Puts the grid cursor on the active cell and, in LineEdit with focus, edits an unlocked cell.
        Private Sub subShow()
            If mintRow < 0 OrElse mintRow >= MaxMRows Then Return
            Dim c As TemplateCell = mdicCell(mstrKey)
            Dim cell As DataGridViewCell = mgrd.Rows(mintRow * mintLines + c.Line).Cells(c.Col)
            mblnBusy = True
            Try
                If mgrd.CurrentCell IsNot cell Then mgrd.CurrentCell = cell
                If menmEdit = EditType.ReadOnly OrElse c.Locked OrElse Not mgrd.ContainsFocus OrElse fncEditBox(cell) IsNot Nothing Then Return
                mgrd.BeginEdit(False)
            Finally
                mblnBusy = False
            End Try
            Dim txt As TextBox = TryCast(fncEditBox(cell), TextBox)
            If txt Is Nothing Then Return
            txt.Text = CStr(cell.Value)
            If HighlightEditText Then txt.SelectAll()
            RaiseEvent EnterEdit(Me, New MEnterEditEventArgs)
        End Sub

        ' (Mono's EndEdit focuses the grid, which must not start the edit again.)
        Private Sub subEndEdit()
            mblnBusy = True
            mgrd.EndEdit()
            mblnBusy = False
        End Sub

        Private Function fncEditBox(ByVal cell As DataGridViewCell) As Control
            If cell Is mgrd.CurrentCell AndAlso mgrd.IsCurrentCellInEditMode Then Return mgrd.EditingControl
            Return Nothing
        End Function

        Private Function fncCell(ByVal intRow As Integer, ByVal strKey As String) As DataGridViewCell
            Dim c As TemplateCell = mdicCell(strKey)
            If intRow < 0 OrElse intRow >= MaxMRows Then Return Nothing
            Return mgrd.Rows(intRow * mintLines + c.Line).Cells(c.Col)
        End Function

        ' Number and code cells read "0" when empty; check cells read "0"/"1".
        Friend Function fncGetText(ByVal intRow As Integer, ByVal strKey As String) As String
            Dim cell As DataGridViewCell = fncCell(intRow, strKey)
            If cell Is Nothing Then Return ""
            Dim strKind As String = mdicCell(strKey).Kind
            If strKind = "check" Then Return If(CBool(cell.Value), "1", "0")
            Dim s As String = CStr(cell.Value)
            If fncEditBox(cell) IsNot Nothing Then s = fncEditBox(cell).Text
            If s = "" AndAlso strKind <> "text" Then s = "0"
            Return s
        End Function

        Friend Sub subSetText(ByVal intRow As Integer, ByVal strKey As String, ByVal strText As String)
            Dim cell As DataGridViewCell = fncCell(intRow, strKey)
            If cell Is Nothing Then Return
            If mdicCell(strKey).Kind = "check" Then
                cell.Value = (Val(strText) <> 0)
                Return
            End If
            cell.Value = strText
            If fncEditBox(cell) IsNot Nothing Then fncEditBox(cell).Text = strText
        End Sub

        Friend Function fncGetValue(ByVal intRow As Integer, ByVal strKey As String) As Object
            Dim s As String = fncGetText(intRow, strKey)
            Select Case mdicCell(strKey).Kind
                Case "text"
                    Return s
                Case "check"
                    Return CInt(s)
            End Select
            If IsNumeric(s) Then Return CDec(s)
            Return s
        End Function

        Friend Sub subSetValue(ByVal intRow As Integer, ByVal strKey As String, ByVal value As Object)
            If mdicCell(strKey).Kind <> "text" AndAlso IsNumeric(value) Then
                subSetText(intRow, strKey, CDec(value).ToString("0.####"))
            Else
                subSetText(intRow, strKey, CStr(value))
            End If
        End Sub

        Friend Function fncGetCaption(ByVal intRow As Integer, ByVal intCol As Integer, ByVal intLine As Integer) As String
            If intRow >= 0 Then Return CStr(mgrd.Rows(intRow * mintLines).HeaderCell.Value)
            If mcelAt(intCol, intLine) Is Nothing Then Return ""
            Return mcelAt(intCol, intLine).Caption
        End Function

        Friend Sub subSetCaption(ByVal intRow As Integer, ByVal intCol As Integer, ByVal intLine As Integer, ByVal strCaption As String)
            If intRow >= 0 Then
                mgrd.Rows(intRow * mintLines).HeaderCell.Value = strCaption
            ElseIf mcelAt(intCol, intLine) IsNot Nothing Then
                mcelAt(intCol, intLine).Caption = strCaption
                subHeaderText(intCol)
            End If
        End Sub

        Private Sub subHeaderText(ByVal intCol As Integer)
            Dim s(mintLines - 1) As String
            For i As Integer = 0 To mintLines - 1
                s(i) = fncGetCaption(-1, intCol, i)
            Next
            mgrd.Columns(intCol).HeaderText = String.Join(vbLf, s)
        End Sub

        Friend Function fncColumnWidth(ByVal intCol As Integer) As Integer
            Return mgrd.Columns(intCol).Width
        End Function

        Friend Function fncRowHeaderWidth() As Integer
            Return mgrd.RowHeadersWidth
        End Function

        Private Sub subColors()
            For i As Integer = 0 To mgrd.Rows.Count - 1
                Dim col As Color = mgrd.DefaultCellStyle.BackColor
                If mblnAlt AndAlso mcolPattern IsNot Nothing AndAlso mcolPattern.Length > 0 Then col = mcolPattern((i \ mintLines) Mod mcolPattern.Length)
                mgrd.Rows(i).DefaultCellStyle.BackColor = col
            Next
        End Sub

        ' Keys reach the control's KeyDown first (also while a cell is edited), then the shortcuts
        ' and the cursor keys.
        Friend Function fncKey(ByVal keyData As Keys) As Boolean
            Dim e As New KeyEventArgs(keyData)
            OnKeyDown(e)
            If e.Handled Then Return True
            If Shortcuts.mdic.ContainsKey(keyData) Then
                For Each a As Object In Shortcuts.mdic(keyData)
                    If CInt(a) >= 0 Then KeyAction(CType(a, MKeyAction))
                Next
                Return True
            End If
            If mintRow < 0 Then Return False
            Select Case keyData
                Case Keys.Enter, Keys.Right
                    KeyAction(MKeyAction.RightCell)
                Case Keys.Left
                    If fncLeave() Then subStep(-1)
                    subShow()
                Case Keys.Up, Keys.Down
                    Dim intNew As Integer = mintRow + If(keyData = Keys.Up, -1, 1)
                    If intNew < 0 OrElse intNew >= MaxMRows Then
                        If ExitOnArrows Then Parent.SelectNextControl(Me, keyData = Keys.Down, True, True, True)
                    ElseIf fncLeave() Then
                        mintRow = Math.Min(intNew, MaxMRows - 1)
                    End If
                    subShow()
                Case Keys.Space
                    If mdicCell(mstrKey).Kind <> "check" Then Return False
                    subNotify()
                Case Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                Case Else
                    Return False
            End Select
            Return True
        End Function

        Friend Function fncKeyPreview(ByRef m As Message) As Boolean
            Return MyBase.ProcessKeyPreview(m)
        End Function

        Private Sub subNotify()
            If menmEdit = EditType.LineEdit Then RaiseEvent CellNotify(Me, New MCellNotifyEventArgs(CellNotifyEvents.LockCell))
        End Sub

        Friend Sub subMouseDown(ByVal e As MouseEventArgs)
            OnMouseDown(e)
            Dim h As DataGridView.HitTestInfo = mgrd.HitTest(e.X, e.Y)
            If h.Type = DataGridViewHitTestType.Cell Then
                Dim c As TemplateCell = mcelAt(h.ColumnIndex, h.RowIndex Mod mintLines)
                Dim intRow As Integer = h.RowIndex \ mintLines
                If c IsNot Nothing AndAlso (intRow <> mintRow OrElse c.Key <> mstrKey) AndAlso fncLeave() AndAlso intRow < MaxMRows Then
                    mintRow = intRow
                    mstrKey = c.Key
                End If
                mgrd.Focus()
                subShow()
                If c IsNot Nothing AndAlso c.Kind = "check" AndAlso intRow = mintRow AndAlso c.Key = mstrKey Then subNotify()
            Else
                mgrd.Focus()
            End If
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            mgrd.Focus()
        End Sub

        ' Focus coming back (from another control or a closed dialog) edits the active cell again.
        Private Sub mgrd_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles mgrd.GotFocus
            If Not mblnBusy AndAlso Not mblnInLeave Then subShow()
        End Sub

        Private Sub mgrd_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles mgrd.DoubleClick
            OnDoubleClick(e)
        End Sub

        Private Sub mgrd_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles mgrd.EditingControlShowing
            If e.Control Is mctlEdit Then Return
            mctlEdit = e.Control
            AddHandler mctlEdit.DoubleClick, Sub(s, a) OnDoubleClick(a)
            AddHandler mctlEdit.MouseDown, AddressOf subEditMouseDown
        End Sub

        Private Sub subEditMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim p As Point = PointToClient(mctlEdit.PointToScreen(e.Location))
            OnMouseDown(New MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta))
        End Sub

        ' Display: numbers right-aligned with thousands separators, codes right-aligned as typed.
        Private Sub mgrd_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles mgrd.CellFormatting
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim c As TemplateCell = mcelAt(e.ColumnIndex, e.RowIndex Mod mintLines)
            If c Is Nothing OrElse c.Kind = "text" OrElse c.Kind = "check" Then Return
            e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If c.Kind = "number" AndAlso IsNumeric(e.Value) Then
                e.Value = CDec(e.Value).ToString("#,##0.##")
                e.FormattingApplied = True
            End If
        End Sub

        ' Row headers show the record caption (no current-row mark); a text cell followed by an empty
        ' place on its line shows its text over both columns.
        Private Sub mgrd_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles mgrd.CellPainting
            If e.RowIndex < 0 Then Return
            If e.ColumnIndex < 0 Then
                e.Paint(e.ClipBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border)
                TextRenderer.DrawText(e.Graphics, CStr(mgrd.Rows(e.RowIndex).HeaderCell.Value), e.CellStyle.Font, e.CellBounds, e.CellStyle.ForeColor, _
                    TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)
                e.Handled = True
                Return
            End If
            Dim intLine As Integer = e.RowIndex Mod mintLines
            Dim c As TemplateCell = mcelAt(e.ColumnIndex, intLine)
            Dim r As Rectangle = e.CellBounds
            If c Is Nothing AndAlso e.ColumnIndex > 0 Then
                c = mcelAt(e.ColumnIndex - 1, intLine)
                r.X -= mgrd.Columns(e.ColumnIndex - 1).Width
            End If
            If c Is Nothing OrElse c.Kind <> "text" OrElse c.Col + 1 >= mgrd.Columns.Count OrElse mcelAt(c.Col + 1, intLine) IsNot Nothing Then Return
            If c.Col = e.ColumnIndex Then e.AdvancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
            r.Width = mgrd.Columns(c.Col).Width + mgrd.Columns(c.Col + 1).Width
            e.Paint(e.ClipBounds, e.PaintParts And Not DataGridViewPaintParts.ContentForeground)
            e.Graphics.SetClip(e.CellBounds)
            TextRenderer.DrawText(e.Graphics, CStr(mgrd.Rows(e.RowIndex).Cells(c.Col).Value), e.CellStyle.Font, r, e.CellStyle.ForeColor, _
                TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            e.Graphics.ResetClip()
            e.Handled = True
        End Sub

        Private Class SheetGrid
            Inherits DataGridView
            Public msht As MultiRowSheet

            Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
                Return msht.fncKey(keyData) OrElse MyBase.ProcessCmdKey(msg, keyData)
            End Function

            ' While a cell is edited this DataGridView keeps the edit box's keys from the form's KeyPreview.
            Protected Overrides Function ProcessKeyPreview(ByRef m As Message) As Boolean
                If IsCurrentCellInEditMode Then Return msht.fncKeyPreview(m)
                Return MyBase.ProcessKeyPreview(m)
            End Function

            ' Hiding the edit box while the focus is moving away loses the focus under Mono, so the
            ' edit ends once the focus has gone.
            Protected Overrides Sub OnLeave(ByVal e As EventArgs)
                BeginInvoke(New MethodInvoker(Sub() If Not ContainsFocus Then EndEdit(DataGridViewDataErrorContexts.LeaveControl)))
            End Sub

            Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
                msht.subMouseDown(e)
            End Sub
        End Class
    End Class
End Namespace
