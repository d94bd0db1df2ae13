<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.lblSourceFolder = New System.Windows.Forms.Label()
        Me.txtSourceFolder = New System.Windows.Forms.TextBox()
        Me.lblDestFolder = New System.Windows.Forms.Label()
        Me.txtDestFolder = New System.Windows.Forms.TextBox()
        Me.chkDestSame = New System.Windows.Forms.CheckBox()
        Me.btnSourceBrowse = New System.Windows.Forms.Button()
        Me.btnDestBrowse = New System.Windows.Forms.Button()
        Me.lblPLaylist = New System.Windows.Forms.Label()
        Me.txtPlaylist = New System.Windows.Forms.TextBox()
        Me.btnPlaylistBrowse = New System.Windows.Forms.Button()
        Me.ofdBrowse = New System.Windows.Forms.OpenFileDialog()
        Me.ctrlToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.radioPlaylist = New System.Windows.Forms.RadioButton()
        Me.radioDate = New System.Windows.Forms.RadioButton()
        Me.radioTrack = New System.Windows.Forms.RadioButton()
        Me.lstSourceFiles = New System.Windows.Forms.ListView()
        Me.lstDestFiles = New System.Windows.Forms.ListBox()
        Me.btnRename = New System.Windows.Forms.Button()
        Me.radioAlpha = New System.Windows.Forms.RadioButton()
        Me.chkValidTag = New System.Windows.Forms.CheckBox()
        Me.lblFileInfo = New System.Windows.Forms.Label()
        Me.chkRemoveTrack = New System.Windows.Forms.CheckBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SourceFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DestinationFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlaylistFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FunctionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshSourceFilesListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakePlaylistFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpRename = New System.Windows.Forms.GroupBox()
        Me.lblSourceFiles = New System.Windows.Forms.Label()
        Me.tmrDestUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.lblDestFiles = New System.Windows.Forms.Label()
        Me.lblSourceNumFiles = New System.Windows.Forms.Label()
        Me.lblDestNumFiles = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.fbdDestination = New System.Windows.Forms.FolderBrowserDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.grpRename.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSourceFolder
        '
        Me.lblSourceFolder.Location = New System.Drawing.Point(16, 39)
        Me.lblSourceFolder.Name = "lblSourceFolder"
        Me.lblSourceFolder.Size = New System.Drawing.Size(152, 24)
        Me.lblSourceFolder.TabIndex = 0
        Me.lblSourceFolder.Text = "&Source Folder:"
        '
        'txtSourceFolder
        '
        Me.txtSourceFolder.Location = New System.Drawing.Point(168, 38)
        Me.txtSourceFolder.Name = "txtSourceFolder"
        Me.txtSourceFolder.Size = New System.Drawing.Size(320, 22)
        Me.txtSourceFolder.TabIndex = 1
        Me.ctrlToolTip.SetToolTip(Me.txtSourceFolder, "folder with media-files to be renamed")
        '
        'lblDestFolder
        '
        Me.lblDestFolder.Location = New System.Drawing.Point(16, 73)
        Me.lblDestFolder.Name = "lblDestFolder"
        Me.lblDestFolder.Size = New System.Drawing.Size(152, 24)
        Me.lblDestFolder.TabIndex = 3
        Me.lblDestFolder.Text = "&Destination Folder:"
        '
        'txtDestFolder
        '
        Me.txtDestFolder.Enabled = False
        Me.txtDestFolder.Location = New System.Drawing.Point(168, 72)
        Me.txtDestFolder.Name = "txtDestFolder"
        Me.txtDestFolder.Size = New System.Drawing.Size(320, 22)
        Me.txtDestFolder.TabIndex = 4
        Me.ctrlToolTip.SetToolTip(Me.txtDestFolder, "folder where renamed media-files will be saved")
        '
        'chkDestSame
        '
        Me.chkDestSame.AutoSize = True
        Me.chkDestSame.Checked = True
        Me.chkDestSame.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDestSame.Location = New System.Drawing.Point(168, 100)
        Me.chkDestSame.Name = "chkDestSame"
        Me.chkDestSame.Size = New System.Drawing.Size(186, 20)
        Me.chkDestSame.TabIndex = 6
        Me.chkDestSame.Text = "Same &as destination folder"
        Me.ctrlToolTip.SetToolTip(Me.chkDestSame, "use same folder for source/destination files, i.e. rename original files")
        Me.chkDestSame.UseVisualStyleBackColor = True
        '
        'btnSourceBrowse
        '
        Me.btnSourceBrowse.Location = New System.Drawing.Point(496, 37)
        Me.btnSourceBrowse.Name = "btnSourceBrowse"
        Me.btnSourceBrowse.Size = New System.Drawing.Size(80, 28)
        Me.btnSourceBrowse.TabIndex = 2
        Me.btnSourceBrowse.Text = "&Browse"
        Me.ctrlToolTip.SetToolTip(Me.btnSourceBrowse, "browse for folder with media-files")
        Me.btnSourceBrowse.UseVisualStyleBackColor = True
        '
        'btnDestBrowse
        '
        Me.btnDestBrowse.Location = New System.Drawing.Point(496, 71)
        Me.btnDestBrowse.Name = "btnDestBrowse"
        Me.btnDestBrowse.Size = New System.Drawing.Size(80, 28)
        Me.btnDestBrowse.TabIndex = 5
        Me.btnDestBrowse.Text = "Br&owse"
        Me.ctrlToolTip.SetToolTip(Me.btnDestBrowse, "browse for folder to saved renamed media-files")
        Me.btnDestBrowse.UseVisualStyleBackColor = True
        '
        'lblPLaylist
        '
        Me.lblPLaylist.Location = New System.Drawing.Point(16, 133)
        Me.lblPLaylist.Name = "lblPLaylist"
        Me.lblPLaylist.Size = New System.Drawing.Size(152, 24)
        Me.lblPLaylist.TabIndex = 7
        Me.lblPLaylist.Text = "&Playlist File:"
        '
        'txtPlaylist
        '
        Me.txtPlaylist.Location = New System.Drawing.Point(168, 132)
        Me.txtPlaylist.Name = "txtPlaylist"
        Me.txtPlaylist.Size = New System.Drawing.Size(320, 22)
        Me.txtPlaylist.TabIndex = 8
        Me.ctrlToolTip.SetToolTip(Me.txtPlaylist, "name of playlst-file to use for renaming media-files")
        '
        'btnPlaylistBrowse
        '
        Me.btnPlaylistBrowse.Location = New System.Drawing.Point(496, 131)
        Me.btnPlaylistBrowse.Name = "btnPlaylistBrowse"
        Me.btnPlaylistBrowse.Size = New System.Drawing.Size(80, 28)
        Me.btnPlaylistBrowse.TabIndex = 9
        Me.btnPlaylistBrowse.Text = "Bro&wse"
        Me.ctrlToolTip.SetToolTip(Me.btnPlaylistBrowse, "browse for playlist-file")
        Me.btnPlaylistBrowse.UseVisualStyleBackColor = True
        '
        'radioPlaylist
        '
        Me.radioPlaylist.AutoSize = True
        Me.radioPlaylist.Checked = True
        Me.radioPlaylist.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioPlaylist.Location = New System.Drawing.Point(16, 24)
        Me.radioPlaylist.Name = "radioPlaylist"
        Me.radioPlaylist.Size = New System.Drawing.Size(89, 20)
        Me.radioPlaylist.TabIndex = 0
        Me.radioPlaylist.TabStop = True
        Me.radioPlaylist.Text = "Playlist file"
        Me.ctrlToolTip.SetToolTip(Me.radioPlaylist, "sort files according to playlist-file (ignores files not in playlist)")
        Me.radioPlaylist.UseVisualStyleBackColor = True
        '
        'radioDate
        '
        Me.radioDate.AutoSize = True
        Me.radioDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioDate.Location = New System.Drawing.Point(16, 120)
        Me.radioDate.Name = "radioDate"
        Me.radioDate.Size = New System.Drawing.Size(115, 20)
        Me.radioDate.TabIndex = 4
        Me.radioDate.Text = "Date and Time"
        Me.ctrlToolTip.SetToolTip(Me.radioDate, "sort files according to creation date/time")
        Me.radioDate.UseVisualStyleBackColor = True
        '
        'radioTrack
        '
        Me.radioTrack.AutoSize = True
        Me.radioTrack.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioTrack.Location = New System.Drawing.Point(16, 48)
        Me.radioTrack.Name = "radioTrack"
        Me.radioTrack.Size = New System.Drawing.Size(223, 20)
        Me.radioTrack.TabIndex = 1
        Me.radioTrack.Text = "Track-number in tag (mp3 + wma)"
        Me.ctrlToolTip.SetToolTip(Me.radioTrack, "sort files according to track-information in tag (only mp3 and wma files)")
        Me.radioTrack.UseVisualStyleBackColor = True
        '
        'lstSourceFiles
        '
        Me.lstSourceFiles.CheckBoxes = True
        Me.lstSourceFiles.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstSourceFiles.Location = New System.Drawing.Point(16, 216)
        Me.lstSourceFiles.MultiSelect = False
        Me.lstSourceFiles.Name = "lstSourceFiles"
        Me.lstSourceFiles.Size = New System.Drawing.Size(416, 292)
        Me.lstSourceFiles.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstSourceFiles.TabIndex = 12
        Me.ctrlToolTip.SetToolTip(Me.lstSourceFiles, "list of files in source-folder")
        Me.lstSourceFiles.UseCompatibleStateImageBehavior = False
        Me.lstSourceFiles.View = System.Windows.Forms.View.List
        '
        'lstDestFiles
        '
        Me.lstDestFiles.FormattingEnabled = True
        Me.lstDestFiles.ItemHeight = 16
        Me.lstDestFiles.Location = New System.Drawing.Point(448, 216)
        Me.lstDestFiles.Name = "lstDestFiles"
        Me.lstDestFiles.Size = New System.Drawing.Size(416, 292)
        Me.lstDestFiles.TabIndex = 15
        Me.ctrlToolTip.SetToolTip(Me.lstDestFiles, "list of files sorted according to settings")
        '
        'btnRename
        '
        Me.btnRename.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRename.Location = New System.Drawing.Point(704, 528)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(152, 48)
        Me.btnRename.TabIndex = 21
        Me.btnRename.Text = "Rename Files"
        Me.ctrlToolTip.SetToolTip(Me.btnRename, "rename files by adding number according to sorted list above")
        Me.btnRename.UseVisualStyleBackColor = True
        '
        'radioAlpha
        '
        Me.radioAlpha.AutoSize = True
        Me.radioAlpha.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioAlpha.Location = New System.Drawing.Point(16, 96)
        Me.radioAlpha.Name = "radioAlpha"
        Me.radioAlpha.Size = New System.Drawing.Size(111, 20)
        Me.radioAlpha.TabIndex = 3
        Me.radioAlpha.Text = "Alphabetically"
        Me.ctrlToolTip.SetToolTip(Me.radioAlpha, "sort files according to filename")
        Me.radioAlpha.UseVisualStyleBackColor = True
        '
        'chkValidTag
        '
        Me.chkValidTag.AutoSize = True
        Me.chkValidTag.Checked = True
        Me.chkValidTag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkValidTag.Enabled = False
        Me.chkValidTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkValidTag.Location = New System.Drawing.Point(32, 72)
        Me.chkValidTag.Name = "chkValidTag"
        Me.chkValidTag.Size = New System.Drawing.Size(184, 20)
        Me.chkValidTag.TabIndex = 2
        Me.chkValidTag.Text = "only files with track number"
        Me.ctrlToolTip.SetToolTip(Me.chkValidTag, "ignore files without a valid tag with track number")
        Me.chkValidTag.UseVisualStyleBackColor = True
        '
        'lblFileInfo
        '
        Me.lblFileInfo.Location = New System.Drawing.Point(16, 536)
        Me.lblFileInfo.Name = "lblFileInfo"
        Me.lblFileInfo.Size = New System.Drawing.Size(416, 136)
        Me.lblFileInfo.TabIndex = 17
        Me.lblFileInfo.Text = "<FileInfo>"
        Me.ctrlToolTip.SetToolTip(Me.lblFileInfo, "file information for selected file")
        '
        'chkRemoveTrack
        '
        Me.chkRemoveTrack.AutoSize = True
        Me.chkRemoveTrack.Location = New System.Drawing.Point(456, 540)
        Me.chkRemoveTrack.Name = "chkRemoveTrack"
        Me.chkRemoveTrack.Size = New System.Drawing.Size(211, 20)
        Me.chkRemoveTrack.TabIndex = 19
        Me.chkRemoveTrack.Text = "Remove e&xisting index-number"
        Me.ctrlToolTip.SetToolTip(Me.chkRemoveTrack, "remove existing index-number (if any) in front of filename")
        Me.chkRemoveTrack.UseVisualStyleBackColor = True
        Me.chkRemoveTrack.Visible = False
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(352, 186)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(80, 28)
        Me.btnRefresh.TabIndex = 13
        Me.btnRefresh.Text = "&Refresh"
        Me.ctrlToolTip.SetToolTip(Me.btnRefresh, "refresh source and destionation files lists")
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.FunctionToolStripMenuItem, Me.SetupToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(879, 24)
        Me.MenuStrip1.TabIndex = 22
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SourceFolderToolStripMenuItem, Me.DestinationFolderToolStripMenuItem, Me.PlaylistFileToolStripMenuItem, Me.ToolStripSeparator1, Me.AboutToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'SourceFolderToolStripMenuItem
        '
        Me.SourceFolderToolStripMenuItem.Name = "SourceFolderToolStripMenuItem"
        Me.SourceFolderToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.SourceFolderToolStripMenuItem.Text = "&Source folder ..."
        '
        'DestinationFolderToolStripMenuItem
        '
        Me.DestinationFolderToolStripMenuItem.Enabled = False
        Me.DestinationFolderToolStripMenuItem.Name = "DestinationFolderToolStripMenuItem"
        Me.DestinationFolderToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.DestinationFolderToolStripMenuItem.Text = "&Destination folder ..."
        '
        'PlaylistFileToolStripMenuItem
        '
        Me.PlaylistFileToolStripMenuItem.Name = "PlaylistFileToolStripMenuItem"
        Me.PlaylistFileToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.PlaylistFileToolStripMenuItem.Text = "&Playlist file ..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(189, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.AboutToolStripMenuItem.Text = "&About"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'FunctionToolStripMenuItem
        '
        Me.FunctionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshSourceFilesListToolStripMenuItem, Me.MakePlaylistFileToolStripMenuItem})
        Me.FunctionToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FunctionToolStripMenuItem.Name = "FunctionToolStripMenuItem"
        Me.FunctionToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.FunctionToolStripMenuItem.Text = "F&unction"
        '
        'RefreshSourceFilesListToolStripMenuItem
        '
        Me.RefreshSourceFilesListToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefreshSourceFilesListToolStripMenuItem.Name = "RefreshSourceFilesListToolStripMenuItem"
        Me.RefreshSourceFilesListToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.RefreshSourceFilesListToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.RefreshSourceFilesListToolStripMenuItem.Text = "&Refresh files lists"
        '
        'MakePlaylistFileToolStripMenuItem
        '
        Me.MakePlaylistFileToolStripMenuItem.Name = "MakePlaylistFileToolStripMenuItem"
        Me.MakePlaylistFileToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.MakePlaylistFileToolStripMenuItem.Text = "Make playlist file ..."
        '
        'SetupToolStripMenuItem
        '
        Me.SetupToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetupToolStripMenuItem.Name = "SetupToolStripMenuItem"
        Me.SetupToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.SetupToolStripMenuItem.Text = "S&etup"
        '
        'grpRename
        '
        Me.grpRename.Controls.Add(Me.chkValidTag)
        Me.grpRename.Controls.Add(Me.radioAlpha)
        Me.grpRename.Controls.Add(Me.radioPlaylist)
        Me.grpRename.Controls.Add(Me.radioDate)
        Me.grpRename.Controls.Add(Me.radioTrack)
        Me.grpRename.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpRename.Location = New System.Drawing.Point(592, 32)
        Me.grpRename.Name = "grpRename"
        Me.grpRename.Size = New System.Drawing.Size(272, 152)
        Me.grpRename.TabIndex = 10
        Me.grpRename.TabStop = False
        Me.grpRename.Text = "Re&name according to:"
        '
        'lblSourceFiles
        '
        Me.lblSourceFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSourceFiles.Location = New System.Drawing.Point(16, 192)
        Me.lblSourceFiles.Name = "lblSourceFiles"
        Me.lblSourceFiles.Size = New System.Drawing.Size(152, 24)
        Me.lblSourceFiles.TabIndex = 11
        Me.lblSourceFiles.Text = "Source Files:"
        '
        'tmrDestUpdate
        '
        Me.tmrDestUpdate.Interval = 2000
        '
        'lblDestFiles
        '
        Me.lblDestFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDestFiles.Location = New System.Drawing.Point(448, 192)
        Me.lblDestFiles.Name = "lblDestFiles"
        Me.lblDestFiles.Size = New System.Drawing.Size(152, 24)
        Me.lblDestFiles.TabIndex = 14
        Me.lblDestFiles.Text = "Destination Files:"
        '
        'lblSourceNumFiles
        '
        Me.lblSourceNumFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSourceNumFiles.Location = New System.Drawing.Point(16, 512)
        Me.lblSourceNumFiles.Name = "lblSourceNumFiles"
        Me.lblSourceNumFiles.Size = New System.Drawing.Size(416, 16)
        Me.lblSourceNumFiles.TabIndex = 16
        Me.lblSourceNumFiles.Text = "Number of files:"
        '
        'lblDestNumFiles
        '
        Me.lblDestNumFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDestNumFiles.Location = New System.Drawing.Point(448, 512)
        Me.lblDestNumFiles.Name = "lblDestNumFiles"
        Me.lblDestNumFiles.Size = New System.Drawing.Size(416, 16)
        Me.lblDestNumFiles.TabIndex = 18
        Me.lblDestNumFiles.Text = "Number of files:"
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(448, 584)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(416, 88)
        Me.lblMessage.TabIndex = 20
        Me.lblMessage.Text = "<Message>"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(879, 679)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.chkRemoveTrack)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblDestNumFiles)
        Me.Controls.Add(Me.lblSourceNumFiles)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.lblDestFiles)
        Me.Controls.Add(Me.lstDestFiles)
        Me.Controls.Add(Me.lblSourceFiles)
        Me.Controls.Add(Me.lblFileInfo)
        Me.Controls.Add(Me.lstSourceFiles)
        Me.Controls.Add(Me.grpRename)
        Me.Controls.Add(Me.btnPlaylistBrowse)
        Me.Controls.Add(Me.txtPlaylist)
        Me.Controls.Add(Me.lblPLaylist)
        Me.Controls.Add(Me.btnDestBrowse)
        Me.Controls.Add(Me.btnSourceBrowse)
        Me.Controls.Add(Me.chkDestSame)
        Me.Controls.Add(Me.txtDestFolder)
        Me.Controls.Add(Me.lblDestFolder)
        Me.Controls.Add(Me.txtSourceFolder)
        Me.Controls.Add(Me.lblSourceFolder)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "Media File Renamer"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.grpRename.ResumeLayout(False)
        Me.grpRename.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSourceFolder As System.Windows.Forms.Label
    Friend WithEvents txtSourceFolder As System.Windows.Forms.TextBox
    Friend WithEvents lblDestFolder As System.Windows.Forms.Label
    Friend WithEvents txtDestFolder As System.Windows.Forms.TextBox
    Friend WithEvents chkDestSame As System.Windows.Forms.CheckBox
    Friend WithEvents btnSourceBrowse As System.Windows.Forms.Button
    Friend WithEvents btnDestBrowse As System.Windows.Forms.Button
    Friend WithEvents lblPLaylist As System.Windows.Forms.Label
    Friend WithEvents txtPlaylist As System.Windows.Forms.TextBox
    Friend WithEvents btnPlaylistBrowse As System.Windows.Forms.Button
    Friend WithEvents ofdBrowse As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ctrlToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SourceFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DestinationFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlaylistFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpRename As System.Windows.Forms.GroupBox
    Friend WithEvents radioPlaylist As System.Windows.Forms.RadioButton
    Friend WithEvents radioDate As System.Windows.Forms.RadioButton
    Friend WithEvents radioTrack As System.Windows.Forms.RadioButton
    Friend WithEvents lstSourceFiles As System.Windows.Forms.ListView
    Friend WithEvents lblFileInfo As System.Windows.Forms.Label
    Friend WithEvents lblSourceFiles As System.Windows.Forms.Label
    Friend WithEvents lstDestFiles As System.Windows.Forms.ListBox
    Friend WithEvents tmrDestUpdate As System.Windows.Forms.Timer
    Friend WithEvents lblDestFiles As System.Windows.Forms.Label
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents radioAlpha As System.Windows.Forms.RadioButton
    Friend WithEvents FunctionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshSourceFilesListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkValidTag As System.Windows.Forms.CheckBox
    Friend WithEvents lblSourceNumFiles As System.Windows.Forms.Label
    Friend WithEvents lblDestNumFiles As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents chkRemoveTrack As System.Windows.Forms.CheckBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents fbdDestination As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents MakePlaylistFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
