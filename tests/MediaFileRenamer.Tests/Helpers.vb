Imports System.Threading
Imports Microsoft.Win32

' The forms share one display and one registry, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives frmMain as a user would: starts it with given registry settings, waits for its timer,
''' answers its message boxes and dialogs, and makes media files for it to list.
''' </summary>
Module Helpers
    Private Const SettingsSubKey As String = "Software\SyraRa.dk\MediaFileRenamer"
    Private Const SettingsKey As String = "HKEY_CURRENT_USER\" & SettingsSubKey
    ''' <summary>Titles of the boxes that no test answered; the watchdog closed them.</summary>
    Public UnexpectedBoxes As New List(Of String)
    Private Watchdog As Windows.Forms.Timer

    Public Function Pump(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 10) As Boolean
        Dim Deadline As Date = Now.AddSeconds(Seconds)
        Do
            Application.DoEvents()
            If Condition() Then Return True
            Thread.Sleep(20)
        Loop While Now < Deadline
        Return False
    End Function

    ''' <summary>Starts frmMain with only the given name/value pairs in the registry.</summary>
    Public Function StartForm(ByVal ParamArray Settings() As String) As frmMain
        Registry.CurrentUser.DeleteSubKeyTree(SettingsSubKey, False)
        For i As Integer = 0 To Settings.Length - 1 Step 2
            Registry.SetValue(SettingsKey, Settings(i), Settings(i + 1))
        Next
        Return ShowForm()
    End Function

    Public Function ShowForm() As frmMain
        StartWatchdog()
        Dim Form As New frmMain
        Form.Show()
        WaitForDestList(Form)
        Return Form
    End Function

    ''' <summary>Closes any box left open for two ticks, so that a missed box fails a test instead of hanging it.</summary>
    Private Sub StartWatchdog()
        UnexpectedBoxes.Clear()
        If Watchdog IsNot Nothing Then Return
        Dim Seen As New List(Of Form)
        Watchdog = New Windows.Forms.Timer With {.Interval = 4000}
        AddHandler Watchdog.Tick, Sub()
                                      For Each Box As Form In OtherForms()
                                          If Seen.Contains(Box) Then
                                              UnexpectedBoxes.Add(Box.Text)
                                              Box.DialogResult = DialogResult.Cancel
                                          End If
                                      Next
                                      Seen = OtherForms()
                                  End Sub
        Watchdog.Start()
    End Sub

    Private Function OtherForms() As List(Of Form)
        Return Application.OpenForms.Cast(Of Form).Where(Function(f) Not TypeOf f Is frmMain AndAlso f.Visible).ToList()
    End Function

    ''' <summary>The destination list is rebuilt by frmMain's timer; this waits for it.</summary>
    Public Sub WaitForDestList(ByVal Form As frmMain)
        Assert.True(Pump(Function() Not Form.tmrDestUpdate.Enabled), "destination list not rebuilt")
    End Sub

    ''' <summary>Types a folder into Source Folder and leaves the box.</summary>
    Public Sub TypeSource(ByVal Form As frmMain, ByVal Folder As String)
        Form.txtSourceFolder.Focus()
        Form.txtSourceFolder.Text = Folder
        Form.lstSourceFiles.Focus()
        WaitForDestList(Form)
    End Sub

    ''' <summary>Runs Action once on the next box or dialog that opens, beside frmMain and any that are open now.</summary>
    Public Sub WhenFormOpens(ByVal Action As Action(Of Form))
        Dim Before As Integer = OtherForms().Count
        Dim Timer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler Timer.Tick, Sub()
                                   Dim Opened As List(Of Form) = OtherForms()
                                   If Opened.Count <= Before Then Return
                                   Timer.Stop()
                                   Action(Opened.Last())
                               End Sub
        Timer.Start()
    End Sub

    ''' <summary>Answers the next message box; the list receives its title.</summary>
    Public Function AnswerMsgBox(ByVal Answer As DialogResult) As List(Of String)
        Dim Titles As New List(Of String)
        WhenFormOpens(Sub(Box)
                          Titles.Add(Box.Text)
                          Box.DialogResult = Answer
                      End Sub)
        Return Titles
    End Function

    Public Function SourceNames(ByVal Form As frmMain) As String()
        Return Form.lstSourceFiles.Items.Cast(Of ListViewItem).Where(Function(i) i.Checked).Select(Function(i) i.Text).ToArray()
    End Function

    Public Function DestNames(ByVal Form As frmMain) As String()
        Return Form.lstDestFiles.Items.Cast(Of String).ToArray()
    End Function

    Public Function FileNames(ByVal Folder As String) As String()
        Return Directory.GetFiles(Folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    ''' <summary>A new folder under the test run's home, holding empty-ish files of the given names.</summary>
    Public Function NewFolder(ByVal ParamArray Files() As String) As String
        Dim Folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), Path.GetRandomFileName())
        Directory.CreateDirectory(Folder)
        For Each Name As String In Files
            File.WriteAllBytes(Path.Combine(Folder, Name), New Byte(199) {})
        Next
        Return Folder
    End Function

    ''' <summary>An mp3 of 100 bytes of sound and an ID3v1.1 tag.</summary>
    Public Sub WriteMp3(ByVal FileName As String, ByVal Title As String, ByVal Artist As String, ByVal Album As String, ByVal Year As String, ByVal Comment As String, ByVal Track As Byte)
        Dim Tag(127) As Byte
        Dim Offset As Integer = 0
        For Each Field As String In {"TAG", Title.PadRight(30, Chr(0)), Artist.PadRight(30, Chr(0)), Album.PadRight(30, Chr(0)), Year, Comment}
            Text.Encoding.ASCII.GetBytes(Field).CopyTo(Tag, Offset)
            Offset += Field.Length
        Next
        Tag(126) = Track
        File.WriteAllBytes(FileName, New Byte(99) {}.Concat(Tag).ToArray())
    End Sub

    ''' <summary>
    ''' A WMA file: an ASF header holding a content description object and an extended content
    ''' description object (name/value pairs; a String value is stored as text, a Guid as a GUID,
    ''' an Integer as a DWORD), then a data object.
    ''' </summary>
    Public Sub WriteWma(ByVal FileName As String, ByVal Title As String, ByVal Author As String, ByVal Description As String, ByVal ParamArray Attributes() As Object)
        Dim Content As New MemoryStream, c As New BinaryWriter(Content)
        Dim Strings() As String = {Title, Author, "", Description, ""}
        For Each s As String In Strings
            c.Write(CShort(IIf(s = "", 0, s.Length * 2 + 2)))
        Next
        For Each s As String In Strings.Where(Function(t) t <> "")
            c.Write(Text.Encoding.Unicode.GetBytes(s & Chr(0)))
        Next
        Dim Extended As New MemoryStream, x As New BinaryWriter(Extended)
        x.Write(CShort(Attributes.Length \ 2))
        For i As Integer = 0 To Attributes.Length - 1 Step 2
            WriteAsfString(x, Attributes(i))
            If TypeOf Attributes(i + 1) Is String Then
                x.Write(0S)
                WriteAsfString(x, Attributes(i + 1))
            ElseIf TypeOf Attributes(i + 1) Is Guid Then
                x.Write(6S)
                x.Write(16S)
                x.Write(CType(Attributes(i + 1), Guid).ToByteArray())
            Else
                x.Write(3S)
                x.Write(4S)
                x.Write(CInt(Attributes(i + 1)))
            End If
        Next
        Dim Objects As New MemoryStream, o As New BinaryWriter(Objects)
        WriteAsfObject(o, "75B22633-668E-11CF-A6D9-00AA0062CE6C", Content.ToArray())
        WriteAsfObject(o, "D2D0A440-E307-11D2-97F0-00A0C95EA850", Extended.ToArray())
        Using f As New BinaryWriter(File.Create(FileName))
            f.Write(New Guid("75B22630-668E-11CF-A6D9-00AA0062CE6C").ToByteArray())
            f.Write(CLng(30 + Objects.Length))
            f.Write(2)
            f.Write(New Byte() {1, 2})
            f.Write(Objects.ToArray())
            WriteAsfObject(f, "75B22636-668E-11CF-A6D9-00AA0062CE6C", New Byte(99) {})
        End Using
    End Sub

    ''' <summary>A length in bytes, then the text in UTF-16 with its null.</summary>
    Private Sub WriteAsfString(ByVal w As BinaryWriter, ByVal Value As String)
        w.Write(CShort(Value.Length * 2 + 2))
        w.Write(Text.Encoding.Unicode.GetBytes(Value & Chr(0)))
    End Sub

    Private Sub WriteAsfObject(ByVal w As BinaryWriter, ByVal Id As String, ByVal Body() As Byte)
        w.Write(New Guid(Id).ToByteArray())
        w.Write(CLng(Body.Length + 24))
        w.Write(Body)
    End Sub

End Module
