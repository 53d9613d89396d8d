' Loads a PDF the user picks, splits it into one PDF per page and renders each page to a JPEG with
' the gswin32c.exe converter. It then cuts each page image into four crops and shows the crops it
' keeps in www1 for printing. runPDFtoImage drives the pipeline: PDFtoPDF1 fills TmpAry with page
' files in page order, PDFtoImage renders one page, and ImageSplit4 saves numbered crops while
' advancing fileSeq. imgDPI, dpiRate and pdfPassword are set at the start of each run and read by
' these helpers, so they depend on runPDFtoImage calling them. All work happens in a timestamped
' temp_ folder that DeleteTempPath clears at load, before each run and on close; CheckCOPY runs
' once the form is shown and can disable 讀取PDF.
Option Explicit On

Public Class Form1
    ''' <summary>
    ''' Full path of the converter in the gsbin folder beside the executable; set in Form1_Load and
    ''' used by both PDFtoPDF1 and PDFtoImage.
    ''' </summary>
    Dim appExe As String
    ''' <summary>
    ''' Password passed to the converter; reset to empty at the start of each run and filled from
    ''' the prompt when the converter reports an access error, so later calls in the same run reuse
    ''' it.
    ''' </summary>
    Dim pdfPassword As String
    ''' <summary>
    ''' Running number for crop files written by ImageSplit4; runPDFtoImage lists 1.jpg through
    ''' fileSeq.jpg. It is not reset between runs, so numbers from earlier runs have no file in the
    ''' new folder and the FileExists check skips them.
    ''' </summary>
    Dim fileSeq As Integer
    Dim imgDPI As Integer
    ''' <summary>
    ''' Scale from coordinates given at 200 DPI to the render resolution; for each listed case it
    ''' equals imgDPI / 200, so 300 gives 1.5.
    ''' </summary>
    Dim dpiRate As Decimal
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Removes temp_ folders left from an earlier session before a new one is made.
        DeleteTempPath()
        appExe = My.Application.Info.DirectoryPath & "\gsbin\gswin32c.exe"
    End Sub
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Runs after the form is visible, so the licence message boxes appear over it.
        CheckCOPY()
    End Sub
    Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked
        ' Dispatch goes by the item's caption, so renaming a toolbar item's Text stops its action
        ' without any error.
        Select Case e.ClickedItem.Text
            Case "讀取PDF"

            Case "列印"
                PrintWWW1()
            Case "授權"
                FrmS01.ShowDialog()
            Case Else

        End Select
    End Sub
    Private Sub PrintWWW1()
        ' Previews whatever HTML runPDFtoImage last assigned to www1.DocumentText.
        www1.ShowPrintPreviewDialog()
    End Sub
    ''' <summary>
    ''' Deletes every subfolder of the application directory whose name contains "temp_". Delete
    ''' errors are ignored, so a folder still in use is left for a later call.
    ''' </summary>
    Private Sub DeleteTempPath()
        Dim fList As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        fList = My.Computer.FileSystem.GetDirectories(My.Application.Info.DirectoryPath)
        For i As Integer = 0 To fList.Count - 1
            ' InStr is 1-based, so any result above 0 means "temp_" appears anywhere in the folder
            ' name, not only at its start.
            If InStr(My.Computer.FileSystem.GetName(fList(i)), "temp_") > 0 Then
                Try
                    My.Computer.FileSystem.DeleteDirectory(fList(i), Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Handles one full run for storeID "711" or "全家": pick a PDF, copy it to a temporary name,
    ''' split it into pages, render and crop each page, then build an HTML page of the crops that
    ''' remain. Cancelling the dialog leaves FileName empty and returns before any state changes.
    ''' </summary>
    Private Sub runPDFtoImage(storeID As String)
        Dim dlg As New OpenFileDialog
        Dim tmpFile As String
        Dim savePath As String
        Dim fName As String
        Dim txtfile As String
        Dim pdfFile As String
        Dim imgFile As String
        Dim html As String

        dlg.Filter = "PDF檔案|*.pdf"
        dlg.FileName = ""
        dlg.ShowDialog()
        If dlg.FileName = "" Then
            Return
        End If
        Me.Cursor = Cursors.WaitCursor

        ' Clears the previous run's folder, whose images www1 may still be showing, before the new
        ' folder is created.
        DeleteTempPath()
        ' The folder name carries the start time to the second; the folder is deleted by the next
        ' run or when the form closes.
        savePath = My.Application.Info.DirectoryPath & "\temp_" & Format(Now, "yyyyMMddHHmmss")

        If My.Computer.FileSystem.DirectoryExists(savePath) = False Then
            My.Computer.FileSystem.CreateDirectory(savePath)
        End If
        ' GetTempFileName creates an empty file to reserve a unique name. That file is removed,
        ' and only its name with ".pdf" appended receives the copy of the chosen PDF, so
        ' tmpXXXX.tmp becomes tmpXXXX.tmp.pdf.
        tmpFile = My.Computer.FileSystem.GetTempFileName()
        Try
            My.Computer.FileSystem.DeleteFile(tmpFile)
        Catch ex As Exception
        End Try

        ' The Select keeps dpiRate in step with imgDPI for the five listed resolutions; any other
        ' value leaves dpiRate as it was.
        imgDPI = 300
        Select Case imgDPI
            Case 200
                dpiRate = 1
            Case 300
                dpiRate = 1.5
            Case 400
                dpiRate = 2
            Case 600
                dpiRate = 3
            Case 1200
                dpiRate = 6
        End Select
        pdfPassword = ""
        tmpFile &= ".pdf"
        My.Computer.FileSystem.CopyFile(dlg.FileName, tmpFile)

        fName = savePath & "\out_"
        txtfile = savePath & "\outtext.txt"

        ' PDFtoPDF1 writes one PDF per page into savePath and returns their paths in TmpAry. Each
        ' page is then rendered to a JPEG beside it and cut into up to four crops.
        PDFtoPDF1(tmpFile, savePath, TmpAry)
        For i As Integer = 0 To TmpAry.Count - 1
            pdfFile = TmpAry(i)
            imgFile = PDFtoImage(pdfFile)
            ImageSplit4(imgFile, storeID)
        Next

        ' Crops are referenced by absolute local path. The width is 480 for "711" and 320 for
        ' "全家", and any other storeID adds no images.
        html = ""
        html &= "<center>"
        For cnt As Integer = 1 To fileSeq
            If My.Computer.FileSystem.FileExists(savePath & "\" & cnt & ".jpg") Then
                Select Case storeID
                    Case "711"
                        html &= "<img src='" & savePath & "\" & cnt & ".jpg' width=480><br>" & vbCrLf
                    Case "全家"
                        html &= "<img src='" & savePath & "\" & cnt & ".jpg' width=320><br>" & vbCrLf
                End Select
            End If
        Next
        html &= "</center>"
        ' Assigning DocumentText loads the page into www1, which "列印" later previews.
        www1.DocumentText = html
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Loads one rendered page and saves four crops (top-left, top-right, bottom-left,
    ''' bottom-right) as the next four fileSeq numbers in the page's folder. Any saved crop under
    ''' 50000 bytes is deleted again. Coordinates for "711", and for "全家" when edgeX &gt; 1200, are
    ''' given at 200 DPI and multiplied by dpiRate; the other "全家" layout uses absolute pixels.
    ''' </summary>
    Private Sub ImageSplit4(imgFile As String, storeID As String)
        Dim pic1 As Bitmap
        Dim ppic1 As Bitmap
        Dim Areas As Rectangle
        Dim outPath As String
        Dim w, h, x, y As Integer
        Dim edgeX As Integer

        pic1 = CType(Image.FromFile(imgFile), Bitmap)
        outPath = My.Computer.FileSystem.GetParentPath(imgFile)


        Select Case storeID
            Case "711"

            Case "全家"
                ' The scan records the x of non-white pixels in two small regions. Exit For leaves
                ' only the y loop, so x keeps advancing and edgeX ends at the last column holding
                ' a non-white pixel. The first region ends at 1186 and the second starts at 1220,
                ' so edgeX > 1200 exactly when the second region (x 1220–1255, y 113–133) holds
                ' any non-white pixel.
                edgeX = 0
                For x = 1147 To 1186
                    For y = 137 To 163
                        ' A pixel counts as white only when R, G and B are all exactly 255, so
                        ' near-white JPEG noise counts as non-white.
                        If (pic1.GetPixel(x, y).R = 255 And pic1.GetPixel(x, y).G = 255 And pic1.GetPixel(x, y).B = 255) Then

                        Else
                            edgeX = x
                            Exit For
                        End If
                    Next
                Next
                For x = 1220 To 1255
                    For y = 113 To 133
                        If (pic1.GetPixel(x, y).R = 255 And pic1.GetPixel(x, y).G = 255 And pic1.GetPixel(x, y).B = 255) Then

                        Else
                            edgeX = x
                            Exit For
                        End If
                    Next
                Next
        End Select

        Select Case storeID
            Case "711"
                ' The first two values are the top-left corner, and w and h are the right and
                ' bottom edges minus that corner. At dpiRate 1.5: x = 180, y = 180, w = 1137 − 180
                ' = 957, h = 1632 − 180 = 1452.
                x = Convert.ToInt32(120 * dpiRate)
                y = Convert.ToInt32(120 * dpiRate)
                w = Convert.ToInt32(758 * dpiRate - x)
                h = Convert.ToInt32(1088 * dpiRate - y)
            Case "全家"
                If edgeX > 1200 Then
                    x = Convert.ToInt32(192 * dpiRate)
                    y = Convert.ToInt32(80 * dpiRate)
                    w = Convert.ToInt32(807 * dpiRate - x)
                    h = Convert.ToInt32(1124 * dpiRate - y)
                Else
                    ' Absolute pixel values, not multiplied by dpiRate.
                    x = 180
                    y = 180
                    w = 1140 - x
                    h = 1730 - y
                End If
        End Select
        Areas = New Rectangle(x, y, w, h)


        ' Clone copies the area into a new 32-bit ARGB bitmap. It throws if the rectangle reaches
        ' past the page image, so every crop must lie inside the rendered page size.
        ppic1 = pic1.Clone(Areas, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        ' The number is used up before the size check, so a crop deleted below still leaves a gap;
        ' runPDFtoImage skips such gaps through FileExists.
        fileSeq += 1
        ppic1.Save(System.IO.Path.Combine(outPath, fileSeq & ".jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)
        ppic1.Dispose()
        ' Crops whose JPEG is under 50000 bytes are removed. A failed delete is ignored, and that
        ' file then stays in the list.
        If My.Computer.FileSystem.GetFileInfo(outPath & "\" & fileSeq & ".jpg").Length < 50000 Then
            Try
                My.Computer.FileSystem.DeleteFile(outPath & "\" & fileSeq & ".jpg")
            Catch ex As Exception
            End Try
        End If

        Select Case storeID
            Case "711"
                x = Convert.ToInt32(804 * dpiRate)
                ' Convert.ToInt32 rounds a Decimal half-way value to even. Here y = 121 × 1.5 =
                ' 181.5 becomes 182, and h = 1660.5 − 182 = 1478.5 becomes 1478, while w = 2163 −
                ' 1206 = 957 matches the first crop.
                y = Convert.ToInt32(121 * dpiRate)
                w = Convert.ToInt32(1442 * dpiRate - x)
                h = Convert.ToInt32(1107 * dpiRate - y)
            Case "全家"
                If edgeX > 1200 Then
                    x = Convert.ToInt32(847 * dpiRate)
                    y = Convert.ToInt32(80 * dpiRate)
                    w = Convert.ToInt32(1460 * dpiRate - x)
                    h = Convert.ToInt32(1124 * dpiRate - y)
                Else
                    x = 1195
                    y = 180
                    w = 2154 - x
                    h = 1727 - y
                End If
        End Select
        Areas = New Rectangle(x, y, w, h)
        ppic1 = pic1.Clone(Areas, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        fileSeq += 1
        ppic1.Save(System.IO.Path.Combine(outPath, fileSeq & ".jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)
        ppic1.Dispose()
        If My.Computer.FileSystem.GetFileInfo(outPath & "\" & fileSeq & ".jpg").Length < 50000 Then
            Try
                My.Computer.FileSystem.DeleteFile(outPath & "\" & fileSeq & ".jpg")
            Catch ex As Exception
            End Try
        End If

        Select Case storeID
            Case "711"
                x = Convert.ToInt32(120 * dpiRate)
                y = Convert.ToInt32(1133 * dpiRate)
                w = Convert.ToInt32(760 * dpiRate - x)
                h = Convert.ToInt32(2100 * dpiRate - y)
            Case "全家"
                If edgeX > 1200 Then
                    x = Convert.ToInt32(192 * dpiRate)
                    y = Convert.ToInt32(1147 * dpiRate)
                    w = Convert.ToInt32(807 * dpiRate - x)
                    h = Convert.ToInt32(2189 * dpiRate - y)
                Else
                    x = 180
                    y = 1791
                    w = 1138 - x
                    h = 3341 - y
                End If
        End Select

        Areas = New Rectangle(x, y, w, h)
        ppic1 = pic1.Clone(Areas, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        fileSeq += 1
        ppic1.Save(System.IO.Path.Combine(outPath, fileSeq & ".jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)
        ppic1.Dispose()
        If My.Computer.FileSystem.GetFileInfo(outPath & "\" & fileSeq & ".jpg").Length < 50000 Then
            Try
                My.Computer.FileSystem.DeleteFile(outPath & "\" & fileSeq & ".jpg")
            Catch ex As Exception
            End Try
        End If

        Select Case storeID
            Case "711"
                x = Convert.ToInt32(804 * dpiRate)
                y = Convert.ToInt32(1133 * dpiRate)
                w = Convert.ToInt32(1442 * dpiRate - x)
                h = Convert.ToInt32(2100 * dpiRate - y)
            Case "全家"
                If edgeX > 1200 Then
                    x = Convert.ToInt32(847 * dpiRate)
                    y = Convert.ToInt32(1147 * dpiRate)
                    w = Convert.ToInt32(1460 * dpiRate - x)
                    h = Convert.ToInt32(2190 * dpiRate - y)
                Else
                    x = 1195
                    y = 1791
                    w = 2152 - x
                    h = 3340 - y
                End If
        End Select

        Areas = New Rectangle(x, y, w, h)
        ppic1 = pic1.Clone(Areas, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        fileSeq += 1
        ppic1.Save(System.IO.Path.Combine(outPath, fileSeq & ".jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)
        ppic1.Dispose()
        If My.Computer.FileSystem.GetFileInfo(outPath & "\" & fileSeq & ".jpg").Length < 50000 Then
            Try
                My.Computer.FileSystem.DeleteFile(outPath & "\" & fileSeq & ".jpg")
            Catch ex As Exception
            End Try
        End If

        ' Disposed only after all four crops are taken; until then the file stays locked because
        ' Image.FromFile opened it.
        pic1.Dispose()
    End Sub

    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' A folder whose delete fails here is removed by the next Form1_Load instead.
        DeleteTempPath()
    End Sub
    ''' <summary>
    ''' Enforces a 30-day trial or an activation tied to machine identifiers. It uses the encoded
    ''' file pdf_print.lc in the application folder, mirrored by My.Settings.createdat. Unless the
    ''' expired-trial branch returns early, it ends by appending 試用版本 or 正式版本 to the window title.
    ''' </summary>
    Private Sub CheckCOPY()
        Dim activecode As String
        Dim txt As String
        Dim oFile As String
        Dim createdat As String
        Dim hardID As String
        Dim tSubject As String

        oFile = My.Application.Info.DirectoryPath & "\pdf_print.lc"
        txt = ""
        tSubject = "試用版本"
        ' A missing file is recreated from the saved setting, so deleting it keeps the first
        ' recorded creation date. SysDat supplies a date only when the setting is empty too.
        If My.Computer.FileSystem.FileExists(oFile) = False Then
            createdat = My.Settings.createdat
            If createdat = "" Then
                createdat = SysDat()
            End If

            txt = EncodeString("CREATEDAT=" & createdat) & vbCrLf
            My.Computer.FileSystem.WriteAllText(oFile, txt, False)

            My.Settings.createdat = createdat
            My.Settings.Save()
        End If

        createdat = ""
        activecode = ""

        ' Each decoded line is uppercased before matching, so keys match in any case and the
        ' activation code is compared in upper case. Split(...)(1) takes the text between the
        ' first and second "=".
        TmpAry = Split(DecodeString(My.Computer.FileSystem.ReadAllText(oFile)), vbCrLf)
        For i As Integer = 0 To TmpAry.Count - 1
            txt = UCase(TmpAry(i))
            If Microsoft.VisualBasic.Left(txt, 10) = "CREATEDAT=" Then
                createdat = Split(txt, "=")(1)
                ' Writing the file's date back keeps the setting equal to the file, and the file's
                ' value wins when they differ.
                My.Settings.createdat = createdat
                My.Settings.Save()
            ElseIf Microsoft.VisualBasic.Left(txt, 11) = "ACTIVECODE=" Then
                activecode = Split(txt, "=")(1)
            End If
        Next

        ' With no activation code the program runs as a trial. Once DateDiff counts 30 or more day
        ' boundaries since createdat (for example, 30 days after it), 讀取PDF is disabled, 授權 is
        ' shown and the title is left unchanged.
        If activecode = "" Then
            '試用版
            If DateDiff(DateInterval.Day, CType(createdat, Date), Now) >= 30 Then
                讀取PDF.Enabled = False
                授權.Visible = True
                MsgBox("試用到期", MsgBoxStyle.Exclamation)
                Return
            End If
        Else
            '正式版
            hardID = GetMotherBoardCode() & GetCpuNo2() & GetHardDiskSerialNumber(0)
            ' The stored code must equal the uppercased concatenation of GetMotherBoardCode,
            ' GetCpuNo2 and GetHardDiskSerialNumber(0), so any change in those results invalidates
            ' the activation.
            hardID = UCase(hardID)
            If activecode <> hardID Then
                讀取PDF.Enabled = False
                授權.Visible = True
                MsgBox("授權有問題 或 本電腦有變更硬體設備造成授權失效", MsgBoxStyle.Exclamation)
            Else
                授權.Visible = False
                tSubject = "正式版本"
            End If
        End If
        ' The suffix is appended on each call, so calling CheckCOPY again would repeat it.
        Me.Text = Me.Text & "   " & tSubject
    End Sub

    Private Sub 統一ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 統一ToolStripMenuItem.Click
        ' The storeID chooses both the crop layout in ImageSplit4 and the display width in
        ' runPDFtoImage.
        runPDFtoImage("711")
    End Sub

    Private Sub 全家ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 全家ToolStripMenuItem.Click
        runPDFtoImage("全家")
    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' Wraps one value as a double-quoted Windows command-line argument. Backslashes just before a
    ''' quote are doubled and the quote escaped, and trailing backslashes are doubled so they can't
    ''' escape the closing quote. For example, a\"b becomes "a\\\"b", C:\out\ becomes "C:\out\\",
    ''' and Nothing becomes "".
    ''' </summary>
    Private Function QuoteArg(value As String) As String
        If value Is Nothing Then value = ""
        value = System.Text.RegularExpressions.Regex.Replace(value, "(\\*)""", "$1$1\""")
        value = System.Text.RegularExpressions.Regex.Replace(value, "(\\+)$", "$1$1")
        Return """" & value & """"
    End Function
    ''' <summary>
    ''' Splits pdfFile into one PDF per page in toDir and returns their paths through rFiles in page
    ''' order. The converter replaces %d in the output name with the page number, so base tmpx.tmp
    ''' yields tmpx.tmp1.pdf, tmpx.tmp2.pdf and so on.
    ''' </summary>
    Private Sub PDFtoPDF1(pdfFile As String, toDir As String, ByRef rFiles() As String)
        Dim outFile As String
        Dim thisProcss As System.Diagnostics.Process
        Dim res As String

        outFile = LCase(My.Computer.FileSystem.GetName(pdfFile))
        outFile = Replace(outFile, ".pdf", "")
        outFile = toDir & "\" & outFile

        thisProcss = New System.Diagnostics.Process
        thisProcss.StartInfo.FileName = appExe
        If pdfPassword = "" Then
            thisProcss.StartInfo.Arguments = "-sDEVICE=pdfwrite -sOutputFile=" & QuoteArg(outFile & "%d.pdf") & " -r" & imgDPI & " -dNOPAUSE -dFirstPage=1 -dLastPage=9999 -dJPEGQ=80 -dBufferSpace=300000000  -dBandBufferSpace=300000000 -c 300000000 setvmthreshold -f " & QuoteArg(pdfFile) & " -c quit"
        Else
            thisProcss.StartInfo.Arguments = "-sDEVICE=pdfwrite -sOutputFile=" & QuoteArg(outFile & "%d.pdf") & " -r" & imgDPI & " -sPDFPassword=" & QuoteArg(pdfPassword) & " -dNOPAUSE -dFirstPage=1 -dLastPage=9999 -dJPEGQ=80 -dBufferSpace=300000000  -dBandBufferSpace=300000000 -c 300000000 setvmthreshold -f " & QuoteArg(pdfFile) & " -c quit"
        End If

        thisProcss.StartInfo.UseShellExecute = False
        thisProcss.StartInfo.RedirectStandardInput = True
        thisProcss.StartInfo.RedirectStandardOutput = True
        thisProcss.StartInfo.RedirectStandardError = True
        thisProcss.StartInfo.CreateNoWindow = True
        thisProcss.Start()
        ' Stderr is drained asynchronously while stdout is read to the end, so the child can't
        ' stall on a full stderr pipe. ReadToEnd returns once the converter closes its output.
        thisProcss.BeginErrorReadLine()
        res = thisProcss.StandardOutput.ReadToEnd
        thisProcss.Close()
        thisProcss.Dispose()

        ' Either message in the converter's stdout is treated as a sign that the file needs a
        ' password. The user is asked, the split is run again with the answer, and pdfPassword
        ' stays set for PDFtoImage.
        If InStr(res, "invalidfileaccess") > 0 Or InStr(res, "Output may be incorrect") > 0 Then
            If pdfPassword = "" Then
                pdfPassword = Trim(InputBox("請輸入開啟檔案的密碼"))
                thisProcss = New System.Diagnostics.Process
                thisProcss.StartInfo.FileName = appExe
                thisProcss.StartInfo.Arguments = "-sDEVICE=pdfwrite -sOutputFile=" & QuoteArg(outFile & "%d.pdf") & " -r" & imgDPI & " -sPDFPassword=" & QuoteArg(pdfPassword) & " -dNOPAUSE -dFirstPage=1 -dLastPage=9999 -dJPEGQ=80 -dBufferSpace=300000000  -dBandBufferSpace=300000000 -c 300000000 setvmthreshold -f " & QuoteArg(pdfFile) & " -c quit"
                thisProcss.StartInfo.UseShellExecute = False
                thisProcss.StartInfo.RedirectStandardInput = True
                thisProcss.StartInfo.RedirectStandardOutput = True
                thisProcss.StartInfo.RedirectStandardError = True
                thisProcss.StartInfo.CreateNoWindow = True
                thisProcss.Start()
                thisProcss.BeginErrorReadLine()
                res = thisProcss.StandardOutput.ReadToEnd
                thisProcss.Close()
                thisProcss.Dispose()
            End If
        End If

        rFiles = Nothing
        outFile = LCase(My.Computer.FileSystem.GetName(pdfFile))
        outFile = Replace(outFile, ".pdf", "")
        Dim fList As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        ' Subfolders are searched too, and matching is by name prefix. With no match, ReDim to −1
        ' gives an empty array, so the caller's loop does nothing.
        fList = My.Computer.FileSystem.GetFiles(toDir, FileIO.SearchOption.SearchAllSubDirectories, outFile & "*.pdf")
        ReDim rFiles(fList.Count - 1)
        Dim pageNo(fList.Count - 1) As Double
        For i As Integer = 0 To fList.Count - 1
            rFiles(i) = fList(i)
            ' Val stops at the first character that can't continue a number, so the remainder
            ' "10.pdf" reads as 10.
            pageNo(i) = Val(Mid(My.Computer.FileSystem.GetName(fList(i)), Len(outFile) + 1))
        Next
        ' In page order: the number after the name, so page 10 follows page 9.
        Array.Sort(pageNo, rFiles)


    End Sub
    Private Sub PDFreplaceImage(pdfFile As String)
        Dim pdf As Spire.Pdf.PdfDocument
        Dim images() As Image
        Dim barscan As MessagingToolkit.Barcode.BarcodeDecoder
        Dim barEncoder As MessagingToolkit.Barcode.BarcodeEncoder
        Dim barText As String
        Dim barImage As Image
        Dim barResult As Spire.Pdf.Graphics.PdfImage
        Dim pages As Spire.Pdf.Widget.PdfPageCollection
        pdf = New Spire.Pdf.PdfDocument
        pdf.LoadFromFile(pdfFile)
        pages = pdf.Pages
        images = pages(0).ExtractImages()

        barscan = New MessagingToolkit.Barcode.BarcodeDecoder()
        barEncoder = New MessagingToolkit.Barcode.BarcodeEncoder()

        For cnt As Integer = 0 To images.Count - 1
            barText = barscan.Decode(CType(images(cnt), Bitmap)).Text
            If images(cnt).Width >= images(cnt).Height * 2 Then
                barImage = barEncoder.Encode(MessagingToolkit.Barcode.BarcodeFormat.Code39, "*" & barText & "*")
                barResult = Spire.Pdf.Graphics.PdfImage.FromImage(barImage)

                pages(0).ReplaceImage(cnt, barResult)
            End If
        Next

        pdf.SaveToFile(pdfFile & "n")
        pdf.Close()
        pdf = Nothing
        Try
            My.Computer.FileSystem.DeleteFile(pdfFile)
        Catch ex As Exception
        End Try

        My.Computer.FileSystem.RenameFile(pdfFile & "n", My.Computer.FileSystem.GetName(pdfFile))

    End Sub
    ''' <summary>
    ''' Renders one page file from PDFtoPDF1 to a JPEG at imgDPI and returns the JPEG's path. That
    ''' path is the PDF path lowercased, with ".pdf" removed and ".jpg" added, so ...\tmpx.tmp3.pdf
    ''' gives ...\tmpx.tmp3.jpg.
    ''' </summary>
    Private Function PDFtoImage(pdfFile As String) As String
        Dim outFile As String
        Dim thisProcss As System.Diagnostics.Process
        Dim res As String

        outFile = LCase(pdfFile)
        outFile = Replace(outFile, ".pdf", "")
        outFile = outFile & ".jpg"
        thisProcss = New System.Diagnostics.Process
        thisProcss.StartInfo.FileName = appExe
        If pdfPassword = "" Then
            ' The -r value fixes the pixel size of the page image, which ImageSplit4's coordinates
            ' assume. The AlphaBits options turn on antialiasing for graphics and text.
            thisProcss.StartInfo.Arguments = "-sDEVICE=jpeg -sOutputFile=" & QuoteArg(outFile) & " -r" & imgDPI & " -dNOPAUSE -dFirstPage=1 -dLastPage=9999 -dJPEGQ=80 -dGraphicsAlphaBits=4  -dTextAlphaBits=4  -dNumRenderingThreads=4 -dBufferSpace=300000000  -dBandBufferSpace=300000000 -c 300000000 setvmthreshold -f " & QuoteArg(pdfFile) & " -c quit"
        Else
            thisProcss.StartInfo.Arguments = "-sDEVICE=jpeg -sOutputFile=" & QuoteArg(outFile) & " -r" & imgDPI & " -sPDFPassword=" & QuoteArg(pdfPassword) & " -dNOPAUSE -dFirstPage=1 -dLastPage=9999 -dJPEGQ=80 -dGraphicsAlphaBits=4  -dTextAlphaBits=4  -dNumRenderingThreads=4 -dBufferSpace=300000000  -dBandBufferSpace=300000000 -c 300000000 setvmthreshold -f " & QuoteArg(pdfFile) & " -c quit"
        End If
        thisProcss.StartInfo.UseShellExecute = False
        thisProcss.StartInfo.RedirectStandardInput = True
        thisProcss.StartInfo.RedirectStandardOutput = True
        thisProcss.StartInfo.RedirectStandardError = True
        thisProcss.StartInfo.CreateNoWindow = True
        thisProcss.Start()
        thisProcss.BeginErrorReadLine()
        res = thisProcss.StandardOutput.ReadToEnd
        thisProcss.Close()
        thisProcss.Dispose()
        ' Only "invalidfileaccess" triggers the prompt here. If PDFtoPDF1 already obtained a
        ' password, the first attempt has used it and no prompt follows.
        If InStr(res, "invalidfileaccess") > 0 Then
            If pdfPassword = "" Then
                pdfPassword = Trim(InputBox("請輸入開啟檔案的密碼"))

                thisProcss = New System.Diagnostics.Process
                thisProcss.StartInfo.FileName = appExe
                thisProcss.StartInfo.Arguments = "-sDEVICE=jpeg -sOutputFile=" & QuoteArg(outFile) & " -r" & imgDPI & " -sPDFPassword=" & QuoteArg(pdfPassword) & " -dNOPAUSE -dFirstPage=1 -dLastPage=9999 -dJPEGQ=80 -dGraphicsAlphaBits=4  -dTextAlphaBits=4  -dNumRenderingThreads=4 -dBufferSpace=300000000  -dBandBufferSpace=300000000 -c 300000000 setvmthreshold -f " & QuoteArg(pdfFile) & " -c quit"
                thisProcss.StartInfo.UseShellExecute = False
                thisProcss.StartInfo.RedirectStandardInput = True
                thisProcss.StartInfo.RedirectStandardOutput = True
                thisProcss.StartInfo.RedirectStandardError = True
                thisProcss.StartInfo.CreateNoWindow = True
                thisProcss.Start()
                thisProcss.BeginErrorReadLine()
                res = thisProcss.StandardOutput.ReadToEnd
                thisProcss.Close()
                thisProcss.Dispose()
            End If
        End If

        Return outFile
    End Function
End Class
