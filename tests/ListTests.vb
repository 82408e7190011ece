Imports System.Reflection
Imports LibLorbetoControls.CustomControls

''' <summary>
''' Jobs 5 and 6: the track list (columns, sort, filter, select all, shuffle, megabytes) and
''' editing it (add files, clear, M3U out, files and M3U dropped from a file manager).
''' </summary>
Public Class ListTests

    <Fact>
    Public Sub TrackListShowsSortsFiltersAndShuffles()
        Dim Home As String = NewHome()
        For i As Integer = 4 To 9
            MakeTrack(MusicFile(Home, "0" & i & " Extra.wav"), "Dan", "Extra " & i, "Album C", CUInt(i))
        Next
        WritePlaylists(Home, "Mix", "03 Gamma.wav", "01 Alpha.wav")
        IO.File.WriteAllText(IO.Path.Combine(DataFolder(Home), "yPlay2Cache.xml"), "<YPLAYCACHE><ITEM><Title><![CDATA[Cached]]></Title><Artist><![CDATA[Cat]]></Artist><Filename><![CDATA[" &
                             MusicFile(Home, "03 Gamma.wav") & "]]></Filename><Duration>3</Duration><Rating>7</Rating></ITEM></YPLAYCACHE>")
        Dim F As frmMain = StartMain()
        Try
            ClickRow(F.ListNew, 1)
            Dim Today As String = Format(Now, "yyyy-MM-dd")
            Assert.Equal({"03 Gamma.wav|" & Today & "|1 mb|0:03||Cat|Cached|||7", "01 Alpha.wav|" & Today & "|1 mb|0:03|1411|Ann|First|Album A|001|"}, TrackRows(F))
            ClickHeader(F.ListTracksNew, 5)
            Assert.StartsWith("01 Alpha.wav", TrackRows(F)(0))
            F.ShowUnsortedListToolStripMenuItem.PerformClick()
            Assert.StartsWith("03 Gamma.wav", TrackRows(F)(0))

            ClickRow(F.ListNew, 0)
            Assert.Equal(9, F.ListTracksNew.Count)
            F.txtFilter.Text = "extra"
            Assert.True(WaitFor(Function() F.ListTracksNew.Count = 6))
            F.cmdClearFilter.PerformClick()
            Assert.Equal(9, F.ListTracksNew.Count)

            PressCtrl(F, Keys.A)
            Assert.Equal(9, F.ListTracksNew.SelectedItems.Count)
            Assert.True(WaitFor(Function() F.ToolTip1.GetToolTip(F.imgAbout) = "About yPlay. Shown: 9mb Selected: 9mb"))

            ClickRow(F.ListTracksNew, 4)
            F.cmdPlay.PerformClick()
            Dim Before As String() = TrackRows(F)
            Dim Shuffled As String() = Before
            ' The shuffle is seeded by the second, so one that happens to keep the order is tried
            ' again in the next second.
            For N As Integer = 1 To 3
                If N > 1 Then Pump(1100)
                F.tsmRandomise.PerformClick()
                Shuffled = TrackRows(F)
                If Not Shuffled.Skip(1).SequenceEqual(Before.Where(Function(R, i) i <> 4)) Then Exit For
            Next
            Assert.Equal(Before(4), Shuffled(0))
            Assert.NotEqual(Before.Where(Function(R, i) i <> 4), Shuffled.Skip(1))
            Assert.Equal(Before.OrderBy(Function(R) R), Shuffled.OrderBy(Function(R) R))
        Finally
            CloseMain(F)
        End Try
    End Sub

    <Fact>
    Public Sub ListEditingAddsClearsWritesAndTakesDrops()
        Dim Home As String = NewHome()
        Dim X As String = IO.Path.Combine(Home, "X Song.wav"), Y As String = IO.Path.Combine(Home, "Y Song.wav"), M3U As String = IO.Path.Combine(Home, "Out.m3u")
        MakeTrack(X, "Xa", "Ex", "Al", 1)
        MakeTrack(Y, "Ya", "Why", "Al", 2)
        Dim F As frmMain = StartMain()
        Try
            AnswerOpenFiles("""" & Y & """ """ & X & """")
            F.tsmOpenFile.PerformClick()
            Assert.Equal({"01 Alpha.wav", "02 Beta.wav", "03 Gamma.wav", "X Song.wav", "Y Song.wav"}, TrackFiles(F).Select(AddressOf IO.Path.GetFileName))
            Assert.Equal(MusicFile(Home, "01 Alpha.wav"), GetMember(F, "CurrentFile"))
            F.tsmClearList.PerformClick()
            Assert.Equal(0, F.ListTracksNew.Count)
            AnswerOpenFiles(X)
            F.tsmClearAndAdd.PerformClick()
            Assert.Equal({X}, TrackFiles(F))

            DropOn(F.ListTracksNew, New DataObject(DataFormats.FileDrop, {Y, X}))
            Assert.Equal({Y, X}, TrackFiles(F))
            Assert.True(WaitFor(Function() CStr(GetMember(F, "CurrentFile")) = Y AndAlso F.Text.StartsWith("Y Song (0:03)")))
            PressCtrl(F, Keys.A)
            AnswerFileDialog(M3U)
            F.tsmMakeM3U.PerformClick()
            Assert.Equal({"#EXTM3U", "#EXTINF:Y Song", Y, "#EXTINF:X Song", X}, IO.File.ReadAllLines(M3U))

            F.tsmClearList.PerformClick()
            DropOn(F.ListTracksNew, New DataObject(DataFormats.FileDrop, {M3U}))
            Assert.Equal({Y, X}, TrackFiles(F))
            Assert.Equal(Y, GetMember(F, "CurrentFile"))
        Finally
            CloseMain(F)
        End Try
    End Sub

    <Fact>
    Public Sub DroppedM3uFindsRelativeAndMovedEntries()
        Dim Home As String = NewHome()
        Dim Lists As String = IO.Path.Combine(Home, "Lists"), M3U As String = IO.Path.Combine(Home, "Lists", "Old.m3u")
        IO.Directory.CreateDirectory(Lists)
        MakeTrack(IO.Path.Combine(Lists, "Local.wav"), "Lo", "Cal", "Al", 1)
        IO.File.WriteAllText(M3U, "#EXTM3U" & vbCrLf & "Local.wav" & vbCrLf & "#EXTINF:Beta" & vbCrLf & "Old Music/02 Beta.wav" & vbCrLf)
        Dim F As frmMain = StartMain()
        Try
            DropOn(F.ListTracksNew, New DataObject(DataFormats.FileDrop, {M3U}))
            Assert.Equal({IO.Path.Combine(Lists, "Local.wav"), MusicFile(Home, "02 Beta.wav")}, TrackFiles(F))
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' A Playlist.xml with "All tracks" on the music folder and one playlist of the given files.
    ''' </summary>
    Friend Shared Sub WritePlaylists(Home As String, Title As String, ParamArray Files As String())
        IO.File.WriteAllText(IO.Path.Combine(DataFolder(Home), "Playlist.xml"),
            "<Playlists><Playlist><Title><![CDATA[All tracks]]></Title><IsVirtual>1</IsVirtual><VirtualFolder><![CDATA[" & MusicFile(Home, "") &
            "]]></VirtualFolder><SortOrder>0</SortOrder></Playlist><Playlist><Title><![CDATA[" & Title & "]]></Title><SortOrder>1</SortOrder><Filenames>" &
            String.Concat(Files.Select(Function(N) "<File>" & N & "</File>")) & "</Filenames></Playlist></Playlists><Ratings></Ratings>")
    End Sub

End Class

''' <summary>
''' What a user does with the mouse and keys on the program's lists and dialogs under Mono.
''' </summary>
Friend Module ListActions

    Private Sub Invoke(Target As Object, Method As String, ParamArray Args As Object())
        Target.GetType.GetMethod(Method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Target, Args)
    End Sub

    ''' <summary>
    ''' A point in the list's client area over the row at Index.
    ''' </summary>
    Friend Function RowPoint(List As SJList, Index As Integer) As Point
        For Y As Integer = 0 To List.Height
            If List.GetItemAt(5, Y) Is List.Items(Index) Then Return New Point(5, Y + 2)
        Next
        Throw New ArgumentException("row " & Index & " is not shown")
    End Function

    Friend Sub ClickRow(List As SJList, Index As Integer)
        Dim P As Point = RowPoint(List, Index)
        Invoke(List, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, P.X, P.Y, 0))
        Invoke(List, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, P.X, P.Y, 0))
        Pump(50)
    End Sub

    ''' <summary>
    ''' Clicks a row and opens the list's context menu over it, as a right click does.
    ''' </summary>
    Friend Sub ShowMenu(List As SJList, Index As Integer)
        ClickRow(List, Index)
        List.ContextMenuStrip.Show(List, RowPoint(List, Index))
    End Sub

    Friend Sub ClickHeader(List As SJList, Column As Integer)
        Dim Widths As Integer() = GetMember(List, "mColW")
        Invoke(List, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, Widths.Take(Column).Sum + Widths(Column) \ 2, 2, 0))
        Invoke(List, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    ''' <summary>
    ''' Drops Data on the list over row Index (a file manager's drop may land anywhere).
    ''' </summary>
    Friend Sub DropOn(List As SJList, Data As DataObject, Optional Index As Integer = 0)
        Dim P As Point = If(List.Count > Index, List.PointToScreen(RowPoint(List, Index)), Point.Empty)
        Invoke(List, "OnDragDrop", New DragEventArgs(Data, 0, P.X, P.Y, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.Copy))
        Pump(200)
    End Sub

    ''' <summary>
    ''' Drags the selected rows of Source as SJList starts a drag (its ItemDrag, then itself as
    ''' the data) and drops them on row Index of Target.
    ''' </summary>
    Friend Sub DragRows(Source As SJList, Target As SJList, Index As Integer)
        CType(GetMember(Source, "ItemDragEvent"), [Delegate]).DynamicInvoke(Source, EventArgs.Empty)
        DropOn(Target, New DataObject(Source), Index)
    End Sub

    Friend Function TrackFiles(F As frmMain) As String()
        Return F.ListTracksNew.Items.Cast(Of clsRow).Select(Function(R) R.Tag).ToArray
    End Function

    ''' <summary>
    ''' Ctrl and a key on the form: Mono's keyboard state is told that Ctrl is held (the program
    ''' asks Control.ModifierKeys), then the form's KeyDown is raised.
    ''' </summary>
    Friend Sub PressCtrl(F As Form, Key As Keys)
        Dim Keyboard As Object = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Dim State As Byte() = GetMember(Keyboard, "key_state_table")
        State(Keys.ControlKey) = &H80
        Try
            Invoke(F, "OnKeyDown", New KeyEventArgs(Keys.Control Or Key))
        Finally
            State(Keys.ControlKey) = 0
        End Try
        Pump(50)
    End Sub

    ''' <summary>
    ''' Answers the next InputBox (under Mono a plain Form) with Text and OK.
    ''' </summary>
    Friend Sub AnswerInput(Text As String)
        AnswerDialog("Form", Sub(D)
                                 D.Controls.OfType(Of TextBox).First.Text = Text
                                 ClickButton(D, "OK")
                             End Sub)
    End Sub

    ''' <summary>
    ''' Answers the next open dialog: its file name box gets Names (full paths, each quoted
    ''' when there are several), then Open is clicked.
    ''' </summary>
    Friend Sub AnswerOpenFiles(Names As String)
        AnswerDialog("DialogForm", Sub(D)
                                       D.Controls.OfType(Of ComboBox).First(Function(C) C.GetType Is GetType(ComboBox) AndAlso C.DropDownStyle = ComboBoxStyle.DropDown).Text = Names
                                       ClickButton(D, "Open")
                                   End Sub)
    End Sub

End Module
