' Replacement for the maker's LibLorbeto library: clsCollection, a typed keyed collection.
' Written from its callers in yPlay2.
Namespace LibLorbeto

    ''' <summary>
    ''' Works like a VB Collection: items kept in order and indexed from 1, each with an optional
    ''' key that ignores case. Item(Integer) reads by position and Item(String) by key.
    ''' </summary>
    Public Class clsCollection(Of T)
        Implements IEnumerable(Of T)

        Private mItems As New List(Of T)
        Private mKeys As New List(Of String)
        Private mLookup As New Dictionary(Of String, T)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' An empty key adds the item without a key. Before and After take a key or a 1-based
        ''' index. A key that is already present throws, as in a VB Collection.
        ''' </summary>
        Public Sub Add(Item As T, Optional Key As String = "", Optional Before As Object = Nothing, Optional After As Object = Nothing)
            Dim Pos As Integer = mItems.Count
            If Before IsNot Nothing Then Pos = Position(Before)
            If After IsNot Nothing Then Pos = Position(After) + 1
            If Key <> "" Then mLookup.Add(Key, Item)
            mItems.Insert(Pos, Item)
            mKeys.Insert(Pos, Key)
        End Sub

        Public Function Contains(Key As String) As Boolean
            Return Key <> "" AndAlso mLookup.ContainsKey(Key)
        End Function

        Public Sub Remove(Key As String)
            RemoveAt(Position(Key))
        End Sub

        Public Sub Remove(Index As Integer)
            RemoveAt(Index - 1)
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As T
            Get
                Return mItems(Index - 1)
            End Get
        End Property

        Default Public ReadOnly Property Item(Key As String) As T
            Get
                Return mLookup(Key)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Public Sub Clear()
            mItems.Clear()
            mKeys.Clear()
            mLookup.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return mItems.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mItems.GetEnumerator()
        End Function

        ' 0-based position from a key or a 1-based index; -1 for an unknown key.
        Private Function Position(KeyOrIndex As Object) As Integer
            If TypeOf KeyOrIndex Is String Then
                Return mKeys.FindIndex(Function(K) String.Equals(K, CStr(KeyOrIndex), StringComparison.OrdinalIgnoreCase))
            End If
            Return CInt(KeyOrIndex) - 1
        End Function

        Private Sub RemoveAt(Pos As Integer)
            If mKeys(Pos) <> "" Then mLookup.Remove(mKeys(Pos))
            mItems.RemoveAt(Pos)
            mKeys.RemoveAt(Pos)
        End Sub
    End Class

End Namespace
