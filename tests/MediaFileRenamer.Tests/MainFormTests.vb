Imports System.Reflection
Imports Microsoft.Win32

''' <summary>The jobs of the main window, each driven through frmMain as a user would.</summary>
Public Class MainFormTests

    ''' <summary>
    ''' StartForm first deletes the whole settings key, so the first form shows the built-in
    ''' defaults: the Personal folder as source, the same folder as destination, playlist sort and
    ''' no tag filter.
    ''' </summary>
    <Fact>
    Public Sub StartUsesDefaultsThenRegistrySettings()
        Using Form As frmMain = StartForm()
            Assert.Equal("Media File Renamer", Form.Text)
            Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Personal), Form.txtSourceFolder.Text)
            Assert.True(Form.chkDestSame.Checked)
            Assert.True(Form.radioPlaylist.Checked)
            Assert.False(Form.chkValidTag.Checked)
        End Using
        Dim Folder As String = NewFolder("b.mp3", "a.mp3")
        ' Settings go in as name/value pairs; the second form gets "b.mp3" and "a.mp3" and, sorted
        ' alphabetically with two digits, "_" as delimiter, a "#" and the prefix "p", names
        ' "a.mp3" as "#01_pa.mp3".
        Using Form As frmMain = StartForm("Source Folder", Folder, "Destination Same", "False", "Destination Folder", "/elsewhere",
                                          "Sortorder", "Alpha", "Digits", "2", "Delimiter", "_", "Add Numeric", "True", "Prefix", "p")
            Assert.Equal("/elsewhere", Form.txtDestFolder.Text)
            ' With "Destination Same" set to False the button is expected to read "Copy and rename
            ' files" instead of a plain rename.
            Assert.Equal("Copy and rename files", Form.btnRename.Text)
            Assert.True(Form.radioAlpha.Checked)
            Assert.Equal({"#01_pa.mp3", "#02_pb.mp3"}, DestNames(Form))
        End Using
    End Sub

    ''' <summary>
    ''' The folder is listed when the Source Folder box is left, when Refresh is clicked and when
    ''' the refresh menu item is clicked; each path is checked by adding a file that only a new
    ''' listing can show.
    ''' </summary>
    <Fact>
    Public Sub SourceFolderIsListedOnLeaveRefreshAndF5()
        Dim Folder As String = NewFolder("b.jpg", "a.mp3")
        Using Form As frmMain = StartForm("Sortorder", "Alpha")
            TypeSource(Form, Folder)
            Assert.Equal({"a.mp3", "b.jpg"}, SourceNames(Form))
            Assert.Equal("Filecount: 2", Form.lblSourceNumFiles.Text)
            ' The count covers every file, not only music files, and the default numbering is
            ' three digits and a space.
            Assert.Equal({"001 a.mp3", "002 b.jpg"}, DestNames(Form))

            File.WriteAllText(Path.Combine(Folder, "c.txt"), "")
            Form.btnRefresh.PerformClick()
            WaitForDestList(Form)
            Assert.Equal("Filecount: 3", Form.lblSourceNumFiles.Text)

            File.WriteAllText(Path.Combine(Folder, "d.txt"), "")
            Form.RefreshSourceFilesListToolStripMenuItem.PerformClick()
            WaitForDestList(Form)
            Assert.Equal({"a.mp3", "b.jpg", "c.txt", "d.txt"}, SourceNames(Form))
            Assert.Equal("Filecount: 4", Form.lblDestNumFiles.Text)
        End Using
    End Sub

    ''' <summary>
    ''' The write times run backwards from 2020-01-01: a.mp3 is newest, then d.jpg, c.mp3 and b.mp3,
    ''' so by date the order is b, c, d, a.
    ''' </summary>
    <Fact>
    Public Sub DestinationIsNumberedAlphabeticallyByDateAndByTrack()
        Dim Folder As String = NewFolder("d.jpg")
        WriteMp3(Path.Combine(Folder, "a.mp3"), "A", "", "", "2000", "", 3)
        WriteMp3(Path.Combine(Folder, "b.mp3"), "B", "", "", "2000", "", 2)
        WriteMp3(Path.Combine(Folder, "c.mp3"), "C", "", "", "2000", "", 1)
        Dim Dates() As String = {"a.mp3", "d.jpg", "c.mp3", "b.mp3"}
        For i As Integer = 0 To 3
            File.SetLastWriteTime(Path.Combine(Folder, Dates(i)), New Date(2020, 1, 1).AddDays(-i))
        Next
        Using Form As frmMain = StartForm("Source Folder", Folder, "Sortorder", "Alpha")
            Assert.Equal({"001 a.mp3", "002 b.mp3", "003 c.mp3", "004 d.jpg"}, DestNames(Form))
            Form.radioDate.Checked = True
            ' No wait comes after switching the sort radio buttons, so the test expects the
            ' destination list to be rebuilt at once.
            Assert.Equal({"001 b.mp3", "002 c.mp3", "003 d.jpg", "004 a.mp3"}, DestNames(Form))
            Form.radioTrack.Checked = True
            ' d.jpg has no tag and comes first; then the tagged files go by track: c (1), b (2), a
            ' (3).
            Assert.Equal({"001 d.jpg", "002 c.mp3", "003 b.mp3", "004 a.mp3"}, DestNames(Form))
        End Using
    End Sub

    ''' <summary>
    ''' The m3u holds comment lines, a full path, a blank line, a name in other case and a missing
    ''' file; the test expects c, a, b, so "#" lines and blanks count for nothing, only the
    ''' file-name part of a path is matched, case is ignored, and d.mp3, not listed, is left out.
    ''' </summary>
    <Fact>
    Public Sub PlaylistFilesOrderTheListAndLeaveOutFilesNotInThem()
        Dim Folder As String = NewFolder("a.mp3", "b.mp3", "c.mp3", "d.mp3")
        Dim Lists As String = NewFolder()
        Dim M3u As String = Path.Combine(Lists, "order.m3u")
        File.WriteAllLines(M3u, {"#EXTM3U", "#EXTINF:1,a.mp3", "C:\Music\c.mp3", "", "A.MP3", "b.mp3", "missing.mp3"})
        Dim Pls As String = Path.Combine(Lists, "order.pls")
        ' In the .pls only the FileN entries count: File1 gives d.mp3 and File2 gives b.mp3, while
        ' the Title1 line naming a.mp3 is ignored.
        File.WriteAllLines(Pls, {"[playlist]", "File1=d.mp3", "Title1=a.mp3", "File2=C:\Music\b.mp3", "NumberOfEntries=2"})
        ' No "Sortorder" setting is given, so the default playlist sort applies.
        Using Form As frmMain = StartForm("Source Folder", Folder, "Playlist Sort File", M3u)
            Assert.Equal({"001 c.mp3", "002 a.mp3", "003 b.mp3"}, DestNames(Form))
            Form.txtPlaylist.Text = Pls
            Form.btnRefresh.PerformClick()
            WaitForDestList(Form)
            Assert.Equal({"001 d.mp3", "002 b.mp3"}, DestNames(Form))
        End Using
    End Sub

    <Fact>
    Public Sub OnlyFilesWithTrackNumberLeavesOutTheOthers()
        Dim Folder As String = NewFolder("c.jpg", "d.mp3")
        WriteMp3(Path.Combine(Folder, "a.mp3"), "A", "", "", "2000", "", 2)
        WriteMp3(Path.Combine(Folder, "b.mp3"), "B", "", "", "2000", "", 1)
        ' d.mp3 holds only zeros and c.jpg has no tag, so with "Valid Tag" on only a (track 2) and
        ' b (track 1) remain.
        Using Form As frmMain = StartForm("Source Folder", Folder, "Sortorder", "Track", "Valid Tag", "True")
            Assert.Equal({"001 b.mp3", "002 a.mp3"}, DestNames(Form))
            Form.chkValidTag.Checked = False
            ' Turned off, the untagged files come first, then b and a by track.
            Assert.Equal({"001 c.jpg", "002 d.mp3", "003 b.mp3", "004 a.mp3"}, DestNames(Form))
        End Using
    End Sub

    <Fact>
    Public Sub UncheckedSourceFileLeavesTheDestinationList()
        Dim Folder As String = NewFolder("a.mp3", "b.mp3", "c.mp3")
        Using Form As frmMain = StartForm("Source Folder", Folder, "Sortorder", "Alpha")
            ' Unchecking an item only starts tmrDestUpdate; the list changes when the timer has
            ' run, so the test waits before reading it.
            Form.lstSourceFiles.Items(1).Checked = False
            Assert.True(Form.tmrDestUpdate.Enabled)
            WaitForDestList(Form)
            Assert.Equal({"001 a.mp3", "002 c.mp3"}, DestNames(Form))
        End Using
    End Sub

    <Fact>
    Public Sub ExistingIndexNumbersAreWarnedOfAndCanBeRemoved()
        ' The first two names start with an index-number; the test expects "12.mp3" to keep its
        ' name even with removal on, and "x.mp3" has no number.
        Dim Folder As String = NewFolder("01 Intro.mp3", "02-Song.mp3", "12.mp3", "x.mp3")
        Using Form As frmMain = StartForm("Source Folder", Folder, "Sortorder", "Alpha")
            Assert.Contains("might already start with an index-number", Form.lblMessage.Text)
            Assert.True(Form.chkRemoveTrack.Visible)
            ' The box is answered before the click because it opens modally inside PerformClick;
            ' the Windows Forms timer in WhenFormOpens still ticks in that modal loop.
            Dim Titles As List(Of String) = AnswerMsgBox(DialogResult.No)
            Form.btnRename.PerformClick()
            Assert.Equal({"Files already have index-number"}, Titles)
            Assert.True(File.Exists(Path.Combine(Folder, "01 Intro.mp3")))

            Form.chkRemoveTrack.Checked = True
            ' With removal on, the destination names lose the index-number and get no new one,
            ' kept in the alphabetical order of the old names, and the group of rename options is
            ' disabled.
            Assert.Equal({"Intro.mp3", "Song.mp3", "12.mp3", "x.mp3"}, DestNames(Form))
            Assert.False(Form.grpRename.Enabled)
            AnswerMsgBox(DialogResult.Yes)
            Form.btnRename.PerformClick()
            Assert.Equal("All files successfully renamed or copied.", Form.lblMessage.Text)
            Assert.Equal({"12.mp3", "Intro.mp3", "Song.mp3", "x.mp3"}, FileNames(Folder))
        End Using
    End Sub

    <Fact>
    Public Sub SelectedFileShowsItsTagAndDetails()
        Dim Folder As String = NewFolder()
        WriteMp3(Path.Combine(Folder, "a.mp3"), "Title A", "Artist A", "Album A", "1999", "", 7)
        WriteWma(Path.Combine(Folder, "b.wma"), "Title B", "Artist B", "", "WM/AlbumTitle", "Album B", "WM/TrackNumber", "4")
        File.WriteAllBytes(Path.Combine(Folder, "c.jpg"), New Byte(2047) {})
        File.SetLastWriteTime(Path.Combine(Folder, "c.jpg"), New Date(2010, 5, 6, 7, 8, 9))
        Using Form As frmMain = StartForm("Source Folder", Folder, "Sortorder", "Alpha")
            ' Selecting an item fills lblFileInfo; items are alphabetical, so 0 is a.mp3, 1 is
            ' b.wma and 2 is c.jpg.
            Dim Info As Func(Of Integer, String) = Function(i)
                                                       Form.lstSourceFiles.Items(i).Selected = True
                                                       Return Form.lblFileInfo.Text
                                                   End Function
            ' Only the text before "Date/time" is compared, since the mp3's write time is whenever
            ' the test ran.
            Assert.Equal("Artist: Artist A" & vbCrLf & "Track title: Title A" & vbCrLf & "Album: Album A" & vbCrLf &
                         "Track number: 7" & vbCrLf & "Tag type: ID3v1" & vbCrLf & "File type: audio/mpeg" & vbCrLf, Info(0).Split({"Date/time"}, StringSplitOptions.None)(0))
            ' The check stops at "File type: " so that the MIME type given for .wma is not
            ' compared.
            Assert.StartsWith("Artist: Artist B" & vbCrLf & "Track title: Title B" & vbCrLf & "Album: Album B" & vbCrLf &
                              "Track number: 4" & vbCrLf & "Tag type: WMA" & vbCrLf & "File type: ", Info(1))
            ' 2048 bytes give 2048 / 1024 = "2.0 KB"; a file with no tag shows only its type, date
            ' and size.
            Assert.Equal("File type: image/jpeg" & vbCrLf & "Date/time: " & New Date(2010, 5, 6, 7, 8, 9) & vbCrLf & "Size: 2.0 KB", Info(2))
        End Using
    End Sub

    <Fact>
    Public Sub RenameInPlaceOnlyAfterYes()
        Dim Folder As String = NewFolder("b.mp3", "a.mp3")
        Using Form As frmMain = StartForm("Source Folder", Folder, "Sortorder", "Alpha")
            ' Answering No to the "Rename files" box must leave the folder as it was.
            Dim Titles As List(Of String) = AnswerMsgBox(DialogResult.No)
            Form.btnRename.PerformClick()
            Assert.Equal({"Rename files"}, Titles)
            Assert.Equal({"a.mp3", "b.mp3"}, FileNames(Folder))

            AnswerMsgBox(DialogResult.Yes)
            Form.btnRename.PerformClick()
            Assert.Equal({"001 a.mp3", "002 b.mp3"}, FileNames(Folder))
            Assert.Equal("All files successfully renamed or copied.", Form.lblMessage.Text)
            WaitForDestList(Form)
            ' After renaming, the source list is expected to show the new names once the
            ' destination list has been rebuilt.
            Assert.Equal({"001 a.mp3", "002 b.mp3"}, SourceNames(Form))
        End Using
    End Sub

    <Fact>
    Public Sub CopyAndRenameIntoAnotherFolderKeepsTheSources()
        Dim Folder As String = NewFolder("b.mp3", "a.mp3")
        Dim Target As String = NewFolder()
        Using Form As frmMain = StartForm("Source Folder", Folder, "Sortorder", "Alpha")
            ' Unchecking "same folder" enables the destination box and, with a folder typed in,
            ' changes the button's text.
            Form.chkDestSame.Checked = False
            Assert.True(Form.txtDestFolder.Enabled)
            Form.txtDestFolder.Text = Target
            Assert.Equal("Copy and rename files", Form.btnRename.Text)
            Dim Titles As List(Of String) = AnswerMsgBox(DialogResult.Yes)
            Form.btnRename.PerformClick()
            ' The copy asks with the same "Rename files" title, and the source files keep their
            ' names.
            Assert.Equal({"Rename files"}, Titles)
            Assert.Equal({"001 a.mp3", "002 b.mp3"}, FileNames(Target))
            Assert.Equal({"a.mp3", "b.mp3"}, FileNames(Folder))
        End Using
    End Sub

    <Fact>
    Public Sub SetupDialogAppliesItsSettingsOnOkOnly()
        Dim Folder As String = NewFolder("a.mp3", "b.mp3")
        Dim Playlist As String = Path.Combine(NewFolder(), "made.txt")
        Dim Example As String = "", Digits2Shown As Boolean
        Using Form As frmMain = StartForm("Source Folder", Folder, "Sortorder", "Alpha")
            ' The dialog is modal, so its actions are scheduled before the menu click; inside it a
            ' second WhenFormOpens counts the settings dialog as already open and so waits for the
            ' save dialog that Browse opens.
            WhenFormOpens(Sub(Dialog)
                              Dim Settings As dlgSettings = Dialog
                              Settings.radioDigits2.Checked = True
                              Settings.radioDelimUnder.Checked = True
                              Settings.chkNumeric.Checked = True
                              Settings.txtPrefix.Text = "x"
                              ' Browse: the user picks "All files" and types the name without its extension.
                              Settings.sfdPlaylist.FilterIndex = 2
                              WhenFormOpens(Sub(Save)
                                                ' The name typed is the playlist path without
                                                ' ".txt", yet the later reads expect the file at the
                                                ' ".txt" path.
                                                Save.ActiveControl.Text = Path.ChangeExtension(Playlist, Nothing)
                                                Save.AcceptButton.PerformClick()
                                            End Sub)
                              Settings.btnBrowse.PerformClick()
                              Settings.chkFullPath.Checked = True
                              Example = Settings.lblExample.Text
                              Settings.btnOk.PerformClick()
                          End Sub)
            Form.SetupToolStripMenuItem.PerformClick()
            ' The example joins the chosen parts: "#", two digits "01", "_", then prefix "x".
            Assert.Equal("Example: #01_x<filename>", Example)
            Assert.Equal({"#01_xa.mp3", "#02_xb.mp3"}, DestNames(Form))
            AnswerMsgBox(DialogResult.Yes)
            Form.MakePlaylistFileToolStripMenuItem.PerformClick()
            ' With "full path" checked the playlist holds each file's full path, in destination
            ' order.
            Assert.Equal({Folder & "\a.mp3", Folder & "\b.mp3"}, File.ReadAllLines(Playlist))

            ' The second dialog must show the saved two-digit choice; its changes are dropped by
            ' Cancel, so the names stay "#01_x...".
            WhenFormOpens(Sub(Dialog)
                              Dim Settings As dlgSettings = Dialog
                              Digits2Shown = Settings.radioDigits2.Checked
                              Settings.radioDigits3.Checked = True
                              Settings.txtPrefix.Text = "y"
                              Settings.btnCancel.PerformClick()
                          End Sub)
            Form.SetupToolStripMenuItem.PerformClick()
            Assert.True(Digits2Shown)
            Assert.Equal({"#01_xa.mp3", "#02_xb.mp3"}, DestNames(Form))
        End Using
    End Sub

    <Fact>
    Public Sub MakePlaylistFileWritesNamesInDestinationOrder()
        Dim Folder As String = NewFolder("a.mp3", "b.mp3", "c.mp3")
        Dim Playlist As String = Path.Combine(NewFolder(), "made.m3u")
        Dim SortList As String = Path.Combine(NewFolder(), "sort.m3u")
        ' b.mp3 is not in the sort list, so the playlist made from the destination list holds only
        ' c and a, without folders.
        File.WriteAllLines(SortList, {"c.mp3", "a.mp3"})
        Using Form As frmMain = StartForm("Source Folder", Folder, "Playlist Sort File", SortList, "Playlist Generate File", Playlist)
            Dim Titles As List(Of String) = AnswerMsgBox(DialogResult.Yes)
            Form.MakePlaylistFileToolStripMenuItem.PerformClick()
            Assert.Equal({"Create playlist file"}, Titles)
            Assert.Equal({"c.mp3", "a.mp3"}, File.ReadAllLines(Playlist))
        End Using
        ' A playlist path in a folder that does not exist brings up a "Folder doesn't exist" box
        ' instead of writing.
        Using Form As frmMain = StartForm("Source Folder", Folder, "Sortorder", "Alpha", "Playlist Generate File", "/no/such/folder/made.m3u")
            Dim Titles As List(Of String) = AnswerMsgBox(DialogResult.OK)
            Form.MakePlaylistFileToolStripMenuItem.PerformClick()
            Assert.Equal({"Folder doesn't exist"}, Titles)
        End Using
    End Sub

    <Fact>
    Public Sub ExitSavesSettingsThatTheNextStartRestores()
        Dim Folder As String = NewFolder("a.mp3")
        Dim Target As String = NewFolder()
        ' Not in a Using block, since Exit closes and disposes the form itself.
        Dim Form As frmMain = StartForm()
        TypeSource(Form, Folder)
        Form.chkDestSame.Checked = False
        Form.txtDestFolder.Text = Target
        Form.txtPlaylist.Text = "/lists/sort.m3u"
        Form.radioTrack.Checked = True
        Form.chkValidTag.Checked = True
        Form.ExitToolStripMenuItem.PerformClick()
        Assert.True(Form.IsDisposed)
        ' ShowForm leaves the registry alone, so the new form can only get these values from what
        ' Exit saved.
        Using Restarted As frmMain = ShowForm()
            Assert.Equal(Folder, Restarted.txtSourceFolder.Text)
            Assert.Equal(Target, Restarted.txtDestFolder.Text)
            Assert.False(Restarted.chkDestSame.Checked)
            Assert.Equal("/lists/sort.m3u", Restarted.txtPlaylist.Text)
            Assert.True(Restarted.radioTrack.Checked)
            Assert.True(Restarted.chkValidTag.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub LargeWindowsFontsShrinkBothWindowsWithoutError()
        ' 120 dots per inch is above 96, so FontSizeLarge reports large fonts and both windows
        ' should use smaller fonts, while the file-count label keeps 8.25 points.
        Registry.SetValue("HKEY_CURRENT_CONFIG\Software\Fonts", "LogPixels", 120, RegistryValueKind.DWord)
        Dim DialogFont As Single
        Try
            Using Form As frmMain = StartForm()
                Assert.Equal(7.8F, Form.radioTrack.Font.SizeInPoints, 1)
                Assert.Equal(7.8F, Form.txtSourceFolder.Font.SizeInPoints, 1)
                Assert.Equal(8.25F, Form.lblSourceNumFiles.Font.SizeInPoints, 2)
                WhenFormOpens(Sub(Dialog)
                                  DialogFont = CType(Dialog, dlgSettings).radioDigits2.Font.SizeInPoints
                                  CType(Dialog, dlgSettings).btnCancel.PerformClick()
                              End Sub)
                Form.SetupToolStripMenuItem.PerformClick()
                ' An empty UnexpectedBoxes means no error box was left open for the watchdog to
                ' close.
                Assert.Equal(7.8F, DialogFont, 1)
                Assert.Empty(UnexpectedBoxes)
            End Using
        Finally
            ' The fonts key is removed again so that later tests find no LogPixels value and start
            ' with normal fonts.
            Registry.CurrentConfig.DeleteSubKeyTree("Software\Fonts", False)
        End Try
    End Sub

    ''' <summary>The rules by which names are seen to start with an index-number, and that number removed.</summary>
    <Fact>
    Public Sub IndexNumberRules()
        ' The form is never shown; its private methods are reached by reflection and it is
        ' disposed by hand at the end.
        Dim Form As New frmMain
        Dim CallPrivate As Func(Of String, String, Object) = Function(Method, Name) GetType(frmMain).GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, {Name})
        ' These cases show that a single digit is not an index-number, that a leading space or "#"
        ' is allowed, and that "123a_b" counts where "123abc" does not.
        For Each Name As String In {"01 Intro.mp3", " #05-x.mp3", "2010_photo.jpg", "123a_b.mp3"}
            Assert.True(CallPrivate("FileHasNumber", Name), Name)
        Next
        For Each Name As String In {"1 Intro.mp3", "Intro.mp3", "123abc.mp3", "#x.mp3"}
            Assert.False(CallPrivate("FileHasNumber", Name), Name)
        Next
        Assert.Equal("Song.mp3", CallPrivate("RemoveIndexNumber", "0123Song.mp3"))
        Assert.Equal("Song.mp3", CallPrivate("RemoveIndexNumber", "012_Song.mp3"))
        Assert.Equal("Intro.mp3", CallPrivate("RemoveIndexNumber", "#01 Intro.mp3"))
        ' Only the first number and one delimiter go: "01-1-a.mp3" keeps "1-a.mp3".
        Assert.Equal("1-a.mp3", CallPrivate("RemoveIndexNumber", "01-1-a.mp3"))
        Assert.Equal("Plain.mp3", CallPrivate("RemoveIndexNumber", "Plain.mp3"))
        Form.Dispose()
    End Sub

End Class
