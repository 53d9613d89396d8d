Public Class Form1Tests
    Private Const Noise As String = "0 0 595 800 noise "
    ' The corner mark that ImageSplit4 looks for on 全家 pages (pixels 1220-1255 x 113-133 at 300 DPI).
    Private Const Mark As String = "0 setgray 290 805 15 15 rectfill "

    ''' <summary>
    ''' Starts the program on a first day's trial, picks 讀取PDF → the menu item with the PDF and
    ''' any password, and returns what the dialogs said and the sizes of the crops made.
    ''' </summary>
    Private Shared Function ReadPdf(menuItem As Func(Of pdf_print.Form1, ToolStripItem), ParamArray replies() As String) As (said As List(Of String), crops As List(Of String))
        FirstStart()
        Using form As New pdf_print.Form1
            form.Show()
            Return (Answering(replies, AddressOf menuItem(form).PerformClick), CropSizes())
        End Using
    End Function

    <Fact>
    Public Sub Read711CutsFourLabelsAPageAndDropsBlankOnes()
        ' Page 2 is blank on its right half, so its two right crops are under 50,000 bytes.
        Dim pdf = MakePdf("two711", Noise & "showpage 0 0 280 800 noise showpage")
        Assert.Equal({"957x1450", "957x1452", "957x1452", "957x1478", "960x1450", "960x1450"},
                     ReadPdf(Function(f) f.統一ToolStripMenuItem, pdf).crops)
    End Sub

    <Fact>
    Public Sub ReadFamilyMartTakesScaledRectanglesOnlyWithTheCornerMark()
        Dim pdf = MakePdf("twoFamily", Noise & Mark & "showpage " & Noise & "showpage")
        Assert.Equal({"920x1565", "920x1566", "922x1564", "922x1566", "957x1549", "958x1550", "959x1547", "960x1550"},
                     ReadPdf(Function(f) f.全家ToolStripMenuItem, pdf).crops)
    End Sub

    <Fact>
    Public Sub PasswordPdfAsksOnceThenSplits()
        Dim pdf = MakePdf("locked", Noise & "showpage", "secret")
        Dim result = ReadPdf(Function(f) f.統一ToolStripMenuItem, pdf, "secret")
        Assert.Single(result.said, "請輸入開啟檔案的密碼")
        Assert.Equal(4, result.crops.Count)
    End Sub

    <Fact>
    Public Sub TempFoldersGoAtStartAndOnClose()
        Dim dir = FirstStart()
        IO.Directory.CreateDirectory(IO.Path.Combine(dir, "temp_old"))
        Using form As New pdf_print.Form1
            form.Show()
            Assert.False(IO.Directory.Exists(IO.Path.Combine(dir, "temp_old")))
            IO.Directory.CreateDirectory(IO.Path.Combine(dir, "temp_new"))
            form.Close()
        End Using
        Assert.False(IO.Directory.Exists(IO.Path.Combine(dir, "temp_new")))
    End Sub
End Class
