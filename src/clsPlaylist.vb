' Holds one playlist: its title, sort position, rating, virtual-folder settings and an ordered,
' keyed collection of track paths. Every path passes through StripMusicFolder before it is stored
' or looked up, so the key of each entry equals its value, and the add, insert, remove and
' contains calls all agree on the same form. DataAsXML writes one <Playlist> block and
' CreateFromXML reads one back. A virtual playlist takes its tracks from a folder scan instead.
' Rescan runs that scan when the playlist is loaded, and CheckVirtual runs it once more, lazily,
' on the first enumeration.
Imports LibLorbeto
Imports LibLorbeto.SJFile
Imports LibLorbetoWin.Globals
Imports System.Text

Public Class clsPlaylist
    Implements IEnumerable

    ''' <summary>
    ''' Clear sets this to -1, and the owning list saves only playlists whose ID is 1 or more.
    ''' </summary>
    Dim mvarID As Integer
    Dim mvarTitle As String = ""
    Dim mvarIsVirtual As Boolean
    Dim mvarVirtualFolder As String = ""
    Dim mvarSortOrder As Integer
    Dim mvarRating As Integer
    Dim mvarFullyScannedSinceStartup As Boolean
    ''' <summary>
    ''' Keyed by the stripped path, with the same string as the item. A VB Collection is 1-based and
    ''' throws when a key is added twice, which is why each Add is preceded by a Contains check or a
    ''' removal.
    ''' </summary>
    Dim mvarFilenames As New Collection
    ''' <summary>
    ''' True once CheckVirtual has read the folder. Only Clear resets it, so later enumerations do
    ''' not scan the folder again.
    ''' </summary>
    Private VirtualFilled As Boolean

    Public Sub ClearFiles()
        mvarFilenames.Clear()
    End Sub

    ''' <summary>
    ''' Resets the fields and the lazy-fill flag, so a virtual playlist that is set up again after
    ''' Clear is scanned on its next enumeration.
    ''' </summary>
    Public Sub Clear()
        mvarFilenames.Clear()
        mvarID = -1
        mvarIsVirtual = False
        mvarVirtualFolder = ""
        mvarTitle = ""
        mvarSortOrder = 0
        mvarRating = 0
        VirtualFilled = False
    End Sub

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(value As Integer)
            mvarID = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Title = mvarTitle
        End Get
        Set(value As String)
            mvarTitle = value
        End Set
    End Property

    Public Property VirtualFolder() As String
        Get
            VirtualFolder = mvarVirtualFolder
        End Get
        Set(value As String)
            mvarVirtualFolder = value
        End Set
    End Property

    Public Property IsVirtual As Boolean
        Get
            IsVirtual = mvarIsVirtual
        End Get
        Set(value As Boolean)
            mvarIsVirtual = value
        End Set
    End Property

    Public Property SortOrder() As Integer
        Get
            SortOrder = mvarSortOrder
        End Get
        Set(value As Integer)
            mvarSortOrder = value
        End Set
    End Property

    Public Property Rating() As Integer
        Get
            Rating = mvarRating
        End Get
        Set(value As Integer)
            mvarRating = value
        End Set
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return mvarFilenames.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the field itself. Unlike For Each over the playlist, reading this does not call
    ''' CheckVirtual, so an unfilled virtual playlist shows only what Rescan loaded.
    ''' </summary>
    Public ReadOnly Property Filenames As Collection
        Get
            Filenames = mvarFilenames
        End Get
    End Property

    Public ReadOnly Property FullyScannedSinceStartup As Boolean
        Get
            FullyScannedSinceStartup = mvarFullyScannedSinceStartup
        End Get
    End Property

    ''' <summary>
    ''' Returns whether the stripped path was present; DoRename uses this to decide whether to add
    ''' the new name.
    ''' </summary>
    Public Function RemoveFile(ByVal Filename As String) As Boolean
        Filename = StripMusicFolder(Filename)
        If mvarFilenames.Contains(Filename) Then
            mvarFilenames.Remove(Filename)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Removing an existing entry first avoids the duplicate-key error and moves the file to the
    ''' end: with A, B, C, adding A gives B, C, A.
    ''' </summary>
    Public Sub AddFile(ByVal Filename As String)
        Filename = StripMusicFolder(Filename)
        If mvarFilenames.Contains(Filename) Then mvarFilenames.Remove(Filename)
        mvarFilenames.Add(Filename, Filename)
    End Sub

    Public Sub InsertFile(ByVal Filename As String, ByVal BeforeFilename As String)
        ' Example: with A, B, C, inserting C before A removes C and re-adds it, giving C, A, B.
        Try
            Filename = StripMusicFolder(Filename)
            If mvarFilenames.Contains(Filename) Then mvarFilenames.Remove(Filename)
            ' The before key is stripped the same way as the stored keys. If it is not a key,
            ' Add throws and the error is only logged, and a file removed on the line above
            ' stays removed.
            mvarFilenames.Add(Filename, Filename, before:=StripMusicFolder(BeforeFilename))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Public Function ContainsFile(ByVal Filename As String) As Boolean
        Filename = StripMusicFolder(Filename)
        Return mvarFilenames.Contains(Filename)
    End Function

    ''' <summary>
    ''' Builds a tab-indented &lt;Playlist&gt; block with the title and folder in CDATA; the ID is
    ''' not written. On any error it logs and returns an empty string, which Save then appends as an
    ''' empty line.
    ''' </summary>
    Public Function DataAsXML() As String
        Dim strOut As String
        Try
            Dim sb As New System.Text.StringBuilder
            sb.Append("	<Playlist>" & vbNewLine)
            strOut = "		" & cXML.EncloseCData(mvarTitle, "<Title>", "</Title>")
            sb.AppendLine(strOut)
            strOut = "		" & cXML.EncloseBool(mvarIsVirtual, "<IsVirtual>", "</IsVirtual>")
            sb.AppendLine(strOut)
            strOut = "		" & cXML.EncloseCData(mvarVirtualFolder, "<VirtualFolder>", "</VirtualFolder>")
            sb.AppendLine(strOut)
            strOut = "		" & cXML.EncloseInt(mvarSortOrder, "<SortOrder>", "</SortOrder>")
            sb.AppendLine(strOut)
            strOut = "		" & cXML.EncloseInt(mvarRating, "<Rating>", "</Rating>")
            sb.AppendLine(strOut)
            sb.AppendLine("		<Filenames>")
            For Each strFile As String In mvarFilenames
                strFile = cXML.Enclose(StripMusicFolder(strFile), "<File>", "</File>")
                sb.AppendLine("			" & strFile)
            Next
            sb.AppendLine("		</Filenames>")
            sb.AppendLine("	</Playlist>")
            Return sb.ToString
        Catch ex As Exception
            DataAsXML = ""
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Function

    ''' <summary>
    ''' Fills the fields from one &lt;Playlist&gt; block without clearing existing files first, and
    ''' skips blank and duplicate paths. Any error jumps to the handler, which returns False and
    ''' leaves the fields read so far in place.
    ''' </summary>
    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        On Error GoTo ErrorHandler
        CreateFromXML = True
        mvarTitle = cXML.ExtractCData(XMLData, "<Title>", "</Title>")
        mvarSortOrder = cXML.ExtractInt(XMLData, "<SortOrder>", "</SortOrder>")
        mvarRating = cXML.ExtractInt(XMLData, "<Rating>", "</Rating>")
        mvarIsVirtual = cXML.ExtractBool(XMLData, "<IsVirtual>", "</IsVirtual>")
        mvarVirtualFolder = cXML.ExtractCData(XMLData, "<VirtualFolder>", "</VirtualFolder>")
        Dim strFile As String
        Dim arrLines(0) As String
        If cXML.ExtractXMLArray(XMLData, "<Filenames>", "</Filenames>", "</File>", arrLines) Then
            For Each strLine As String In arrLines
                strFile = cXML.ExtractBetweenTags(strLine, "<File>", "</File>")
                strFile = StripMusicFolder(strFile)
                If Trim(strFile) <> "" Then
                    If mvarFilenames.Contains(strFile) = False Then
                        mvarFilenames.Add(strFile, strFile)
                    End If
                End If
            Next
        End If
        ' For a virtual playlist, the listed files are discarded and replaced by a fresh scan of
        ' the folder.
        If IsVirtual = True Then Rescan()
        Exit Function
