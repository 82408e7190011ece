<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdCheckForUpdate As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents txtJunkFolder As System.Windows.Forms.TextBox
	Public WithEvents chkSpeech As System.Windows.Forms.CheckBox
	Public WithEvents chkShowTimes As System.Windows.Forms.CheckBox
	Public WithEvents chkRecurse As System.Windows.Forms.CheckBox
	Public WithEvents chkMinimal As System.Windows.Forms.CheckBox
	Public WithEvents txtMusicFolder As System.Windows.Forms.TextBox
	Public WithEvents cmdBrowse As System.Windows.Forms.Button
	Public WithEvents chkNoSplash As System.Windows.Forms.CheckBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents lstLanguages As System.Windows.Forms.ListBox
	Public WithEvents cmbSkins As System.Windows.Forms.ComboBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents _imgPreview_0 As System.Windows.Forms.PictureBox
	Public WithEvents _imgPreview_1 As System.Windows.Forms.PictureBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.txtJunkFolder = New System.Windows.Forms.TextBox()
        Me.chkSpeech = New System.Windows.Forms.CheckBox()
        Me.chkRecurse = New System.Windows.Forms.CheckBox()
        Me.txtMusicFolder = New System.Windows.Forms.TextBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.cmdCheckForUpdate = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.chkShowTimes = New System.Windows.Forms.CheckBox()
        Me.chkMinimal = New System.Windows.Forms.CheckBox()
        Me.cmdBrowseOther = New System.Windows.Forms.Button()
        Me.chkNoSplash = New System.Windows.Forms.CheckBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.lstLanguages = New System.Windows.Forms.ListBox()
        Me.cmbSkins = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._imgPreview_0 = New System.Windows.Forms.PictureBox()
        Me._imgPreview_1 = New System.Windows.Forms.PictureBox()
        Me.cmdCheckForBeta = New System.Windows.Forms.Button()
        Me.cmdViewLog = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        CType(Me._imgPreview_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._imgPreview_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(6, 372)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(48, 49)
        Me.cmdExit.TabIndex = 1
        Me.cmdExit.Text = "Exit"
        Me.ToolTip1.SetToolTip(Me.cmdExit, "Exit without saving")
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(373, 372)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(54, 49)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.cmdOK, "Save settings and close form")
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'txtJunkFolder
        '
        Me.txtJunkFolder.AcceptsReturn = True
        Me.txtJunkFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtJunkFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtJunkFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtJunkFolder.Location = New System.Drawing.Point(12, 48)
        Me.txtJunkFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtJunkFolder.MaxLength = 0
        Me.txtJunkFolder.Name = "txtJunkFolder"
        Me.txtJunkFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtJunkFolder.Size = New System.Drawing.Size(313, 27)
        Me.txtJunkFolder.TabIndex = 17
        Me.txtJunkFolder.Text = "N:\Music Other"
        Me.ToolTip1.SetToolTip(Me.txtJunkFolder, "'Move to Junk Folder' puts tracks here")
        '
        'chkSpeech
        '
        Me.chkSpeech.BackColor = System.Drawing.SystemColors.Control
        Me.chkSpeech.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSpeech.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSpeech.Location = New System.Drawing.Point(15, 189)
        Me.chkSpeech.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chkSpeech.Name = "chkSpeech"
        Me.chkSpeech.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSpeech.Size = New System.Drawing.Size(291, 22)
        Me.chkSpeech.TabIndex = 16
        Me.chkSpeech.Text = "Speak controls on mouseover"
        Me.ToolTip1.SetToolTip(Me.chkSpeech, "MS Speech API 4 or 5 must be installed.")
        Me.chkSpeech.UseVisualStyleBackColor = False
        '
        'chkRecurse
        '
        Me.chkRecurse.BackColor = System.Drawing.SystemColors.Control
        Me.chkRecurse.Checked = True
        Me.chkRecurse.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRecurse.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRecurse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRecurse.Location = New System.Drawing.Point(15, 77)
        Me.chkRecurse.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chkRecurse.Name = "chkRecurse"
        Me.chkRecurse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRecurse.Size = New System.Drawing.Size(312, 23)
        Me.chkRecurse.TabIndex = 12
        Me.chkRecurse.Text = "Scan subdirectories too"
        Me.ToolTip1.SetToolTip(Me.chkRecurse, "Tick this and yPlay will scan all subdirectories within your music folder too.")
        Me.chkRecurse.UseVisualStyleBackColor = False
        '
        'txtMusicFolder
        '
        Me.txtMusicFolder.AcceptsReturn = True
        Me.txtMusicFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtMusicFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMusicFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMusicFolder.Location = New System.Drawing.Point(12, 17)
        Me.txtMusicFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtMusicFolder.MaxLength = 0
        Me.txtMusicFolder.Name = "txtMusicFolder"
        Me.txtMusicFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMusicFolder.Size = New System.Drawing.Size(314, 27)
        Me.txtMusicFolder.TabIndex = 6
        Me.txtMusicFolder.Text = "N:\Music"
        Me.ToolTip1.SetToolTip(Me.txtMusicFolder, "This is the path where your music files are stored")
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBrowse.Location = New System.Drawing.Point(330, 17)
        Me.cmdBrowse.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowse.Size = New System.Drawing.Size(30, 23)
        Me.cmdBrowse.TabIndex = 5
        Me.cmdBrowse.Text = ". . ."
        Me.ToolTip1.SetToolTip(Me.cmdBrowse, "Browse for files to play")
        Me.cmdBrowse.UseVisualStyleBackColor = True
        '
        'cmdCheckForUpdate
        '
        Me.cmdCheckForUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCheckForUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCheckForUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCheckForUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCheckForUpdate.Location = New System.Drawing.Point(58, 372)
        Me.cmdCheckForUpdate.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmdCheckForUpdate.Name = "cmdCheckForUpdate"
        Me.cmdCheckForUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCheckForUpdate.Size = New System.Drawing.Size(100, 49)
        Me.cmdCheckForUpdate.TabIndex = 8
        Me.cmdCheckForUpdate.Text = "Check for Update"
        Me.cmdCheckForUpdate.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.txtJunkFolder)
        Me.Frame1.Controls.Add(Me.chkSpeech)
        Me.Frame1.Controls.Add(Me.chkShowTimes)
        Me.Frame1.Controls.Add(Me.chkRecurse)
        Me.Frame1.Controls.Add(Me.chkMinimal)
        Me.Frame1.Controls.Add(Me.txtMusicFolder)
        Me.Frame1.Controls.Add(Me.cmdBrowseOther)
        Me.Frame1.Controls.Add(Me.cmdBrowse)
        Me.Frame1.Controls.Add(Me.chkNoSplash)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(6, 6)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(420, 214)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        '
        'chkShowTimes
        '
        Me.chkShowTimes.BackColor = System.Drawing.SystemColors.Control
        Me.chkShowTimes.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowTimes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowTimes.Location = New System.Drawing.Point(15, 133)
        Me.chkShowTimes.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chkShowTimes.Name = "chkShowTimes"
        Me.chkShowTimes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowTimes.Size = New System.Drawing.Size(276, 21)
        Me.chkShowTimes.TabIndex = 13
        Me.chkShowTimes.Text = "Display times for all files (slow!)"
        Me.chkShowTimes.UseVisualStyleBackColor = False
        '
        'chkMinimal
        '
        Me.chkMinimal.BackColor = System.Drawing.SystemColors.Control
        Me.chkMinimal.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMinimal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMinimal.Location = New System.Drawing.Point(15, 160)
        Me.chkMinimal.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chkMinimal.Name = "chkMinimal"
        Me.chkMinimal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMinimal.Size = New System.Drawing.Size(322, 23)
        Me.chkMinimal.TabIndex = 7
        Me.chkMinimal.Text = "Run dbl-clicked files in minimal mode"
        Me.chkMinimal.UseVisualStyleBackColor = False
        '
        'cmdBrowseOther
        '
        Me.cmdBrowseOther.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBrowseOther.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowseOther.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBrowseOther.Location = New System.Drawing.Point(330, 47)
        Me.cmdBrowseOther.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmdBrowseOther.Name = "cmdBrowseOther"
        Me.cmdBrowseOther.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowseOther.Size = New System.Drawing.Size(30, 23)
        Me.cmdBrowseOther.TabIndex = 5
        Me.cmdBrowseOther.Text = ". . ."
        Me.cmdBrowseOther.UseVisualStyleBackColor = True
        '
        'chkNoSplash
        '
        Me.chkNoSplash.BackColor = System.Drawing.SystemColors.Control
        Me.chkNoSplash.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNoSplash.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNoSplash.Location = New System.Drawing.Point(15, 106)
        Me.chkNoSplash.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chkNoSplash.Name = "chkNoSplash"
        Me.chkNoSplash.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoSplash.Size = New System.Drawing.Size(300, 21)
        Me.chkNoSplash.TabIndex = 3
        Me.chkNoSplash.Text = "Don't show splash screen at startup"
        Me.chkNoSplash.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.lstLanguages)
        Me.Frame2.Controls.Add(Me.cmbSkins)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Controls.Add(Me._imgPreview_0)
        Me.Frame2.Controls.Add(Me._imgPreview_1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(6, 223)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(420, 129)
        Me.Frame2.TabIndex = 9
        Me.Frame2.TabStop = False
        '
        'lstLanguages
        '
        Me.lstLanguages.BackColor = System.Drawing.SystemColors.Window
        Me.lstLanguages.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstLanguages.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstLanguages.ItemHeight = 20
        Me.lstLanguages.Location = New System.Drawing.Point(70, 56)
        Me.lstLanguages.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.lstLanguages.Name = "lstLanguages"
        Me.lstLanguages.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstLanguages.Size = New System.Drawing.Size(346, 44)
        Me.lstLanguages.TabIndex = 14
        '
        'cmbSkins
        '
        Me.cmbSkins.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSkins.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSkins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSkins.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbSkins.Location = New System.Drawing.Point(70, 17)
        Me.cmbSkins.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmbSkins.Name = "cmbSkins"
        Me.cmbSkins.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSkins.Size = New System.Drawing.Size(282, 28)
        Me.cmbSkins.Sorted = True
        Me.cmbSkins.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(3, 56)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(62, 23)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Language:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(14, 19)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(51, 23)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Skin:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_imgPreview_0
        '
        Me._imgPreview_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._imgPreview_0.Location = New System.Drawing.Point(392, 17)
        Me._imgPreview_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._imgPreview_0.Name = "_imgPreview_0"
        Me._imgPreview_0.Size = New System.Drawing.Size(21, 32)
        Me._imgPreview_0.TabIndex = 16
        Me._imgPreview_0.TabStop = False
        Me._imgPreview_0.Tag = "BigPlayPressed"
        '
        '_imgPreview_1
        '
        Me._imgPreview_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._imgPreview_1.Location = New System.Drawing.Point(364, 17)
        Me._imgPreview_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._imgPreview_1.Name = "_imgPreview_1"
        Me._imgPreview_1.Size = New System.Drawing.Size(21, 32)
        Me._imgPreview_1.TabIndex = 17
        Me._imgPreview_1.TabStop = False
        Me._imgPreview_1.Tag = "BigPlay"
        '
        'cmdCheckForBeta
        '
        Me.cmdCheckForBeta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCheckForBeta.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCheckForBeta.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCheckForBeta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCheckForBeta.Location = New System.Drawing.Point(161, 372)
        Me.cmdCheckForBeta.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmdCheckForBeta.Name = "cmdCheckForBeta"
        Me.cmdCheckForBeta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCheckForBeta.Size = New System.Drawing.Size(86, 49)
        Me.cmdCheckForBeta.TabIndex = 8
        Me.cmdCheckForBeta.Text = "Check for Beta"
        Me.cmdCheckForBeta.UseVisualStyleBackColor = True
        '
        'cmdViewLog
        '
        Me.cmdViewLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdViewLog.Location = New System.Drawing.Point(251, 372)
        Me.cmdViewLog.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmdViewLog.Name = "cmdViewLog"
        Me.cmdViewLog.Size = New System.Drawing.Size(83, 49)
        Me.cmdViewLog.TabIndex = 10
        Me.cmdViewLog.Text = "View Log"
        Me.cmdViewLog.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(432, 429)
        Me.Controls.Add(Me.cmdViewLog)
        Me.Controls.Add(Me.cmdCheckForBeta)
        Me.Controls.Add(Me.cmdCheckForUpdate)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 24)
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        CType(Me._imgPreview_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._imgPreview_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdBrowseOther As System.Windows.Forms.Button
    Public WithEvents cmdCheckForBeta As System.Windows.Forms.Button
    Friend WithEvents cmdViewLog As System.Windows.Forms.Button
#End Region
End Class
