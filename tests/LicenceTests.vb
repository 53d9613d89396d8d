''' <summary>
''' Checks the trial and activation rules that the program applies at start: which date the .lc file
''' keeps, when the trial ends, and what a foreign activation code does. Each test resets with
''' FirstStart, writes or deletes the Base64 .lc file, and starts Form1 through Start to see the
''' dialog texts and menu state.
''' </summary>
Public Class LicenceTests
    ''' <summary>
    ''' Formats like SysDat, so the result compares equal to the date the program writes.
    ''' </summary>
    Private Shared Function DaysBack(days As Integer) As String
        Return Format(Now.AddDays(-days), "yyyy/MM/dd")
    End Function

    ''' <summary>Starts the program and returns its main window, with what its dialogs said.</summary>
    Private Shared Function Start(ByRef said As List(Of String)) As pdf_print.Form1
        Dim form As New pdf_print.Form1
        said = Answering({}, Sub()
                                 form.Show()
                                 Application.DoEvents()
                             End Sub)
        Return form
    End Function

    <Fact>
    Public Sub FirstStartWritesTheLcFileAndKeepsTheFirstDate()
        Dim lcFile = IO.Path.Combine(FirstStart(), "pdf_print.lc")
        Dim said As List(Of String) = Nothing
        Using form = Start(said)
            Assert.EndsWith("試用版本", form.Text)
        End Using
        ' Decoded, the file holds only today's date, with no ACTIVECODE line.
        Assert.Equal("CREATEDAT=" & DaysBack(0), pdf_print.DecodeString(IO.File.ReadAllText(lcFile)))

        ' A deleted file is written again from the date kept in the settings; on day 29 the
        ' trial still runs.
        pdf_print.My.Settings.createdat = DaysBack(29)
        IO.File.Delete(lcFile)
        Using form = Start(said)
            Assert.Empty(said)
            Assert.True(form.讀取PDF.Enabled)
        End Using
        Assert.Equal("CREATEDAT=" & DaysBack(29), pdf_print.DecodeString(IO.File.ReadAllText(lcFile)))
    End Sub

    <Theory>
    <InlineData(30, "", "試用到期")>
    <InlineData(0, "NOT-THIS-COMPUTER", "授權有問題 或 本電腦有變更硬體設備造成授權失效")>
    Public Sub ExpiredTrialOrForeignActivecodeStopsTheProgram(createdDaysBack As Integer, activecode As String, message As String)
        ' With 30 and "" this is just the CREATEDAT line, thirty days back; a code adds a second
        ' line after CRLF.
        Dim lc = "CREATEDAT=" & DaysBack(createdDaysBack) & If(activecode = "", "", vbCrLf & "ACTIVECODE=" & activecode)
        IO.File.WriteAllText(IO.Path.Combine(FirstStart(), "pdf_print.lc"), pdf_print.EncodeString(lc) & vbCrLf)
        Dim said As List(Of String) = Nothing
        Using form = Start(said)
            Assert.Equal({message}, said)
            Assert.False(form.讀取PDF.Enabled)
            Assert.True(form.授權.Visible)
        End Using
    End Sub
End Class
