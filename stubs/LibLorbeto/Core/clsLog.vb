' Replacement for the maker's LibLorbeto library: clsLog, the program's log file.
' Written from its callers in yPlay2.
Namespace LibLorbeto

    ''' <summary>
    ''' AddAction and Add keep timestamped lines in memory until WriteActionsToLog appends them to
    ''' the log file; LogEvent appends at once. The log file is log.txt in the program's folder
    ''' under the user's application data until OverrideLogFilename sets another.
    ''' </summary>
    Public Class clsLog
        Private mActions As New List(Of String)
        Private mLogFile As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.ProductName, "log.txt")

        Public Sub OverrideLogFilename(Filename As String)
            mLogFile = Filename
        End Sub

        Public ReadOnly Property CurrentLogFilename() As String
            Get
                Return mLogFile
            End Get
        End Property

        ''' <summary>
        ''' Keeps an error or a message, with the name of the method it came from when given.
        ''' </summary>
        Public Sub AddAction(Action As Object, Optional Method As Reflection.MethodBase = Nothing)
            Dim Text As String = If(TypeOf Action Is Exception, CType(Action, Exception).Message, CStr(Action))
            If Method IsNot Nothing Then Text = Method.Name & ": " & Text
            SyncLock mActions
                mActions.Add(Stamp(Text))
            End SyncLock
        End Sub

        Public Sub Add(Action As String)
            AddAction(Action)
        End Sub

        Public Sub WriteActionsToLog()
            SyncLock mActions
                If mActions.Count = 0 Then Exit Sub
                Append(String.Join(Environment.NewLine, mActions) & Environment.NewLine)
                mActions.Clear()
            End SyncLock
        End Sub

        ''' <summary>
        ''' Appends the event to the log at once; NewRun puts a blank line before it to mark the
        ''' start of a run.
        ''' </summary>
        Public Sub LogEvent(EventText As String, Optional NewRun As Boolean = False)
            Append(If(NewRun, Environment.NewLine, "") & Stamp(EventText) & Environment.NewLine)
        End Sub

        Private Function Stamp(Text As String) As String
            Return Now.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "  " & Text
        End Function

        Private Sub Append(Text As String)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.GetFullPath(mLogFile)))
            IO.File.AppendAllText(mLogFile, Text)
        End Sub
    End Class

End Namespace
