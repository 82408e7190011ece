' Replacement for the maker's LibLorbetoWin library: the single-instance check. Written from its
' caller in yPlay2 (frmMain_Load).
Namespace LibLorbetoWin

    Public Class clsInstance

        ''' <summary>
        ''' True when another process of the same program is running.
        ''' </summary>
        Public Function IsAlreadyRunning() As Boolean
            Dim Current As Process = Process.GetCurrentProcess()
            For Each P As Process In Process.GetProcesses()
                If P.Id <> Current.Id AndAlso ProgramName(P) = Current.ProcessName Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Under Mono another managed process is named after the runtime, so its program is the
        ''' first .exe on the runtime's command line.
        ''' </summary>
        Private Function ProgramName(P As Process) As String
            Try
                Dim CommandLine As String = "/proc/" & P.Id & "/cmdline"
                Dim Args As String() = If(IO.File.Exists(CommandLine), IO.File.ReadAllText(CommandLine).Split(ChrW(0)), {""})
                If IO.Path.GetFileName(Args(0)).StartsWith("mono") Then
                    For Each Arg As String In Args
                        If Arg.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then Return IO.Path.GetFileNameWithoutExtension(Arg)
                    Next
                End If
                Return P.ProcessName
            Catch ex As Exception
                Return ""
            End Try
        End Function

    End Class

End Namespace