ErrorHandler:
        CreateFromXML = False
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
    End Function

    ''' <summary>
    ''' Clears before reading so that deleted files disappear. Errors are swallowed, which can leave
    ''' the list empty or partly filled. VirtualFilled is not set here, so the first enumeration
    ''' reads the folder once more and adds only files not already present.
    ''' </summary>
    Public Sub Rescan()
        Try
            mvarFilenames.Clear()
            ReadVirtualFolder()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when the folder string is empty or the folder does not exist. The Recursive
    ''' setting, which defaults to True, chooses between scanning subfolders and scanning the folder
    ''' alone, for the six listed extensions.
    ''' </summary>
    Private Function ReadVirtualFolder() As Boolean
        Dim objFE As clsCollection(Of String), strF As String
        If mvarVirtualFolder <> "" Then
            If cFile.FolderExists(mvarVirtualFolder) Then
                objFE = New clsCollection(Of String)
                If cSettings.sGet("Recursive", True) Then
                    cFile.FillFilesRecursed(mvarVirtualFolder, "*.mp3;*.mid;*.wav;*.ogg;*.wma;*.flac", objFE)
                Else
                    cFile.FillFiles(mvarVirtualFolder, "*.mp3;*.mid;*.wav;*.ogg;*.wma;*.flac", objFE)
                End If
                For Each strF In objFE
                    'Files outside the music folder keep their full path, files in the music folder are stored relative to it
                    If mvarVirtualFolder <> MusicFolder Then strF = StripMusicFolder(IO.Path.Combine(mvarVirtualFolder, strF))
                    If mvarFilenames.Contains(strF) = False Then mvarFilenames.Add(strF, strF)
                Next
                objFE.Clear()
            End If
        End If
    End Function

    ''' <summary>
    ''' Iterating a playlist with For Each fills a virtual playlist first, but only once.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        CheckVirtual()
        Return mvarFilenames.GetEnumerator()
    End Function

    Public Sub CheckVirtual()
        ' The flag is set even when the folder was missing, so a missing folder is not retried
        ' until Clear.
        If mvarIsVirtual = True AndAlso VirtualFilled = False Then
            ReadVirtualFolder()
            VirtualFilled = True
        End If
    End Sub

End Class
