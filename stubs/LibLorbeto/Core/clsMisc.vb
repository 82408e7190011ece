' Replacement for the maker's LibLorbeto library: clsText (string tests), clsDelay (waits that
' keep the window responsive) and cColours.modColours (named colours). Written from their
' callers in yPlay2.
Namespace LibLorbeto

    Public Class clsText
        ''' <summary>
        ''' True when both strings are equal, ignoring case (Nothing counts as "").
        ''' </summary>
        Public Function StringsEqual(String1 As String, String2 As String) As Boolean
            Return StrComp(String1, String2, CompareMethod.Text) = 0
        End Function

        ''' <summary>
        ''' True when Find occurs in Text, ignoring case.
        ''' </summary>
        Public Function StringContains(Text As String, Find As String) As Boolean
            Return InStr(Text, Find, CompareMethod.Text) > 0
        End Function

        Public Function RemoveQuotes(Text As String) As String
            Return Replace(Text, """", "")
        End Function
    End Class

    Public Class clsDelay
        Private mLastDoEvents As Integer = Environment.TickCount

        Public Sub Sleep(Milliseconds As Integer)
            Threading.Thread.Sleep(Milliseconds)
        End Sub

        Public Sub DoEvents()
            Application.DoEvents()
            mLastDoEvents = Environment.TickCount
        End Sub

        ''' <summary>
        ''' For use inside long loops: lets the window process its messages at most every 100 ms.
        ''' </summary>
        Public Sub RegularDoEvents()
            If Environment.TickCount - mLastDoEvents >= 100 Then DoEvents()
        End Sub

        ''' <summary>
        ''' Waits the given number of seconds while the window keeps processing its messages.
        ''' </summary>
        Public Sub Delay(Seconds As Single)
            Dim EndTime As Date = Now.AddSeconds(Seconds)
            Do While Now < EndTime
                DoEvents()
                Sleep(10)
            Loop
        End Sub
    End Class

    Namespace cColours
        Public Module modColours
            Public ReadOnly BlackInk As Color = Color.FromArgb(0, 0, 0)
            Public ReadOnly Grey40 As Color = Color.FromArgb(102, 102, 102)
            Public ReadOnly RedInk As Color = Color.FromArgb(204, 0, 0)
            Public ReadOnly DarkRedInk As Color = Color.FromArgb(139, 0, 0)

            ''' <summary>
            ''' Shifts a colour by Percent of the full range: a dark colour is brightened, a light
            ''' one dimmed, so the result always stands apart from the original.
            ''' </summary>
            Public Function DimOrBrighten(Colour As Color, Percent As Integer) As Color
                Dim Shift As Integer = CInt(255 * Percent / 100)
                If Colour.GetBrightness >= 0.5 Then Shift = -Shift
                Return Color.FromArgb(Colour.A, Clamp(Colour.R + Shift), Clamp(Colour.G + Shift), Clamp(Colour.B + Shift))
            End Function

            Private Function Clamp(Value As Integer) As Integer
                Return Math.Max(0, Math.Min(255, Value))
            End Function
        End Module
    End Namespace

End Namespace
