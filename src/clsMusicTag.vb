' Reads title, artist, album, year, comment and track from an audio file into the public Tag
' fields and reports which kind of tag it found. ReadTag opens the file through a VB file number
' and reads an ID3v1 block from the last 128 bytes when that block's marker is present. If the
' file starts with an ID3v2 marker, ReadTag only notes it; otherwise it passes the file name to
' ReadWMA. ReadWMA opens its own FileStream and BinaryReader and walks the header's blocks. The
' content-block reader fills title, artist and comment directly, while the extended-block reader
' stores named values in attrs and attrValues for WMAGetStringAttribute to look up. Caught errors
' are reported as TagType text beginning with "Error: ".
Option Explicit On 
Partial Public Class clsMusicTag

    ''' <summary>
    ''' These fields hold the result of the last ReadTag or ReadWMA call; a branch that finds no tag
    ''' clears them, and a failure can leave earlier values in place.
    ''' </summary>
    Public TagTitle As String
    Public TagArtist As String
    Public TagAlbum As String
    Public TagYear As String
    Public TagComment As String
    Public TagTrack As Integer
    ''' <summary>
    ''' TagType holds "ID3v1", "ID3v2" or "WMA" on success, or "&lt;unknown&gt;", "(Empty or invalid
    ''' tag format)" or an "Error: " message otherwise.
    ''' </summary>
    Public TagType As String

    ''' <summary>
    ''' intFile is the file number from FreeFile, shared by ReadTag and ReadID3v2; ReadID3v2 reads
    ''' through it, so the file must already be open.
    ''' </summary>
    Private intFile As Integer
    Private stream As System.IO.FileStream
    Private br As System.IO.BinaryReader
    ''' <summary>
    ''' attrs maps each extended attribute name to a value whose index points into attrValues, so
    ''' the two must be filled and cleared together to keep indices aligned.
    ''' </summary>
    Private attrs As Hashtable
    Private attrValues As ArrayList

    'used for WMA processing
    Private HeaderGUID As Guid
    ''' <summary>
    ''' These GUIDs and HeaderGUID are compared with GUIDs read from the file to tell the header,
    ''' content and extended content blocks apart.
    ''' </summary>
    Private ContentGUID As Guid
    Private ExtendedContentGUID As Guid

    'Used to store info about extended attributes (WMA)
    Private Structure value
        ''' <summary>
        ''' A dataType of 0 marks a string, which is the only kind WMAGetStringAttribute returns;
        ''' index is the value's position in attrValues.
        ''' </summary>
        Dim dataType As Short
        Dim index As Integer
    End Structure

    ''' <summary>
    ''' Unknown is the enum's default value, so ReadTag also returns it when it ends before setting
    ''' a type.
    ''' </summary>
    Enum TagTypes
        Unknown
        ID3v1
        ID3v2
        WMA
    End Enum

    Public Function ReadTag(ByVal Filename As String) As TagTypes
        ' The buffer widths follow the ID3v1 layout read below: a 3-byte marker, 30 bytes each for
        ' title, artist and album, 4 for the year and 28 for the comment, then a zero byte and a
        ' track byte.
        Dim strTest As String = New String(" ", 3)
        Dim strTitle As String = New String(" ", 30)
        Dim strArtist As String = New String(" ", 30)
        Dim strAlbum As String = New String(" ", 30)
        Dim strYear As String = New String(" ", 4)
        Dim strComment As String = New String(" ", 28)
        Dim lngSize As Long
        Dim bytZero As Byte
        Dim bytTrack As Byte
        Dim TagRet As TagTypes

        Try
            ' Look for the ID3v1 tag !
            ' First check the first 3 bytes to see if it's a TAG itself
            intFile = FreeFile()
            FileOpen(intFile, Filename, OpenMode.Binary, OpenAccess.Read, OpenShare.LockWrite)
            lngSize = LOF(intFile)
            ' Files of 128 bytes or less skip every check, so TagRet stays Unknown and the Tag
            ' fields keep their previous values.
            If lngSize > 128 Then
                ' FileGet positions are 1-based, so lngSize - 127 is the first of the last 128
                ' bytes; in a 1000-byte file the read starts at byte 873.
                FileGet(intFile, strTest, lngSize - 127, True)
                ' Just checking !
                If strTest.ToUpper <> "TAG" Then
                    ' Without an ID3v1 marker, the first three bytes are checked for an ID3v2
                    ' header; that branch only clears the fields and reads no frames.
                    FileGet(intFile, strTest, 1, True)
                    If strTest.ToUpper = "ID3" Then
                        'It's an ID3 2.x tag !
                        TagRet = TagTypes.ID3v2
                        TagType = "ID3v2"
                        TagTitle = ""
                        TagArtist = ""
                        TagAlbum = ""
                        TagYear = ""
                        TagTrack = 0
                        TagComment = ""
                    Else
                        'Set flags as if file had no ID3v1 tag
                        ' Then check for WMA
                        TagType = "<unknown>"
                        ' ReadWMA opens the file a second time while intFile still holds it; both
                        ' opens are read-only, and LockWrite still lets other readers in.
                        If Me.ReadWMA(Filename) = False Then
                            TagRet = TagTypes.Unknown
                            TagTitle = ""
                            TagArtist = ""
                            TagAlbum = ""
                            TagYear = ""
                            TagTrack = 0
                            TagComment = ""
                        Else
                            TagRet = TagTypes.WMA
                        End If
                    End If
                Else
                    '******************************************************'
                    'It's an ID3 1.x tag... read it into the relevant vars
                    '******************************************************'
                    TagRet = TagTypes.ID3v1
                    TagType = "ID3v1"
                    ' These reads continue from where the marker read stopped, so their order must
                    ' match the tag layout.
                    FileGet(intFile, strTitle)
                    FileGet(intFile, strArtist)
                    FileGet(intFile, strAlbum)
                    FileGet(intFile, strYear)
                    FileGet(intFile, strComment)
                    FileGet(intFile, bytZero)
                    FileGet(intFile, bytTrack)
                    'Strip any extra Null values off the end
                    TagTitle = LeftToNull(strTitle)
                    TagArtist = LeftToNull(strArtist)
                    TagAlbum = LeftToNull(strAlbum)
                    TagYear = strYear
                    TagTrack = bytTrack
                    TagComment = LeftToNull(strComment)
                End If
            End If
            FileClose(intFile)
        Catch ex As Exception
            ' A caught error changes only TagType; TagRet keeps whatever was set before the
            ' failure, or Unknown if nothing was.
            TagType = "Error: " & ex.Message & vbCrLf
        End Try
        Return TagRet

    End Function

    ''' <summary>
    ''' Cuts a fixed-width field at its first null character, so "AB" followed by nulls becomes
    ''' "AB"; a string with no null is returned whole.
    ''' </summary>
    Private Function LeftToNull(ByVal NullString As String) As String

        If NullString.IndexOf(Chr(0)) >= 0 Then
            Return NullString.Substring(0, NullString.IndexOf(Chr(0)))
        Else
            Return NullString
        End If

    End Function

    ''' <summary>
    ''' Reads the ID3v2 header from byte 1 through intFile: the 3-byte marker, then major version,
    ''' revision and flags, one byte each.
    ''' </summary>
    Private Function ReadID3v2() As Boolean

        Dim intVersion As Byte  'Major version no.
        Dim intRevision As Byte 'Minor version no.
        Dim intFlags As Byte    'Flags (incl. exetended header flag)

        Dim strValue As New String(" ", 3)

        Dim bolExtended As Boolean  'Extended header used ?

        'First get the version, revision level and flags...
        FileGet(intFile, strValue, 1, True)
        FileGet(intFile, intVersion)
        FileGet(intFile, intRevision)
        FileGet(intFile, intFlags)

        bolExtended = intFlags & 2

    End Function

    Public Function ReadWMA(ByVal FileName As String) As Boolean
        Dim authorFound As Boolean
        Dim extendedBlocksFound As Boolean

        Try
            stream = New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
            br = New System.IO.BinaryReader(stream)
        Catch ex As Exception
            TagType = "Error: " & ex.Message & vbCrLf
            Return False
        End Try

        Dim test As Guid
        ' The first GUID must equal HeaderGUID; otherwise the file is not treated as WMA and
        ' TagType says so.
        WMAReadGUID(test)
        If test <> HeaderGUID Then
            ' Not a WMA file
            TagType = "(Empty or invalid tag format)" & vbCrLf
            stream.Close()
            Return False
        End If

        Dim hblen As Long
        Dim hbnumentries As Integer
        Dim genre As String, year As String, tmp As String
        Try
            ' A reused instance forgets the previous file's attributes.
            attrs.Clear()
            attrValues.Clear()
            ' After the header GUID come its total length, the number of entries and two bytes
            ' that are skipped; none of these values controls the loop below.
            hblen = br.ReadInt64()
            hbnumentries = br.ReadInt32()
            br.ReadBytes(2)

            ' Now keep on reading guids.     
            While (WMAReadGUID(test))
                Dim blocklen As Int64 = br.ReadInt64
                If br.BaseStream.Position + blocklen > stream.Length Then
                    ' can happen if someone annoyingly opens the file we're reading in some other program
                    Exit While
                End If

                ' The two flags record which wanted block has been seen, so processing the second
                ' one ends the scan whatever order the blocks appear in.
                If (test = ContentGUID) Then
                    WMAProcessContentBlock()
                    If (extendedBlocksFound) Then Exit While
                    authorFound = True
                ElseIf (test = ExtendedContentGUID) Then
                    WMAProcessExtendedContentBlock()
                    If (authorFound) Then Exit While
                    extendedBlocksFound = True
                Else
                    ' The block length includes the 16-byte GUID and 8-byte length already read,
                    ' so a block of length 100 moves the position on by 76 bytes.
                    blocklen -= 24
                    br.BaseStream.Position += blocklen
                End If
            End While

            ' A missing or non-string attribute yields "", which leaves TagAlbum empty.
            TagAlbum = WMAGetStringAttribute("WM/AlbumTitle")
            genre = WMAGetStringAttribute("WM/Genre")
            year = WMAGetStringAttribute("WM/Year")
            Dim i As Integer
            ' A numeric year is converted to Integer and stored back as text; a missing or
            ' non-numeric year leaves TagYear unchanged.
            If IsNumeric(year) Then
                TagYear = CInt(year)
            End If
            tmp = WMAGetStringAttribute("WM/TrackNumber")

            ' A track stored as "3/12" is cut at the slash and becomes 3. If WM/TrackNumber is
            ' missing or not numeric, WM/Track is tried the same way; if neither works, TagTrack
            ' is unchanged.
            i = tmp.IndexOf("/")
            If i <> -1 Then tmp = tmp.Substring(0, i)
            If IsNumeric(tmp) Then
                TagTrack = CInt(tmp)
            Else
                tmp = WMAGetStringAttribute("WM/Track")
                i = tmp.IndexOf("/")
                If i <> -1 Then tmp = tmp.Substring(0, i)
                If IsNumeric(tmp) Then
                    TagTrack = CInt(tmp)
                End If
            End If

            TagType = "WMA"

            stream.Close()
            Return True
        Catch ex As Exception
            TagType = "Error: " & ex.Message & vbCrLf
            stream.Close()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' len counts characters including the terminating null, so len 6 reads 12 bytes and returns 5
    ''' characters.
    ''' </summary>
    Private Function WMAReadUnicodeString(ByVal len As UShort) As String

        Dim s(len - 2) As Char
        Dim ch As Short

        For i As Integer = 0 To len - 2
            ch = br.ReadInt16()
            s(i) = ChrW(ch)
        Next
        ' Read final null character (null character is 2 bytes)
        ch = br.ReadInt16()

        Return New String(s)

    End Function

    ''' <summary>
    ''' The 16-bit prefix is a byte count, halved to characters: a 12-byte value becomes 6
    ''' characters including the null.
    ''' </summary>
    Private Function WMAReadUnicodeString() As String

        Dim length As UShort = br.ReadUInt16()
        Dim lengthInChars As UShort = CShort(length / 2)

        Return WMAReadUnicodeString(lengthInChars)

    End Function

    Private Sub WMAProcessExtendedContentBlock()

        Dim valueName As String
        Dim byteArray() As Byte
        Dim Length As UShort
        Dim dataType As Short
        Dim content As Integer
        Dim intValue As Integer
        Dim longValue As Long
        Dim shortValue As Short
        Dim val As value

        Dim count As Short = br.ReadInt16()

        ' content counts only stored values, so each index equals its position in attrValues; an
        ' unknown type is skipped without advancing it.
        For i As Integer = 0 To count - 1

            valueName = WMAReadUnicodeString()

            dataType = br.ReadInt16()

            Select Case dataType
                Case 0      'String
                    Dim stringValue As String = WMAReadUnicodeString()
                    val.dataType = 0
                    val.index = content
                    ' Hashtable.Add throws on a duplicate name, which sends control to ReadWMA's
                    ' Catch and makes it return False.
                    attrs.Add(valueName, val)
                    attrValues.Add(stringValue)

                    content += 1

                Case 1      'byte array
                    Length = br.ReadUInt16()
                    ReDim byteArray(Length - 1)
                    byteArray = br.ReadBytes(Length)
                    val.dataType = 1
                    val.index = content
                    attrs.Add(valueName, val)
                    attrValues.Add(byteArray)

                    content += 1

                Case 2      'boolean
                    ' The size field is read past, and the value is then read as a 4-byte integer
                    ' in which any nonzero value means True.
                    Length = br.ReadUInt16()
                    intValue = br.ReadInt32()
                    Dim boolValue As Boolean = IIf(intValue = 0, False, True)
                    val.dataType = 2
                    val.index = content
                    attrs.Add(valueName, val)
                    attrValues.Add(boolValue)

                    content += 1

                Case 3      'DWORD
                    Length = br.ReadUInt16()
                    intValue = br.ReadInt32()
                    val.dataType = 3
                    val.index = content
                    attrs.Add(valueName, val)
                    attrValues.Add(intValue)

                    content += 1

                Case 4      'QWORD
                    Length = br.ReadUInt16()
                    longValue = br.ReadInt64()
                    val.dataType = 4
                    val.index = content
                    attrs.Add(valueName, val)
                    attrValues.Add(longValue)

                    content += 1

                Case 5      'WORD
                    Length = br.ReadUInt16()
                    shortValue = br.ReadInt16()
                    val.dataType = 5
                    val.index = content
                    attrs.Add(valueName, val)
                    attrValues.Add(shortValue)

                    content += 1

                Case Else
                    ' If ReadWMA later finishes without an exception, "WMA" overwrites this
                    ' message.
                    TagType = "Error: Unknown datatype in Extended Content Block (WMA)"
                    ' The value (a GUID, say) is skipped by its length, so the next descriptor is
                    ' read from its start.
                    Length = br.ReadUInt16()
                    br.BaseStream.Position += Length
            End Select

        Next

    End Sub

    Private Sub WMAProcessContentBlock()

        Dim Length As Short
        Dim title_length As Short
        Dim author_length As Short
        Dim copyright_length As Short
        Dim description_length As Short
        Dim rating_length As Short

        Dim s As String

        title_length = br.ReadInt16()
        author_length = br.ReadInt16()
        copyright_length = br.ReadInt16()
        description_length = br.ReadInt16()
        rating_length = br.ReadInt16()

        If title_length > 0 Then
            ' The byte length is halved to a character count, so a 10-byte title gives 5
            ' characters, the last of which is the null that is left out of the result.
            Length = title_length / 2
            TagTitle = WMAReadUnicodeString(Length)
        End If

        If author_length > 0 Then
            Length = author_length / 2
            TagArtist = WMAReadUnicodeString(Length)
        End If

        If copyright_length > 0 Then
            Length = copyright_length / 2
            s = WMAReadUnicodeString(Length)
        End If

        If description_length > 0 Then
            Length = description_length / 2
            TagComment = WMAReadUnicodeString(Length)
        End If

        If rating_length > 0 Then
            Length = rating_length / 2
            s = WMAReadUnicodeString(Length)
        End If

    End Sub

    ''' <summary>
    ''' Returns "" when the name was never stored or its value is not a string; otherwise it returns
    ''' the string at the stored index in attrValues.
    ''' </summary>
    Public Function WMAGetStringAttribute(ByVal name As String) As String
        If attrs.Contains(name) = False Then Return ""
        Dim val As value = attrs.Item(name)
        If val.dataType <> 0 Then Return ""
        Return CStr(attrValues.Item(val.index))

    End Function

End Class
