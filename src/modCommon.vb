Option Explicit On

''' <summary>
''' Functions shared by frmMain and dlgSettings.
''' </summary>
Module modCommon

    Public Function FontSizeLarge(ByRef FontSize As Integer) As Boolean
        'Get Windows font-size in dots per inch (96 normal, 120 large), True if larger than normal
        Dim LogPixels As Object = My.Computer.Registry.GetValue("HKEY_CURRENT_CONFIG\Software\Fonts", "LogPixels", Nothing)
        If LogPixels Is Nothing Then Return False
        FontSize = CInt(LogPixels)
        Return FontSize > 96
    End Function

    Public Function IsMusicFile(ByVal FileName As String) As Boolean
        'Music files with a tag clsMusicTag can read (mp3 + wma)
        Select Case IO.Path.GetExtension(FileName).ToLower
            Case ".mp3", ".wma"
                Return True
        End Select
        Return False
    End Function

    Public Function GetMIMEType(ByVal FileName As String) As String
        'MIME-type from the file's extension
        Return System.Web.MimeMapping.GetMimeMapping(FileName)
    End Function

    Public Function MakeSizeString(ByVal Size As Long) As String
        'Readable file-size: bytes, KB, MB or GB with one decimal
        If Size < 1024 Then Return Size.ToString & " bytes"
        If Size < 1024 ^ 2 Then Return Format(Size / 1024, "0.0") & " KB"
        If Size < 1024 ^ 3 Then Return Format(Size / 1024 ^ 2, "0.0") & " MB"
        Return Format(Size / 1024 ^ 3, "0.0") & " GB"
    End Function

End Module
