<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPickFont
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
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
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdApply = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmbFontSize = New System.Windows.Forms.ComboBox
		Me.cmbFontName = New System.Windows.Forms.ComboBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.cmdApply.BackColor = System.Drawing.SystemColors.Control
		Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdApply.Location = New System.Drawing.Point(112, 88)
		Me.cmdApply.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.cmdApply.Name = "cmdApply"
		Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdApply.Size = New System.Drawing.Size(70, 30)
		Me.cmdApply.TabIndex = 5
		Me.cmdApply.Text = "Apply"
		Me.cmdApply.UseVisualStyleBackColor = True
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(210, 88)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(70, 30)
		Me.cmdOK.TabIndex = 4
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = True
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(13, 88)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(70, 30)
		Me.cmdCancel.TabIndex = 3
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = True
		Me.cmbFontSize.BackColor = System.Drawing.SystemColors.Window
		Me.cmbFontSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFontSize.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbFontSize.Location = New System.Drawing.Point(198, 25)
		Me.cmbFontSize.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.cmbFontSize.Name = "cmbFontSize"
		Me.cmbFontSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbFontSize.Size = New System.Drawing.Size(65, 31)
		Me.cmbFontSize.TabIndex = 1
		Me.cmbFontName.BackColor = System.Drawing.SystemColors.Window
		Me.cmbFontName.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbFontName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFontName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbFontName.Location = New System.Drawing.Point(65, 25)
		Me.cmbFontName.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.cmbFontName.Name = "cmbFontName"
		Me.cmbFontName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbFontName.Size = New System.Drawing.Size(128, 31)
		Me.cmbFontName.TabIndex = 0
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(11, 28)
		Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(50, 28)
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "Font:"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 23.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(289, 124)
		Me.Controls.Add(cmdApply)
		Me.Controls.Add(cmdOK)
		Me.Controls.Add(cmdCancel)
		Me.Controls.Add(cmbFontSize)
		Me.Controls.Add(cmbFontName)
		Me.Controls.Add(Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Segoe UI", 10!)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(4, 28)
		Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmPickFont"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "Choose Font"
		Me.ResumeLayout(False)
	End Sub
	Public WithEvents cmdApply As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmbFontSize As System.Windows.Forms.ComboBox
	Public WithEvents cmbFontName As System.Windows.Forms.ComboBox
	Public WithEvents Label1 As System.Windows.Forms.Label
#End Region 
End Class
