' Stand-in for MessagingToolkit.Barcode, which no registry here serves: only the members that
' Form1.PDFreplaceImage calls, handed on to ZXing.Net.
Namespace Global.MessagingToolkit.Barcode
    Public Enum BarcodeFormat
        Code39 = 13
    End Enum

    Public Class BarcodeDecoder
        Public Function Decode(image As System.Drawing.Bitmap) As ZXing.Result
            Return New ZXing.BarcodeReader().Decode(image)
        End Function
    End Class

    Public Class BarcodeEncoder
        ''' <summary>
        ''' Draws text as a Code 39 barcode. The caller wraps the text in the '*' start and stop
        ''' characters, which ZXing adds itself, so they are taken off first.
        ''' </summary>
        Public Function Encode(format As BarcodeFormat, text As String) As System.Drawing.Image
            Dim writer As New ZXing.BarcodeWriter With {.Format = ZXing.BarcodeFormat.CODE_39}
            Return writer.Write(text.Trim("*"c))
        End Function
    End Class
End Namespace
