Public Class FrmS01
    Private Sub FrmS01_Load(sender As Object, e As EventArgs) Handles Me.Load

        SqlqueryAmazonInsertUpdate("")
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The license file sits in the application folder, and WriteAllText with False replaces
        ' any earlier contents on each successful activation.
        Dim myfilname As String = My.Application.Info.DirectoryPath + "\pdf_print.lc"
        Dim myactivecode As String

        myactivecode = Trim(TextBox1.Text)
        myactivecode = UCase(myactivecode)

        ' Only a row whose activedat is still empty matches, so a code works once: the update
        ' below fills activedat, and a second try with the same code shows the error message.
        Dim dttemp = SqlQueryAmazon("select * from pdf_active where code='" & FixSQL(myactivecode) & "' and activedat=''")
        If dttemp.Rows.Count > 0 Then
            SqlqueryAmazonInsertUpdate("update pdf_active set computername='" & My.Computer.Name & "',activedat='" & SysDat() & "',activetim='" & SysTim(6) & "' where code='" & FixSQL(myactivecode) & "'")

            ' The machine fingerprint joins the motherboard code, CPU number and first disk
            ' serial, then is uppercased before being stored.
            Dim mactivecode As String = GetMotherBoardCode() + GetCpuNo2() + GetHardDiskSerialNumber(0)
            mactivecode = UCase(mactivecode)
            Dim mstr As String = ""
            ' The license text is two CRLF-ended KEY=value lines, which are encoded together by
            ' EncodeString before being written.
            mstr += "CREATEDAT=" & My.Settings.createdat & vbCrLf
            mstr += "ACTIVECODE=" & mactivecode & vbCrLf

            mstr = EncodeString(mstr)
            My.Computer.FileSystem.WriteAllText(myfilname, mstr, False)
            MsgBox("啟動成功", MsgBoxStyle.Information)
        Else
            MsgBox("序號錯誤", MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub FrmS01_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Dispose()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim mmerchantorderno As String

        Dim myrandom As Integer
        Dim mrd As System.Random = New Random()

        mmerchantorderno = ""
        ' Each try builds a 14-digit timestamp plus a zero-padded 4-digit random part, so random
        ' 37 gives "000037" and Right keeps "0037". Exit For keeps a number not yet in the table.
        ' Otherwise the number is cleared, so an empty value after 10 tries means every candidate
        ' collided.
        For i = 1 To 10
            mmerchantorderno = Format(Now, "yyyyMMddHHmmss")
            myrandom = mrd.Next(1, 10000)
            mmerchantorderno = mmerchantorderno & Microsoft.VisualBasic.Right("0000" & myrandom, 4)
            Dim myl As DataTable = SqlQueryAmazon("select MerchantOrderNo from garlatix_list_tic_main where MerchantOrderNo='" & mmerchantorderno & "'")
            If myl.Rows.Count <= 0 Then
                Exit For
            End If
            mmerchantorderno = ""
        Next
        If mmerchantorderno = "" Then
            MsgBox("產生訂單錯誤，請再試一次", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim mtickname As String
        Dim mtickpscd As String
        Dim mtickaddr As String
        Dim memail As String

        ' Name and address go through FixSQL while the tax ID and email are only trimmed. The LenW
        ' checks below run in order and stop at the first failure.
        mtickname = FixSQL(Trim(TextBox5.Text))
        mtickpscd = Trim(TextBox6.Text)
        mtickaddr = FixSQL(Trim(TextBox7.Text))
        memail = Trim(TextBox2.Text)

        If LenW(mtickname) <= 0 Or LenW(mtickname) > 100 Then
            MsgBox("公司中文名稱不可空白、超過 100 碼", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If LenW(mtickpscd) <= 0 Or LenW(mtickpscd) > 20 Then
            MsgBox("統一編號不可空白、超過 20 碼", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If LenW(mtickaddr) <= 0 Or LenW(mtickaddr) > 200 Then
            MsgBox("中文地址不可空白、超過 200 碼", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If LenW(memail) <= 0 Or LenW(memail) > 100 Then
            MsgBox("Email 不可空白、超過 100 碼", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Every value, including the fixed edition and app, is encoded with EncodeString.
        ' Process.Start then hands the URL to the system's default handler.
        Dim myurl As String = "https://pay.example/newebpaypdf.aspx?tickname=" & EncodeString(mtickname) & "&tickpscd=" & EncodeString(mtickpscd) & "&email=" & EncodeString(memail) & "&merchantorderno=" & EncodeString(mmerchantorderno) & "&myedition=" & EncodeString("GMS") & "&tickaddr=" & EncodeString(mtickaddr) & "&app=" & EncodeString("PDF")
        Process.Start(myurl)

    End Sub
End Class
