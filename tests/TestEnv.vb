Imports System.Reflection

''' <summary>
''' What every test needs: a fresh settings folder with a settings.ini that names a music folder
''' of small tagged WAV files, the main form started as the program starts it, and a way to wait
''' for the message loop.
''' </summary>
Friend Module TestEnv

    Friend ReadOnly BinFolder As String = IO.Path.GetDirectoryName(GetType(TestEnv).Assembly.Location)
    Friend ReadOnly ExePath As String = IO.Path.Combine(BinFolder, "yPlay2.exe")

    ''' <summary>
    ''' A new HOME with .config/yPlay2/settings.ini (MusicPath and any extra lines) and a Music
    ''' folder holding the given tracks, each "Name|Artist|Title|Album|Track".
    ''' </summary>
    Friend Function NewHome(Optional Settings As String = "", Optional Tracks As String() = Nothing) As String
        Dim Home As String = IO.Path.Combine(IO.Path.GetTempPath, "yplay2test-" & Guid.NewGuid.ToString("N"))
        Dim Music As String = IO.Path.Combine(Home, "My Music") & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(DataFolder(Home))
        IO.Directory.CreateDirectory(Music)
        If Tracks Is Nothing Then Tracks = {"01 Alpha.wav|Ann|First|Album A|1", "02 Beta.wav|Bob|Second|Album A|2", "03 Gamma.wav|Cat|Third|Album B|3"}
        For Each T As String In Tracks
            Dim P As String() = T.Split("|"c)
            MakeTrack(Music & P(0), P(1), P(2), P(3), CUInt(P(4)))
        Next
        IO.File.WriteAllText(IO.Path.Combine(DataFolder(Home), "settings.ini"), "MusicPath=" & Music & vbLf & "NoSplash=True" & vbLf & Settings)
        UseHome(Home)
        Return Home
    End Function

    Friend Sub UseHome(Home As String)
        Environment.SetEnvironmentVariable("HOME", Home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(Home, ".config"))
    End Sub

    Friend Function DataFolder(Home As String) As String
        Return IO.Path.Combine(Home, ".config", "yPlay2")
    End Function

    Friend Function MusicFile(Home As String, Name As String) As String
        Return IO.Path.Combine(Home, "My Music", Name)
    End Function

    ''' <summary>
    ''' A stereo WAV of silence, three seconds unless told otherwise, tagged through TagLibSharp.
    ''' </summary>
    Friend Sub MakeTrack(Path As String, Artist As String, Title As String, Album As String, Track As UInteger, Optional Seconds As Integer = 3)
        Dim DataBytes As Integer = 44100 * 4 * Seconds
        Using W As New IO.BinaryWriter(IO.File.Create(Path))
            W.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : W.Write(36 + DataBytes) : W.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            W.Write(16) : W.Write(CShort(1)) : W.Write(CShort(2)) : W.Write(44100) : W.Write(44100 * 4) : W.Write(CShort(4)) : W.Write(CShort(16))
            W.Write(Text.Encoding.ASCII.GetBytes("data")) : W.Write(DataBytes) : W.Write(New Byte(DataBytes - 1) {})
        End Using
        Using F As TagLib.File = TagLib.File.Create(Path)
            F.Tag.Performers = {Artist} : F.Tag.Title = Title : F.Tag.Album = Album : F.Tag.Track = Track
            F.Save()
        End Using
    End Sub

    Friend Function ReadTag(Path As String) As TagLib.Tag
        Using F As TagLib.File = TagLib.File.Create(Path)
            Return F.Tag
        End Using
    End Function

    ''' <summary>
    ''' Starts the main form as modStartup does and waits until its Load has run.
    ''' </summary>
    Friend Function StartMain() As frmMain
        Dim F As New frmMain
        F.Show()
        Pump(300)
        Return F
    End Function

    ''' <summary>
    ''' Closes a main form the way the test harness needs: ExitProg would end the process, so the
    ''' form is disposed with its timers stopped.
    ''' </summary>
    Friend Sub CloseMain(F As frmMain)
        Dim P As WMPLib.WindowsMediaPlayer = GetMember(F, "Player")
        P.controls.stop()
        ' The player's Stopped event would show the tray icon again.
        Pump(100)
        For Each T As Timer In {F.TimerPlayClicked, F.TimerUpdate, F.TimerFilter}
            T.Stop()
        Next
        F.TrayIcon.Visible = False
        F.Dispose()
        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToArray
            Open.Dispose()
        Next
        Pump(100)
    End Sub

    Friend Sub Pump(Milliseconds As Integer)
        Dim Until As Date = Now.AddMilliseconds(Milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < Until
    End Sub

    ''' <summary>
    ''' Runs the message loop until Condition holds; False when it does not within the time.
    ''' </summary>
    Friend Function WaitFor(Condition As Func(Of Boolean), Optional Seconds As Double = 10) As Boolean
        Dim Until As Date = Now.AddSeconds(Seconds)
        Do
            If Condition() Then Return True
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < Until
        Return Condition()
    End Function

    ''' <summary>
    ''' Reads a private field or property of the form (the player, the current file, flags).
    ''' </summary>
    Friend Function GetMember(Target As Object, Name As String) As Object
        Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim P As PropertyInfo = Target.GetType.GetProperty(Name, Flags)
        If P IsNot Nothing Then Return P.GetValue(Target)
        Return Target.GetType.GetField(Name, Flags).GetValue(Target)
    End Function

    ''' <summary>
    ''' The texts of the track list's rows, one string a row with the cells joined by "|".
    ''' </summary>
    Friend Function TrackRows(F As frmMain) As String()
        Return F.ListTracksNew.Items.Cast(Of LibLorbetoControls.CustomControls.clsRow).Select(AddressOf RowText).ToArray
    End Function

    Friend Function RowText(R As LibLorbetoControls.CustomControls.clsRow) As String
        Return String.Join("|", Enumerable.Range(0, R.Cells.Count).Select(Function(I) R.Cells(I).Text))
    End Function

    ''' <summary>
    ''' The playlists' rows, each its title and count joined by "|".
    ''' </summary>
    Friend Function PlaylistRows(F As frmMain) As String()
        Return F.ListNew.Items.Cast(Of LibLorbetoControls.CustomControls.clsRow).Select(Function(R) R.Cells(0).Text & "|" & R.Cells(1).Text).ToArray
    End Function

    ''' <summary>
    ''' Answers the next modal dialog of the given kind (a form's type name such as
    ''' "MessageBoxForm"): Answer gets the dialog form and does what a user would.
    ''' </summary>
    Friend Sub AnswerDialog(TypeName As String, Answer As Action(Of Form))
        Dim T As New Timer With {.Interval = 100}
        AddHandler T.Tick, Sub()
                               For Each Open As Form In Application.OpenForms
                                   If Open.GetType.Name = TypeName AndAlso Open.Visible Then
                                       T.Stop()
                                       Answer(Open)
                                       Exit For
                                   End If
                               Next
                           End Sub
        T.Start()
    End Sub

    ''' <summary>
    ''' Answers the next message box with the button whose text is given ("Yes", "No", "OK").
    ''' </summary>
    Friend Sub AnswerMessageBox(Button As String)
        AnswerDialog("MessageBoxForm", Sub(D) ClickButton(D, Button))
    End Sub

    Friend Sub ClickButton(Parent As Control, Text As String)
        For Each C As Control In Parent.Controls
            If TypeOf C Is Button AndAlso C.Text.Replace("&", "") = Text Then
                CType(C, Button).PerformClick()
                Exit Sub
            End If
            ClickButton(C, Text)
        Next
    End Sub

End Module
