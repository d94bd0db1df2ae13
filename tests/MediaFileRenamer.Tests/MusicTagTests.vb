''' <summary>clsMusicTag.ReadTag on each kind of tag it knows, and on files it does not.</summary>
Public Class MusicTagTests

    ''' <summary>
    ''' WriteMp3 puts the track in byte 126 of the 128-byte tag, so 12 must come back as TagTrack.
    ''' </summary>
    <Fact>
    Public Sub ReadTagReadsID3v1()
        Dim FileName As String = Path.Combine(NewFolder(), "a.mp3")
        WriteMp3(FileName, "Title", "Artist", "Album", "1999", "Comment", 12)
        Dim Tag As New clsMusicTag
        Assert.Equal(clsMusicTag.TagTypes.ID3v1, Tag.ReadTag(FileName))
        Assert.Equal({"Title", "Artist", "Album", "1999", "Comment", "ID3v1"}, {Tag.TagTitle, Tag.TagArtist, Tag.TagAlbum, Tag.TagYear, Tag.TagComment, Tag.TagType})
        Assert.Equal(12, Tag.TagTrack)
    End Sub

    <Fact>
    Public Sub ReadTagReadsWmaContentAndExtendedContent()
        Dim Folder As String = NewFolder()
        ' The Bitrate value is an Integer, written as a DWORD, and the track is written as "4/12",
        ' of which only 4 is expected back.
        WriteWma(Path.Combine(Folder, "a.wma"), "Title", "Author", "Description",
                 "WM/AlbumTitle", "Album", "WM/Bitrate", 128000, "WM/Year", "2004", "WM/TrackNumber", "4/12")
        Dim Tag As New clsMusicTag
        Assert.Equal(clsMusicTag.TagTypes.WMA, Tag.ReadTag(Path.Combine(Folder, "a.wma")))
        ' The content object's author and description come back as TagArtist and TagComment.
        Assert.Equal({"Title", "Author", "Description", "Album", "2004", "WMA"}, {Tag.TagTitle, Tag.TagArtist, Tag.TagComment, Tag.TagAlbum, Tag.TagYear, Tag.TagType})
        Assert.Equal(4, Tag.TagTrack)

        ' The same instance reads a second file, past a value of a type it does not keep.
        WriteWma(Path.Combine(Folder, "b.wma"), "", "", "", "WM/AlbumTitle", "Album B", "WM/MediaClassPrimaryID", Guid.NewGuid(), "WM/Track", "5")
        Assert.Equal(clsMusicTag.TagTypes.WMA, Tag.ReadTag(Path.Combine(Folder, "b.wma")))
        Assert.Equal("Album B", Tag.TagAlbum)
        Assert.Equal(5, Tag.TagTrack)
    End Sub

    <Fact>
    Public Sub ReadTagTellsID3v2AndUnknownFiles()
        Dim Folder As String = NewFolder("plain.mp3")
        ' The file starts with "ID3", which is what makes it count as ID3v2; plain.mp3 is 200 zero
        ' bytes with no tag at all.
        File.WriteAllBytes(Path.Combine(Folder, "v2.mp3"), Text.Encoding.ASCII.GetBytes("ID3").Concat(New Byte(199) {}).ToArray())
        Dim Tag As New clsMusicTag
        Assert.Equal(clsMusicTag.TagTypes.ID3v2, Tag.ReadTag(Path.Combine(Folder, "v2.mp3")))
        Assert.Equal("ID3v2", Tag.TagType)
        Assert.Equal(clsMusicTag.TagTypes.Unknown, Tag.ReadTag(Path.Combine(Folder, "plain.mp3")))
        ' An unknown file leaves TagType as a message ending with a line break, not a type name.
        Assert.Equal("(Empty or invalid tag format)" & vbCrLf, Tag.TagType)
    End Sub

End Class
