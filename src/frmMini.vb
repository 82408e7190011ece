' Runs a compact player window that turns button clicks and Ctrl+Up/Down/P/S shortcuts into events
' for its owner (play, pause, stop, next, previous, restore, volume), while the owner pushes track
' text, time text and volume back in through public methods. The window switches between a wide
' horizontal strip and a narrow vertical column. ChooseVertOrHoriz clamps the position and picks
' the layout after a drag starts or before hiding. Both layouts' sizes are captured in Load from
' picBG, so Load must run before Vert or Horiz.
Imports System.Drawing.Drawing2D
Imports LibLorbetoWin.Globals.modGlobals
Friend Class frmMini
    Inherits System.Windows.Forms.Form
    Private cFormsubs As New LibLorbetoWin.clsFormSubs


    Public Event NextTrack()
    Public Event PrevTrack()
    Public Event Play()
    Public Event StopPlay()
    Public Event Pause()
    Public Event Restore()
    Public Event ChangedVolume(NewVolPercent As Integer)

    ''' <summary>
    ''' VertMode records the active layout. The four sizes are fixed in Load: the vertical width
    ''' equals the horizontal height, and the vertical height is a third of the horizontal width.
    ''' </summary>
    Dim VertMode As Boolean
    Dim HWidth As Single
    Dim HHeight As Single
    Dim VWidth As Single
    Dim VHeight As Single

    Private Const HTCAPTION = 2
    Private Const WM_NCLBUTTONDOWN = &HA1

    Private Declare Function SendMessageBynum Lib "user32" Alias "SendMessageA" (hWnd As Integer, wMsg As Integer, wParam As Integer, lParam As Integer) As Integer
    Private Declare Function ReleaseCapture Lib "user32" () As Integer

    Public Sub ChangeTrackLabel(NewLabel As String)
        lblTrack.Text = NewLabel
        ' DoEvents repaints the label at once, so new track text shows even if the caller keeps
        ' the UI thread busy afterwards.
        Application.DoEvents()
    End Sub

    Public Sub ChangeTimeLabel(NewTime As String)
        lblTime.Text = NewTime
    End Sub

    Private Sub frmMini_Activated(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Activated
        ' On activation, if the left edge lies within one horizontal width of the primary screen's
        ' right edge, the strip would not fit, so the window switches to the vertical column.
        If Left > Screen.PrimaryScreen.Bounds.Width - HWidth Then Call Vert()
    End Sub

    Private Sub frmMini_KeyUp(eventSender As Object, eventArgs As KeyEventArgs) Handles MyBase.KeyUp

        ' Only Ctrl-modified keys act, and setting Handled stops the key from being processed
        ' further.
        If My.Computer.Keyboard.CtrlKeyDown Then
            Select Case eventArgs.KeyCode
                Case Keys.Up
                    eventArgs.Handled = True
                    MiniPrev()
                Case Keys.Down
                    eventArgs.Handled = True
                    MiniNext()
                Case Keys.P
                    eventArgs.Handled = True
                    MiniPause()
                Case Keys.S
                    eventArgs.Handled = True
                    MiniStop()
            End Select
        End If

    End Sub

    Private Sub frmMini_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        ' The +4 adds a margin around picBG. For example, a 300x30 picBG gives HWidth 304 and
        ' HHeight 34, then VWidth 34 and VHeight about 101.3, which is rounded when assigned to
        ' Width and Height.
        HWidth = picBG.Width + 4
        HHeight = picBG.Height + 4
        VWidth = HHeight
        VHeight = HWidth / 3
        VertMode = False
        ' VertMode was just set False, so the first setup is always horizontal.
        Call SetupForm()
        lblTrack.BackColor = System.Drawing.Color.Transparent
        lblTime.BackColor = System.Drawing.Color.Transparent
    End Sub

    Private Sub imgExit_Click(eventSender As Object, eventArgs As EventArgs) Handles imgExit.Click
        ' Clamping and choosing the layout first means the saved Top and Left describe a position
        ' already pulled back onto the screen.
        ChooseVertOrHoriz()
        SaveLoc()
        Hide()
    End Sub

    Private Sub imgNext_Click(eventSender As Object, eventArgs As EventArgs) Handles imgNext.Click
        MiniNext()
    End Sub

    Private Sub imgPause_Click(eventSender As Object, eventArgs As EventArgs) Handles imgPause.Click
        MiniPause()
    End Sub

    Private Sub imgPlay_Click(eventSender As Object, eventArgs As EventArgs) Handles imgPlay.Click
        MiniPlay()
    End Sub

    Private Sub imgPrev_Click(eventSender As Object, eventArgs As EventArgs) Handles imgPrev.Click
        MiniPrev()
    End Sub

    Private Sub imgResize_Click(eventSender As Object, eventArgs As EventArgs) Handles imgResize.Click
        ' The position is stored under the same settings keys that imgExit uses before Restore is
        ' raised.
        SaveLoc()
        RaiseEvent Restore()
    End Sub

    Private Sub imgStop_Click(eventSender As Object, eventArgs As EventArgs) Handles imgStop.Click
        MiniStop()
    End Sub

    Private Sub SetupForm()
        SetFormColours()
        If VertMode Then Call Vert() Else Call Horiz()
    End Sub

    Public Sub SetVolume(Vol As Integer)
        DrawVolBar(Vol)
    End Sub

    Public Sub SetFormColours()
        ' Colours are read from the shared cSkins each time, so calling this again picks up the
        ' skin's current colours.
        BackColor = cSkins.BG
        lblTrack.ForeColor = cSkins.FG
        lblTime.ForeColor = cSkins.FG
    End Sub

    Private Sub lblTime_Change() Handles lblTime.TextChanged
        ' The tooltip shows time and track together. lblTrack_Change sets the track alone, so the
        ' tooltip reflects whichever label changed last.
        ToolTip1.SetToolTip(picBG, lblTime.Text & " > " & lblTrack.Text)
    End Sub

    Private Sub lblTime_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles lblTime.MouseDown
        ' The layout is chosen from wherever the window is after StartMove returns.
        cFormsubs.StartMove(Me)
        ChooseVertOrHoriz()
    End Sub

    Private Sub lblTrack_Change() Handles lblTrack.TextChanged
        ToolTip1.SetToolTip(picBG, lblTrack.Text)
    End Sub

    Private Sub lblTrack_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles lblTrack.MouseDown
        cFormsubs.StartMove(Me)
        ChooseVertOrHoriz()
    End Sub

    Private Sub picBG_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles picBG.MouseDown
        cFormsubs.StartMove(Me)
        ChooseVertOrHoriz()
    End Sub

    Private Sub ChooseVertOrHoriz()
        ' Top is kept at -3 or more. Crossing the left limit switches to vertical and snaps to
        ' LeftMost. Crossing the right limit snaps so the vertical width ends at RightMost; with
        ' RightMost 1920 and VWidth 34, Left becomes 1886.
        If Top < -3 Then Top = -3
        If Left < cFormsubs.LeftMost(Me) Then
            If Not VertMode Then Call Vert()
            Left = cFormsubs.LeftMost(Me)
        End If
        If Left + Width > cFormsubs.RightMost(Me) Then
            If Not VertMode Then Call Vert()
            Left = cFormsubs.RightMost(Me) - VWidth
        End If
        If Top > Screen.PrimaryScreen.Bounds.Height - Height Then Top = Screen.PrimaryScreen.Bounds.Height - Height
        ' The snapped positions equal the limits exactly, so they fail these strict tests and stay
        ' vertical. Only a window dragged strictly between the limits returns to horizontal.
        If (VertMode) AndAlso
            ((Left > cFormsubs.LeftMost(Me)) _
            And (Left < cFormsubs.RightMost(Me) - VWidth)) Then
            Call Horiz()
            ' After Horiz the width is HWidth. The window docks one pixel inside the left limit,
            ' or ends at RightMost; with RightMost 1920 and HWidth 304, Left becomes 1616.
            If Left < 10 Then
                Left = cFormsubs.LeftMost(Me) + 1
            Else
                Left = cFormsubs.RightMost(Me) - HWidth
            End If
        End If
    End Sub

    Private Sub SaveLoc()
        cSettings.sSet("YP2MINITOP", Top)
        cSettings.sSet("YP2MINILEFT", Left)
    End Sub

    Private Sub MiniPlay()

        ' ShowPress runs first, so the highlight and its ButtonDelay sleep finish before the event
        ' reaches the owner.
        ShowPress(imgPlay)
        RaiseEvent Play()

    End Sub

    Private Sub MiniNext()

        ShowPress(imgNext)
        RaiseEvent NextTrack()

    End Sub

    Private Sub MiniPrev()

        ShowPress(imgPrev)
        RaiseEvent PrevTrack()

    End Sub

    Private Sub MiniPause()

        ShowPress(imgPause)
        RaiseEvent Pause()

    End Sub

    Private Sub MiniStop()

        ShowPress(imgStop)
        RaiseEvent StopPlay()

    End Sub

    Private Sub ShowPress(Img As PictureBox)

        ' DoEvents lets the border paint before the ButtonDelay sleep, which blocks the UI thread.
        ' The second DoEvents paints its removal.
        Img.BorderStyle = BorderStyle.FixedSingle
        Application.DoEvents()
        cDelay.Sleep(ButtonDelay)
        ' The border always ends as None, whatever style the PictureBox had before.
        Img.BorderStyle = BorderStyle.None
        Application.DoEvents()

    End Sub

    Private Sub Horiz()
        ' A failing layout step is logged with this method's name, and Resume Next continues with
        ' the remaining steps.
        On Error GoTo LocalError

        Dim Spacing As Integer = 8

        VertMode = False
        PicVol.Visible = True

        Width = HWidth
        Height = HHeight

        ' The volume bar sits one pixel above the bottom edge.
        PicVol.Top = Height - PicVol.Height - 1
        picBG.Left = 0
        picBG.Top = 0
        picBG.Width = Width
        picBG.Height = Height
        If Not lblTime.Font.Bold Then lblTime.Font = New System.Drawing.Font(lblTime.Font, System.Drawing.FontStyle.Bold)
        If Not lblTrack.Font.Bold Then lblTrack.Font = New System.Drawing.Font(lblTrack.Font, System.Drawing.FontStyle.Bold)
        ' The track label is reset to fixed text each time Horiz runs, so ChangeTrackLabel has to
        ' be called again to show the current track.
        lblTrack.Text = "yPlay2 by Northwind Audio"
        lblTime.Visible = True
        lblTrack.Visible = True
        ' Controls are placed right to left from the exit button, each at the previous Left minus
        ' its own width and a gap. With Width 304 and 16-pixel buttons, exit sits at 283 and
        ' resize at 259.
        imgExit.Left = Width - imgExit.Width - 5
        imgResize.Left = imgExit.Left - imgResize.Width - Spacing
        lblTime.Left = imgResize.Left - lblTime.Width - 8
        imgNext.Left = lblTime.Left - imgNext.Width - 8
        imgPlay.Left = imgNext.Left - imgPlay.Width - Spacing
        imgStop.Left = imgPlay.Left - imgStop.Width - Spacing
        imgPause.Left = imgStop.Left - imgPause.Width - Spacing
        imgPrev.Left = imgPause.Left - imgPrev.Width - Spacing
        lblTrack.Top = (Height - lblTrack.Height) / 2 - 3
        lblTrack.Left = 4
        lblTime.Top = (Height - lblTime.Height) / 2 - 1
        imgExit.Top = (Height - imgExit.Height) / 2
        imgNext.Top = imgExit.Top
        imgPause.Top = imgExit.Top
        imgPlay.Top = imgExit.Top
        imgPrev.Top = imgExit.Top
        imgResize.Top = imgExit.Top
        imgStop.Top = imgExit.Top
        ' The track label fills the space from x=4 up to the leftmost button.
        lblTrack.Width = imgPrev.Left - lblTrack.Left
        Application.DoEvents()
        Exit Sub
LocalError:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    Private Sub Vert()
        On Error GoTo LocalError
        VertMode = True
        PicVol.Visible = False
        picBG.BackgroundImageLayout = ImageLayout.None
        picBG.BackgroundImage = Nothing
        Width = VWidth
        Height = VHeight
        picBG.Height = Height
        picBG.Width = Width
        imgExit.Top = 2
        imgExit.Left = (Width - imgExit.Width) / 2
        ' Every button shares the exit button's centred Left and is stacked downward: 12 pixels
        ' below exit, then 4 pixels between buttons. Resize is pinned 2 pixels above the bottom.
        Dim Start As Single = imgExit.Left
        imgPrev.Top = imgExit.Top + imgExit.Height + 12
        imgPrev.Left = Start
        imgPause.Top = imgPrev.Top + imgPrev.Height + 4
        imgPause.Left = Start
        imgStop.Top = imgPause.Top + imgPause.Height + 4
        imgStop.Left = Start
        imgPlay.Top = imgStop.Top + imgStop.Height + 4
        imgPlay.Left = Start
        imgNext.Top = imgPlay.Top + imgPlay.Height + 4
        imgNext.Left = Start
        imgResize.Top = Height - imgResize.Height - 2
        imgResize.Left = Start
        ' Hidden labels still receive text from ChangeTrackLabel and ChangeTimeLabel.
        lblTime.Visible = False
        lblTrack.Visible = False
        Exit Sub
LocalError:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    Private Sub PicVol_Click(sender As Object, e As System.EventArgs) Handles PicVol.Click

    End Sub

    Private Sub PicVol_MouseDown(sender As Object, e As MouseEventArgs) Handles PicVol.MouseDown

        ' A left-button press, or a drag through PicVol_MouseMove, sets the volume from the
        ' pointer's X.
        If e.Button = Windows.Forms.MouseButtons.Left Then CalcVolPosFromPicVol(e.X)

    End Sub

    Private Sub CalcVolPosFromPicVol(X As Integer)

        Dim ClientW As Integer
        Dim NewPerc As Integer

        ClientW = PicVol.ClientSize.Width

        If X < 0 Then
            X = 0
        ElseIf X > ClientW Then
            X = ClientW
        End If

        ' With ClientW 100 and X 30, NewPerc is 70. The bar is drawn with 30 pixels filled and the
        ' event reports 30, so the filled width and the reported volume both grow with X. X is
        ' clamped to 0..ClientW first.
        NewPerc = CInt((ClientW - X) / ClientW * 100)

        DrawVolBar(NewPerc)

        RaiseEvent ChangedVolume(100 - NewPerc)

    End Sub

    Private Sub DrawVolBar(NewPercentage As Integer)

        Dim g As Graphics
        Dim bmap As Bitmap
        Dim NewW As Integer
        Dim NewPerc As Integer

        NewPerc = NewPercentage

        If NewPerc < 0 Then
            NewPerc = 0
        ElseIf NewPerc > 100 Then
            NewPerc = 100
        End If

        ' The filled width is the client width times (1 - percentage/100), so SetVolume(70) on a
        ' 100-pixel bar fills 30 pixels from the left. The percentage is clamped to 0..100 first.
        NewW = CInt(PicVol.ClientSize.Width - (PicVol.ClientSize.Width / 100 * NewPerc))
        bmap = New Bitmap(PicVol.ClientRectangle.Width, PicVol.ClientRectangle.Height)
        ' The old image is disposed only after the new bitmap is assigned, so the PictureBox never
        ' holds a disposed image.
        Dim OldImage As Image = PicVol.BackgroundImage

        g = Graphics.FromImage(bmap)
        ' The unfilled part is cleared to the system control colour.
        g.Clear(SystemColors.Control)
        Using Brush As New System.Drawing.SolidBrush(VolumeBarColour)
            g.FillRectangle(Brush, 0, 0, NewW, PicVol.ClientSize.Height)
        End Using
        PicVol.BackgroundImage = bmap
        If OldImage IsNot Nothing Then OldImage.Dispose()
        g.Dispose()

    End Sub

    Private Sub PicVol_MouseMove(sender As Object, e As MouseEventArgs) Handles PicVol.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then CalcVolPosFromPicVol(e.X)
    End Sub

End Class
