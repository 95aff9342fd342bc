' The database rows that a test sets, and the running site's page as a browser gets and posts it.
Module Site

    Const Url As String = "http://127.0.0.1:8085/report_sale_new.aspx"
    Const Connection As String = "server=localhost;port=3306;database=pos;user id=pos;password=pos;SslMode=None"

    ' Empties every table of the site's database, then runs the inserts.
    Sub SetRows(ByVal inserts As String)
        Using cnn As New MySqlConnection(Connection)
            cnn.Open()
            Dim sql As New StringBuilder
            For Each table As String In {"productlevel", "productgroup", "products", "ordertransaction", "orderdetail", "discounttype", "paytype", "paydetail"}
                sql.Append("DELETE FROM " & table & "; ")
            Next
            Call New MySqlCommand(sql.ToString() & inserts, cnn).ExecuteNonQuery()
        End Using
    End Sub

    Function GetPage() As String
        Using client As New WebClient
            Return client.DownloadString(Url)
        End Using
    End Function

    ' Opens the page, then posts its form with these choices, as the View Report button does.
    Function ViewReport(ByVal reportType As String, ByVal groupBy As String, ByVal shop As String, ByVal startDate As String, ByVal endDate As String) As String
        Dim form As New NameValueCollection
        For Each hidden As Match In Regex.Matches(GetPage(), "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
            form(hidden.Groups(1).Value) = WebUtility.HtmlDecode(hidden.Groups(2).Value)
        Next
        form("ddlProductlevel") = shop
        form("ReportType") = reportType
        form("ddlGroupBy") = groupBy
        form("txtStartDate") = startDate
        form("txtEndDate") = endDate
        form("btnViewReport") = "View Report"
        Using client As New WebClient
            Return Encoding.UTF8.GetString(client.UploadValues(Url, form))
        End Using
    End Function

    ' A grid's rows, header first: each row's cells joined by " | ", a cell that spans columns as [span]text.
    Function GridRows(ByVal html As String, ByVal id As String) As String()
        Dim table As String = Regex.Match(html, "<table id=""" & id & """>(.*?)</table>", RegexOptions.Singleline).Groups(1).Value
        Return (From row As Match In Regex.Matches(table, "<tr[^>]*>(.*?)</tr>", RegexOptions.Singleline)
                Select String.Join(" | ", From cell As Match In Regex.Matches(row.Groups(1).Value, "<t[hd]([^>]*)>(.*?)</t[hd]>")
                                          Select Regex.Replace(cell.Groups(1).Value, "^.*colspan=""(\d+)"".*$|^.*$", "[$1]").Replace("[]", "") & cell.Groups(2).Value)).ToArray()
    End Function

End Module
