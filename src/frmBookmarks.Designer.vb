<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmBookmarks
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents cmdJump As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents lstBM As System.Windows.Forms.ListBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdJump = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.lstBM = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'cmdJump
        '
        Me.cmdJump.BackColor = System.Drawing.SystemColors.Control
        Me.cmdJump.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdJump.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdJump.Location = New System.Drawing.Point(146, 15)
        Me.cmdJump.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdJump.Name = "cmdJump"
        Me.cmdJump.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdJump.Size = New System.Drawing.Size(98, 62)
        Me.cmdJump.TabIndex = 3
        Me.cmdJump.Text = "Jump to Selected"
        Me.cmdJump.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(146, 145)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(98, 34)
        Me.cmdExit.TabIndex = 2
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Location = New System.Drawing.Point(146, 81)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(98, 50)
        Me.cmdDelete.TabIndex = 1
        Me.cmdDelete.Text = "Delete Selected"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'lstBM
        '
        Me.lstBM.BackColor = System.Drawing.SystemColors.Window
        Me.lstBM.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstBM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstBM.ItemHeight = 20
        Me.lstBM.Location = New System.Drawing.Point(10, 15)
        Me.lstBM.Margin = New System.Windows.Forms.Padding(2)
        Me.lstBM.Name = "lstBM"
        Me.lstBM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstBM.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstBM.Size = New System.Drawing.Size(132, 164)
        Me.lstBM.Sorted = False
        Me.lstBM.TabIndex = 0
        '
        'frmBookmarks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(255, 197)
        Me.Controls.Add(Me.cmdJump)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.lstBM)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 25)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.Name = "frmBookmarks"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Bookmarks"
        Me.ResumeLayout(False)

    End Sub
End Class
