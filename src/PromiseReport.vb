Namespace ReportModule

    Public Class PromiseReport

        ''' <summary>
        ''' Every number and date of the report is formatted with this culture, so separators and
        ''' month names do not follow the server's culture.
        ''' </summary>
        Dim InvC As CultureInfo = CultureInfo.InvariantCulture

        ' The shop and the date range, both days included, that every query of the report takes.
        Const InRange As String = " t.ProductLevelID = @shop AND t.SaleDate >= @start AND t.SaleDate < DATE_ADD(@end, INTERVAL 1 DAY)"

        ' Ds1 gets ColumnData and DataOutput, ds2 the payment, discount, statistics and bill summaries.
        ' byDay, byProduct and byMonth pick the daily, product and monthly report; group 1 groups the product report.
        ' DS, temp, col, payment, C_Amount, the texts, the values and j take nothing from this page.
        Public Function SaleReports(ByVal Ds1 As DataSet, ByVal ds2 As DataSet, ByVal DS As DataSet, ByVal temp As Integer, ByVal col As Integer, _
                ByVal byDay As Boolean, ByVal byProduct As Boolean, ByVal byMonth As Boolean, ByVal group As Integer, ByVal payment As Boolean, _
                ByVal productLevelID As Integer, ByVal startDate As String, ByVal endDate As String, ByVal C_Amount As Integer, _
                ByVal text1 As String, ByVal text2 As String, ByVal text3 As String, ByVal text4 As String, _
                ByVal value1 As Integer, ByVal value2 As Integer, ByVal j As Integer, ByVal objCnn As MySqlConnection) As DataTable

            Dim output As DataTable
            If byProduct Then
                ' Eleven headers give 13 columns: Property, ColSpan, then one per header, which is
                ' what AddRow fills from each ProductRow.
                output = NewReport(Ds1, "NO", "Code", "Product Name", "Unit Price", "Qty", "%", "Sub Total", "%", "Discount", "%", "Total")
                ' Void bills are left out, and the inner joins drop products with no sale in the
                ' range; with group 1 rows come ordered by group name, which ProductReport relies
                ' on to see each group change.
                ProductReport(output, group = 1, GetData("SELECT g.ProductGroupName, p.ProductCode, p.ProductName, SUM(d.Qty) AS Qty, " & _
                    "SUM(d.Qty * d.UnitPrice) AS SubTotal, SUM(d.Discount) AS Discount FROM ordertransaction t " & _
                    "JOIN orderdetail d ON d.TransactionID = t.TransactionID JOIN products p ON p.ProductID = d.ProductID " & _
                    "JOIN productgroup g ON g.ProductGroupID = p.ProductGroupID WHERE t.IsVoid = 0 AND" & InRange & _
                    " GROUP BY g.ProductGroupID, g.ProductGroupName, p.ProductID, p.ProductCode, p.ProductName ORDER BY " & _
                    If(group = 1, "g.ProductGroupName, ", "") & "p.ProductCode", productLevelID, startDate, endDate, objCnn))
            Else
                output = NewReport(Ds1, "Date", "# Bills", "Sub Total", "Discount", "Total")
            End If

            ' Void bills are read too, so they can be counted apart; the left join with COALESCE
            ' keeps a bill without detail rows at zero. Testing SaleDate below the day after @end
            ' takes in a sale at 23:30 on the last day.
            Dim bills As DataTable = GetData("SELECT t.SaleDate, t.NoCustomer, t.IsVoid, COALESCE(SUM(d.Qty * d.UnitPrice), 0) AS SubTotal, " & _
                "COALESCE(SUM(d.Discount), 0) AS Discount FROM ordertransaction t LEFT JOIN orderdetail d ON d.TransactionID = t.TransactionID " & _
                "WHERE" & InRange & " GROUP BY t.TransactionID, t.SaleDate, t.NoCustomer, t.IsVoid", productLevelID, startDate, endDate, objCnn)
            ' Keyed by day or by the first of the month; the sorted keys give date order although
            ' the query sets none. Each value holds bill count, sub total and discount.
            Dim periods As New SortedDictionary(Of Date, Decimal())
            ' paid: bill count, net total, customers; void: bill count, net total.
            Dim paid(2), void(1) As Decimal
            For Each bill As DataRow In bills.Rows
                Dim total As Decimal = bill("SubTotal") - bill("Discount")
                If CBool(bill("IsVoid")) Then
                    void(0) += 1 : void(1) += total
                    Continue For
                End If
                paid(0) += 1 : paid(1) += total : paid(2) += bill("NoCustomer")
                Dim day As Date = CDate(bill("SaleDate")).Date
                ' Moves a date to the first of its month, e.g. day 20 gets AddDays(-19), so all
                ' bills of a month share one key.
                If byMonth Then day = day.AddDays(1 - day.Day)
                If Not periods.ContainsKey(day) Then periods.Add(day, New Decimal(2) {})
                ' Sub total and discount stay apart here; PeriodRow derives the net total from
                ' them.
                periods(day)(0) += 1 : periods(day)(1) += bill("SubTotal") : periods(day)(2) += bill("Discount")
            Next
            ' Periods are filled for the product report as well but written only here.
            If Not byProduct Then
                Dim sums(2) As Decimal
                For Each period In periods
                    ' Day labels give day, full month name and year; month labels drop the day.
                    AddRow(output, "Detail", 0, PeriodRow(period.Key.ToString(If(byMonth, "MMMM yyyy", "d MMMM yyyy"), InvC), period.Value))
                    For i As Integer = 0 To 2 : sums(i) += period.Value(i) : Next
                Next
                ' The Total row sums the periods, e.g. 120 + 130 + 60 = 310.00 sub total in the
                ' daily test.
                AddRow(output, "Summary2", 0, PeriodRow("Total", sums))
            End If

            ' Payment amounts come from paydetail of bills that are not void, so their total need
            ' not equal the sales total; ShareSummary reads name and amount by position.
            ds2.Tables.Add(ShareSummary("PaymentSummary", GetData("SELECT pt.PayTypeName, SUM(pd.PayAmount) FROM ordertransaction t " & _
                "JOIN paydetail pd ON pd.TransactionID = t.TransactionID JOIN paytype pt ON pt.PayTypeID = pd.PayTypeID " & _
                "WHERE t.IsVoid = 0 AND" & InRange & " GROUP BY pt.PayTypeID, pt.PayTypeName ORDER BY pt.PayTypeName", productLevelID, startDate, endDate, objCnn)))
            ' The inner join with discounttype drops detail rows whose discount type is NULL.
            ds2.Tables.Add(ShareSummary("DiscountSummary", GetData("SELECT dt.DiscountTypeName, SUM(d.Discount) FROM ordertransaction t " & _
                "JOIN orderdetail d ON d.TransactionID = t.TransactionID JOIN discounttype dt ON dt.DiscountTypeID = d.DiscountTypeID " & _
                "WHERE t.IsVoid = 0 AND" & InRange & " GROUP BY dt.DiscountTypeID, dt.DiscountTypeName ORDER BY dt.DiscountTypeName", productLevelID, startDate, endDate, objCnn)))

            Dim stat As DataTable = NewSummary("StatSummary", 4)
            ' Averages per paid bill and per customer; a zero count gives 0.00 instead of a
            ' division, e.g. 305.00 over 3 bills is 101.67.
            AddRow(stat, "Detail", 0, "Bills", paid(0).ToString("0", InvC), Money(paid(1)), Money(If(paid(0) = 0, 0, paid(1) / paid(0))))
            AddRow(stat, "Detail", 0, "Customers", paid(2).ToString("0", InvC), Money(paid(1)), Money(If(paid(2) = 0, 0, paid(1) / paid(2))))
            ' DataSet.Tables.Add throws when a table of that name is already there, so ds2 must
            ' not hold these four summaries before the call, nor Ds1 the two tables of NewReport.
            ds2.Tables.Add(stat)
            Dim billSummary As DataTable = NewSummary("BillSummary", 3)
            AddRow(billSummary, "Detail", 0, "Paid Bills", paid(0).ToString("0", InvC), Money(paid(1)))
            AddRow(billSummary, "Detail", 0, "Void Bills", void(0).ToString("0", InvC), Money(void(1)))
            ds2.Tables.Add(billSummary)
            Return output
        End Function

        ' Detail rows by product code; grouped, each product group between a Header1 and a Summary1 row.
        Private Sub ProductReport(ByVal output As DataTable, ByVal grouped As Boolean, ByVal products As DataTable)
            ' A first pass totals quantity, sub total and discount over all products, so each
            ' row's shares can be written as it is added.
            Dim grand(2), sums(2) As Decimal
            For Each product As DataRow In products.Rows
                grand(0) += product("Qty") : grand(1) += product("SubTotal") : grand(2) += product("Discount")
            Next
            ' Nothing marks that no group is open yet; ungrouped it never changes, so no group
            ' rows appear.
            Dim groupName As String = Nothing
            Dim no As Integer = 0
            For Each product As DataRow In products.Rows
                ' A change is seen only between neighbouring rows, so the query must order by
                ' group name.
                If grouped AndAlso CStr(product("ProductGroupName")) <> groupName Then
                    If groupName IsNot Nothing Then AddRow(output, "Summary1", 5, ProductRow("Total " & groupName, "", sums, grand))
                    groupName = product("ProductGroupName")
                    ' The header row holds only the group name, with the column count minus one as
                    ' its ColSpan.
                    AddRow(output, "Header1", output.Columns.Count - 1, groupName)
                    sums = New Decimal(2) {}
                End If
                Dim figures() As Decimal = {product("Qty"), product("SubTotal"), product("Discount")}
                no += 1
                ' Unit price is the average, sub total over quantity, e.g. 150 over 3 gives 50.00,
                ' or 0 when none sold; the row number runs on across groups.
                AddRow(output, "Detail", 0, ProductRow(no, Money(If(figures(0) = 0, 0, figures(1) / figures(0))), figures, grand, product("ProductCode"), product("ProductName")))
                For i As Integer = 0 To 2 : sums(i) += figures(i) : Next
            Next
            ' Closes the last group, for which the loop sees no further change.
            If groupName IsNot Nothing Then AddRow(output, "Summary1", 5, ProductRow("Total " & groupName, "", sums, grand))
            ' The grand row against itself gives 100.00 in each share column, or 0.00 where a
            ' figure is zero.
            AddRow(output, "Summary2", 5, ProductRow("Grand Total", "", grand, grand))
        End Sub

        Private Function ProductRow(ByVal no As Object, ByVal unitPrice As String, ByVal figures() As Decimal, ByVal grand() As Decimal, _
                Optional ByVal code As Object = "", Optional ByVal name As Object = "") As Object()
            ' Eleven values in header order; Total is sub total minus discount. Total rows pass a
            ' label as no and blanks for code, name and unit price.
            Return {no, code, name, unitPrice, figures(0).ToString("0", InvC), Percent(figures(0), grand(0)), Money(figures(1)), _
                Percent(figures(1), grand(1)), Money(figures(2)), Percent(figures(2), grand(2)), Money(figures(1) - figures(2))}
        End Function

        ' figures: # bills, sub total, discount.
        Private Function PeriodRow(ByVal label As String, ByVal figures() As Decimal) As Object()
            Return {label, figures(0).ToString("0", InvC), Money(figures(1)), Money(figures(2)), Money(figures(1) - figures(2))}
        End Function

        ' A row per name with its amount and share, then the total.
        Private Function ShareSummary(ByVal tableName As String, ByVal amounts As DataTable) As DataTable
            Dim summary As DataTable = NewSummary(tableName, 3)
            Dim total As Decimal = 0
            ' A first pass totals the amounts so each share is known when its row is added; with
            ' no rows only a Total row of 0.00 and 0.00 remains.
            For Each row As DataRow In amounts.Rows : total += row(1) : Next
            For Each row As DataRow In amounts.Rows
                AddRow(summary, "Detail", 0, row(0), Money(row(1)), Percent(row(1), total))
            Next
            AddRow(summary, "Summary2", 0, "Total", Money(total), Percent(total, total))
            Return summary
        End Function

        Private Function NewReport(ByVal Ds1 As DataSet, ByVal ParamArray headers() As String) As DataTable
            Dim columnData As New DataTable("ColumnData")
            Dim output As New DataTable("DataOutput")
            ' The loop runs to headers.Length + 1, giving headers.Length + 2 columns, Column0
            ' onwards, in both tables.
            For i As Integer = 0 To headers.Length + 1
                columnData.Columns.Add("Column" & i)
                output.Columns.Add("Column" & i)
            Next
            ' ColumnData gets one row: the texts Property and ColSpan, then the headers.
            AddRow(columnData, "Property", "ColSpan", headers)
            Ds1.Tables.Add(columnData)
            Ds1.Tables.Add(output)
            Return output
        End Function

        Private Function NewSummary(ByVal tableName As String, ByVal count As Integer) As DataTable
            Dim summary As New DataTable(tableName)
            summary.Columns.Add("Property")
            summary.Columns.Add("ColSpan")
            For i As Integer = 1 To count
                summary.Columns.Add("Col" & i)
            Next
            Return summary
        End Function

        ''' <summary>
        ''' Each row is property, ColSpan, then the values in order; DataRowCollection.Add throws
        ''' when there are more values than columns.
        ''' </summary>
        Private Sub AddRow(ByVal table As DataTable, ByVal [property] As String, ByVal colSpan As Object, ByVal ParamArray values() As Object)
            Dim row As New List(Of Object) From {[property], colSpan}
            row.AddRange(values)
            table.Rows.Add(row.ToArray())
        End Sub

        Private Function Money(ByVal value As Decimal) As String
            ' Thousands separators and two decimals, e.g. 1234.5 gives 1,234.50.
            Return value.ToString("#,##0.00", InvC)
        End Function

        Private Function Percent(ByVal value As Decimal, ByVal total As Decimal) As String
            ' Share in percent to two decimals, e.g. 85 of 305 gives 27.87; a zero total gives
            ' 0.00.
            Return If(total = 0, 0D, value * 100 / total).ToString("0.00", InvC)
        End Function

        ''' <summary>
        ''' Every query gets the same three parameters; the dates reach MySQL as text, so they must
        ''' be in a form it reads as a date, such as FormatDate gives.
        ''' </summary>
        Private Function GetData(ByVal sql As String, ByVal productLevelID As Integer, ByVal startDate As String, ByVal endDate As String, ByVal objCnn As MySqlConnection) As DataTable
            Dim cmd As New MySqlCommand(sql, objCnn)
            cmd.Parameters.AddWithValue("@shop", productLevelID)
            cmd.Parameters.AddWithValue("@start", startDate)
            cmd.Parameters.AddWithValue("@end", endDate)
            Return DbUtilsModule.DbUtils.GetTable(cmd)
        End Function

    End Class

End Namespace
