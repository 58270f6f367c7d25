' Stand-in for the outside EXIF reader that Module1 calls, which no package registry serves.
' It opens the image and reads its EXIF DateTimeDigitized (tag &H9004, ASCII text
' "yyyy:MM:dd HH:mm:ss") through System.Drawing's PropertyItems.
Public Class ExifWorks
    Implements IDisposable

    Private ReadOnly Immagine As Bitmap

    Public Sub New(ByVal fileName As String)
        Immagine = New Bitmap(fileName)
    End Sub

    Public ReadOnly Property DateTimeDigitized() As Date
        Get
            Dim testo As String = System.Text.Encoding.ASCII.GetString(Immagine.GetPropertyItem(&H9004).Value).TrimEnd(Chr(0))
            Return Date.ParseExact(testo, "yyyy:MM:dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Immagine.Dispose()
    End Sub
End Class
