Imports System.Reflection
Imports LibLorbetoControls.CustomControls

''' <summary>
''' What a user does that a test must do by hand: clicks, keys and drops on the program's
''' controls, answers to its dialogs, and a local server for the update check.
''' </summary>
Friend Module TestUi

    Friend Sub Raise(Target As Object, Method As String, E As EventArgs)
        Target.GetType.GetMethod(Method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {E.GetType}, Nothing).Invoke(Target, {E})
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

    ''' <summary>
    ''' Runs Act and tells whether the list was invalidated over its row Index once that row held
    ''' the texts it has after Act, so that the change gets drawn.
    ''' </summary>
    Friend Function Repaints(List As SJList, Index As Integer, Act As Action) As Boolean
        Dim Row As clsRow = List.Items(Index), Area As Point = RowPoint(List, Index)
        Dim Seen As New List(Of String)
        Dim Record As InvalidateEventHandler = Sub(S, E) If E.InvalidRect.Contains(Area) Then Seen.Add(RowText(Row))
        AddHandler List.Invalidated, Record
        Act()
        RemoveHandler List.Invalidated, Record
        Return Seen.Contains(RowText(Row))
    End Function

    Friend Sub ClickRow(List As SJList, Index As Integer)
        Dim P As Point = RowPoint(List, Index)
        Raise(List, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, P.X, P.Y, 0))
        Raise(List, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, P.X, P.Y, 0))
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
        Raise(List, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, Widths.Take(Column).Sum + Widths(Column) \ 2, 2, 0))
        Raise(List, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    ''' <summary>
    ''' Drops Data on the list over row Index (a file manager's drop may land anywhere).
    ''' </summary>
    Friend Sub DropOn(List As SJList, Data As DataObject, Optional Index As Integer = 0)
        Dim P As Point = If(List.Count > Index, List.PointToScreen(RowPoint(List, Index)), Point.Empty)
        Raise(List, "OnDragDrop", New DragEventArgs(Data, 0, P.X, P.Y, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.Copy))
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
            Raise(F, "OnKeyDown", New KeyEventArgs(Keys.Control Or Key))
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
    ''' Answers the next file or folder dialog (under Mono a CommonDialog.DialogForm): a folder
    ''' dialog is given FullPath as its SelectedPath, a file dialog gets it in its file name box;
    ''' then OK or Button (Save, or Open for an open dialog) is clicked.
    ''' </summary>
    Friend Sub AnswerFileDialog(FullPath As String, Optional Button As String = "Save")
        AnswerDialog("DialogForm", Sub(D)
                                       Dim Owner As Object = GetMember(D, "owner")
                                       If TypeOf Owner Is FolderBrowserDialog Then
                                           CType(Owner, FolderBrowserDialog).SelectedPath = FullPath
                                           ClickButton(D, "OK")
                                       Else
                                           CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Owner), ComboBox).Text = FullPath
                                           ClickButton(D, Button)
                                       End If
                                   End Sub)
    End Sub

    ''' <summary>
    ''' Serves Files (path to content) on a free local port until closed; each path asked for is
    ''' added to Asked.
    ''' </summary>
    Friend Function ServeFiles(Files As Dictionary(Of String, String), Asked As List(Of String)) As Net.HttpListener
        Dim Port As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Port.Start()
        Dim Server As New Net.HttpListener
        Server.Prefixes.Add("http://127.0.0.1:" & CType(Port.LocalEndpoint, Net.IPEndPoint).Port & "/")
        Port.Stop()
        Server.Start()
        Dim T As New Threading.Thread(Sub()
                                          Try
                                              Do
                                                  Dim C As Net.HttpListenerContext = Server.GetContext
                                                  Dim Path As String = C.Request.Url.AbsolutePath
                                                  SyncLock Asked
                                                      Asked.Add(Path)
                                                  End SyncLock
                                                  If Files.ContainsKey(Path) Then
                                                      Dim Body As Byte() = Text.Encoding.UTF8.GetBytes(Files(Path))
                                                      C.Response.OutputStream.Write(Body, 0, Body.Length)
                                                  Else
                                                      C.Response.StatusCode = 404
                                                  End If
                                                  C.Response.Close()
                                              Loop
                                          Catch ex As Exception
                                          End Try
                                      End Sub) With {.IsBackground = True}
        T.Start()
        Return Server
    End Function

End Module
