' Replacement for the maker's LibLorbetoWin library: the settings file's place, window and column
' layout kept in the settings, the UI font and the language list. Written from their callers in
' yPlay2.
Imports LibLorbetoWin.Globals

Namespace LibLorbetoWin

    Public Class clsSettingsW

        ''' <summary>
        ''' The settings file beside the exe when it exists there, otherwise the one in the program's
        ''' own folder under the user's application data (the folder is created if missing). The
        ''' folder is named after the calling program's assembly, e.g. yPlay2.
        ''' </summary>
        <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Public Function AutoSettingsFile(FileName As String) As String
            Dim Beside As String = IO.Path.Combine(App.App.Path, FileName)
            If IO.File.Exists(Beside) Then Return Beside

            Dim Folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
                                                   Reflection.Assembly.GetCallingAssembly().GetName().Name)
            IO.Directory.CreateDirectory(Folder)
            Return IO.Path.Combine(Folder, FileName)
        End Function

        ''' <summary>
        ''' Puts the form back where it was stored under Name; with RestoreSize its size too. A
        ''' form stored maximised opens maximised. Nothing changes when nothing was stored.
        ''' </summary>
        Public Sub ReadWindowSettings(Name As String, F As Form, RestoreSize As Boolean)
            If cSettings.sGet(Name & "Left", "") = "" Then Exit Sub
            F.StartPosition = FormStartPosition.Manual
            F.Location = New Point(CInt(cSettings.sGet(Name & "Left", F.Left)), CInt(cSettings.sGet(Name & "Top", F.Top)))
            If RestoreSize Then
                F.Size = New Size(CInt(cSettings.sGet(Name & "Width", F.Width)), CInt(cSettings.sGet(Name & "Height", F.Height)))
            End If
            If cSettings.sGet(Name & "Maximised", False) Then F.WindowState = FormWindowState.Maximized
        End Sub

        ''' <summary>
        ''' Stores the form's normal place and size (also while it is minimised or maximised) and
        ''' whether it is maximised.
        ''' </summary>
        Public Sub StoreWindowSettings(Name As String, F As Form)
            Dim R As Rectangle = If(F.WindowState = FormWindowState.Normal, F.Bounds, F.RestoreBounds)
            cSettings.sSet(Name & "Left", R.Left)
            cSettings.sSet(Name & "Top", R.Top)
            cSettings.sSet(Name & "Width", R.Width)
            cSettings.sSet(Name & "Height", R.Height)
            cSettings.sSet(Name & "Maximised", F.WindowState = FormWindowState.Maximized)
        End Sub

        Public Sub ReadColumnSettings(Name As String, List As LibLorbetoControls.CustomControls.SJList)
            For i As Integer = 0 To List.Header.Cells.Count - 1
                List.Header.Cells(i).Width = cSettings.sGet(Name & "Col" & i, List.Header.Cells(i).Width)
            Next
            List.DrawGrid()
        End Sub

        Public Sub StoreColumnSettings(Name As String, List As LibLorbetoControls.CustomControls.SJList)
            For i As Integer = 0 To List.Header.Cells.Count - 1
                cSettings.sSet(Name & "Col" & i, List.Header.Cells(i).Width)
            Next
        End Sub

    End Class

    Public Class clsUIFont
        ''' <summary>
        ''' The system's message box font, at the size chosen in frmSetFontSize (setting
        ''' UIFontSize) when one was chosen.
        ''' </summary>
        Public ReadOnly Property UIFont As Font
            Get
                Dim Size As Integer = cSettings.sGet("UIFontSize", 0)
                If Size <= 0 Then Return SystemFonts.MessageBoxFont
                Return New Font(SystemFonts.MessageBoxFont.FontFamily, Size)
            End Get
        End Property
    End Class

    Public Class clsFormFont
        ''' <summary>
        ''' Gives the form the font; with Recursive every control on it gets it too, also those
        ''' that were given a font of their own.
        ''' </summary>
        Public Sub SetFormFont(F As Control, NewFont As Font, Recursive As Boolean)
            F.Font = NewFont
            If Recursive Then
                For Each C As Control In F.Controls
                    SetFormFont(C, NewFont, True)
                Next
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The program comes only in English and no language files exist, so the language list holds
    ''' English alone and translating leaves every text as it is.
    ''' </summary>
    Public Class clsLang
        Public Sub SetLanguage(Language As String)
        End Sub

        Public Sub TranslateForm(F As Form)
        End Sub

        Public Sub FillLanguageList(List As ListBox)
            List.Items.Clear()
            List.Items.Add("English")
        End Sub

        Public Sub SetListToSelected(Language As String, List As ListBox)
            For i As Integer = 0 To List.Items.Count - 1
                If StrComp(List.Items(i).ToString, Language, CompareMethod.Text) = 0 Then List.SelectedIndex = i
            Next
        End Sub
    End Class

End Namespace
