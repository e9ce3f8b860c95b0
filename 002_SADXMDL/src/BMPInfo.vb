''' <summary>
''' A loaded texture: its name and its bitmap.
''' </summary>
Public Class BMPInfo
    Public name As String
    Public image As Bitmap
End Class
