Option Explicit On
Partial Public Class clsMusicTag

    Public Sub New()
        'ASF object GUIDs used for WMA processing
        HeaderGUID = New Guid("75B22630-668E-11CF-A6D9-00AA0062CE6C")
        ContentGUID = New Guid("75B22633-668E-11CF-A6D9-00AA0062CE6C")
        ExtendedContentGUID = New Guid("D2D0A440-E307-11D2-97F0-00A0C95EA850")
        attrs = New Hashtable
        attrValues = New ArrayList
    End Sub

    Private Function WMAReadGUID(ByRef g As Guid) As Boolean
        'Read the next 16 bytes as a GUID, False when fewer are left
        Dim bytes() As Byte = br.ReadBytes(16)
        If bytes.Length < 16 Then Return False
        g = New Guid(bytes)
        Return True
    End Function

End Class
