' Replacement for the maker's LibLorbetoWin library: the single-instance check. Written from its
' caller in yPlay2 (frmMain_Load).
Namespace LibLorbetoWin

    Public Class clsInstance

        ''' <summary>
        ''' True when another process of the same program is running. Under Mono a process's name
        ''' is its exe's name, as on Windows.
        ''' </summary>
        Public Function IsAlreadyRunning() As Boolean
            Dim Current As Process = Process.GetCurrentProcess()
            Return Process.GetProcessesByName(Current.ProcessName).Length > 1
        End Function

    End Class

End Namespace
