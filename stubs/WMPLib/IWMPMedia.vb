' Stand-in for Windows Media Player's media object (WMPLib.IWMPMedia). It makes no sound; the
' file's tags, duration and bitrate are read and written through TagLibSharp. Written from its
' callers in yPlay2.

Namespace WMPLib

    ''' <summary>
    ''' A class here; the real library has an interface of this name. Items are asked for by the
    ''' player's attribute names. A name with no tag field gives "" and is read-only.
    ''' </summary>
    Public Class IWMPMedia
        ' The names listed by getAttributeName. Artist, Contributing artist and WM/Year are other
        ' names for Author and Year, so they are read and written but not listed.
        Private Shared ReadOnly Names As String() = {"Title", "Author", "Album", "Album artist", "Genre", "Year", "WM/TrackNumber", "Comments", "Composer", "Copyright", "Subtitle", "Publisher", "Bitrate", "IsVBR"}
        Private Shared ReadOnly Writable As String() = {"Title", "Author", "Artist", "Contributing artist", "Album", "Album artist", "Genre", "Year", "WM/Year", "WM/TrackNumber", "Comments", "Composer", "Copyright", "Subtitle", "Publisher"}

        Private ReadOnly mURL As String
        ''' <summary>
        ''' Nothing when TagLibSharp cannot open the file (missing or not audio).
        ''' </summary>
        Friend Tags As TagLib.File

        Friend Sub New(ByVal URL As String)
            mURL = URL
            Try
                Tags = TagLib.File.Create(URL)
            Catch ex As Exception
            End Try
        End Sub

        Public ReadOnly Property sourceURL As String
            Get
                Return mURL
            End Get
        End Property

        ''' <summary>
        ''' Seconds; 0 for a file that cannot be read.
        ''' </summary>
        Public ReadOnly Property duration As Double
            Get
                If Tags Is Nothing Then Return 0
                Return Tags.Properties.Duration.TotalSeconds
            End Get
        End Property

        Public ReadOnly Property attributeCount As Integer
            Get
                Return Names.Length
            End Get
        End Property

        Public Function getAttributeName(ByVal lIndex As Integer) As String
            Return Names(lIndex)
        End Function

        Public Function isReadOnlyItem(ByVal bstrItemName As String) As Boolean
            Return Array.IndexOf(Writable, bstrItemName) < 0
        End Function

        ''' <summary>
        ''' Several values (artists, genres) are joined with "; ". Bitrate is in bits per second.
        ''' </summary>
        Public Function getItemInfo(ByVal bstrItemName As String) As String
            If Tags Is Nothing Then Return ""
            Dim T As TagLib.Tag = Tags.Tag
            Dim V As Object = Nothing
            Select Case bstrItemName
                Case "Title" : V = T.Title
                Case "Author", "Artist", "Contributing artist" : V = String.Join("; ", T.Performers)
                Case "Album" : V = T.Album
                Case "Album artist" : V = String.Join("; ", T.AlbumArtists)
                Case "Genre" : V = String.Join("; ", T.Genres)
                Case "Year", "WM/Year" : If T.Year > 0 Then V = T.Year
                Case "WM/TrackNumber" : If T.Track > 0 Then V = T.Track
                Case "Comments" : V = T.Comment
                Case "Composer" : V = String.Join("; ", T.Composers)
                Case "Copyright" : V = T.Copyright
                Case "Subtitle" : V = T.Subtitle
                Case "Publisher" : V = T.Publisher
                Case "Bitrate" : V = Tags.Properties.AudioBitrate * 1000
                Case "IsVBR"
                    ' An MPEG file is VBR when it carries a Xing or VBRI header.
                    V = False
                    For Each C As TagLib.ICodec In Tags.Properties.Codecs
                        If TypeOf C Is TagLib.Mpeg.AudioHeader Then
                            Dim H As TagLib.Mpeg.AudioHeader = DirectCast(C, TagLib.Mpeg.AudioHeader)
                            V = H.XingHeader.Present OrElse H.VBRIHeader.Present
                        End If
                    Next
            End Select
            If V Is Nothing Then Return ""
            Return V.ToString
        End Function

        ''' <summary>
        ''' Writes the value into the file at once; "" clears the field. The file is read again
        ''' first, so changes made to it by another media object are kept.
        ''' </summary>
        Public Sub setItemInfo(ByVal bstrItemName As String, ByVal bstrVal As String)
            Dim F As TagLib.File = TagLib.File.Create(mURL)
            Dim T As TagLib.Tag = F.Tag
            Dim List As String() = bstrVal.Split(New String() {"; "}, StringSplitOptions.RemoveEmptyEntries)
            If bstrVal = "" Then bstrVal = Nothing
            Select Case bstrItemName
                Case "Title" : T.Title = bstrVal
                Case "Author", "Artist", "Contributing artist" : T.Performers = List
                Case "Album" : T.Album = bstrVal
                Case "Album artist" : T.AlbumArtists = List
                Case "Genre" : T.Genres = List
                Case "Year", "WM/Year" : T.Year = CUInt(Val(bstrVal))
                Case "WM/TrackNumber" : T.Track = CUInt(Val(bstrVal))
                Case "Comments" : T.Comment = bstrVal
                Case "Composer" : T.Composers = List
                Case "Copyright" : T.Copyright = bstrVal
                Case "Subtitle" : T.Subtitle = bstrVal
                Case "Publisher" : T.Publisher = bstrVal
                Case Else : Throw New NotSupportedException(bstrItemName & " cannot be written")
            End Select
            F.Save()
            Tags = F
        End Sub
    End Class

End Namespace
