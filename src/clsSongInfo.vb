' Holds one song's tags and file details and converts them to and from an XML ITEM block through
' the cXML helpers. DataAsXML writes the block and CreateFromXML reads the same tags back, so both
' must use matching tag pairs. Valid reports whether a duration was recorded.
Imports System.Reflection
Imports LibLorbetoWin.Globals

Public Class clsSongInfo
    Public ModDate As Date
    Public Duration As Double
    Public Bitrate As Integer
    Public isVBR As Boolean 'Variable Bitrate
    Public Album As String = ""
    Public Artist As String = ""
    Public Title As String = ""
    Public Track As String = ""
    Public Filename As String = ""
    Public Rating As Integer
    Public FileSize As Double
    Public FileDate As Date

    Public Function DataAsXML() As String
        ' A failing statement is logged and the next one runs, so one bad field does not lose the
        ' rest of the block.
        On Error GoTo Err_Exit

        Dim S As String
        Dim sb As New Text.StringBuilder

        sb.Append(vbTab & "<ITEM>" + vbCrLf)
        ' Title, Album and Track are written only when non-empty, and VBR only when True; Artist,
        ' Filename and the numeric and date fields are written every time.
        If Title <> "" Then S = vbTab + vbTab + cXML.EncloseCData(Title, "<Title>", "</Title>") : sb.AppendLine(S)
        If Album <> "" Then S = vbTab + vbTab + cXML.EncloseCData(Album, "<Album>", "</Album>") : sb.AppendLine(S)
        S = vbTab + vbTab + cXML.EncloseCData(Artist, "<Artist>", "</Artist>") : sb.AppendLine(S)
        S = vbTab + vbTab + cXML.EncloseCData(Filename, "<Filename>", "</Filename>") : sb.AppendLine(S)
        If Track <> "" Then S = vbTab + vbTab + cXML.EncloseCData(Track, "<Track>", "</Track>") : sb.AppendLine(S)
        S = vbTab + vbTab + cXML.EncloseDate(ModDate, "<ModDate>", "</ModDate>") : sb.AppendLine(S)
        S = vbTab + vbTab + cXML.EncloseFloat(Duration, "<Duration>", "</Duration>") : sb.AppendLine(S)
        ' CreateFromXML extracts Bitrate with this exact tag pair, so changing either one alone
        ' breaks reading it back.
        S = vbTab + vbTab + cXML.EncloseInt(Bitrate, "<Bitrate>", "</BitRate>") : sb.AppendLine(S)
        S = vbTab + vbTab + cXML.EncloseInt(Rating, "<Rating>", "</Rating>") : sb.AppendLine(S)
        S = vbTab + vbTab + cXML.EncloseDate(FileDate, "<FileDate>", "</FileDate>") : sb.AppendLine(S)
        S = vbTab + vbTab + cXML.EncloseFloat(FileSize, "<FileSize>", "</FileSize>") : sb.AppendLine(S)
        If isVBR Then
            S = vbTab + vbTab + cXML.EncloseBool(isVBR, "<VBR>", "</VBR>") : sb.AppendLine(S)
        End If
        sb.AppendLine(vbTab & "</ITEM>")

        DataAsXML = sb.ToString
        Exit Function
Err_Exit:
        cLog.AddAction(Err.Description, MethodBase.GetCurrentMethod)
        Resume Next

    End Function

    Public Function CreateFromXML(XMLData As String) As Boolean
        CreateFromXML = False
        Try
            Filename = cXML.ExtractCData(XMLData, "<Filename>", "</Filename>")
            Title = cXML.ExtractCData(XMLData, "<Title>", "</Title>")
            Album = cXML.ExtractCData(XMLData, "<Album>", "</Album>")
            Artist = cXML.ExtractCData(XMLData, "<Artist>", "</Artist>")
            Track = cXML.ExtractCData(XMLData, "<Track>", "</Track>")
            ModDate = cXML.ExtractDate(XMLData, "<ModDate>", "</ModDate>")
            FileDate = cXML.ExtractDate(XMLData, "<FileDate>", "</FileDate>")
            FileSize = cXML.ExtractFloat(XMLData, "<FileSize>", "</FileSize>")
            Duration = cXML.ExtractFloat(XMLData, "<Duration>", "</Duration>")
            Bitrate = cXML.ExtractInt(XMLData, "<Bitrate>", "</BitRate>")
            Rating = cXML.ExtractInt(XMLData, "<Rating>", "</Rating>")
            ' The VBR value is read as an integer and converted to Boolean, nonzero giving True.
            isVBR = cXML.ExtractInt(XMLData, "<VBR>", "</VBR>")
            CreateFromXML = True
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Function

    ''' <summary>
    ''' A song counts as valid only with a positive duration; zero, as in a new instance, or a
    ''' negative value gives False.
    ''' </summary>
    Public Function Valid() As Boolean
        If Duration > 0 Then Return True
        Return False
    End Function

End Class
