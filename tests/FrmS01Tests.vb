Public Class FrmS01Tests
    ''' <summary>Opens the 授權 dialog, which connects to the database as it loads, with good invoice fields.</summary>
    Private Shared Function OpenDialog() As pdf_print.FrmS01
        Dim dlg As New pdf_print.FrmS01
        dlg.Show()
        dlg.TextBox5.Text = "賣家有限公司"
        dlg.TextBox6.Text = "12345678"
        dlg.TextBox7.Text = "台北市信義路一段1號"
        dlg.TextBox2.Text = "seller@example.com"
        Return dlg
    End Function

    <Fact>
    Public Sub ActivateWithAnUnknownSerialSaysSoAndKeepsTheLcFile()
        Dim lcFile = IO.Path.Combine(ProgramDir(), "pdf_print.lc")
        IO.File.WriteAllText(lcFile, "as it was")
        Using dlg = OpenDialog()
            ' The quote and the backslash reach the database as text, not as SQL.
            dlg.TextBox1.Text = " o'k\ "
            Assert.Equal({"序號錯誤"}, Answering({}, AddressOf dlg.Button1.PerformClick))
        End Using
        Assert.Equal("as it was", IO.File.ReadAllText(lcFile))
    End Sub

    <Fact>
    Public Sub PaymentWithGoodFieldsHandsTheUrlOver()
        Using dlg = OpenDialog()
            ' This Mono can't open a URL: the hand-over itself throws.
            Assert.Throws(Of System.ComponentModel.Win32Exception)(AddressOf dlg.Button2.PerformClick)
        End Using
    End Sub

    <Fact>
    Public Sub PaymentStopsAtAnEmptyOrTooLongField()
        Using dlg = OpenDialog()
            dlg.TextBox5.Text = " "
            Assert.Equal({"公司中文名稱不可空白、超過 100 碼"}, Answering({}, AddressOf dlg.Button2.PerformClick))
            dlg.TextBox5.Text = "賣家有限公司"
            ' 11 characters, 22 Big5 bytes.
            dlg.TextBox6.Text = "統一編號統一編號統一編"
            Assert.Equal({"統一編號不可空白、超過 20 碼"}, Answering({}, AddressOf dlg.Button2.PerformClick))
        End Using
    End Sub
End Class
