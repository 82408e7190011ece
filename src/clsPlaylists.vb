' Keeps every playlist in a Collection keyed by its ID as a string, plus a separate table of track
' ratings keyed by file name alone. Load reads one XML file holding a <Playlists> section and a
' <Ratings> section. It gives each loaded playlist a fresh random ID and adds an "All tracks"
' virtual playlist when none were found. Save writes the same two sections back. SortOrder on each
' playlist drives display order: Sort reorders the collection by it, and the move methods renumber
' it. DoRename carries a renamed file into both the playlists and the ratings.
Imports LibLorbeto
Imports LibLorbeto.SJFile
Imports LibLorbetoWin.Globals
Imports System.Text
Imports LibLorbeto.SJMath

Public Class clsPlaylists
    Implements IEnumerable

    Private colPL As New Collection 'of clsPlaylist by ID
    Private colRatings As New clsCollection(Of clsRating) 'keyed by filename
    Private Class clsRating
        Public Filename As String
        Public Rating As Integer
    End Class

    Private mvarXMLFileWithPath As String = "" 'local copy

    Public ReadOnly Property PlaylistFile As String
        Get
            PlaylistFile = mvarXMLFileWithPath
        End Get
    End Property

    ''' <summary>
    ''' Collection keys are strings, so the integer ID is converted before the lookup; an unknown ID
    ''' returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property PlayListByID(ByVal ID As Integer) As clsPlaylist
        Get
            Dim strID As String
            strID = ID
            If colPL.Contains(strID) Then
                Return colPL.Item(strID)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Index is 1-based, as in a VB Collection. An out-of-range index is logged and yields a new
    ''' empty playlist with ID 0 rather than Nothing.
    ''' </summary>
    Public ReadOnly Property PlayListByIndex(ByVal Index As Integer) As clsPlaylist
        Get
            If Index <= 0 Or Index > colPL.Count Then
                cLog.AddAction("Playlist index " & Index & " out of range in PlayListByIndex")
                Return New clsPlaylist
            End If
            Return colPL.Item(Index)
        End Get
    End Property

    ''' <summary>
    ''' Ratings are keyed by the file name without its folder, so a\x.mp3 and b\x.mp3 share one
    ''' rating. A file that was never rated reads as 0.
    ''' </summary>
    ReadOnly Property RatingByFilename(ByVal Filename As String) As Integer
        Get
            Filename = cFile.FileOnly(Filename) 'just the file part
            If Me.colRatings.Contains(Filename) Then
                Return colRatings.Item(Filename).Rating
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Removing first replaces an existing rating instead of raising a duplicate-key error.
    ''' </summary>
    Public Sub SetRating(ByVal Filename As String, ByVal Rating As Integer)
        Dim crat As clsRating
        Filename = cFile.FileOnly(Filename) 'just the file part
        RemoveRating(Filename)
        crat = New clsRating
        crat.Rating = Rating
        crat.Filename = Filename
        colRatings.Add(crat, Filename)
    End Sub

    Public Sub RemoveRating(ByVal Filename As String)
        Filename = cFile.FileOnly(Filename) 'just the file part
        If colRatings.Contains(Filename) Then colRatings.Remove(Filename)
    End Sub

    ''' <summary>
    ''' A stored playlist with the same ID is replaced. A SortOrder of 0 or less becomes the count
    ''' after that removal plus one: with three others stored, it gets 4. Errors return False
    ''' without logging.
    ''' </summary>
    Public Function AddPL(ByRef cPL As clsPlaylist) As Boolean
        AddPL = False
        Dim strKey As String
        Try
            strKey = cPL.ID
            If colPL.Contains(strKey) Then
                colPL.Remove(strKey)
            End If
            If cPL.SortOrder <= 0 Then
                cPL.SortOrder = colPL.Count + 1
            End If
            colPL.Add(cPL, strKey)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True whether or not the ID was present.
    ''' </summary>
    Public Function RemovePL(ByVal ID As String) As Boolean
        RemovePL = False
        Try
            If colPL.Contains(ID) Then colPL.Remove(ID)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function Count() As Integer
        Return colPL.Count
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return colPL.GetEnumerator()
    End Function

    Public Function Load() As Boolean
        GenerateFilename()
        Return Load(mvarXMLFileWithPath)
    End Function
    ''' <summary>
    ''' Clears both tables and remembers the path before reading, so a later Save() writes to the
    ''' same file even if the read fails. Any error returns False and keeps whatever was loaded so
    ''' far.
    ''' </summary>
    Public Function Load(ByVal PlaylistXMLFile As String) As Boolean
        Load = False
        Try
            colPL.Clear()
            colRatings.Clear()
            mvarXMLFileWithPath = PlaylistXMLFile
            Dim strText As String = ""
            cFile.ReadUnicodeForced(PlaylistXMLFile, strText)
            Dim strPL As String
            Dim pl As clsPlaylist
            Dim intRating As Integer
            Dim strFilename As String

            'playlists
            Dim arrPL() As String = Split(cXML.ExtractBetweenTags(strText, "<Playlists>", "</Playlists>"), "</Playlist>", , CompareMethod.Text)
            ' The playlists section is split on its closing tag, ignoring case. The piece after
            ' the last block holds no <Playlist> and is skipped.
            For Each strPL In arrPL
                If strPL.Contains("<Playlist>") Then
                    pl = New clsPlaylist
                    pl.CreateFromXML(strPL)
                    ' IDs are not stored in the XML, so every load assigns new random ones after
                    ' CreateFromXML has run.
                    pl.ID = RandomIDCode()
                    Me.colPL.Add(pl, pl.ID)
                End If
            Next
            ' An empty or unreadable file still ends up with the primary virtual playlist.
            If colPL.Count = 0 Then
                AddPrimaryPlaylist()
            End If

            'ratings
            Dim arrRT() As String = Split(cXML.ExtractBetweenTags(strText, "<Ratings>", "</Ratings>"), "</Rating>", , CompareMethod.Text)
            ' Rating keys are taken as written in the file. A repeated Filename makes Add throw,
            ' which ends the load with False after the playlists are already in place.
            For Each strPL In arrRT
                If strPL.Contains("<Rating>") Then
                    intRating = cXML.ExtractInt(strPL, "Score")
                    strFilename = cXML.Extract(strPL, "Filename")
                    Dim crat As New clsRating
                    crat.Rating = intRating
                    crat.Filename = strFilename
                    colRatings.Add(crat, strFilename)
                End If
            Next
            Return True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes playlists in collection order, then one &lt;Rating&gt; block per rating holding Score
    ''' and Filename, the same tags that Load reads.
    ''' </summary>
    Public Function Save(ByVal PlaylistXMLFile As String) As Boolean
        Save = False
        Try
            mvarXMLFileWithPath = PlaylistXMLFile
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("<Playlists>")
            'Save playlists with an ID of 1 or more
            For Each pl As clsPlaylist In colPL
                If pl.ID >= 1 Then
                    sb.AppendLine(pl.DataAsXML)
                End If
            Next
            sb.AppendLine("</Playlists>")
            'Save ratings
            Dim intRating As Integer
            Dim strFilename As String
            sb.AppendLine("<Ratings>")
            For i As Integer = 1 To colRatings.Count
                intRating = colRatings.Item(i).Rating
                strFilename = colRatings.Item(i).Filename
                sb.AppendLine("<Rating>")
                sb.AppendLine(cXML.EncloseInt(intRating, "Score"))
                sb.AppendLine(cXML.Enclose(strFilename, "Filename"))
                sb.AppendLine("</Rating>")
            Next
            sb.AppendLine("</Ratings>")
            ' A failed write, or any error, returns False without logging.
            Return cFile.WriteUnicodeForced(mvarXMLFileWithPath, sb.ToString) 'SAVE UTF
        Catch ex As Exception
        End Try
    End Function

    Public Function Save() As Boolean
        GenerateFilename()
        Return Save(mvarXMLFileWithPath)
    End Function

    ''' <summary>
    ''' Rnd() returns a value in [0, 1) and CInt rounds, so candidates run from 1 to 32001. Drawing
    ''' repeats until no playlist has that key.
    ''' </summary>
    Public Function RandomIDCode() As Integer
        'Get a unique number
        Dim ID As Integer
        Do
            ID = CInt(Rnd() * 32000) + 1
        Loop Until Me.colPL.Contains(ID) = False
        Return ID
    End Function

    ''' <summary>
    ''' Fills only an empty path, so a path set by Load or Save keeps being used until Clear resets
    ''' it.
    ''' </summary>
    Private Sub GenerateFilename()
        If mvarXMLFileWithPath = "" Then mvarXMLFileWithPath = IO.Path.Combine(DATAPATH, "Playlist.xml")
    End Sub

    ''' <summary>
    ''' Ratings are kept; only the playlists and the file path are reset.
    ''' </summary>
    Public Sub Clear()
        colPL.Clear()
        mvarXMLFileWithPath = ""
    End Sub

    ''' <summary>
    ''' Added directly rather than through AddPL, so its SortOrder of 0 is kept and it sorts ahead
    ''' of any playlist with a positive order. The folder comes from the MusicPath setting, falling
    ''' back to DATAPATH.
    ''' </summary>
    Public Sub AddPrimaryPlaylist()
        Dim pl As New clsPlaylist
        pl.Title = "All tracks"
        pl.ID = 1
        pl.SortOrder = 0
        pl.IsVirtual = True
        pl.VirtualFolder = cSettings.sGet("MusicPath", DATAPATH)
        colPL.Add(pl, pl.ID)
    End Sub

    ''' <summary>
    ''' Reads Filenames directly, which does not trigger a virtual folder read, and skips playlists
    ''' with no files. Each output file is named from the title after StripBadFileChar.
    ''' </summary>
    Public Sub WriteAllToM3U(ByVal DestFolder As String)
        Dim strPL As String
        For Each pl As clsPlaylist In Me.colPL
            If pl.Filenames.Count > 0 Then
                strPL = IO.Path.Combine(DestFolder, cFile.StripBadFileChar(pl.Title)) & ".m3u"
                CreateM3U(strPL, pl.Filenames)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes each path exactly as stored, which for playlists may be relative to the music folder,
    ''' preceded by an #EXTINF line holding the file name without folder or extension. Returns True
    ''' only when the write succeeds; a failure is logged and returns False.
    ''' </summary>
    Public Function CreateM3U(ByVal Filename As String, ByRef colFilesWithPaths As Collection) As Boolean
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("#EXTM3U")
        For Each strFile As String In colFilesWithPaths
            sb.AppendLine("#EXTINF:" & cFile.FileWithoutExt(cFile.FileOnly(strFile)))
            sb.AppendLine(strFile)
        Next
        If cFile.WriteUnicodeForced(Filename, sb.ToString) = False Then
            cLog.AddAction("Error writing " & Filename)
            Exit Function
        End If
        Return True
    End Function

    ''' <summary>
    ''' Sorts first so that collection order matches SortOrder, then removes Source, re-adds it
    ''' after Dest and numbers all playlists 0, 1, 2 and so on in the new order. Example: A0, B1, C2
    ''' with A moved after C gives B0, C1, A2. Returns False for equal IDs or when either ID is
    ''' missing.
    ''' </summary>
    Public Function MovePLAfter(ByVal SourceID As Integer, ByVal DestID As Integer) As Boolean 'Move Source after Dest
        Dim strSourceID As String = SourceID
        Dim strDestID As String = DestID
        If SourceID = DestID Then Return False
        Sort()
        Dim so As Integer = 0
        If colPL.Contains(strSourceID) And colPL.Contains(strDestID) Then
            ' The object is fetched before its removal and re-added under its own ID.
            Dim cplSource As clsPlaylist = PlayListByID(strSourceID)
            Me.RemovePL(strSourceID)
            colPL.Add(cplSource, cplSource.ID, After:=strDestID)
            'renumber all PLs
            For Each p As clsPlaylist In colPL
                p.SortOrder = so
                so += 1
            Next
            Return True
        End If
    End Function
    ''' <summary>
    ''' Changes only SortOrder values and leaves collection order as it is. Source takes Dest's
    ''' order minus one. A walk in collection order then adds one to any playlist whose order equals
    ''' that of the playlist just before it, so 1 followed by 1 becomes 1, 2.
    ''' </summary>
    Public Function MovePLBefore(ByVal SourceID As Integer, ByVal DestID As Integer) As Boolean 'Move Source before Dest
        Dim strSourceID As String = SourceID
        Dim strDestID As String = DestID
        If colPL.Contains(strSourceID) And colPL.Contains(strDestID) Then
            'set source to be 1 less than order of dest
            Dim soDest As Integer = PlayListByID(strDestID).SortOrder
            PlayListByID(strSourceID).SortOrder = soDest - 1
            'renumber systematically
            Dim so As Integer = -1
            For Each p As clsPlaylist In colPL
                If p.SortOrder = so Then p.SortOrder = so + 1
                so = p.SortOrder
            Next
        End If
    End Function

    ''' <summary>
    ''' Each pass swaps out-of-order neighbours by removing item i and re-adding it before i - 1,
    ''' and passes repeat until one makes no swap; equal orders stay as they are. Example: orders 3,
    ''' 1, 2 become 1, 3, 2 and then 1, 2, 3 in the first pass, and the second pass finds nothing to
    ''' swap.
    ''' </summary>
    Public Sub Sort()
        'sorts colPL in ascending order of SortOrder
        Dim curPL As clsPlaylist
        Dim blnOk As Boolean
        Do
            blnOk = True
            For i As Integer = 2 To colPL.Count
                curPL = colPL.Item(i)
                If curPL.SortOrder < colPL.Item(i - 1).SortOrder Then
                    blnOk = False
                    colPL.Remove(i)
                    colPL.Add(curPL, curPL.ID, before:=i - 1)
                End If
            Next
        Loop Until blnOk
    End Sub

    ''' <summary>
    ''' Only playlists that held the old path receive the new one, and it goes to the end of each.
    ''' The rating is read before it is removed and is moved only if it is above 0; errors in that
    ''' step are ignored.
    ''' </summary>
    Public Sub DoRename(ByVal OldFilename As String, ByVal NewFilename As String)
        For Each pl As clsPlaylist In colPL
            If pl.RemoveFile(OldFilename) Then pl.AddFile(NewFilename)
        Next
        Dim r As Integer = RatingByFilename(OldFilename)
        Try
            RemoveRating(OldFilename)
            If r > 0 Then SetRating(cFile.FileOnly(NewFilename), r)
        Catch ex As Exception
        End Try
    End Sub

End Class
