' Replacement for the maker's LibLorbetoWin library: the splash, About and font size forms, the
' progress bar drawn into a picture box and moving a borderless form. Written from their callers
' in yPlay2.
Imports LibLorbetoWin.Globals

Namespace LibLorbetoWin

    Public Class frmSplash
        Inherits Form

        Public lblStatus As New Label

        Public Sub New(Picture As Image)
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.CenterScreen
            ShowInTaskbar = False
            BackgroundImage = Picture
            ClientSize = Picture.Size
            lblStatus.Dock = DockStyle.Bottom
            lblStatus.BackColor = Color.Transparent
            lblStatus.TextAlign = ContentAlignment.MiddleCenter
            Controls.Add(lblStatus)
        End Sub

        Public Sub UpdateSplash(Message As String)
            lblStatus.Text = Message
            Refresh()
        End Sub
    End Class

    ''' <summary>
    ''' Shows the name and version of the program that opens it.
    ''' </summary>
    Public Class frmAbout
        Inherits Form

        <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Public Sub New()
            Dim Prog As Reflection.AssemblyName = Reflection.Assembly.GetCallingAssembly().GetName()
            Dim Info As New Label
            Dim OK As New Button
            Text = "About " & Prog.Name
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(260, 110)
            Info.Text = Prog.Name & vbCrLf & "Version " & Prog.Version.ToString
            Info.TextAlign = ContentAlignment.MiddleCenter
            Info.SetBounds(10, 10, 240, 55)
            OK.Text = "OK"
            OK.SetBounds(92, 75, 75, 25)
            AddHandler OK.Click, Sub() Close()
            Controls.Add(Info)
            Controls.Add(OK)
            AcceptButton = OK
        End Sub
    End Class

    ''' <summary>
    ''' Lets the user pick the size of the UI font. OK stores it in the setting UIFontSize, which
    ''' cUIFont.UIFont then uses; the caller saves the settings.
    ''' </summary>
    Public Class frmSetFontSize
        Inherits Form

        Private txtSize As New NumericUpDown

        Public Sub New()
            Dim lbl As New Label
            Dim OK As New Button
            Dim Cancel As New Button
            Text = "Set Font"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(230, 80)
            lbl.Text = "Font size"
            lbl.SetBounds(10, 12, 80, 20)
            txtSize.Minimum = 6
            txtSize.Maximum = 24
            txtSize.Value = Math.Max(6, Math.Min(24, CInt(cUIFont.UIFont.SizeInPoints)))
            txtSize.SetBounds(100, 10, 60, 20)
            OK.Text = "OK"
            OK.SetBounds(30, 45, 75, 25)
            OK.DialogResult = DialogResult.OK
            Cancel.Text = "Cancel"
            Cancel.SetBounds(125, 45, 75, 25)
            Cancel.DialogResult = DialogResult.Cancel
            AddHandler OK.Click, Sub() cSettings.sSet("UIFontSize", CInt(txtSize.Value))
            Controls.AddRange(New Control() {lbl, txtSize, OK, Cancel})
            AcceptButton = OK
            CancelButton = Cancel
        End Sub
    End Class

    Public Class clsProgress

        Private LastDrawn As String = ""
        Private LastImage As Image

        ''' <summary>
        ''' Draws the bar for Current out of Total into the box's background image: the filled
        ''' part shades from ColourFrom to ColourTo, the text is centred in the box's ForeColor.
        ''' Nothing is redrawn while the filled width, text and box size stay the same.
        ''' </summary>
        Public Sub ShowProgressString(Box As PictureBox, Current As Double, Total As Double, Text As String, ColourFrom As Color, ColourTo As Color)
            Draw(Box, Current, Total, Text, ColourFrom, ColourTo, False)
        End Sub

        ''' <summary>
        ''' As ShowProgressString, but always redraws.
        ''' </summary>
        Public Sub ShowProgressStringForced(Box As PictureBox, Current As Double, Total As Double, Text As String, ColourFrom As Color, ColourTo As Color)
            Draw(Box, Current, Total, Text, ColourFrom, ColourTo, True)
        End Sub

        Private Sub Draw(Box As PictureBox, Current As Double, Total As Double, Text As String, ColourFrom As Color, ColourTo As Color, Force As Boolean)
            Dim W As Integer = Box.ClientSize.Width
            Dim H As Integer = Box.ClientSize.Height
            If W < 1 Or H < 1 Then Exit Sub
            Dim Fill As Integer = 0
            If Total > 0 Then Fill = CInt(W * Math.Max(0, Math.Min(1, Current / Total)))
            Dim Key As String = Fill & "|" & W & "|" & H & "|" & Text
            If Not Force AndAlso Key = LastDrawn AndAlso Box.BackgroundImage Is LastImage Then Exit Sub

            Dim Bmp As New Bitmap(W, H)
            Using G As Graphics = Graphics.FromImage(Bmp)
                G.Clear(Box.BackColor)
                If Fill > 0 Then
                    Using B As New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Fill, H), ColourFrom, ColourTo, Drawing2D.LinearGradientMode.Horizontal)
                        G.FillRectangle(B, 0, 0, Fill, H)
                    End Using
                End If
                TextRenderer.DrawText(G, Text, Box.Font, New Rectangle(0, 0, W, H), Box.ForeColor,
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End Using
            Dim Old As Image = LastImage
            Box.BackgroundImage = Bmp
            If Old IsNot Nothing Then Old.Dispose()
            LastImage = Bmp
            LastDrawn = Key
        End Sub

    End Class

    Public Class clsFormSubs

        ''' <summary>
        ''' Called from a MouseDown: the form follows the pointer until the left button is let go.
        ''' Done in managed code (no Windows messages), so it works under Mono too.
        ''' </summary>
        Public Sub StartMove(F As Form)
            Dim StartPointer As Point = Cursor.Position
            Dim StartPlace As Point = F.Location
            Do While (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left
                F.Location = New Point(StartPlace.X + Cursor.Position.X - StartPointer.X, StartPlace.Y + Cursor.Position.Y - StartPointer.Y)
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        End Sub

        ''' <summary>
        ''' The left edge of the working area of the screen the form is on.
        ''' </summary>
        Public Function LeftMost(F As Form) As Integer
            Return Screen.FromControl(F).WorkingArea.Left
        End Function

        ''' <summary>
        ''' The right edge (first pixel beyond) of the working area of the screen the form is on.
        ''' </summary>
        Public Function RightMost(F As Form) As Integer
            Return Screen.FromControl(F).WorkingArea.Right
        End Function

    End Class

End Namespace
