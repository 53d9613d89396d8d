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
    Public Sub DamagedPdfWithManyWarningsStillCutsItsLabels()
        ' A PDF with no cross-reference table, in grey squares, that draws a missing image 3000
        ' times: Ghostscript repairs it and writes some 87,000 bytes of warnings to standard error.
        Dim content = String.Join(" ", From x In Enumerable.Range(0, 119), y In Enumerable.Range(0, 169) Select $".{Int(Rnd() * 10)} g {x * 5} {y * 5} 5 5 re f") &
            String.Concat(Enumerable.Repeat(" /Im Do", 3000))
        Dim pdf = IO.Path.Combine(IO.Path.GetTempPath(), "damaged.pdf")
        IO.File.WriteAllText(pdf, "%PDF-1.4" & vbLf & "1 0 obj <</Type/Catalog/Pages 2 0 R>> endobj" & vbLf & "2 0 obj <</Type/Pages/Kids[3 0 R]/Count 1>> endobj" & vbLf &
            "3 0 obj <</Type/Page/Parent 2 0 R/MediaBox[0 0 595 842]/Contents 4 0 R>> endobj" & vbLf &
            "4 0 obj <</Length " & content.Length & ">> stream" & vbLf & content & vbLf & "endstream endobj" & vbLf & "trailer <</Root 1 0 R>>" & vbLf)
        ' A Ghostscript still running after a minute has hung: ending it fails the test.
        Using hang As New Threading.Timer(Sub(state) Array.ForEach(Process.GetProcesses(), Sub(p) If IO.Path.GetFileName(p.ProcessName) = "gs" Then p.Kill()), Nothing, 60000, -1)
            Assert.Equal(4, ReadPdf(Function(f) f.統一ToolStripMenuItem, pdf).crops.Count)
        End Using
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

    <Fact>
    Public Sub StartUnderATempFolderKeepsTheProgramsOwnFolders()
        FirstStart()
        Dim dir = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "temp_install", "gsbin")).Parent.FullName
        IO.File.Copy(GetType(pdf_print.Form1).Assembly.Location, IO.Path.Combine(dir, "pdfprint.exe"), True)
        ProgramDir(Assembly.LoadFile(IO.Path.Combine(dir, "pdfprint.exe")))
        Using form As New pdf_print.Form1
            form.Show()
        End Using
        Assert.True(IO.Directory.Exists(IO.Path.Combine(dir, "gsbin")))
    End Sub
End Class
