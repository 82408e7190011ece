<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMini
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents picTemp As System.Windows.Forms.PictureBox
    Public WithEvents imgExit As System.Windows.Forms.PictureBox
    Public WithEvents lblTrack As System.Windows.Forms.Label
    Public WithEvents imgResize As System.Windows.Forms.PictureBox
    Public WithEvents imgPause As System.Windows.Forms.PictureBox
    Public WithEvents imgStop As System.Windows.Forms.PictureBox
    Public WithEvents imgPrev As System.Windows.Forms.PictureBox
    Public WithEvents imgNext As System.Windows.Forms.PictureBox
    Public WithEvents imgPlay As System.Windows.Forms.PictureBox
    Public WithEvents lblTime As System.Windows.Forms.Label
    Public WithEvents picBG As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMini))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imgExit = New System.Windows.Forms.PictureBox()
        Me.imgResize = New System.Windows.Forms.PictureBox()
        Me.imgPause = New System.Windows.Forms.PictureBox()
        Me.imgStop = New System.Windows.Forms.PictureBox()
        Me.imgPrev = New System.Windows.Forms.PictureBox()
        Me.imgNext = New System.Windows.Forms.PictureBox()
        Me.imgPlay = New System.Windows.Forms.PictureBox()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.PicVol = New System.Windows.Forms.PictureBox()
        Me.picTemp = New System.Windows.Forms.PictureBox()
        Me.picBG = New System.Windows.Forms.Panel()
        Me.lblTrack = New System.Windows.Forms.Label()
        CType(Me.imgExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgResize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPause, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPrev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPlay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicVol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picBG.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgExit
        '
        Me.imgExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgExit.Image = CType(resources.GetObject("imgExit.Image"), System.Drawing.Image)
        Me.imgExit.Location = New System.Drawing.Point(523, 0)
        Me.imgExit.Margin = New System.Windows.Forms.Padding(2)
        Me.imgExit.Name = "imgExit"
        Me.imgExit.Size = New System.Drawing.Size(21, 26)
        Me.imgExit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgExit.TabIndex = 0
        Me.imgExit.TabStop = False
        Me.imgExit.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.imgExit, "Click to shift yPlay to the System Tray")
        '
        'imgResize
        '
        Me.imgResize.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgResize.Image = CType(resources.GetObject("imgResize.Image"), System.Drawing.Image)
        Me.imgResize.Location = New System.Drawing.Point(499, 0)
        Me.imgResize.Margin = New System.Windows.Forms.Padding(2)
        Me.imgResize.Name = "imgResize"
        Me.imgResize.Size = New System.Drawing.Size(21, 26)
        Me.imgResize.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgResize.TabIndex = 2
        Me.imgResize.TabStop = False
        Me.imgResize.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.imgResize, "Revert to normal size")
        '
        'imgPause
        '
        Me.imgPause.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgPause.Image = CType(resources.GetObject("imgPause.Image"), System.Drawing.Image)
        Me.imgPause.Location = New System.Drawing.Point(282, 0)
        Me.imgPause.Margin = New System.Windows.Forms.Padding(2)
        Me.imgPause.Name = "imgPause"
        Me.imgPause.Size = New System.Drawing.Size(21, 26)
        Me.imgPause.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgPause.TabIndex = 3
        Me.imgPause.TabStop = False
        Me.imgPause.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.imgPause, "Pause (Ctrl P)")
        '
        'imgStop
        '
        Me.imgStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgStop.Image = CType(resources.GetObject("imgStop.Image"), System.Drawing.Image)
        Me.imgStop.Location = New System.Drawing.Point(302, 0)
        Me.imgStop.Margin = New System.Windows.Forms.Padding(2)
        Me.imgStop.Name = "imgStop"
        Me.imgStop.Size = New System.Drawing.Size(21, 26)
        Me.imgStop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgStop.TabIndex = 4
        Me.imgStop.TabStop = False
        Me.imgStop.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.imgStop, "Stop (Ctrl S)")
        '
        'imgPrev
        '
        Me.imgPrev.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgPrev.Image = CType(resources.GetObject("imgPrev.Image"), System.Drawing.Image)
        Me.imgPrev.Location = New System.Drawing.Point(260, 0)
        Me.imgPrev.Margin = New System.Windows.Forms.Padding(2)
        Me.imgPrev.Name = "imgPrev"
        Me.imgPrev.Size = New System.Drawing.Size(21, 26)
        Me.imgPrev.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgPrev.TabIndex = 5
        Me.imgPrev.TabStop = False
        Me.imgPrev.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.imgPrev, "Previous Track (Ctrl <)")
        '
        'imgNext
        '
        Me.imgNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgNext.Image = CType(resources.GetObject("imgNext.Image"), System.Drawing.Image)
        Me.imgNext.Location = New System.Drawing.Point(344, 0)
        Me.imgNext.Margin = New System.Windows.Forms.Padding(2)
        Me.imgNext.Name = "imgNext"
        Me.imgNext.Size = New System.Drawing.Size(21, 26)
        Me.imgNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgNext.TabIndex = 6
        Me.imgNext.TabStop = False
        Me.imgNext.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.imgNext, "Next Track (Ctrl >)")
        '
        'imgPlay
        '
        Me.imgPlay.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgPlay.Image = CType(resources.GetObject("imgPlay.Image"), System.Drawing.Image)
        Me.imgPlay.Location = New System.Drawing.Point(324, 0)
        Me.imgPlay.Margin = New System.Windows.Forms.Padding(2)
        Me.imgPlay.Name = "imgPlay"
        Me.imgPlay.Size = New System.Drawing.Size(21, 26)
        Me.imgPlay.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgPlay.TabIndex = 7
        Me.imgPlay.TabStop = False
        Me.imgPlay.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.imgPlay, "Play (Ctrl P)")
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTime.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblTime.Location = New System.Drawing.Point(367, 4)
        Me.lblTime.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTime.Size = New System.Drawing.Size(54, 17)
        Me.lblTime.TabIndex = 2
        Me.lblTime.Text = "00:00"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblTime, "Playing time")
        '
        'PicVol
        '
        Me.PicVol.BackColor = System.Drawing.SystemColors.Control
        Me.PicVol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicVol.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicVol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PicVol.Location = New System.Drawing.Point(12, 18)
        Me.PicVol.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PicVol.Name = "PicVol"
        Me.PicVol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicVol.Size = New System.Drawing.Size(236, 6)
        Me.PicVol.TabIndex = 7
        Me.PicVol.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicVol, "Click and drag to set volume")
        '
        'picTemp
        '
        Me.picTemp.BackColor = System.Drawing.SystemColors.Control
        Me.picTemp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picTemp.Cursor = System.Windows.Forms.Cursors.Default
        Me.picTemp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picTemp.Location = New System.Drawing.Point(59, 38)
        Me.picTemp.Margin = New System.Windows.Forms.Padding(2)
        Me.picTemp.Name = "picTemp"
        Me.picTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picTemp.Size = New System.Drawing.Size(40, 26)
        Me.picTemp.TabIndex = 6
        Me.picTemp.TabStop = False
        Me.picTemp.Visible = False
        '
        'picBG
        '
        Me.picBG.BackColor = System.Drawing.Color.Transparent
        Me.picBG.Controls.Add(Me.PicVol)
        Me.picBG.Controls.Add(Me.imgExit)
        Me.picBG.Controls.Add(Me.lblTrack)
        Me.picBG.Controls.Add(Me.imgResize)
        Me.picBG.Controls.Add(Me.imgPause)
        Me.picBG.Controls.Add(Me.imgStop)
        Me.picBG.Controls.Add(Me.imgPrev)
        Me.picBG.Controls.Add(Me.imgNext)
        Me.picBG.Controls.Add(Me.imgPlay)
        Me.picBG.Controls.Add(Me.lblTime)
        Me.picBG.Cursor = System.Windows.Forms.Cursors.Default
        Me.picBG.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picBG.Location = New System.Drawing.Point(7, 8)
        Me.picBG.Margin = New System.Windows.Forms.Padding(2)
        Me.picBG.Name = "picBG"
        Me.picBG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picBG.Size = New System.Drawing.Size(553, 26)
        Me.picBG.TabIndex = 0
        Me.picBG.TabStop = True
        Me.picBG.Tag = "MiniBG"
        '
        'lblTrack
        '
        Me.lblTrack.BackColor = System.Drawing.Color.Transparent
        Me.lblTrack.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTrack.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblTrack.Location = New System.Drawing.Point(4, 4)
        Me.lblTrack.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTrack.Name = "lblTrack"
        Me.lblTrack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTrack.Size = New System.Drawing.Size(252, 19)
        Me.lblTrack.TabIndex = 1
        Me.lblTrack.Text = "Track"
        Me.lblTrack.UseMnemonic = False
        '
        'frmMini
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(572, 97)
        Me.Controls.Add(Me.picTemp)
        Me.Controls.Add(Me.picBG)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmMini"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Form1"
        CType(Me.imgExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgResize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPause, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPrev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPlay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicVol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTemp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picBG.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents PicVol As System.Windows.Forms.PictureBox
End Class
