' Stand-in for Spire.Pdf, which no registry here serves: only the members that
' Form1.PDFreplaceImage calls. A document is loaded and saved as it is; its pages hold no
' images to extract or replace.
Namespace Global.Spire.Pdf
    Public Class PdfDocument
        Private data() As Byte

        Public ReadOnly Property Pages As Widget.PdfPageCollection = New Widget.PdfPageCollection

        Public Sub LoadFromFile(fileName As String)
            data = System.IO.File.ReadAllBytes(fileName)
        End Sub

        Public Sub SaveToFile(fileName As String)
            System.IO.File.WriteAllBytes(fileName, data)
        End Sub

        Public Sub Close()
        End Sub
    End Class

    Public Class PdfPage
        Public Function ExtractImages() As System.Drawing.Image()
            Return New System.Drawing.Image() {}
        End Function

        Public Sub ReplaceImage(index As Integer, image As Graphics.PdfImage)
        End Sub
    End Class
End Namespace

Namespace Global.Spire.Pdf.Widget
    Public Class PdfPageCollection
        Default Public ReadOnly Property Item(index As Integer) As PdfPage
            Get
                Return New PdfPage
            End Get
        End Property
    End Class
End Namespace

Namespace Global.Spire.Pdf.Graphics
    Public Class PdfImage
        Public Shared Function FromImage(image As System.Drawing.Image) As PdfImage
            Return New PdfImage
        End Function
    End Class
End Namespace
