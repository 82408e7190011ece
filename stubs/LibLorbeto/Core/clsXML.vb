' Replacement for the maker's LibLorbeto library: clsXML, which writes and reads values between
' XML-style tags as plain text. Written from its callers in yPlay2.
Namespace LibLorbeto

    ''' <summary>
    ''' Each Enclose function writes OpenTag, the value and CloseTag; the matching Extract function
    ''' reads the text between the first OpenTag and the next CloseTag back unchanged. A tag can be
    ''' given as a pair ("&lt;Title&gt;", "&lt;/Title&gt;") or as a bare name ("Score"). Values
    ''' are not escaped; CDATA text may hold any characters. Numbers and dates are written
    ''' culture-independently. A missing tag reads as "", 0, False or Date.MinValue.
    ''' </summary>
    Public Class clsXML

        Public Function Enclose(Value As String, OpenTag As String, Optional CloseTag As String = "") As String
            Tags(OpenTag, CloseTag)
            Return OpenTag & Value & CloseTag
        End Function

        Public Function EncloseCData(Value As String, OpenTag As String, Optional CloseTag As String = "") As String
            Return Enclose("<![CDATA[" & Value & "]]>", OpenTag, CloseTag)
        End Function

        Public Function EncloseInt(Value As Long, OpenTag As String, Optional CloseTag As String = "") As String
            Return Enclose(Value.ToString(Globalization.CultureInfo.InvariantCulture), OpenTag, CloseTag)
        End Function

        Public Function EncloseFloat(Value As Double, OpenTag As String, Optional CloseTag As String = "") As String
            Return Enclose(Value.ToString("R", Globalization.CultureInfo.InvariantCulture), OpenTag, CloseTag)
        End Function

        Public Function EncloseDate(Value As Date, OpenTag As String, Optional CloseTag As String = "") As String
            Return Enclose(Value.ToString("o", Globalization.CultureInfo.InvariantCulture), OpenTag, CloseTag)
        End Function

        ''' <summary>
        ''' Writes 1 or 0, so ExtractInt reads it as well as ExtractBool.
        ''' </summary>
        Public Function EncloseBool(Value As Boolean, OpenTag As String, Optional CloseTag As String = "") As String
            Return Enclose(If(Value, "1", "0"), OpenTag, CloseTag)
        End Function

        Public Function Extract(XMLData As String, OpenTag As String, Optional CloseTag As String = "") As String
            Tags(OpenTag, CloseTag)
            Return ExtractBetweenTags(XMLData, OpenTag, CloseTag)
        End Function

        Public Function ExtractCData(XMLData As String, OpenTag As String, Optional CloseTag As String = "") As String
            Dim S As String = Extract(XMLData, OpenTag, CloseTag)
            If S.StartsWith("<![CDATA[") AndAlso S.EndsWith("]]>") Then S = S.Substring(9, S.Length - 12)
            Return S
        End Function

        Public Function ExtractInt(XMLData As String, OpenTag As String, Optional CloseTag As String = "") As Long
            Return CLng(Val(Extract(XMLData, OpenTag, CloseTag)))
        End Function

        Public Function ExtractFloat(XMLData As String, OpenTag As String, Optional CloseTag As String = "") As Double
            Dim S As String = Extract(XMLData, OpenTag, CloseTag)
            If S = "" Then Return 0
            Return Double.Parse(S, Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Function ExtractDate(XMLData As String, OpenTag As String, Optional CloseTag As String = "") As Date
            Dim S As String = Extract(XMLData, OpenTag, CloseTag)
            If S = "" Then Return Date.MinValue
            Return Date.Parse(S, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.RoundtripKind)
        End Function

        Public Function ExtractBool(XMLData As String, OpenTag As String, Optional CloseTag As String = "") As Boolean
            Return ExtractInt(XMLData, OpenTag, CloseTag) <> 0
        End Function

        ''' <summary>
        ''' The text between the first OpenTag and the next CloseTag; "" when either is missing.
        ''' </summary>
        Public Function ExtractBetweenTags(XMLData As String, OpenTag As String, CloseTag As String) As String
            If XMLData Is Nothing Then Return ""
            Dim First As Integer = XMLData.IndexOf(OpenTag, StringComparison.Ordinal)
            If First < 0 Then Return ""
            First += OpenTag.Length
            Dim Last As Integer = XMLData.IndexOf(CloseTag, First, StringComparison.Ordinal)
            If Last < 0 Then Return ""
            Return XMLData.Substring(First, Last - First)
        End Function

        ''' <summary>
        ''' Fills Items with each complete item (text up to and including ItemCloseTag) found
        ''' between OpenTag and CloseTag. Returns False, with Items empty, when there is none.
        ''' </summary>
        Public Function ExtractXMLArray(XMLData As String, OpenTag As String, CloseTag As String, ItemCloseTag As String, ByRef Items() As String) As Boolean
            Dim Parts() As String = Split(ExtractBetweenTags(XMLData, OpenTag, CloseTag), ItemCloseTag)
            ReDim Items(Parts.Length - 2)
            For i As Integer = 0 To Parts.Length - 2
                Items(i) = Parts(i) & ItemCloseTag
            Next
            Return Items.Length > 0
        End Function

        ''' <summary>
        ''' Encodes text for use inside a web address (a search query).
        ''' </summary>
        Public Function HtmlEncode(Text As String) As String
            Return Uri.EscapeDataString(Text)
        End Function

        ' A bare name becomes the pair "<Name>", "</Name>".
        Private Sub Tags(ByRef OpenTag As String, ByRef CloseTag As String)
            If CloseTag = "" Then
                CloseTag = "</" & OpenTag & ">"
                OpenTag = "<" & OpenTag & ">"
            End If
        End Sub
    End Class

End Namespace
