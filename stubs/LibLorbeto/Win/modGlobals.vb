' Replacement for the maker's LibLorbetoWin library: the shared instances (Globals.modGlobals), the
' program's folder and version (App.App) and the mouse pointer helpers (cSubs). Written from their
' callers in yPlay2.

Namespace LibLorbetoWin

    Namespace Globals
        Public Module modGlobals
            Public cFile As New LibLorbeto.SJFile.clsFile
            Public cXML As New LibLorbeto.clsXML
            Public cLog As New LibLorbeto.clsLog
            Public cText As New LibLorbeto.clsText
            Public cSettings As New LibLorbeto.clsSettings
            Public cDelay As New LibLorbeto.clsDelay

            Public cSettingsW As New clsSettingsW
            Public cUIFont As New clsUIFont
            Public cFormFont As New clsFormFont
            Public cLang As New clsLang
            Public cSpecialFolders As New clsSpecialFolders
            Public cFileSel As New clsFileSel
            Public cWWW As New clsWWW
            Public cOSInfo As New clsOSInfo
        End Module
    End Namespace

    Namespace App
        Public Module App
            ''' <summary>
            ''' The folder the program's exe is in, without a trailing separator.
            ''' </summary>
            Public ReadOnly Property Path As String
                Get
                    Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
                End Get
            End Property

            ''' <summary>
            ''' The version of the program that asks (the calling assembly, so it is the program's
            ''' own version also when a test host is the entry assembly).
            ''' </summary>
            Public ReadOnly Property Version As String
                <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
                Get
                    Return Reflection.Assembly.GetCallingAssembly().GetName().Version.ToString
                End Get
            End Property
        End Module
    End Namespace

    Public Module cSubs
        Public Sub BusyMouse()
            SetMouse(Cursors.WaitCursor)
        End Sub

        ''' <summary>
        ''' The pointer for work going on in the background while the user can carry on.
        ''' </summary>
        Public Sub BusyBGmouse()
            SetMouse(Cursors.AppStarting)
        End Sub

        Public Sub NormalMouse()
            SetMouse(Cursors.Default)
        End Sub

        Private Sub SetMouse(C As Cursor)
            Cursor.Current = C
            For Each F As Form In Application.OpenForms
                F.Cursor = C
            Next
        End Sub
    End Module

End Namespace
