''' <summary>
''' Starts the program on an STA thread, enables visual styles, then runs the main form's message
''' loop and logs any exception that escapes it.
''' </summary>
Public Module modStartup

    <STAThread()>
    Public Sub Main()

        ' Both calls must run before any window is created.
        Try
            Windows.Forms.Application.EnableVisualStyles()
            Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)
        Catch ex As Exception

        End Try

        Try
            Application.Run(New frmMain)
        Catch ex As Exception
            ' The exception is recorded with this method, then written straight out, since Main
            ' ends next.
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            LibLorbetoWin.Globals.modGlobals.cLog.WriteActionsToLog()
        End Try

    End Sub
End Module
