' Replacement for the maker's LibLorbetoWin library: the file and folder dialogs, special folders,
' the OS version, opening the browser and the update addresses. Written from their callers in
' yPlay2.
Imports LibLorbetoWin.Globals

Namespace LibLorbetoWin

    Public Class clsFileSel

        ''' <summary>
        ''' Lets the user pick one or more files. Returns their full paths in a collection indexed
        ''' from 1, empty when cancelled.
        ''' </summary>
        Public Function GetFiles(StartFolder As String, Title As String, Filter As String) As LibLorbeto.clsCollection(Of String)
            Dim Files As New LibLorbeto.clsCollection(Of String)
            Using D As New OpenFileDialog
                D.Multiselect = True
                D.Title = Title
                D.InitialDirectory = StartFolder
                D.Filter = DialogFilter(Filter)
                If D.ShowDialog = DialogResult.OK Then
                    For Each F As String In D.FileNames
                        Files.Add(F)
                    Next
                End If
            End Using
            Return Files
        End Function

        ''' <summary>
        ''' Lets the user pick a folder. Returns it ending with a separator, or "" when cancelled.
        ''' </summary>
        Public Function GetPath(StartFolder As String, Title As String, AllowNewFolder As Boolean) As String
            Using D As New FolderBrowserDialog
                D.Description = Title
                D.SelectedPath = StartFolder
                D.ShowNewFolderButton = AllowNewFolder
                If D.ShowDialog <> DialogResult.OK OrElse D.SelectedPath = "" Then Return ""
                Return D.SelectedPath.TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
            End Using
        End Function

        ''' <summary>
        ''' Asks for a file to write, offering DefaultName (a name or a full path). "" when
        ''' cancelled.
        ''' </summary>
        Public Function GetOutputFilename(Title As String, StartFolder As String, DefaultName As String, Filter As String) As String
            Using D As New SaveFileDialog With {.Filter = DialogFilter(Filter)}
                Return AskFile(D, Title, StartFolder, IO.Path.GetFileName(DefaultName))
            End Using
        End Function

        ''' <summary>
        ''' Asks for one existing file, offering DefaultName. "" when cancelled.
        ''' </summary>
        Public Function AskForFilename(Title As String, StartFolder As String, DefaultName As String) As String
            Using D As New OpenFileDialog
                Return AskFile(D, Title, StartFolder, DefaultName)
            End Using
        End Function

        ''' <summary>
        ''' Shows a file dialog offering FileName; its chosen file, or "" when cancelled.
        ''' </summary>
        Private Function AskFile(D As FileDialog, Title As String, StartFolder As String, FileName As String) As String
            D.Title = Title
            D.InitialDirectory = StartFolder
            D.FileName = FileName
            If D.ShowDialog <> DialogResult.OK Then Return ""
            Return D.FileName
        End Function

        ''' <summary>
        ''' "*.mp3;*.ogg" becomes "Files (*.mp3;*.ogg)|*.mp3;*.ogg|All files (*.*)|*.*".
        ''' </summary>
        Private Function DialogFilter(Patterns As String) As String
            Return "Files (" & Patterns & ")|" & Patterns & "|All files (*.*)|*.*"
        End Function

    End Class

    Public Class clsSpecialFolders
        Public ReadOnly Property MyDocsFolder As String
            Get
                Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End Get
        End Property

        Public ReadOnly Property ProgramFilesFolder As String
            Get
                Return Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            End Get
        End Property
    End Class

    Public Class clsOSInfo
        Public ReadOnly Property IsVistaorGreater As Boolean
            Get
                Return Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 6
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The update server is whatever address the setting UpdateServer holds (empty by default, and
    ''' then there is no update check). It serves, for a program named ProgName:
    ''' ProgName.txt / ProgNameBeta.txt holding the latest version number, ProgName.htm /
    ''' ProgNameBeta.htm describing it, and the update files beside them.
    ''' </summary>
    Public Class clsWWW

        ''' <summary>
        ''' Opens the address in the browser (under Mono through the desktop's opener, xdg-open).
        ''' </summary>
        Public Sub WebSiteVisit(Address As String)
            cFile.RunFile(Address)
        End Sub

        Public Function GenVersionLink(ProgName As String, Beta As Boolean) As String
            Return UpdateLink(ProgName, Beta, ".txt")
        End Function

        Public Function GenDetailsLink(ProgName As String, Beta As Boolean) As String
            Return UpdateLink(ProgName, Beta, ".htm")
        End Function

        Private Function UpdateLink(ProgName As String, Beta As Boolean, Ext As String) As String
            Dim Server As String = cSettings.sGet("UpdateServer", "")
            If Server = "" Then Return ""
            If Not Server.EndsWith("/") Then Server &= "/"
            Return Server & ProgName & If(Beta, "Beta", "") & Ext
        End Function

    End Class

End Namespace
