' Lists the files of a source folder, builds new names that start with a running index number in a
' chosen order (playlist position, music-tag track number, name or last-write time), then renames
' the files in place or copies them under the new names to another folder. Settings are read from
' the current user's registry key on Load and written back on FormClosing. Changes to the source
' list reach PopulateDestList through a one-shot timer. PopulateDestList fills the parallel arrays
' arrFilenames and arrParams, sorts them and builds lstDestFiles. btnRename_Click and the playlist
' export then read those arrays and that list by index, so they depend on PopulateDestList having
' run after the last change.
Imports Microsoft.Win32
Imports System.IO

Public Class frmMain
    ''' <summary>
    ''' The full key name includes the hive, which is the form Registry.SetValue and GetValue
    ''' expect. Every setting is stored as text and parsed again in frmMain_Load.
    ''' </summary>
    Private Const RegistryPath As String = "HKEY_CURRENT_USER\Software\SyraRa.dk\MediaFileRenamer"
    ''' <summary>
    ''' PopulateDestList formats the index with two digits when this is 2 and with three digits for
    ''' any other value. It defaults to 3 when no registry value exists.
    ''' </summary>
    Private Digits As Integer
    Private Delimiter As String
    Private AddNumeric As Boolean
    Private Prefix As String
    ''' <summary>
    ''' arrFilenames and arrParams are parallel: the same index pairs a source file name with its
    ''' sort key, and the sort always swaps both together. After a sort, btnRename_Click pairs
    ''' arrFilenames(i) with lstDestFiles.Items(i).
    ''' </summary>
    Private arrFilenames() As String
    Private arrParams() As String
    ''' <summary>
    ''' This is set when any kept file name looks as if it already starts with an index number. It
    ''' controls whether chkRemoveTrack is shown and which confirmation btnRename_Click asks.
    ''' </summary>
    Private bHasNumber As Boolean
    ''' <summary>
    ''' This is the path written by the playlist export. It is separate from txtPlaylist, which is
    ''' only read to order the files.
    ''' </summary>
    Private PlaylistFile As String
    Private AddFullPath As Boolean

    ''' <summary>
    ''' The dialog is used only to pick a folder: any file in it is chosen and its directory is
    ''' kept. `txtSourceFolder.Text &gt; ""` is a string comparison that is true for any non-empty
    ''' text. ReturnExistingFolder trims the start folder to its nearest existing parent.
    ''' </summary>
    Private Sub btnSourceBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSourceBrowse.Click
        'Browse for source-folder
        ofdBrowse.InitialDirectory = ReturnExistingFolder(CStr(IIf(txtSourceFolder.Text > "", txtSourceFolder.Text, My.Computer.FileSystem.SpecialDirectories.MyDocuments)))
        ofdBrowse.Title = "Select a random file in the source-folder:"
        ofdBrowse.Filter = "Media files (*.jpg;*.mp3;*.wma)|*.jpg;*.mp3;*.wma|All files (*.*)|*.*"
        ' Requiring an existing file means GetDirectoryName returns a folder that exists.
        ofdBrowse.CheckFileExists = True
        If ofdBrowse.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtSourceFolder.Text = IO.Path.GetDirectoryName(ofdBrowse.FileName)
            ' The reload is forced because the chosen folder can equal the one already listed,
            ' which PopulateSourceList(False) would skip.
            PopulateSourceList(True)
        End If
    End Sub

    Private Sub txtSourceFolder_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSourceFolder.Enter
        'Select all text in textbox when entering texbox
        txtSourceFolder.SelectAll()
    End Sub

    Private Sub txtDestFolder_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDestFolder.Enter
        'Select all text in textbox when entering texbox
        txtDestFolder.SelectAll()
    End Sub

    Private Sub txtPlaylist_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlaylist.Enter
        'Select all text in textbox when entering texbox
        txtPlaylist.SelectAll()
    End Sub

    ''' <summary>
    ''' The dialog starts in the destination folder, or in the source folder when the destination
    ''' box is empty. Either is trimmed to an existing folder first.
    ''' </summary>
    Private Sub btnDestBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDestBrowse.Click
        'Browse for destination-folder
        fbdDestination.SelectedPath = ReturnExistingFolder(CStr(IIf(txtDestFolder.Text > "", txtDestFolder.Text, txtSourceFolder.Text)))
        If fbdDestination.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDestFolder.Text = fbdDestination.SelectedPath
        End If
    End Sub

    Private Sub btnPlaylistBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlaylistBrowse.Click
        'Browse for playlist-file
        If txtPlaylist.Text > "" Then
            ' Only the directory part of the current playlist path is used, walked up to a folder
            ' that exists.
            ofdBrowse.InitialDirectory = ReturnExistingFolder(IO.Path.GetDirectoryName(txtPlaylist.Text))
        Else
            ' In this branch the source folder text is used as it stands, without the
            ' ReturnExistingFolder step.
            ofdBrowse.InitialDirectory = CStr(IIf(txtSourceFolder.Text > "", txtSourceFolder.Text, My.Computer.FileSystem.SpecialDirectories.MyDocuments))
        End If
        ofdBrowse.Title = "Select playlist-file with order of files:"
        ofdBrowse.Filter = "Playlist files (*.m3u;*.pls)|*.m3u;*.pls|Text files (*.txt)|*.txt|All files (*.*)|*.*"
        ofdBrowse.CheckFileExists = True
        If ofdBrowse.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtPlaylist.Text = ofdBrowse.FileName
            ' Only playlist order reads txtPlaylist, so the other orders need no rebuild when the
            ' file changes.
            If radioPlaylist.Checked Then
                PopulateDestList()
            End If
        End If
    End Sub

    Private Sub chkDestSame_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDestSame.CheckedChanged
        'Disable destination textbox and browse button if destination-folder is same as source-folder
        'Disable copy to-file check, if source and destination-folder are identical
        If chkDestSame.Checked Then
            ' The copy keeps both boxes equal now; txtSourceFolder_TextChanged keeps them in step
            ' afterwards while the box is checked.
            txtDestFolder.Text = txtSourceFolder.Text
            btnRename.Text = "Rename files"
            ShowMessage("")
        Else
            btnRename.Text = "Copy and rename files"
            ShowMessage("Note that choosing a destination-folder different from source-folder, means that a copy of all files will be made in the destination-folder, and the source-files will not be renamed.", True)
        End If
        ' The destination box, button and menu item stay disabled whenever the destination follows
        ' the source. ControlState repeats this rule after renaming.
        txtDestFolder.Enabled = Not chkDestSame.Checked
        btnDestBrowse.Enabled = Not chkDestSame.Checked
        DestinationFolderToolStripMenuItem.Enabled = Not chkDestSame.Checked
    End Sub

    ''' <summary>
    ''' Only one sort radio can be checked, so exactly one of the four Sortorder writes below runs.
    ''' Registry.SetValue creates the key when it is missing.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Save settings in Registry
        Trace.WriteLine("MediaFileRenamer - Closing frmMain, saving settings in Registry")
        Registry.SetValue(RegistryPath, "Source Folder", txtSourceFolder.Text, Microsoft.Win32.RegistryValueKind.String)
        Registry.SetValue(RegistryPath, "Destination Folder", txtDestFolder.Text, Microsoft.Win32.RegistryValueKind.String)
        ' Boolean.ToString gives "True" or "False", which Convert.ToBoolean reads back on load.
        ' Passing a String without a value kind still stores a string value.
        Registry.SetValue(RegistryPath, "Destination Same", chkDestSame.Checked.ToString)
        Registry.SetValue(RegistryPath, "Playlist Sort File", txtPlaylist.Text, Microsoft.Win32.RegistryValueKind.String)
        Registry.SetValue(RegistryPath, "Playlist Generate File", PlaylistFile, Microsoft.Win32.RegistryValueKind.String)
        Registry.SetValue(RegistryPath, "Digits", Digits.ToString, Microsoft.Win32.RegistryValueKind.String)
        Registry.SetValue(RegistryPath, "Delimiter", Delimiter, Microsoft.Win32.RegistryValueKind.String)
        Registry.SetValue(RegistryPath, "Add Numeric", AddNumeric.ToString, Microsoft.Win32.RegistryValueKind.String)
        Registry.SetValue(RegistryPath, "Prefix", Prefix, Microsoft.Win32.RegistryValueKind.String)
        Registry.SetValue(RegistryPath, "Valid Tag", chkValidTag.Checked.ToString, Microsoft.Win32.RegistryValueKind.String)
        Registry.SetValue(RegistryPath, "Add FullPath", AddFullPath.ToString, Microsoft.Win32.RegistryValueKind.String)
        If radioPlaylist.Checked Then Registry.SetValue(RegistryPath, "Sortorder", "Playlist")
        If radioTrack.Checked Then Registry.SetValue(RegistryPath, "Sortorder", "Track")
        If radioAlpha.Checked Then Registry.SetValue(RegistryPath, "Sortorder", "Alpha")
        If radioDate.Checked Then Registry.SetValue(RegistryPath, "Sortorder", "Date")
    End Sub

    ''' <summary>
    ''' Every setting uses two GetValue calls: the first, with a Nothing default, detects whether
    ''' the value is missing and chooses the default; the second reads it. A value that fails to
    ''' parse throws into the Catch, which reports the error and stops the application.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Load frmMain
        'Populate folder/file textboxes with values from registry (if any)
        Dim FontSizeNormal As Integer
        Dim ScaleFactor As Single

        Trace.WriteLine("MediaFileRenamer - Loading frmMain  (Size " & Me.Width.ToString & "x" & Me.Height.ToString & ")")
        Try
            'Clear fileinfo and message-field
            lblFileInfo.Text = ""
            ShowMessage("")

            'Read values from Registry
            If Registry.GetValue(RegistryPath, "Source Folder", Nothing) Is Nothing Then
                txtSourceFolder.Text = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            Else
                txtSourceFolder.Text = CStr(Registry.GetValue(RegistryPath, "Source Folder", ""))
            End If
            If Registry.GetValue(RegistryPath, "Destination Folder", Nothing) Is Nothing Then
                txtDestFolder.Text = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            Else
                txtDestFolder.Text = CStr(Registry.GetValue(RegistryPath, "Destination Folder", ""))
            End If
            If Registry.GetValue(RegistryPath, "Destination Same", Nothing) Is Nothing Then
                chkDestSame.Checked = True
            Else
                chkDestSame.Checked = Convert.ToBoolean(Registry.GetValue(RegistryPath, "Destination Same", ""))
            End If
            If Registry.GetValue(RegistryPath, "Playlist Sort File", Nothing) Is Nothing Then
                txtPlaylist.Text = ""
            Else
                txtPlaylist.Text = CStr(Registry.GetValue(RegistryPath, "Playlist Sort File", ""))
            End If
            If Registry.GetValue(RegistryPath, "Playlist Generate File", Nothing) Is Nothing Then
                PlaylistFile = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "Playlist.m3u")
            Else
                PlaylistFile = CStr(Registry.GetValue(RegistryPath, "Playlist Generate File", ""))
            End If
            If My.Computer.Registry.GetValue(RegistryPath, "Digits", Nothing) Is Nothing Then
                Digits = 3
            Else
                ' Convert.ToInt16 throws on text that is not a number, which ends start-up through
                ' the Catch below.
                Digits = Convert.ToInt16(Registry.GetValue(RegistryPath, "Digits", ""))
            End If
            If My.Computer.Registry.GetValue(RegistryPath, "Delimiter", Nothing) Is Nothing Then
                Delimiter = " "
            Else
                Delimiter = CStr(Registry.GetValue(RegistryPath, "Delimiter", ""))
            End If
            If Registry.GetValue(RegistryPath, "Add Numeric", Nothing) Is Nothing Then
                AddNumeric = False
            Else
                AddNumeric = Convert.ToBoolean(Registry.GetValue(RegistryPath, "Add Numeric", ""))
            End If
            If Registry.GetValue(RegistryPath, "Prefix", Nothing) Is Nothing Then
                Prefix = ""
            Else
                Prefix = CStr(Registry.GetValue(RegistryPath, "Prefix", ""))
            End If
            If Registry.GetValue(RegistryPath, "Add FullPath", Nothing) Is Nothing Then
                AddFullPath = False
            Else
                AddFullPath = Convert.ToBoolean(Registry.GetValue(RegistryPath, "Add FullPath", ""))
            End If
            If Registry.GetValue(RegistryPath, "Sortorder", Nothing) Is Nothing Then
                radioPlaylist.Checked = True
            Else
                ' These are late-bound comparisons of the registry object with a string. A stored
                ' value matching none of the four leaves the radios in their designer state.
                If Registry.GetValue(RegistryPath, "Sortorder", "") = "Playlist" Then radioPlaylist.Checked = True
                If Registry.GetValue(RegistryPath, "Sortorder", "") = "Track" Then radioTrack.Checked = True
                If Registry.GetValue(RegistryPath, "Sortorder", "") = "Alpha" Then radioAlpha.Checked = True
                If Registry.GetValue(RegistryPath, "Sortorder", "") = "Date" Then radioDate.Checked = True
            End If
            If Registry.GetValue(RegistryPath, "Valid Tag", Nothing) Is Nothing Then
                chkValidTag.Checked = False
            Else
                chkValidTag.Checked = Convert.ToBoolean(Registry.GetValue(RegistryPath, "Valid Tag", ""))
            End If


            'Populate file-list
            PopulateSourceList(True)
            ' This repeats what chkDestSame_CheckedChanged shows, because PopulateSourceList above
            ' clears the message line.
            If Not chkDestSame.Checked Then
                btnRename.Text = "Copy and rename files"
                ShowMessage("Note that choosing a destination-folder different from source-folder, means that a copy of all files will be made in the destination-folder, and the source-files will not be renamed.", True)
            End If

        Catch ex As Exception
            MsgBox("Error starting Media File Renamer." & vbCrLf & "Will close down again." & vbCrLf & "Error: " & ex.Message, MsgBoxStyle.Exclamation, "Error in Media File Renamer")
            End
        End Try

        'Resize font on controls
        Try
            ' ScaleFactor is the value left in FontSizeNormal divided by 96. For example, 120
            ' gives 1.25, so a 10-point font becomes 8 points.
            If FontSizeLarge(FontSizeNormal) Then
                ScaleFactor = CSng(FontSizeNormal / 96)
                Trace.WriteLine("MediaFileRenamer - Resizing font: " & (1 / ScaleFactor).ToString)
                For Each Ctrl As Control In Me.Controls
                    If TypeOf Ctrl Is GroupBox Then
                        For Each Ctrl1 As Control In Ctrl.Controls
                            ' Only fonts above 8.3 points are shrunk, so the standard 8.25-point
                            ' control font is left alone. Controls one level inside a GroupBox are
                            ' reached; deeper nesting is not.
                            If Ctrl1.Font.Size > 8.3 Then Ctrl1.Font = New Font(Ctrl1.Font.FontFamily, Ctrl1.Font.Size / ScaleFactor, Ctrl1.Font.Style, GraphicsUnit.Point)
                        Next
                    End If
                    If Ctrl.Font.Size > 8.3 Then Ctrl.Font = New Font(Ctrl.Font.FontFamily, Ctrl.Font.Size / ScaleFactor, Ctrl.Font.Style, GraphicsUnit.Point)
                Next
            End If
        Catch ex As Exception
            MsgBox("Error resizing fonts." & vbCrLf & "Try to use Windows 'Normal' font-size." & vbCrLf & "Error: " & ex.Message, MsgBoxStyle.Exclamation, "Error in Media File Renamer")
        End Try

    End Sub

    ''' <summary>
    ''' These menu items reuse the button handlers, so both paths behave the same.
    ''' </summary>
    Private Sub SourceFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SourceFolderToolStripMenuItem.Click
        btnSourceBrowse_Click(sender, e)
    End Sub

    Private Sub DestinationFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DestinationFolderToolStripMenuItem.Click
        btnDestBrowse_Click(sender, e)
    End Sub

    Private Sub PlaylistFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlaylistFileToolStripMenuItem.Click
        btnPlaylistBrowse_Click(sender, e)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub txtSourceFolder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSourceFolder.TextChanged
        'Update destination text if destionation textbox is same as source folder
        If chkDestSame.Checked Then txtDestFolder.Text = txtSourceFolder.Text
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        MsgBox("Media File Renamer, version " & Application.ProductVersion & vbCrLf & "(C) SyraRa.dk, 2010" & vbCrLf & vbCrLf & "Rename media-files (pictures, music, video) from tag-information (mp3v1 + wma)," & vbCrLf & "date/time or playlist-file (*.m3u + *.pls + *.txt)," & vbCrLf & "so filename starts with index-number.", MsgBoxStyle.Information, "About Media File Renamer")
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on the radio that is unchecked as well as on the one that is checked. A
    ''' switch between two order radios can therefore run PopulateDestList once from each handler,
    ''' one after the other.
    ''' </summary>
    Private Sub radioPlaylist_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioPlaylist.CheckedChanged
        Dim bOn As Boolean

        'Show/Hide playlist-textbox and browse-button according to radiobutton
        bOn = radioPlaylist.Checked
        txtPlaylist.Enabled = bOn
        btnPlaylistBrowse.Enabled = bOn
        PlaylistFileToolStripMenuItem.Enabled = bOn

        PopulateDestList()
    End Sub

    ''' <summary>
    ''' This rebuilds arrFilenames, arrParams and lstDestFiles from the checked source items: it
    ''' collects the items, asks GetFileParams for each sort key, sorts, then formats the new names.
    ''' The Static bSorting flag persists between calls and guards against re-entry.
    ''' </summary>
    Private Sub PopulateDestList()
        'Populate destination file-listbox according to source file-listbox
        Static bSorting As Boolean
        Dim tmpString As String = ""
        Dim i As Integer
        Dim iCount As Long
        Dim iRecurse As Integer
        Dim bSortAgain As Boolean
        Dim bSwap As Boolean
        Dim iParam1 As Long
        Dim iParam2 As Long

        '************
        'Initialize
        '************
        If bSorting Then Exit Sub
        ' The DoEvents calls below let queued events, such as timer ticks or radio changes, run
        ' inside this method. Their nested calls to PopulateDestList return at once while this
        ' flag is set.
        bSorting = True
        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            txtSourceFolder.Enabled = False
            Application.DoEvents()
            lstDestFiles.Items.Clear()
            Application.DoEvents()
            ' Resetting to one empty slot makes arrFilenames(0) an empty string when no file is
            ' checked, which InterpretPlaylist tests before reading a playlist.
            ReDim arrFilenames(0)
            ReDim arrParams(0)
            bHasNumber = False

            If lstSourceFiles.Items.Count > 0 Then
                'Add checked file to arrays
                Trace.WriteLine("MediaFileRenamer - Populating destination files list")
                iCount = 0
                ' Each checked item grows both arrays by one slot at index iCount. Unchecked items
                ' are not added.
                For i = 0 To lstSourceFiles.Items.Count - 1
                    If lstSourceFiles.Items(i).Checked Then
                        ReDim Preserve arrFilenames(iCount)
                        ReDim Preserve arrParams(iCount)
                        arrFilenames(iCount) = lstSourceFiles.Items(i).Text
                        arrParams(iCount) = GetFileParams(lstSourceFiles.Items(i).Text)
                        ' A dropped file sets iCount back one and shrinks the arrays, and the
                        ' increment below restores iCount, so the next file reuses the slot. For
                        ' example, if the first checked file has no tag, iCount goes 0, -1, 0 and
                        ' the arrays become empty. If every file is dropped, the arrays stay empty
                        ' and iCount stays 0.
                        If (radioTrack.Checked And chkValidTag.Checked And arrParams(iCount) = "") Then
                            'Skip this file if track-sorting and only valid files (with track no in tag)
                            iCount -= 1
                            ReDim Preserve arrFilenames(iCount)
                            ReDim Preserve arrParams(iCount)
                        Else
                            ' Only files that are kept are tested, so a dropped file never shows
                            ' the remove-index option.
                            If FileHasNumber(arrFilenames(iCount)) Then bHasNumber = True
                        End If
                        iCount += 1
                    End If
                Next

                ' iCount counts the files added, as the arrays always hold a slot after the ReDim
                ' to 0 above. A single file is still looked up in the playlist.
                If iCount > 0 Then
                    'Sort file-array
                    Trace.WriteLine("MediaFileRenamer - Sorting files 0 thru " & (arrFilenames.GetUpperBound(0)).ToString)
                    ' Every order except playlist always sorts. Playlist order sorts only when
                    ' InterpretPlaylist has read a playlist and returns True.
                    bSortAgain = True
                    If radioPlaylist.Checked Then
                        'Read playlist-file, if playlist-sortorder
                        bSortAgain = InterpretPlaylist()
                    End If
                    'Sort files
                    Do While bSortAgain
                        bSortAgain = False
                        For iRecurse = 0 To arrFilenames.GetUpperBound(0) - 1
                            bSwap = False
                            If radioAlpha.Checked AndAlso arrParams(iRecurse) > arrParams(iRecurse + 1) Then bSwap = True
                            If radioPlaylist.Checked Or radioTrack.Checked Then
                                ' A key that is not numeric counts as 0. Track files without a tag
                                ' therefore sort first. In playlist order, listed files hold 0, 1,
                                ' 2 and so on, while unlisted ones keep 999999 and sort last.
                                ' Numeric comparison puts "2" before "10", where a string
                                ' comparison would not.
                                If IsNumeric(arrParams(iRecurse)) Then iParam1 = Convert.ToInt32(arrParams(iRecurse)) Else iParam1 = 0
                                If IsNumeric(arrParams(iRecurse + 1)) Then iParam2 = Convert.ToInt32(arrParams(iRecurse + 1)) Else iParam2 = 0
                                If iParam1 > iParam2 Or (iParam1 = iParam2 And arrFilenames(iRecurse) > arrFilenames(iRecurse + 1)) Then bSwap = True
                            End If
                            ' The key is the DateTime text that GetFileParams made in the current
                            ' culture, and Convert.ToDateTime reads it back in that same culture.
                            If radioDate.Checked AndAlso Convert.ToDateTime(arrParams(iRecurse)) > Convert.ToDateTime(arrParams(iRecurse + 1)) Then bSwap = True
                            If bSwap Then
                                tmpString = arrFilenames(iRecurse)
                                arrFilenames(iRecurse) = arrFilenames(iRecurse + 1)
                                arrFilenames(iRecurse + 1) = tmpString
                                tmpString = arrParams(iRecurse)
                                arrParams(iRecurse) = arrParams(iRecurse + 1)
                                arrParams(iRecurse + 1) = tmpString
                                bSortAgain = True
                            End If
                        Next
                    Loop
                End If

                'Generate file-list
                i = 0
                ' i counts only the names actually added, so numbering stays gapless when files
                ' are left out.
                If iCount > 0 Then
                    For iRecurse = 0 To arrFilenames.GetUpperBound(0)
                        ' With the remove option, the existing index is stripped and no new
                        ' number, delimiter or prefix is added.
                        If bHasNumber And chkRemoveTrack.Checked Then
                            tmpString = RemoveIndexNumber(arrFilenames(iRecurse))
                            lstDestFiles.Items.Add(tmpString)
                            i += 1
                        ElseIf Not radioPlaylist.Checked Or arrParams(iRecurse) <> "999999" Then
                            tmpString = IIf(AddNumeric, "#", "") + IIf(Digits = 2, _
                                Format(i + 1, "00"), _
                                Format(i + 1, "000")) + _
                                Delimiter + Prefix + arrFilenames(iRecurse)
                            lstDestFiles.Items.Add(tmpString)
                            i += 1
                        End If

                    Next
                End If

            End If
            ' The button and the export menu are enabled only when the list has at least one name,
            ' so an empty folder cannot be renamed or exported.
            lblDestNumFiles.Text = "Filecount: " & (lstDestFiles.Items.Count).ToString
            btnRename.Enabled = lstDestFiles.Items.Count > 0
            MakePlaylistFileToolStripMenuItem.Enabled = lstDestFiles.Items.Count > 0
        Catch ex As Exception
            MsgBox("Error creating list of files." & vbCrLf & "Error: " & ex.Message & vbCrLf & "(method: PopulateDestList)", MsgBoxStyle.Exclamation, "Error in Media File Renamer")
        End Try
        ' When bHasNumber is False, this clears the message line, including the copy note that
        ' chkDestSame_CheckedChanged may have shown.
        ShowMessage(CStr(IIf(bHasNumber, "One or more filenames might already start with an index-number." & vbCrLf & "Check 'Remove existing index-number' to remove it.", "")), True)

        'Check of numeric index-values in filenames
        chkRemoveTrack.Visible = bHasNumber
        ' Unchecking the hidden box means a stale remove setting cannot apply to a folder without
        ' numbered names.
        If Not chkRemoveTrack.Visible Then chkRemoveTrack.Checked = False
        ' The numbering settings group is disabled while existing indexes are being removed,
        ' because no new number is added then.
        grpRename.Enabled = Not chkRemoveTrack.Checked

        'Exit population of file-list
        txtSourceFolder.Enabled = True
        bSorting = False
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' The Static PopulateFolder remembers the last folder listed, so txtSourceFolder_Leave, which
    ''' passes False, reloads only when the text has changed.
    ''' </summary>
    Private Sub PopulateSourceList(ByVal ForcePopulate As Boolean)
        'Populate source file-listbox, but only if sourcefolder is changed or forced by caller
        Static PopulateFolder As String
        Dim FileName As String

        Try
            txtSourceFolder.Enabled = False
            If txtSourceFolder.Text <> PopulateFolder Or ForcePopulate Then
                Trace.WriteLine("MediaFileRenamer - Populate source files list")
                lstSourceFiles.Clear()
                Application.DoEvents()
                ' Dir with FileAttribute.Normal returns the files of the folder, not its
                ' subfolders. Each later Dir() call with no argument returns the next match, and
                ' an empty string ends the list.
                FileName = Dir(txtSourceFolder.Text & "\", FileAttribute.Normal)
                If FileName > "" Then
                    Do While FileName > ""
                        lstSourceFiles.Items.Add(FileName).Checked = True
                        FileName = Dir()
                    Loop
                End If
                lblFileInfo.Text = ""
                lblSourceNumFiles.Text = "Filecount: " & (lstSourceFiles.Items.Count).ToString
                ' The destination list is not built here: the timer calls PopulateDestList on its
                ' next tick, and the tick handler turns the timer off again.
                tmrDestUpdate.Enabled = True
                PopulateFolder = txtSourceFolder.Text
            End If
        Catch ex As Exception
            MsgBox("Error creating list of files." & vbCrLf & "Error: " & ex.Message & vbCrLf & "(method: PopulateSourceList)", MsgBoxStyle.Exclamation, "Error in Media File Renamer")
        End Try
        ' The message line is cleared on every call, including calls that do not reload.
        ShowMessage("")
        txtSourceFolder.Enabled = True
    End Sub

    ''' <summary>
    ''' The key depends on the sort radio. Track order uses the tag's track number, or an empty
    ''' string. Playlist order uses the placeholder "999999", which InterpretPlaylist overwrites for
    ''' files it finds. Date order uses the last-write time as text. Alphabetical order uses the
    ''' full path, which orders by file name because the folder is the same for all files.
    ''' </summary>
    Private Function GetFileParams(ByVal FileName As String) As String
        'Get sortparams for file
        Dim tmpString As String = ""
        Dim FullPath As String
        Dim musictag As clsMusicTag

        FullPath = txtSourceFolder.Text & "\" & FileName
        'Get track-number from tag (mp3+wma) or get last modified date
        If radioTrack.Checked Then
            If IsMusicFile(FullPath) Then
                musictag = New clsMusicTag
                ' The key stays empty when the file is not a music file or ReadTag finds no tag
                ' (Unknown). With chkValidTag checked, PopulateDestList drops such files.
                If musictag.ReadTag(FullPath) > clsMusicTag.TagTypes.Unknown Then tmpString = musictag.TagTrack.ToString
                musictag = Nothing
            End If
        ElseIf radioPlaylist.Checked Then
            Return ("999999")
        Else
            ' IIf evaluates both branches, so the last-write time is also read in alphabetical
            ' order, but only the path is kept there.
            tmpString = CStr(IIf(radioDate.Checked, File.GetLastWriteTime(FullPath), FullPath))
        End If
        Return (tmpString)
    End Function

    ''' <summary>
    ''' Only the first selected item is described. Tag fields appear only when ReadTag finds a tag.
    ''' File type, date and size are appended for every file.
    ''' </summary>
    Private Sub lstSource_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSourceFiles.SelectedIndexChanged
        'Show information about file when selected in source-listbox
        Dim FileName As String
        Dim musictag As New clsMusicTag

        If lstSourceFiles.SelectedIndices.Count > 0 Then
            Try
                FileName = txtSourceFolder.Text & "\" & lstSourceFiles.Items(lstSourceFiles.SelectedIndices(0)).Text
                lblFileInfo.Text = ""
                If IsMusicFile(FileName) Then
                    ' When ReadTag finds no tag (Unknown), only TagType is shown for the music file.
                    If musictag.ReadTag(FileName) > clsMusicTag.TagTypes.Unknown Then
                        lblFileInfo.Text = "Artist: " & musictag.TagArtist & vbCrLf & _
                                           "Track title: " & musictag.TagTitle & vbCrLf & _
                                           "Album: " & musictag.TagAlbum & vbCrLf & _
                                           "Track number: " & musictag.TagTrack.ToString & vbCrLf & _
                                           "Tag type: " & musictag.TagType & vbCrLf
                    Else
                        lblFileInfo.Text = musictag.TagType
                    End If
                End If
                ' This text is appended to the music-tag lines above, or added alone for files
                ' that are not music files.
                lblFileInfo.Text = lblFileInfo.Text & "File type: " & GetMIMEType(FileName) & vbCrLf & _
                                   "Date/time: " & File.GetLastWriteTime(FileName) & vbCrLf & _
                                   "Size: " & MakeSizeString(FileLen(FileName))
            Catch ex As Exception
                MsgBox("Error retrieving file-information." & vbCrLf & "Error: " & ex.Message & vbCrLf & "(method: lstSource_SelectedIndexChanged)", MsgBoxStyle.Exclamation, "Error in Media File Renamer")
            End Try
        End If
        musictag = Nothing
    End Sub

    ''' <summary>
    ''' Passing False means a folder that has not changed is not listed again when the box loses
    ''' focus.
    ''' </summary>
    Private Sub txtSourceFolder_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSourceFolder.Leave
        'Populate/update file-listboxes
        PopulateSourceList(False)
    End Sub

    ''' <summary>
    ''' The timer works as a one-shot: it turns itself off before rebuilding. Later ticks wait 2000
    ''' ms unless ItemCheck sets a shorter interval.
    ''' </summary>
    Private Sub tmrDestUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDestUpdate.Tick
        tmrDestUpdate.Enabled = False
        tmrDestUpdate.Interval = 2000
        PopulateDestList()
    End Sub

    ''' <summary>
    ''' ItemCheck is raised before the item's Checked value changes, so the rebuild is deferred to
    ''' the timer instead of running here, where it would still see the old state.
    ''' </summary>
    Private Sub lstSourceFiles_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstSourceFiles.ItemCheck
        'Update destination file-listbox when checked/unchecked in source file-listbox
        tmrDestUpdate.Interval = 500
        tmrDestUpdate.Enabled = True
    End Sub

    ''' <summary>
    ''' Settings are copied into the dialog, and copied back and applied only when it returns OK.
    ''' Cancel leaves every field unchanged.
    ''' </summary>
    Private Sub SetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupToolStripMenuItem.Click
        'Choose settings for renaming
        Dim frmPromt As New dlgSettings

        frmPromt.Digits = Digits
        frmPromt.Delimiter = Delimiter
        frmPromt.AddNumeric = AddNumeric
        frmPromt.Prefix = Prefix
        frmPromt.PlaylistFile = PlaylistFile
        frmPromt.AddFullPath = AddFullPath
        If frmPromt.ShowDialog = Windows.Forms.DialogResult.OK Then
            Digits = frmPromt.Digits
            Delimiter = frmPromt.Delimiter
            AddNumeric = frmPromt.AddNumeric
            Prefix = frmPromt.Prefix
            PlaylistFile = frmPromt.PlaylistFile
            AddFullPath = frmPromt.AddFullPath
            PopulateDestList()
        End If
        ' ShowDialog does not dispose a form, so the dialog is closed explicitly after its values
        ' are read.
        frmPromt.Close()
    End Sub

    Private Sub radioDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioDate.CheckedChanged
        PopulateDestList()
    End Sub

    ''' <summary>
    ''' The valid-tag filter is used only in track order, so the checkbox is enabled only then.
    ''' </summary>
    Private Sub radioTrack_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioTrack.CheckedChanged
        'Let validtag-checkbox follow trackbox
        chkValidTag.Enabled = radioTrack.Checked
        PopulateDestList()
    End Sub

    Private Sub radioAlphabetical_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioAlpha.CheckedChanged
        PopulateDestList()
    End Sub

    ''' <summary>
    ''' Each line that is not empty and contains no "#" is reduced to a bare file name and matched
    ''' without case against arrFilenames. The first matching file gets the next position number.
    ''' For example, the lines "C:\Music\b.mp3", "a.mp3", "b.mp3" give b the key "0", then a the key
    ''' "1", then b the key "2", so a repeated entry keeps its later position.
    ''' </summary>
    Private Function InterpretPlaylist() As Boolean
        'Read playlist-file and sort destinationlist according to playlist
        Dim Playlist As String
        Dim PlaylistFormat As Boolean
        Dim FileNo As Integer
        Dim RecPos As Long
        Dim RecNo As Long = 0

        ' The empty-first-slot test matches the reset in PopulateDestList and skips reading when
        ' no file is checked.
        If txtPlaylist.Text > "" And arrFilenames(0) > "" Then
            Try
                Trace.WriteLine("MediaFileRenamer - Reading playlist: " & txtSourceFolder.Text)
                'Determine playlist format (*.pls or *.m3u/txt)
                If txtPlaylist.Text.IndexOf(".pls") = txtPlaylist.TextLength - 4 Then PlaylistFormat = True

                'Open playlist-file and parse it.
                FileNo = FreeFile()
                ' OpenShare.LockWrite stops other processes from writing the file while it is
                ' read.
                FileOpen(FileNo, txtPlaylist.Text, OpenMode.Input, OpenAccess.Read, OpenShare.LockWrite)
                Do While Not EOF(FileNo)
                    Playlist = LineInput(FileNo)
                    ' Skipping any line that contains "#" also skips m3u directive lines such as
                    ' #EXTINF.
                    If Playlist > "" And Playlist.IndexOf("#") < 0 Then
                        'If playlist is format .pls then remove front of filename
                        If PlaylistFormat Then
                            If Playlist.IndexOf("File") = 0 And Playlist.IndexOf("=") > 0 Then
                                ' Only pls lines of the form FileN=path are kept, reduced to the
                                ' text after the first "="; every other pls line becomes empty and
                                ' is ignored.
                                Playlist = Playlist.Remove(0, Playlist.IndexOf("=") + 1)
                            Else
                                Playlist = ""
                            End If
                        End If
                        ' The folder part is removed up to the last backslash only; a path using
                        ' forward slashes keeps it and will not match.
                        If Playlist.IndexOf("\") >= 0 Then Playlist = Playlist.Remove(0, Playlist.LastIndexOf("\") + 1)
                        'Set filenumber in playlist on filename in file-array
                        If Playlist > "" Then
                            For RecPos = 0 To arrFilenames.GetUpperBound(0)
                                If Playlist.ToUpper = arrFilenames(RecPos).ToUpper Then
                                    arrParams(RecPos) = CStr(RecNo)
                                    RecNo += 1
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Loop
                FileClose(FileNo)
                ' Returning False, when there is no playlist, no file, or a read error, tells the
                ' caller not to sort at all.
                Return True
            Catch ex As Exception
                ' The file is also closed in the error path, so a failed read does not leave the
                ' file number open.
                FileClose(FileNo)
                MsgBox("Error reading or interpreting playlist-file:" & vbCrLf & txtPlaylist.Text & vbCrLf & vbCrLf & "Error: " & ex.Message & vbCrLf & "(method: InterpretPlaylist)", MsgBoxStyle.Exclamation, "Error in Media File Renamer")
            End Try
        End If
        Return False
    End Function

    Private Sub RefreshSourceFilesListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshSourceFilesListToolStripMenuItem.Click
        PopulateSourceList(True)
    End Sub

    Private Sub chkValidTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkValidTag.CheckedChanged
        PopulateDestList()
    End Sub

    ''' <summary>
    ''' The confirmation text depends on whether existing index numbers might be kept. After
    ''' confirmation, every top-level control is disabled while the loop renames or copies each file
    ''' in list order.
    ''' </summary>
    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        'Rename/Copy files (connected to file-listboxes)
        Dim i As Long
        If bHasNumber And Not chkRemoveTrack.Checked Then
            If MsgBox("One or more files might already start with an index-number." & vbCrLf & vbCrLf & "Do you want to continue " & CStr(IIf(chkDestSame.Checked, "renaming", "copying")) & " files ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Files already have index-number") <> MsgBoxResult.Yes Then Exit Sub
        Else
            If MsgBox(lstDestFiles.Items.Count.ToString & " files will be " & CStr(IIf(chkDestSame.Checked, "renamed.", "copied.")) & vbCrLf & vbCrLf & "Is that what you want ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Rename files") <> MsgBoxResult.Yes Then Exit Sub
        End If

        'Unable controls and rename files
        ControlState(False)
        chkDestSame.Enabled = False
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        Trace.WriteLine("MediaFileRenamer - Renaming/Copying " & lstDestFiles.Items.Count.ToString & " files")
        Application.DoEvents()
        Try
            ' The trailing backslash is written back into the text boxes, which fires TextChanged
            ' and keeps the destination mirrored when chkDestSame is checked. An empty box throws
            ' on Substring and lands in the Catch.
            If txtSourceFolder.Text.Substring(txtSourceFolder.TextLength - 1, 1) <> "\" Then txtSourceFolder.Text = txtSourceFolder.Text & "\"
            If txtDestFolder.Text.Substring(txtDestFolder.TextLength - 1, 1) <> "\" Then txtDestFolder.Text = txtDestFolder.Text & "\"
            For i = 0 To lstDestFiles.Items.Count - 1
                'Rename/copy file
                If chkDestSame.Checked Then
                    ' A name that stays as it is (no index-number to remove) is left alone, as
                    ' Rename refuses a new name that exists.
                    If arrFilenames(i) <> lstDestFiles.Items(i) Then Rename(txtSourceFolder.Text & arrFilenames(i), txtSourceFolder.Text & lstDestFiles.Items(i))
                Else
                    ' FileCopy leaves the source file under its old name and writes the new name
                    ' into the destination folder.
                    FileCopy(txtSourceFolder.Text & arrFilenames(i), txtDestFolder.Text & lstDestFiles.Items(i))
                End If
                'Show progress
                lblDestNumFiles.Text = "Files done: " & (i + 1)
                ' DoEvents lets the progress count repaint between files. The controls stay
                ' disabled meanwhile.
                Application.DoEvents()
            Next
            ' The source list is reloaded after renaming in place, so it shows the new names.
            If bHasNumber And Not chkRemoveTrack.Checked Or chkDestSame.Checked Then
                PopulateSourceList(True)
            End If
            Me.Cursor = Windows.Forms.Cursors.Default
            ' The success message is shown only when every file in the loop was handled, because
            ' the first failure jumps to the Catch.
            ShowMessage("All files successfully renamed or copied.", True)
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            MsgBox("Error renaming file in folder: " & vbCrLf & txtSourceFolder.Text & vbCrLf & vbCrLf & "Error: " & ex.Message & vbCrLf & "(method: btnRename_Click)", MsgBoxStyle.Exclamation, "Error in Media File Renamer")
        End Try
        lblDestNumFiles.Text = "Filecount: " & (lstDestFiles.Items.Count).ToString
        chkDestSame.Enabled = True

        'Reenable controls
        ControlState(True)
    End Sub


    ''' <summary>
    ''' Every call sets a new 10-point Arial font, regular or bold, before the text is shown.
    ''' </summary>
    Private Sub ShowMessage(ByVal Message As String, Optional ByVal BoldFont As Boolean = False)
        'Show message on form
        lblMessage.Font = New Font("Arial", 10, CType(IIf(BoldFont, FontStyle.Bold, FontStyle.Regular), FontStyle), GraphicsUnit.Point)
        lblMessage.Text = Message
    End Sub

    ''' <summary>
    ''' This is a heuristic. After trimming and dropping one leading "#", the name must start with
    ''' at least two digits. The first character after them must then be a space, "-" or "_", or the
    ''' character after that must be "_". For example, "#12 Song" gives True, "7 Song" gives False,
    ''' and "123abc" ends without a Return, so it yields the default False.
    ''' </summary>
    Private Function FileHasNumber(ByVal Filename As String) As Boolean
        'Check if filename starts with an index-number (or #+numbers)
        Dim tmpString As String
        Dim i As Integer

        'Start
        tmpString = Filename.Trim
        If tmpString.Substring(0, 1) = "#" Then tmpString = tmpString.Remove(0, 1)
        If IsNumeric(tmpString.Substring(0, 1)) Then
            'Filename starts with numeric chars
            i = 0
            ' Mid is 1-based, so Mid(tmpString, i + 1, 1) is the character after the i digits
            ' counted so far.
            Do While IsNumeric(Mid(tmpString, i + 1, 1)) And i < tmpString.Length
                i += 1
            Loop
            ' With i digits, Mid(i + 1) is the next character and Mid(i + 2) the one after it. For
            ' example, "01a_x" gives True through the second test.
            If i >= 2 Then
                'Filename starts with more than 2 numerals, check if following char is space,-,_ or if 1+ is _
                'so probably index-number
                If Mid(tmpString, i + 1, 1) = " " Or Mid(tmpString, i + 1, 1) = "-" Or _
                   Mid(tmpString, i + 1, 1) = "_" Or Mid(tmpString, i + 2, 1) = "_" _
                Then Return (True)
            Else
                'filename starts with only 1 numeral, not index-number
                Return (False)
            End If
        Else
            'Filename haven't numeral index-number
            Return (False)
        End If

    End Function

    Private Function RemoveIndexNumber(ByVal Filename As String) As String
        'Remove index-number from filename, but leave #-sign
        Dim tmpString As String

        ' The name is trimmed and one leading "#" is dropped, so "#001 Song.mp3" goes through "001
        ' Song.mp3" to "Song.mp3". A longer number loses only four digits: "12345Song" becomes
        ' "5Song".
        tmpString = Filename.Trim
        If tmpString.Substring(0, 1) = "#" Then tmpString = tmpString.Remove(0, 1)
        ' Four leading digits are removed without looking for a separator. Three or two digits
        ' also remove one following space, "-" or "_". For example, "0123Song.mp3" becomes
        ' "Song.mp3", and "012_Song.mp3" becomes "Song.mp3". Digits that run up to the extension's
        ' dot are the whole name and stay, so "12.mp3" is kept.
        If tmpString Like "####[!.]*" Then
            tmpString = tmpString.Remove(0, 4)
            Return (tmpString)
        ElseIf tmpString Like "###[!0-9.]*" Then
            tmpString = tmpString.Remove(0, 3)
            If tmpString.Substring(0, 1) = " " Or tmpString.Substring(0, 1) = "-" Or tmpString.Substring(0, 1) = "_" Then _
                tmpString = tmpString.Remove(0, 1)
            Return (tmpString)
        ElseIf tmpString Like "##[!0-9.]*" Then
            tmpString = tmpString.Remove(0, 2)
            If tmpString.Substring(0, 1) = " " Or tmpString.Substring(0, 1) = "-" Or tmpString.Substring(0, 1) = "_" Then _
                tmpString = tmpString.Remove(0, 1)
            Return (tmpString)
        Else
            Return (tmpString)
        End If
    End Function

    ''' <summary>
    ''' Disabling the numbering group mirrors the rule in PopulateDestList, where removed indexes
    ''' get no new number.
    ''' </summary>
    Private Sub chkRemoveTrack_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemoveTrack.CheckedChanged
        'Repopulate file-population-setting-box according to remove-trackninbox
        grpRename.Enabled = Not chkRemoveTrack.Checked
        PopulateDestList()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        'Refresh source-files listbox
        PopulateSourceList(True)
    End Sub

    ''' <summary>
    ''' Only top-level buttons and text boxes are toggled here; controls inside the rename group
    ''' follow grpRename. The destination box and button stay disabled while the destination follows
    ''' the source.
    ''' </summary>
    Private Sub ControlState(ByVal EnableState As Boolean)
        Dim Ctrl As Control
        For Each Ctrl In Me.Controls
            If TypeOf Ctrl Is Button Then Ctrl.Enabled = EnableState
            If TypeOf Ctrl Is TextBox Then Ctrl.Enabled = EnableState
        Next
        MenuStrip1.Enabled = EnableState
        grpRename.Enabled = EnableState
        If chkDestSame.Checked Then btnDestBrowse.Enabled = False
        If chkDestSame.Checked Then txtDestFolder.Enabled = False
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The export writes the source names from arrFilenames in their sorted order, not the new
    ''' names in lstDestFiles. Playlist-order files left unlisted are skipped, as in
    ''' PopulateDestList. The folder prefix, when AddFullPath is set, comes from txtSourceFolder.
    ''' </summary>
    Private Sub MakePlaylistFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakePlaylistFileToolStripMenuItem.Click
        'Create playlist-file with filenames in destination-list but without number
        Dim iFile As Integer
        Dim i As Integer
        Dim PathName As String

        Trace.WriteLine("MediaFileRenamer - Creating playlist file")
        ' The folder must already exist, because FileOpen creates only the file.
        If Not Directory.Exists(Path.GetDirectoryName(PlaylistFile)) Then
            MsgBox("Folder for playlist file does not exist." & vbCrLf & "Folder: " & Path.GetDirectoryName(PlaylistFile).ToString & vbCrLf & vbCrLf & "Folder must be created before playlist file can be generated.", MsgBoxStyle.Exclamation, "Folder doesn't exist")
        ElseIf MsgBox("A playlist file:" & vbCrLf & PlaylistFile & vbCrLf & vbCrLf & _
                      "will be created containing all files in the 'Destination Files' list," & vbCrLf & _
                      "but without adding an index-number." & vbCrLf & _
                      CStr(IIf(AddFullPath, "The full path and filename", "Only the file name and not the path")) & _
                      ", will be in the playlist file." & vbCrLf & vbCrLf & _
                      "Continue creating a playlist file ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Create playlist file") = MsgBoxResult.Yes Then
            Try
                PathName = txtSourceFolder.Text
                If PathName.Substring(PathName.Length - 1, 1) <> "\" Then PathName = PathName & "\"
                iFile = FreeFile()
                ' OpenMode.Output replaces any existing file at that path.
                FileOpen(iFile, PlaylistFile, OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)
                For i = 0 To arrFilenames.GetUpperBound(0)
                    If Not radioPlaylist.Checked Or arrParams(i) <> "999999" Then _
                        PrintLine(iFile, CStr(IIf(AddFullPath, PathName, "")) & arrFilenames(i))
                Next
                FileClose(iFile)
                ShowMessage("Playlist-file created with all 'Destination Files'" & vbCrLf & "without an index-number.", True)
            Catch ex As Exception
                FileClose(iFile)
                MsgBox("Error creating playlist-file." & vbCrLf & "Error: " & ex.Message & vbCrLf & "(method: MakePlaylistFileToolStripMenuItem)", MsgBoxStyle.Exclamation, "Error in Media File Renamer")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Parts after the last backslash are removed until an existing folder remains. For example,
    ''' "C:\Music\Old\Sub", where only "C:\Music" exists, becomes "C:\Music\Old" and then
    ''' "C:\Music". A path with no backslash after its first character, including an empty string,
    ''' returns My Documents.
    ''' </summary>
    Private Function ReturnExistingFolder(ByVal Foldername As String) As String
        'Step folder(path) until an existing folder is found, return foldername
        Dim Folder As String

        Folder = Foldername
        Do While Not Directory.Exists(Folder)
            If Folder.LastIndexOf("\") > 0 Then
                Folder = Folder.Remove(Folder.LastIndexOf("\"))
            Else
                Return (My.Computer.FileSystem.SpecialDirectories.MyDocuments)
            End If

        Loop
        Return (Folder)

    End Function

End Class
