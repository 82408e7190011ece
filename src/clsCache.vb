Imports LibLorbeto
Imports LibLorbetoWin.Globals.modGlobals
Imports System.Text
Imports System.IO
''' <summary>
''' Cache stores song info so loading becomes less time consuming
''' </summary>
Public Class clsCache
    Implements IEnumerable

    Dim colCache As New clsCollection(Of clsSongInfo)
    Const CacheFile As String = "yPlay2Cache.xml"


    Function Count() As Integer
        '//Returns how many items are in cache
        Count = colCache.Count
    End Function

    Function Contains(ByVal Filename As String) As Boolean
        '//Returns whether the item is in the cache
        Contains = colCache.Contains(Filename)
    End Function

    Sub Remove(ByVal Filename As String)
        '//Removes the file
        If colCache.Contains(Filename) Then colCache.Remove(Filename)
    End Sub

    Sub Update(ByVal Filename As String, ByVal SongInfo As clsSongInfo)
        ' Add also removes first, so an update with a zero duration simply drops the old entry.
        Remove(Filename)
        Add(Filename, SongInfo)
    End Sub

    Sub Add(ByVal Filename As String, ByVal SongInfo As clsSongInfo)
        '//Adds the file to the cache
        If colCache.Contains(Filename) Then colCache.Remove(Filename)
        ' Entries with a zero or negative duration are never stored, so a lookup for them returns
        ' a fresh, empty clsSongInfo.
        If SongInfo.Duration > 0 Then
            ' The key always wins over any filename already held in SongInfo.
            SongInfo.Filename = Filename
            colCache.Add(SongInfo, Filename)
        End If
    End Sub

    Default ReadOnly Property Item(ByVal Filename As String) As clsSongInfo
        '//Returns a song info if it is stored - otherwise it returns a new one
        Get
            If colCache.Contains(Filename) Then
                Item = colCache.Item(Filename)
            Else
                ' This new object is not stored in the cache, so changes made to it are not kept.
                Item = New clsSongInfo
            End If
        End Get
    End Property

    Sub Clear()
        '//Clears the cache
        colCache.Clear()
    End Sub

    Function Save() As Boolean
        ' Errors are logged and execution resumes at the next statement.
        On Error GoTo Err_Handler
        '//Save cache to XML
        Dim strData As String
        Dim build As New StringBuilder
        Dim si As clsSongInfo
        Dim strFileWithFullPath As String

        build.Append("<YPLAYCACHE>" & vbNewLine)

        For Each si In colCache
            strFileWithFullPath = FileWithFullPath(si.Filename)

            '//Item is written to file only if it exists
            If cFile.FileExists(strFileWithFullPath) Then
                build.Append(si.DataAsXML)
            End If
        Next

        build.Append("</YPLAYCACHE>")

        strData = build.ToString
        ' A failed write returns False.
        If Not cFile.WriteUnicodeForced(Path.Combine(DATAPATH, CacheFile), strData) Then Exit Function

Exit_Function:
        Save = True
        Exit Function
Err_Handler:
        cLog.AddAction(Err.Description, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Function

    Function Load() As Boolean
        Dim strData As String
        Dim strCache() As String
        Dim strCacheItem() As String
        Dim si As clsSongInfo
        Dim lngIndex As Integer

        strData = cFile.ReadUnicodeForcedF(Path.Combine(DATAPATH, CacheFile))

        ReDim strCache(1)

        ' Clearing first means entries missing from the file do not survive a reload.
        Clear()

        cXML.ExtractXMLArray(strData, "<YPLAYCACHE>", "</YPLAYCACHE>", "</ITEM>", strCache)

        For lngIndex = 0 To UBound(strCache)
            ' Text comparison makes the tag check case-insensitive, and fragments without an item
            ' tag are skipped.
            If InStr(1, strCache(lngIndex), "<ITEM>", CompareMethod.Text) > 0 Then
                si = New clsSongInfo
                si.CreateFromXML(strCache(lngIndex))
                If si.Valid Then
                    Add(si.Filename, si)
                End If
            End If
        Next
        Load = True

    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = colCache.GetEnumerator
    End Function
End Class
