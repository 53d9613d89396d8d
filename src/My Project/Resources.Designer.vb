Namespace My.Resources
    ' The program's resources: the toolbar icons of Form1.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("pdf_print.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function GetBitmap(name As String) As Global.System.Drawing.Bitmap
            Return New Global.System.Drawing.Bitmap(New Global.System.IO.MemoryStream(CType(ResourceManager.GetObject(name), Byte())))
        End Function

        Friend ReadOnly Property pdf() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("pdf")
            End Get
        End Property

        Friend ReadOnly Property print() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("print")
            End Get
        End Property

        Friend ReadOnly Property lcpay() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("lcpay")
            End Get
        End Property
    End Module
End Namespace
