''' <summary>
''' The start: settings restored, "All tracks" lists the music folder, and a second start
''' hands its file to the running player.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' The files are made when the home is set up, so their date column is today. Each row starts
    ''' with the name, the date and "0.52 mb".
    ''' </summary>
    <Fact>
    Public Sub StartListsTheMusicFolderInAllTracks()
        Dim Home As String = NewHome()
        Dim F As frmMain = StartMain()
        Try
            Assert.Equal("All tracks", F.ListNew.Items(0).Cells(0).Text)
            Dim Rows As String() = TrackRows(F)
            Assert.Equal(3, Rows.Length)
            Dim Today As String = Format(Now, "yyyy-MM-dd")
            Assert.StartsWith("01 Alpha.wav|" & Today & "|0.52 mb|", Rows(0))
            Assert.StartsWith("03 Gamma.wav|" & Today & "|0.52 mb|", Rows(2))
        Finally
            CloseMain(F)
        End Try
    End Sub

    <Fact>
    Public Sub SecondStartHandsItsFileToTheRunningPlayer()
        ' The first player plays a 1-second file that a second start hands it. Its log must show
        ' that the file came "from runner", and --exit makes it quit after that file.
        Dim Home As String = NewHome(Tracks:={"Long Song.wav|A|Long|B|1"})
        MakeTrack(MusicFile(Home, "Handed.wav"), "A", "Handed", "B", 2, 1)
        ' The first player plays a long track and ends after the last one it is given.
        Dim First As Process = StartProgram(Home, "--exit """ & MusicFile(Home, "Long Song.wav") & """")
        Dim Log As String = IO.Path.Combine(DataFolder(Home), "log.txt")
        ' The second start waits until the first is playing, so there is a running player to hand
        ' the file to.
        Assert.True(WaitFor(Function() IO.File.Exists(Log) AndAlso IO.File.ReadAllText(Log).Contains("Playing")))
        Dim Second As Process = StartProgram(Home, """" & MusicFile(Home, "Handed.wav") & """")
        Assert.True(Second.WaitForExit(15000), "the second start did not end")
        Assert.True(First.WaitForExit(30000), "the first start did not end after the handed file")
        Assert.Contains("About to play " & MusicFile(Home, "Handed.wav") & " from runner.", IO.File.ReadAllText(Log))
    End Sub

    ''' <summary>
    ''' HOME and XDG_CONFIG_HOME point at the test home, so the child's data folder is the one the
    ''' tests read. MONO_IOMAP=all makes Mono match paths regardless of letter case and separators.
    ''' </summary>
    Friend Shared Function StartProgram(Home As String, Arguments As String) As Process
        Dim Info As New ProcessStartInfo("mono", """" & ExePath & """ " & Arguments) With {.UseShellExecute = False}
        Info.EnvironmentVariables("HOME") = Home
        Info.EnvironmentVariables("XDG_CONFIG_HOME") = IO.Path.Combine(Home, ".config")
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(Info)
    End Function

End Class
