' Replacement for the maker's grid control library: the rows and cells of SJList, its row
' collection, the cell alignments and the drag helper. Written from its callers in yPlay2.
Namespace LibLorbetoControls.CustomControls

    Public Module modGridGlobals
        Public Enum CellAlignment
            Left
            Center
            Right
        End Enum

        ' Where Add puts an item: at position Before, after position After, or at the end.
        Friend Function InsertAt(Count As Integer, Before As Object, After As Object) As Integer
            If Before IsNot Nothing Then Return CInt(Before)
            If After IsNot Nothing Then Return CInt(After) + 1
            Return Count
        End Function
    End Module

    Public Class clsCell
        Private mText As String
        ' The row holding the cell; a new text repaints the list that row is in.
        Friend Row As clsRow

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                mText = value
                If Row IsNot Nothing AndAlso Row.Owner IsNot Nothing Then Row.Owner.List.RedrawBody()
            End Set
        End Property

        Public Property Alignment As CellAlignment
        ' The column width in pixels, used on the header's cells only. 0 lets the list choose it.
        Public Property Width As Integer

        Public Sub New(Optional Text As String = "")
            Me.Text = Text
        End Sub
    End Class

    ''' <summary>
    ''' The cells of a row, reached by position from 0.
    ''' </summary>
    Public Class clsCells
        Private ReadOnly mCells As New List(Of clsCell)
        Friend Row As clsRow

        ' Cells are only ever reached by position, so the key is not kept.
        Public Sub Add(Cell As clsCell, Optional Key As String = "", Optional Before As Object = Nothing, Optional After As Object = Nothing)
            mCells.Insert(InsertAt(mCells.Count, Before, After), Cell)
            Cell.Row = Row
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As clsCell
            Get
                Return mCells(Index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mCells.Count
            End Get
        End Property
    End Class

    Public Class clsRow
        Public Property Key As String = ""
        ' The callers keep the full path of a track, or a playlist ID, here.
        Public Property Tag As String = ""
        ' Text colour. Color.Empty draws the row in the list's ForeColor.
        Public Property FG As Color = Color.Empty
        Public Property Selected As Boolean
        Public ReadOnly Property Cells As New clsCells With {.Row = Me}
        ' The Items of the list the row is in, which gives its Index.
        Friend Owner As clsGridRows
        Private mIndex As Integer

        Public ReadOnly Property Name As String
            Get
                Return Key
            End Get
        End Property

        ' The first cell's text. Setting it on a row with no cells adds the first cell.
        Public Property Text As String
            Get
                Return CellText(0)
            End Get
            Set(value As String)
                If Cells.Count = 0 Then Cells.Add(New clsCell)
                Cells(0).Text = value
            End Set
        End Property

        ' The position in the list holding the row. A row in no list keeps the value last set.
        Public Property Index As Integer
            Get
                If Owner IsNot Nothing Then Return Owner.IndexOf(Me)
                Return mIndex
            End Get
            Set(value As Integer)
                mIndex = value
            End Set
        End Property

        Public Sub AddCell(Text As String, Optional Alignment As CellAlignment = CellAlignment.Left)
            Cells.Add(New clsCell(Text) With {.Alignment = Alignment})
        End Sub

        Friend Function CellText(Column As Integer) As String
            If Column < Cells.Count Then Return Cells(Column).Text
            Return ""
        End Function
    End Class

    ''' <summary>
    ''' Rows in list order: Items(Integer) is by position from 0, Items(String) is by key.
    ''' </summary>
    Public Class clsGridRows
        Implements IEnumerable

        Private ReadOnly mRows As New List(Of clsRow)
        ' Set on a list's own Items: the list, whose rows take their Index from here.
        Friend List As SJList

        ' A non-empty Key becomes the row's key. Before and After are positions.
        Public Sub Add(Row As clsRow, Optional Key As String = "", Optional Before As Object = Nothing, Optional After As Object = Nothing)
            If Key <> "" Then Row.Key = Key
            mRows.Insert(InsertAt(mRows.Count, Before, After), Row)
            If List IsNot Nothing Then Row.Owner = Me
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As clsRow
            Get
                Return mRows(Index)
            End Get
        End Property

        ' Nothing when no row has this key.
        Default Public ReadOnly Property Item(Key As String) As clsRow
            Get
                Return ByKey(Key)
            End Get
        End Property

        Public Function ByKey(Key As String) As clsRow
            Dim i As Integer = IndexOfKey(Key)
            If i < 0 Then Return Nothing
            Return mRows(i)
        End Function

        ' The position of the first row with this key, or -1.
        Public Function IndexOfKey(Key As String) As Integer
            For i As Integer = 0 To mRows.Count - 1
                If mRows(i).Key = Key Then Return i
            Next
            Return -1
        End Function

        Public Function Contains(Key As String) As Boolean
            Return IndexOfKey(Key) >= 0
        End Function

        Public Function ContainsKey(Key As String) As Boolean
            Return IndexOfKey(Key) >= 0
        End Function

        Public Sub Remove(Index As Integer)
            If mRows(Index).Owner Is Me Then mRows(Index).Owner = Nothing
            mRows.RemoveAt(Index)
        End Sub

        ' A key that no row has removes nothing.
        Public Sub Remove(Key As String)
            Dim i As Integer = IndexOfKey(Key)
            If i >= 0 Then Remove(i)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mRows.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mRows.GetEnumerator()
        End Function

        Friend Function IndexOf(Row As clsRow) As Integer
            Return mRows.IndexOf(Row)
        End Function

        Friend Sub Clear()
            For Each R As clsRow In mRows
                If R.Owner Is Me Then R.Owner = Nothing
            Next
            mRows.Clear()
        End Sub

        ' A stable sort: rows that compare equal keep their order.
        Friend Sub Sort(Compare As Comparison(Of clsRow))
            Dim Rows As clsRow() = mRows.ToArray()
            Dim Order(Rows.Length - 1) As Integer
            For i As Integer = 0 To Order.Length - 1
                Order(i) = i
            Next
            Array.Sort(Order, Function(A As Integer, B As Integer)
                                  Dim Result As Integer = Compare(Rows(A), Rows(B))
                                  If Result = 0 Then Result = A.CompareTo(B)
                                  Return Result
                              End Function)
            mRows.Clear()
            For Each i As Integer In Order
                mRows.Add(Rows(i))
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Holds the rows being dragged and the list they come from, for the drop handlers.
    ''' </summary>
    Public Class clsDragDrop
        Private mRows As clsRow() = {}
        Private mList As SJList

        Public Sub StoreDraggingRows(List As SJList)
            mList = List
            mRows = List.SelectedRows.ToArray()
        End Sub

        Public Function ReadDraggingRows() As clsRow()
            Return mRows
        End Function

        Public ReadOnly Property LocalSourceList As SJList
            Get
                Return mList
            End Get
        End Property
    End Class

End Namespace
