' The tests share the program's folder, its .lc file and its settings: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's own code inside the test host: in the program's folder, with the dialogs
''' that it opens answered as a user would.
''' </summary>
Module TestProgram
    ''' <summary>
    ''' The folder of pdfprint.exe beside the tests. My.Application.Info names the entry
    ''' assembly's folder, and under the test host that is not the program, so this thread's
    ''' My.Application is pointed at the program first, or at a copy of it installed elsewhere.
    ''' </summary>
    Function ProgramDir(Optional installed As Assembly = Nothing) As String
        GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .SetValue(pdf_print.My.Application, New ApplicationServices.AssemblyInfo(If(installed, GetType(pdf_print.Form1).Assembly)))
        Return pdf_print.My.Application.Info.DirectoryPath
    End Function

    ''' <summary>Makes the next start of the program its first one: no .lc file, no stored date.</summary>
    Function FirstStart() As String
        Dim dir = ProgramDir()
        IO.File.Delete(IO.Path.Combine(dir, "pdf_print.lc"))
        pdf_print.My.Settings.createdat = ""
        Return dir
    End Function

    ''' <summary>
    ''' Runs body and answers each dialog that it opens: the next reply goes into the dialog's text
    ''' or file name box, then its default button is pressed. Returns what each dialog said.
    ''' </summary>
    Function Answering(replies As String(), body As Action) As List(Of String)
        Dim said As New List(Of String)
        Dim pending As New Queue(Of String)(replies)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                For Each dlg In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                    Dim msgboxText = dlg.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    said.Add(If(msgboxText IsNot Nothing, CStr(msgboxText.GetValue(dlg)), String.Join(" ", dlg.Controls.OfType(Of Label)().Select(Function(l) l.Text))))
                    For Each box In dlg.Controls.OfType(Of Control)().Where(Function(c) TypeOf c Is TextBox OrElse (TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown))
                        box.Text = pending.Dequeue()
                    Next
                    If dlg.AcceptButton IsNot Nothing Then dlg.AcceptButton.PerformClick() Else dlg.DialogResult = DialogResult.OK
                Next
            End Sub
        timer.Start()
        Try
            body()
        Finally
            timer.Dispose()
        End Try
        Return said
    End Function

    ''' <summary>Writes an A4 PDF from PostScript pages with Ghostscript, with a user password if one is given.</summary>
    Function MakePdf(name As String, pages As String, Optional password As String = "") As String
        Dim ps = IO.Path.Combine(IO.Path.GetTempPath(), name & ".ps")
        Dim pdf = IO.Path.ChangeExtension(ps, ".pdf")
        ' noise fills a rectangle (x0 y0 x1 y1, in points) with random grey squares, which the
        ' JPEG encoder can't shrink: each crop of it stays over 50,000 bytes.
        IO.File.WriteAllText(ps, "/noise { /y1 exch def /x1 exch def /y0 exch def /x0 exch def " &
            "y0 3 y1 { /y exch def x0 3 x1 { y 3 3 rand 256 mod 255 div setgray rectfill } for } for } def " &
            "<< /PageSize [595 842] >> setpagedevice " & pages)
        Dim args = "-q -dNOPAUSE -dBATCH -sDEVICE=pdfwrite -sOutputFile=" & pdf & If(password = "", "", " -sOwnerPassword=o -sUserPassword=" & password) & " " & ps
        Using gs = Process.Start(New ProcessStartInfo("gs", args) With {.UseShellExecute = False})
            gs.WaitForExit()
        End Using
        Return pdf
    End Function

    ''' <summary>The width x height of each numbered crop in the newest temp_ folder, sorted.</summary>
    Function CropSizes() As List(Of String)
        Dim newest = IO.Directory.GetDirectories(ProgramDir(), "temp_*").Max()
        Dim sizes As New List(Of String)
        For Each jpg In IO.Directory.GetFiles(newest, "*.jpg").Where(Function(f) IsNumeric(IO.Path.GetFileNameWithoutExtension(f)))
            Using img = Image.FromFile(jpg)
                sizes.Add(img.Width & "x" & img.Height)
            End Using
        Next
        sizes.Sort()
        Return sizes
    End Function
End Module
