<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.groupDelimiter = New System.Windows.Forms.GroupBox()
		Me.radioDelimDash = New System.Windows.Forms.RadioButton()
		Me.radioDelimUnder = New System.Windows.Forms.RadioButton()
		Me.radioDelimSpace = New System.Windows.Forms.RadioButton()
		Me.groupDigits = New System.Windows.Forms.GroupBox()
		Me.radioDigits3 = New System.Windows.Forms.RadioButton()
		Me.radioDigits2 = New System.Windows.Forms.RadioButton()
		Me.btnOk = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.ctrlToolTip = New System.Windows.Forms.ToolTip(Me.components)
		Me.chkNumeric = New System.Windows.Forms.CheckBox()
		Me.txtPrefix = New System.Windows.Forms.TextBox()
		Me.grpPlaylist = New System.Windows.Forms.GroupBox()
		Me.chkFullPath = New System.Windows.Forms.CheckBox()
		Me.btnBrowse = New System.Windows.Forms.Button()
		Me.txtPlaylist = New System.Windows.Forms.TextBox()
		Me.lblPlaylist = New System.Windows.Forms.Label()
		Me.grpPrefix = New System.Windows.Forms.GroupBox()
		Me.lblPrefix = New System.Windows.Forms.Label()
		Me.lblExample = New System.Windows.Forms.Label()
		Me.sfdPlaylist = New System.Windows.Forms.SaveFileDialog()
		Me.groupDelimiter.SuspendLayout()
		Me.groupDigits.SuspendLayout()
		Me.grpPlaylist.SuspendLayout()
		Me.grpPrefix.SuspendLayout()
		Me.SuspendLayout()
		'
		'groupDelimiter
		'
		Me.groupDelimiter.Controls.Add(Me.radioDelimDash)
		Me.groupDelimiter.Controls.Add(Me.radioDelimUnder)
		Me.groupDelimiter.Controls.Add(Me.radioDelimSpace)
		Me.groupDelimiter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.groupDelimiter.Location = New System.Drawing.Point(176, 16)
		Me.groupDelimiter.Name = "groupDelimiter"
		Me.groupDelimiter.Size = New System.Drawing.Size(160, 104)
		Me.groupDelimiter.TabIndex = 2
		Me.groupDelimiter.TabStop = False
		Me.groupDelimiter.Text = "De&limiter:"
		Me.ctrlToolTip.SetToolTip(Me.groupDelimiter, "delimiter to use between number and filename")
		'
		'radioDelimDash
		'
		Me.radioDelimDash.AutoSize = True
		Me.radioDelimDash.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.radioDelimDash.Location = New System.Drawing.Point(16, 72)
		Me.radioDelimDash.Name = "radioDelimDash"
		Me.radioDelimDash.Size = New System.Drawing.Size(73, 20)
		Me.radioDelimDash.TabIndex = 2
		Me.radioDelimDash.Text = "Dash (-)"
		Me.radioDelimDash.UseVisualStyleBackColor = True
		'
		'radioDelimUnder
		'
		Me.radioDelimUnder.AutoSize = True
		Me.radioDelimUnder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.radioDelimUnder.Location = New System.Drawing.Point(16, 48)
		Me.radioDelimUnder.Name = "radioDelimUnder"
		Me.radioDelimUnder.Size = New System.Drawing.Size(115, 20)
		Me.radioDelimUnder.TabIndex = 1
		Me.radioDelimUnder.Text = "Underscore (_)"
		Me.radioDelimUnder.UseVisualStyleBackColor = True
		'
		'radioDelimSpace
		'
		Me.radioDelimSpace.AutoSize = True
		Me.radioDelimSpace.Checked = True
		Me.radioDelimSpace.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.radioDelimSpace.Location = New System.Drawing.Point(16, 24)
		Me.radioDelimSpace.Name = "radioDelimSpace"
		Me.radioDelimSpace.Size = New System.Drawing.Size(80, 20)
		Me.radioDelimSpace.TabIndex = 0
		Me.radioDelimSpace.TabStop = True
		Me.radioDelimSpace.Text = "Space ( )"
		Me.radioDelimSpace.UseVisualStyleBackColor = True
		'
		'groupDigits
		'
		Me.groupDigits.Controls.Add(Me.radioDigits3)
		Me.groupDigits.Controls.Add(Me.radioDigits2)
		Me.groupDigits.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.groupDigits.Location = New System.Drawing.Point(16, 16)
		Me.groupDigits.Name = "groupDigits"
		Me.groupDigits.Size = New System.Drawing.Size(144, 80)
		Me.groupDigits.TabIndex = 0
		Me.groupDigits.TabStop = False
		Me.groupDigits.Text = "&Digits:"
		Me.ctrlToolTip.SetToolTip(Me.groupDigits, "number of digits in number")
		'
		'radioDigits3
		'
		Me.radioDigits3.AutoSize = True
		Me.radioDigits3.Checked = True
		Me.radioDigits3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.radioDigits3.Location = New System.Drawing.Point(16, 48)
		Me.radioDigits3.Name = "radioDigits3"
		Me.radioDigits3.Size = New System.Drawing.Size(100, 20)
		Me.radioDigits3.TabIndex = 1
		Me.radioDigits3.TabStop = True
		Me.radioDigits3.Text = "3 digits (000)"
		Me.radioDigits3.UseVisualStyleBackColor = True
		'
		'radioDigits2
		'
		Me.radioDigits2.AutoSize = True
		Me.radioDigits2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.radioDigits2.Location = New System.Drawing.Point(16, 24)
		Me.radioDigits2.Name = "radioDigits2"
		Me.radioDigits2.Size = New System.Drawing.Size(93, 20)
		Me.radioDigits2.TabIndex = 0
		Me.radioDigits2.Text = "2 digits (00)"
		Me.radioDigits2.UseVisualStyleBackColor = True
		'
		'btnOk
		'
		Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOk.Location = New System.Drawing.Point(352, 24)
		Me.btnOk.Margin = New System.Windows.Forms.Padding(4)
		Me.btnOk.Name = "btnOk"
		Me.btnOk.Size = New System.Drawing.Size(80, 28)
		Me.btnOk.TabIndex = 3
		Me.btnOk.Text = "&OK"
		Me.ctrlToolTip.SetToolTip(Me.btnOk, "save changes and close dialog")
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(352, 64)
		Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(80, 28)
		Me.btnCancel.TabIndex = 4
		Me.btnCancel.Text = "&Cancel"
		Me.ctrlToolTip.SetToolTip(Me.btnCancel, "cancel and don't save changes")
		'
		'chkNumeric
		'
		Me.chkNumeric.AutoSize = True
		Me.chkNumeric.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkNumeric.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkNumeric.Location = New System.Drawing.Point(12, 24)
		Me.chkNumeric.Name = "chkNumeric"
		Me.chkNumeric.Size = New System.Drawing.Size(130, 20)
		Me.chkNumeric.TabIndex = 2
		Me.chkNumeric.Text = "# before number: "
		Me.ctrlToolTip.SetToolTip(Me.chkNumeric, "add # before number")
		Me.chkNumeric.UseVisualStyleBackColor = True
		'
		'txtPrefix
		'
		Me.txtPrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPrefix.Location = New System.Drawing.Point(120, 54)
		Me.txtPrefix.Name = "txtPrefix"
		Me.txtPrefix.Size = New System.Drawing.Size(192, 22)
		Me.txtPrefix.TabIndex = 7
		Me.ctrlToolTip.SetToolTip(Me.txtPrefix, "optional value to insert after number before filename")
		'
		'grpPlaylist
		'
		Me.grpPlaylist.Controls.Add(Me.chkFullPath)
		Me.grpPlaylist.Controls.Add(Me.btnBrowse)
		Me.grpPlaylist.Controls.Add(Me.txtPlaylist)
		Me.grpPlaylist.Controls.Add(Me.lblPlaylist)
		Me.grpPlaylist.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpPlaylist.Location = New System.Drawing.Point(16, 264)
		Me.grpPlaylist.Name = "grpPlaylist"
		Me.grpPlaylist.Size = New System.Drawing.Size(416, 96)
		Me.grpPlaylist.TabIndex = 8
		Me.grpPlaylist.TabStop = False
		Me.grpPlaylist.Text = "Playlist file:"
		Me.ctrlToolTip.SetToolTip(Me.grpPlaylist, "settings for generating plyalist file (NOT the playlist used for sorting)")
		'
		'chkFullPath
		'
		Me.chkFullPath.AutoSize = True
		Me.chkFullPath.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkFullPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkFullPath.Location = New System.Drawing.Point(8, 58)
		Me.chkFullPath.Name = "chkFullPath"
		Me.chkFullPath.Size = New System.Drawing.Size(229, 20)
		Me.chkFullPath.TabIndex = 3
		Me.chkFullPath.Text = "Add f&ull path to filename in playlist:"
		Me.ctrlToolTip.SetToolTip(Me.chkFullPath, "add full path to filenames in generated playlist")
		Me.chkFullPath.UseVisualStyleBackColor = True
		'
		'btnBrowse
		'
		Me.btnBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnBrowse.Location = New System.Drawing.Point(328, 56)
		Me.btnBrowse.Name = "btnBrowse"
		Me.btnBrowse.Size = New System.Drawing.Size(80, 28)
		Me.btnBrowse.TabIndex = 2
		Me.btnBrowse.Text = "&Browse"
		Me.ctrlToolTip.SetToolTip(Me.btnBrowse, "browse for folder for playlist file")
		Me.btnBrowse.UseVisualStyleBackColor = True
		'
		'txtPlaylist
		'
		Me.txtPlaylist.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPlaylist.Location = New System.Drawing.Point(88, 27)
		Me.txtPlaylist.Name = "txtPlaylist"
		Me.txtPlaylist.Size = New System.Drawing.Size(320, 22)
		Me.txtPlaylist.TabIndex = 1
		Me.ctrlToolTip.SetToolTip(Me.txtPlaylist, "folder and filename used for generating a playlist file")
		'
		'lblPlaylist
		'
		Me.lblPlaylist.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPlaylist.Location = New System.Drawing.Point(8, 30)
		Me.lblPlaylist.Name = "lblPlaylist"
		Me.lblPlaylist.Size = New System.Drawing.Size(80, 16)
		Me.lblPlaylist.TabIndex = 0
		Me.lblPlaylist.Text = "&Filename:"
		'
		'grpPrefix
		'
		Me.grpPrefix.Controls.Add(Me.txtPrefix)
		Me.grpPrefix.Controls.Add(Me.lblPrefix)
		Me.grpPrefix.Controls.Add(Me.chkNumeric)
		Me.grpPrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpPrefix.Location = New System.Drawing.Point(16, 128)
		Me.grpPrefix.Name = "grpPrefix"
		Me.grpPrefix.Size = New System.Drawing.Size(320, 88)
		Me.grpPrefix.TabIndex = 6
		Me.grpPrefix.TabStop = False
		Me.grpPrefix.Text = "Prefix:"
		'
		'lblPrefix
		'
		Me.lblPrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPrefix.Location = New System.Drawing.Point(12, 56)
		Me.lblPrefix.Name = "lblPrefix"
		Me.lblPrefix.Size = New System.Drawing.Size(108, 24)
		Me.lblPrefix.TabIndex = 6
		Me.lblPrefix.Text = "Optional &prefix:"
		'
		'lblExample
		'
		Me.lblExample.Location = New System.Drawing.Point(16, 224)
		Me.lblExample.Name = "lblExample"
		Me.lblExample.Size = New System.Drawing.Size(336, 24)
		Me.lblExample.TabIndex = 7
		Me.lblExample.Text = "<example>"
		'
		'sfdPlaylist
		'
		Me.sfdPlaylist.DefaultExt = "txt"
		Me.sfdPlaylist.Title = "Select folder and filename for playlist file:"
		Me.sfdPlaylist.ValidateNames = False
		'
		'dlgSettings
		'
		Me.AcceptButton = Me.btnOk
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(448, 374)
		Me.Controls.Add(Me.grpPlaylist)
		Me.Controls.Add(Me.lblExample)
		Me.Controls.Add(Me.grpPrefix)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOk)
		Me.Controls.Add(Me.groupDelimiter)
		Me.Controls.Add(Me.groupDigits)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "dlgSettings"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Filename Settings"
		Me.groupDelimiter.ResumeLayout(False)
		Me.groupDelimiter.PerformLayout()
		Me.groupDigits.ResumeLayout(False)
		Me.groupDigits.PerformLayout()
		Me.grpPlaylist.ResumeLayout(False)
		Me.grpPlaylist.PerformLayout()
		Me.grpPrefix.ResumeLayout(False)
		Me.grpPrefix.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents groupDelimiter As System.Windows.Forms.GroupBox
	Friend WithEvents radioDelimDash As System.Windows.Forms.RadioButton
	Friend WithEvents radioDelimUnder As System.Windows.Forms.RadioButton
	Friend WithEvents radioDelimSpace As System.Windows.Forms.RadioButton
	Friend WithEvents groupDigits As System.Windows.Forms.GroupBox
	Friend WithEvents radioDigits3 As System.Windows.Forms.RadioButton
	Friend WithEvents radioDigits2 As System.Windows.Forms.RadioButton
	Friend WithEvents btnOk As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents ctrlToolTip As System.Windows.Forms.ToolTip
	Friend WithEvents grpPrefix As System.Windows.Forms.GroupBox
	Friend WithEvents txtPrefix As System.Windows.Forms.TextBox
	Friend WithEvents lblPrefix As System.Windows.Forms.Label
	Friend WithEvents chkNumeric As System.Windows.Forms.CheckBox
	Friend WithEvents lblExample As System.Windows.Forms.Label
	Friend WithEvents grpPlaylist As System.Windows.Forms.GroupBox
	Friend WithEvents lblPlaylist As System.Windows.Forms.Label
	Friend WithEvents btnBrowse As System.Windows.Forms.Button
	Friend WithEvents txtPlaylist As System.Windows.Forms.TextBox
	Friend WithEvents sfdPlaylist As System.Windows.Forms.SaveFileDialog
	Friend WithEvents chkFullPath As System.Windows.Forms.CheckBox
End Class
