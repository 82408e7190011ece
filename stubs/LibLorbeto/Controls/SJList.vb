' Replacement for the maker's grid control SJList: a list that paints its own header and rows,
' scrolls, sorts by a click on a header cell, selects with the mouse and keys like any list, and
' drags its selected rows with itself as the data. Written from its callers in yPlay2.
Namespace LibLorbetoControls.CustomControls

    Public Class SJList
        Inherits UserControl

        ' Raised when the user moves the focus to another row.
        Public Event SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Raised when the user starts dragging the selected rows, before the drag begins.
        Public Event ItemDrag(sender As Object, e As EventArgs)

        Public Property AllowSelectableRows As Boolean = True
        Public Property AllowMultiSelect As Boolean
        Public Property AllowUserSorting As Boolean
        ' On: columns whose Width is 0 follow the list's width. Off: they are sized once, when the
        ' list is first shown, and keep that Width.
        Public Property AutoColumnWidths As Boolean = True
        ' Colours of the selected rows.
        Public Property HighlightBG As Color = SystemColors.Highlight
        Public Property HighlightFG As Color = SystemColors.HighlightText
        Public Property FocusFrameColor As Color = SystemColors.GrayText
        ' The rows carry no icons, so this is only kept for the designer.
        Public Property IconResource As Image
        ' Extra pixels above and below the text of each row.
        Public Property RowPadding As Integer

        Private ReadOnly mItems As New clsGridRows With {.List = Me}
        Private mHeader As New clsRow
        Private mFocused As clsRow
        Private mAnchor As clsRow
        Private mStoredKey As String
        Private mSuppress As Boolean
        Private mSortColumn As Integer
        Private mSortDescending As Boolean
        ' Set by a click on a header cell, cleared when the rows are cleared; shows the sort mark.
        Private mSorted As Boolean

        ' The layout worked out by CalcLayout; mTop is the first row shown, mLeft the pixels
        ' scrolled to the right.
        Private mColW As Integer() = {}
        Private mRowH, mHeaderH, mBodyW, mBodyH, mPageRows, mTop, mLeft As Integer
        Private WithEvents VBar As New VScrollBar With {.TabStop = False, .Visible = False}
        Private WithEvents HBar As New HScrollBar With {.TabStop = False, .Visible = False, .SmallChange = 20}

        Private mDownRow As clsRow
        Private mDownPoint As Point
        Private mNarrowOnUp As Boolean
        Private mResizeCol As Integer = -1
        Private mOverEdge As Boolean

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            Controls.Add(VBar)
            Controls.Add(HBar)
        End Sub

        Public ReadOnly Property Items As clsGridRows
            Get
                Return mItems
            End Get
        End Property

        ' One cell per column; its Text, Alignment and Width are the column's.
        Public ReadOnly Property Header As clsRow
            Get
                Return mHeader
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        ' For Each over the list gives its rows.
        Public Function GetEnumerator() As IEnumerator
            Return mItems.GetEnumerator()
        End Function

        Public Sub SetHeader(Names As String())
            mHeader = New clsRow
            For Each Name As String In Names
                mHeader.AddCell(Name)
            Next
            DrawGrid()
        End Sub

        Public Sub AddRow(Row As clsRow)
            mItems.Add(Row)
        End Sub

        Public Function Add(Key As String, Text As String) As clsRow
            Dim Row As New clsRow With {.Key = Key, .Text = Text}
            AddRow(Row)
            Return Row
        End Function

        Public Sub ClearRows(Redraw As Boolean)
            mItems.Clear()
            mFocused = Nothing
            mAnchor = Nothing
            mDownRow = Nothing
            mTop = 0
            mSorted = False
            If Redraw Then DrawGrid()
        End Sub

        Public Sub DeleteRowByKey(Key As String)
            mItems.Remove(Key)
        End Sub

        ' The selected rows in list order.
        Public ReadOnly Property SelectedItems As List(Of clsRow)
            Get
                Dim Rows As New List(Of clsRow)
                For Each Row As clsRow In mItems
                    If Row.Selected Then Rows.Add(Row)
                Next
                Return Rows
            End Get
        End Property

        Public ReadOnly Property SelectedRows As List(Of clsRow)
            Get
                Return SelectedItems
            End Get
        End Property

        ' The row with the focus frame, Nothing once that row has left the list.
        Public Property FocusedRow As clsRow
            Get
                If mFocused IsNot Nothing AndAlso mFocused.Owner IsNot mItems Then mFocused = Nothing
                Return mFocused
            End Get
            Set(value As clsRow)
                mFocused = value
                mAnchor = value
                RedrawBody()
            End Set
        End Property

        Public Property FocusedItem As clsRow
            Get
                Return FocusedRow
            End Get
            Set(value As clsRow)
                FocusedRow = value
            End Set
        End Property

        ' With SelectRow the row also becomes the only selected row.
        Public Sub FocusRow(Row As clsRow, SelectRow As Boolean)
            If SelectRow Then
                DeselectAll(False)
                Row.Selected = True
            End If
            FocusedRow = Row
        End Sub

        Public Sub DeselectAll(Redraw As Boolean)
            For Each Row As clsRow In mItems
                Row.Selected = False
            Next
            If Redraw Then RedrawBody()
        End Sub

        Public Sub EnsureVisibleByKey(Key As String)
            ShowIndex(mItems.IndexOfKey(Key))
        End Sub

        ' A row from before the list was refilled is found again by its key.
        Public Sub EnsureVisibleByRow(Row As clsRow)
            Dim i As Integer = mItems.IndexOf(Row)
            If i < 0 Then i = mItems.IndexOfKey(Row.Key)
            ShowIndex(i)
        End Sub

        ' The row at a point in the list's client area, Nothing over the header or empty space.
        Public Function GetItemAt(X As Integer, Y As Integer) As clsRow
            CalcLayout()
            If X < 0 OrElse X >= mBodyW Then Return Nothing
            Return GetItemAt(Y)
        End Function

        Public Function GetItemAt(Y As Integer) As clsRow
            CalcLayout()
            If Y < mHeaderH OrElse Y >= mBodyH Then Return Nothing
            Dim i As Integer = mTop + (Y - mHeaderH) \ mRowH
            If i < mItems.Count Then Return mItems(i)
            Return Nothing
        End Function

        ' The first row shown.
        Public ReadOnly Property TopItem As clsRow
            Get
                If mTop < mItems.Count Then Return mItems(mTop)
                Return Nothing
            End Get
        End Property

        ' StoreFocused keeps the focused row's key, so that RestoreFocused can focus and select
        ' the row with that key after the list has been refilled.
        Public Sub StoreFocused()
            mStoredKey = If(FocusedRow Is Nothing, Nothing, FocusedRow.Key)
        End Sub

        Public Sub RestoreFocused()
            If mStoredKey Is Nothing Then Exit Sub
            Dim Row As clsRow = mItems.ByKey(mStoredKey)
            If Row IsNot Nothing Then FocusRow(Row, True)
        End Sub

        ' Between SuppressUpdate and ResumeUpdate the list is not redrawn.
        Public Sub SuppressUpdate()
            mSuppress = True
        End Sub

        Public Sub ResumeUpdate()
            mSuppress = False
            DrawGrid()
        End Sub

        ' Sorts by the column last clicked in the header (at first the first column, ascending).
        Public Sub Sort()
            Dim Column As Integer = mSortColumn
            mItems.Sort(Function(A As clsRow, B As clsRow)
                            Dim Result As Integer = CompareTexts(A.CellText(Column), B.CellText(Column))
                            Return If(mSortDescending, -Result, Result)
                        End Function)
            DrawGrid()
        End Sub

        ' Texts that both start with a digit compare by their leading number, so "9 mb" comes
        ' before "10 mb" and "3:05" before "12:40"; the rest compare alphabetically.
        Private Shared Function CompareTexts(A As String, B As String) As Integer
            If A <> "" AndAlso B <> "" AndAlso Char.IsDigit(A(0)) AndAlso Char.IsDigit(B(0)) Then
                Dim Result As Integer = Val(A).CompareTo(Val(B))
                If Result <> 0 Then Return Result
            End If
            Return String.Compare(A, B, StringComparison.CurrentCultureIgnoreCase)
        End Function

        Public Sub DrawGrid()
            If Not mSuppress Then Invalidate()
        End Sub

        Public Sub RedrawBody()
            If Not mSuppress Then Invalidate(New Rectangle(0, mHeaderH, Width, Height))
        End Sub

        Private Sub ShowIndex(i As Integer)
            If i < 0 Then Exit Sub
            CalcLayout()
            If i < mTop Then
                mTop = i
            ElseIf i >= mTop + mPageRows Then
                mTop = i - mPageRows + 1
            End If
            DrawGrid()
        End Sub

        ' Works out row and header heights, column widths, which scroll bars are needed and the
        ' area left for the rows, and keeps the scroll position in range.
        Private Sub CalcLayout()
            mRowH = Font.Height + 4 + 2 * RowPadding
            mHeaderH = Font.Height + 8
            Dim W As Integer = ClientSize.Width
            Dim H As Integer = ClientSize.Height
            Dim RowsH As Integer = mHeaderH + mItems.Count * mRowH
            Dim NeedV As Boolean = RowsH > H
            If NeedV Then W -= VBar.Width
            mColW = ColumnWidths(W)
            Dim Total As Integer = 0
            For Each ColW As Integer In mColW
                Total += ColW
            Next
            Dim NeedH As Boolean = Total > W
            If NeedH Then
                H -= HBar.Height
                If Not NeedV AndAlso RowsH > H Then
                    NeedV = True
                    W -= VBar.Width
                End If
            End If
            mBodyW = Math.Max(0, W)
            mBodyH = Math.Max(0, H)
            mPageRows = Math.Max(1, (mBodyH - mHeaderH) \ mRowH)
            mTop = Math.Max(0, Math.Min(mTop, mItems.Count - mPageRows))
            mLeft = Math.Max(0, Math.Min(mLeft, Total - Math.Max(1, mBodyW)))

            VBar.SetBounds(mBodyW, 0, VBar.Width, mBodyH)
            VBar.Maximum = Math.Max(0, mItems.Count - 1)
            VBar.LargeChange = mPageRows
            VBar.Value = mTop
            VBar.Visible = NeedV
            HBar.SetBounds(0, mBodyH, mBodyW, HBar.Height)
            HBar.Maximum = Math.Max(0, Total - 1)
            HBar.LargeChange = Math.Max(1, mBodyW)
            HBar.Value = mLeft
            HBar.Visible = NeedH
        End Sub

        ' A column with Width 0 gets the width of its header text (with AutoColumnWidths off at
        ' least 80 pixels), and the first such column takes what the other columns leave of Avail
        ' (with AutoColumnWidths off at least its own width and a third of Avail).
        Private Function ColumnWidths(Avail As Integer) As Integer()
            Dim N As Integer = mHeader.Cells.Count
            Dim W(N - 1) As Integer
            Dim Total As Integer = 0
            Dim First As Integer = -1
            For c As Integer = 0 To N - 1
                W(c) = mHeader.Cells(c).Width
                If W(c) = 0 Then
                    W(c) = TextRenderer.MeasureText(mHeader.Cells(c).Text, Font).Width + 20
                    If Not AutoColumnWidths Then W(c) = Math.Max(80, W(c))
                    If First < 0 Then First = c
                End If
                Total += W(c)
            Next
            If First >= 0 Then
                Dim Rest As Integer = Avail - Total + W(First)
                If AutoColumnWidths Then
                    W(First) = Math.Max(20, Rest)
                Else
                    W(First) = Math.Max(Math.Max(W(First), Avail \ 3), Rest)
                End If
            End If
            If Not AutoColumnWidths AndAlso Visible AndAlso Avail > 0 Then
                For c As Integer = 0 To N - 1
                    mHeader.Cells(c).Width = W(c)
                Next
            End If
            Return W
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            CalcLayout()
            Dim G As Graphics = e.Graphics
            G.Clear(BackColor)
            Dim Y As Integer = mHeaderH
            Dim i As Integer = mTop
            Do While i < mItems.Count AndAlso Y < mBodyH
                Dim Row As clsRow = mItems(i)
                Dim Fore As Color = If(Row.FG.IsEmpty, ForeColor, Row.FG)
                If Row.Selected Then
                    Using Back As New SolidBrush(HighlightBG)
                        G.FillRectangle(Back, 0, Y, mBodyW, mRowH)
                    End Using
                    Fore = HighlightFG
                End If
                DrawCells(G, Row, Y, mRowH, Fore)
                If Row Is mFocused Then
                    Using Frame As New Pen(FocusFrameColor) With {.DashStyle = Drawing2D.DashStyle.Dot}
                        G.DrawRectangle(Frame, 0, Y, mBodyW - 1, mRowH - 1)
                    End Using
                End If
                Y += mRowH
                i += 1
            Loop

            G.FillRectangle(SystemBrushes.Control, 0, 0, mBodyW, mHeaderH)
            DrawCells(G, mHeader, 0, mHeaderH, SystemColors.ControlText)
            Dim X As Integer = -mLeft
            For c As Integer = 0 To mColW.Length - 1
                If mSorted AndAlso c = mSortColumn Then
                    ' A small triangle at the top of the sort column, pointing up when ascending.
                    Dim Mid As Integer = X + mColW(c) \ 2
                    Dim Tip As New Point(Mid, If(mSortDescending, 5, 1))
                    Dim BaseY As Integer = If(mSortDescending, 1, 5)
                    G.FillPolygon(SystemBrushes.ControlDark, {Tip, New Point(Mid - 4, BaseY), New Point(Mid + 4, BaseY)})
                End If
                X += mColW(c)
                G.DrawLine(SystemPens.ControlDark, X - 1, 0, X - 1, mHeaderH - 1)
            Next
            G.DrawLine(SystemPens.ControlDark, 0, mHeaderH - 1, mBodyW, mHeaderH - 1)
            MyBase.OnPaint(e)
        End Sub

        ' A cell is aligned as its own Alignment says, or, when that is Left, as its header cell.
        Private Sub DrawCells(G As Graphics, Row As clsRow, Y As Integer, H As Integer, Fore As Color)
            Dim X As Integer = -mLeft
            For c As Integer = 0 To mColW.Length - 1
                If X >= mBodyW Then Exit For
                Dim Align As CellAlignment = mHeader.Cells(c).Alignment
                If c < Row.Cells.Count AndAlso Row.Cells(c).Alignment <> CellAlignment.Left Then Align = Row.Cells(c).Alignment
                Dim Flags As TextFormatFlags = TextFormatFlags.SingleLine Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
                If Align = CellAlignment.Center Then Flags = Flags Or TextFormatFlags.HorizontalCenter
                If Align = CellAlignment.Right Then Flags = Flags Or TextFormatFlags.Right
                TextRenderer.DrawText(G, Row.CellText(c), Font, New Rectangle(X + 4, Y, mColW(c) - 8, H), Fore, Flags)
                X += mColW(c)
            Next
        End Sub

        Private Sub VBar_Scroll(sender As Object, e As ScrollEventArgs) Handles VBar.Scroll
            mTop = e.NewValue
            Invalidate()
        End Sub

        Private Sub HBar_Scroll(sender As Object, e As ScrollEventArgs) Handles HBar.Scroll
            mLeft = e.NewValue
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            mTop = Math.Max(0, mTop - Math.Sign(e.Delta) * 3)
            Invalidate()
            MyBase.OnMouseWheel(e)
        End Sub

        ' The column whose right border is within 3 pixels of X, or -1.
        Private Function EdgeAt(X As Integer) As Integer
            Dim Right As Integer = -mLeft
            For c As Integer = 0 To mColW.Length - 1
                Right += mColW(c)
                If Math.Abs(X - Right) <= 3 Then Return c
            Next
            Return -1
        End Function

        Private Function ColumnAt(X As Integer) As Integer
            Dim Right As Integer = -mLeft
            For c As Integer = 0 To mColW.Length - 1
                Right += mColW(c)
                If X < Right Then Return c
            Next
            Return -1
        End Function

        ' Selects as a click does (Ctrl adds or removes the row, Shift takes the rows from the
        ' anchor to this one) and moves the focus to the row.
        Private Sub ClickRow(Row As clsRow, Ctrl As Boolean, Shift As Boolean)
            If AllowSelectableRows Then
                Dim Anchor As Integer = mItems.IndexOf(mAnchor)
                If AllowMultiSelect AndAlso Shift AndAlso Anchor >= 0 Then
                    If Not Ctrl Then DeselectAll(False)
                    Dim i As Integer = mItems.IndexOf(Row)
                    For n As Integer = Math.Min(Anchor, i) To Math.Max(Anchor, i)
                        mItems(n).Selected = True
                    Next
                ElseIf AllowMultiSelect AndAlso Ctrl Then
                    Row.Selected = Not Row.Selected
                    mAnchor = Row
                Else
                    DeselectAll(False)
                    Row.Selected = True
                    mAnchor = Row
                End If
            End If
            MoveFocus(Row)
        End Sub

        Private Sub MoveFocus(Row As clsRow)
            Dim Changed As Boolean = Row IsNot FocusedRow
            mFocused = Row
            RedrawBody()
            If Changed Then RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            CalcLayout()
            If e.Y < mHeaderH Then
                ' A header border starts a column resize; a click elsewhere on the header sorts,
                ' and a second click on the same column reverses the order.
                If e.Button <> MouseButtons.Left Then Exit Sub
                mResizeCol = EdgeAt(e.X)
                Dim Column As Integer = ColumnAt(e.X)
                If mResizeCol < 0 AndAlso Column >= 0 AndAlso AllowUserSorting Then
                    mSortDescending = (Column = mSortColumn AndAlso mSorted AndAlso Not mSortDescending)
                    mSortColumn = Column
                    mSorted = True
                    Sort()
                End If
                Exit Sub
            End If
            Dim Row As clsRow = GetItemAt(e.X, e.Y)
            If Row Is Nothing OrElse e.Button = MouseButtons.Middle Then Exit Sub
            Dim Ctrl As Boolean = (ModifierKeys And Keys.Control) = Keys.Control
            Dim Shift As Boolean = (ModifierKeys And Keys.Shift) = Keys.Shift
            mDownRow = Row
            mDownPoint = e.Location
            If Row.Selected AndAlso Not Ctrl AndAlso Not Shift Then
                ' A plain click on a selected row may start a drag of the whole selection, so a
                ' left click narrows the selection to this row only on MouseUp.
                mNarrowOnUp = (e.Button = MouseButtons.Left)
                MoveFocus(Row)
            Else
                ClickRow(Row, Ctrl, Shift)
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If mResizeCol >= 0 AndAlso e.Button = MouseButtons.Left Then
                Dim ColLeft As Integer = -mLeft
                For c As Integer = 0 To mResizeCol - 1
                    ColLeft += mColW(c)
                Next
                mHeader.Cells(mResizeCol).Width = Math.Max(20, e.X - ColLeft)
                Invalidate()
            ElseIf e.Button = MouseButtons.Left AndAlso mDownRow IsNot Nothing AndAlso mDownRow.Selected Then
                If Math.Abs(e.X - mDownPoint.X) > SystemInformation.DragSize.Width OrElse Math.Abs(e.Y - mDownPoint.Y) > SystemInformation.DragSize.Height Then
                    mDownRow = Nothing
                    mNarrowOnUp = False
                    RaiseEvent ItemDrag(Me, EventArgs.Empty)
                    DoDragDrop(Me, DragDropEffects.Copy Or DragDropEffects.Move)
                End If
            ElseIf e.Button = MouseButtons.None Then
                Dim OverEdge As Boolean = e.Y < mHeaderH AndAlso EdgeAt(e.X) >= 0
                If OverEdge <> mOverEdge Then
                    mOverEdge = OverEdge
                    Cursor = If(OverEdge, Cursors.VSplit, Nothing)
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If mNarrowOnUp AndAlso mDownRow IsNot Nothing Then ClickRow(mDownRow, False, False)
            mNarrowOnUp = False
            mDownRow = Nothing
            mResizeCol = -1
        End Sub

        ' Only a double click on a row is passed on.
        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            If GetItemAt(e.X, e.Y) IsNot Nothing Then MyBase.OnMouseDoubleClick(e)
        End Sub

        Protected Overrides Function IsInputKey(KeyData As Keys) As Boolean
            Select Case KeyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                    Return True
            End Select
            Return MyBase.IsInputKey(KeyData)
        End Function

        ' The arrow, page and Home/End keys move the focus and the selection; Shift extends it.
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse mItems.Count = 0 Then Exit Sub
            CalcLayout()
            Dim i As Integer = mItems.IndexOf(FocusedRow)
            Select Case e.KeyCode
                Case Keys.Up : i -= 1
                Case Keys.Down : i += 1
                Case Keys.PageUp : i -= mPageRows
                Case Keys.PageDown : i += mPageRows
                Case Keys.Home : i = 0
                Case Keys.End : i = mItems.Count - 1
                Case Else : Exit Sub
            End Select
            i = Math.Max(0, Math.Min(mItems.Count - 1, i))
            ClickRow(mItems(i), False, e.Shift)
            ShowIndex(i)
        End Sub

        ' As a drop target: files from a file manager are copied in, and rows dragged from an
        ' SJList are moved within their own list or copied to another one.
        Protected Overrides Sub OnDragEnter(e As DragEventArgs)
            e.Effect = DropEffect(e)
            MyBase.OnDragEnter(e)
        End Sub

        Protected Overrides Sub OnDragOver(e As DragEventArgs)
            e.Effect = DropEffect(e)
            MyBase.OnDragOver(e)
        End Sub

        Private Function DropEffect(e As DragEventArgs) As DragDropEffects
            Dim Effect As DragDropEffects = DragDropEffects.None
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                Effect = DragDropEffects.Copy
            ElseIf e.Data.GetDataPresent(GetType(SJList)) Then
                Effect = If(e.Data.GetData(GetType(SJList)) Is Me, DragDropEffects.Move, DragDropEffects.Copy)
            End If
            Return Effect And e.AllowedEffect
        End Function
    End Class

End Namespace
