''' <summary>
''' Helpers shared by Form1 and FrmS01: dates, the .lc encoding, the hardware ID and the database.
''' </summary>
Module Module1
    ' Work array: the page files of PDFtoPDF1, and the lines of the .lc file in CheckCOPY.
    Public TmpAry() As String

    ''' <summary>Today's date as yyyy/MM/dd.</summary>
    Public Function SysDat() As String
        Return Format(Now, "yyyy/MM/dd")
    End Function

    ''' <summary>The current time as HHmmss, its first n digits.</summary>
    Public Function SysTim(n As Integer) As String
        Return Microsoft.VisualBasic.Left(Format(Now, "HHmmss"), n)
    End Function

    ''' <summary>Encodes text for the .lc file and the payment URL: Base64 of its UTF-8 bytes.</summary>
    Public Function EncodeString(text As String) As String
        Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(text))
    End Function

    ''' <summary>Reverses EncodeString; line breaks around the encoded text are skipped.</summary>
    Public Function DecodeString(text As String) As String
        Return System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(text))
    End Function

    Public Function GetMotherBoardCode() As String
        Return GetWmiValue("SELECT SerialNumber FROM Win32_BaseBoard", "SerialNumber", 0)
    End Function

    Public Function GetCpuNo2() As String
        Return GetWmiValue("SELECT ProcessorId FROM Win32_Processor", "ProcessorId", 0)
    End Function

    Public Function GetHardDiskSerialNumber(index As Integer) As String
        Return GetWmiValue("SELECT SerialNumber FROM Win32_PhysicalMedia", "SerialNumber", index)
    End Function

    ''' <summary>
    ''' One property of the index-th object that a WMI query returns, trimmed; "" when there is
    ''' none or WMI fails.
    ''' </summary>
    Private Function GetWmiValue(query As String, propertyName As String, index As Integer) As String
        Dim cnt As Integer = 0
        Try
            For Each mo As System.Management.ManagementBaseObject In New System.Management.ManagementObjectSearcher(query).Get()
                If cnt = index Then
                    Return Trim(CStr(mo(propertyName)))
                End If
                cnt += 1
            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>Runs a query on the program's database and returns its rows.</summary>
    Public Function SqlQueryAmazon(sql As String) As DataTable
        Dim dt As New DataTable
        Using conn As New MySqlConnector.MySqlConnection(My.Settings.AmazonConnection)
            Dim da As New MySqlConnector.MySqlDataAdapter(sql, conn)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>Opens the program's database and runs the statement, if one is given.</summary>
    Public Sub SqlqueryAmazonInsertUpdate(sql As String)
        Using conn As New MySqlConnector.MySqlConnection(My.Settings.AmazonConnection)
            conn.Open()
            If sql <> "" Then
                Dim cmd As New MySqlConnector.MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End If
        End Using
    End Sub

    ''' <summary>Makes text safe inside a '…' literal of MariaDB: doubles ' and \.</summary>
    Public Function FixSQL(text As String) As String
        Return text.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>The length of text in Big5 bytes: a Chinese character counts 2.</summary>
    Public Function LenW(text As String) As Integer
        Return System.Text.Encoding.GetEncoding(950).GetByteCount(text)
    End Function
End Module
