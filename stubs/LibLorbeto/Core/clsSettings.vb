' Replacement for the maker's LibLorbeto library: clsSettings, a key=value settings file.
' Written from its callers in yPlay2.
Namespace LibLorbeto

    ''' <summary>
    ''' Settings kept in memory as key=value pairs (keys ignore case). LoadSettings reads a file
    ''' and remembers it; SaveSettings writes every pair to the given file, or to the remembered
    ''' one when none is given. Numbers and dates are stored culture-independently, colours as
    ''' ARGB.
    ''' </summary>
    Public Class clsSettings
        Private mValues As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private mFilename As String = ""

        ''' <summary>
        ''' Replaces the settings in memory with those in the file; a missing file gives none.
        ''' </summary>
        Public Sub LoadSettings(Filename As String)
            mFilename = Filename
            mValues.Clear()
            If Not IO.File.Exists(Filename) Then Exit Sub
            For Each Line As String In IO.File.ReadAllLines(Filename)
                Dim Pos As Integer = Line.IndexOf("="c)
                If Pos > 0 Then mValues(Line.Substring(0, Pos).Trim) = Line.Substring(Pos + 1)
            Next
        End Sub

        Public Sub SaveSettings(Optional Filename As String = "")
            If Filename = "" Then Filename = mFilename
            Dim sb As New Text.StringBuilder
            For Each Pair As KeyValuePair(Of String, String) In mValues
                sb.AppendLine(Pair.Key & "=" & Pair.Value)
            Next
            IO.File.WriteAllText(Filename, sb.ToString, Text.Encoding.UTF8)
        End Sub

        ''' <summary>
        ''' Returns the stored value converted to the type of DefaultValue, or DefaultValue when the
        ''' key is missing or its value cannot be read as that type.
        ''' </summary>
        Public Function sGet(Key As String, DefaultValue As Object) As Object
            Dim Value As String = Nothing
            If Not mValues.TryGetValue(Key, Value) Then Return DefaultValue
            Try
                If TypeOf DefaultValue Is String Then Return Value
                If TypeOf DefaultValue Is Boolean Then Return CBool(Value)
                If TypeOf DefaultValue Is Color Then Return Color.FromArgb(CInt(Value))
                If TypeOf DefaultValue Is Date Then Return Date.Parse(Value, Globalization.CultureInfo.InvariantCulture)
                Return Convert.ChangeType(Double.Parse(Value, Globalization.CultureInfo.InvariantCulture), DefaultValue.GetType)
            Catch ex As Exception
                Return DefaultValue
            End Try
        End Function

        Public Sub sSet(Key As String, Value As Object)
            If TypeOf Value Is Color Then Value = CType(Value, Color).ToArgb
            mValues(Key) = Convert.ToString(Value, Globalization.CultureInfo.InvariantCulture)
        End Sub

        Public Sub DeleteSettingByName(Key As String)
            mValues.Remove(Key)
        End Sub
    End Class

End Namespace
