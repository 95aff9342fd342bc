' Tests through the running site (start.sh): each replaces the rows of the site's database.
Public Class ReportPageTests

    ' Two shops, two product groups, bills in November and December 2026: bill 4 is void, bill 5 is the other shop's,
    ' bill 3 falls late on 2 December and bill 6 on 3 December.
    Const Sales As String = "INSERT INTO productlevel VALUES (1, 'Main Shop'), (2, 'Beach Shop');" & _
        "INSERT INTO productgroup VALUES (1, 'Food'), (2, 'Drink');" & _
        "INSERT INTO products VALUES (1, 'F01', 'Rice', 1), (2, 'F02', 'Noodle', 1), (3, 'D01', 'Water', 2);" & _
        "INSERT INTO discounttype VALUES (1, 'Member');" & _
        "INSERT INTO paytype VALUES (1, 'Cash'), (2, 'Card');" & _
        "INSERT INTO ordertransaction VALUES (1, 1, '2026-11-20 10:00', 2, 0), (2, 1, '2026-12-01 12:00', 1, 0), (3, 1, '2026-12-02 23:30', 3, 0)," & _
        " (4, 1, '2026-12-02 09:00', 1, 1), (5, 2, '2026-12-02 10:00', 1, 0), (6, 1, '2026-12-03 08:00', 1, 0);" & _
        "INSERT INTO orderdetail VALUES (1, 1, 2, 50, 0, NULL), (1, 3, 1, 20, 0, NULL), (2, 1, 1, 50, 5, 1), (2, 2, 2, 40, 0, NULL)," & _
        " (3, 3, 3, 20, 0, NULL), (4, 1, 10, 50, 0, NULL), (5, 2, 1, 40, 0, NULL), (6, 1, 1, 50, 0, NULL);" & _
        "INSERT INTO paydetail VALUES (1, 1, 120), (2, 1, 100), (2, 2, 25), (3, 2, 60), (4, 1, 500), (5, 1, 40), (6, 1, 50);"

    <Fact>
    Public Sub PageListsShopsAndDefaultsToThisMonth()
        ' Shops alone are enough for the form; the expected order, Beach before Main, is sorted by
        ' name.
        SetRows("INSERT INTO productlevel VALUES (1, 'Main Shop'), (2, 'Beach Shop');")
        Dim page As String = GetPage()
        Assert.Equal({"2:Beach Shop", "1:Main Shop"}, Options(page, "ddlProductlevel"))
        ' Start defaults to the first of this month with a padded month, end to today without
        ' padding.
        Assert.Contains("value=""" & Date.Today.ToString("01/MM/yyyy") & """ name=""txtStartDate""", page)
        Assert.Contains("value=""" & Date.Today.ToString("d/M/yyyy") & """ name=""txtEndDate""", page)
    End Sub

    <Fact>
    Public Sub PageWithoutShopsOffersNoShop()
        SetRows("")
        ' With no productlevel rows the list keeps one placeholder option, value -1.
        Assert.Equal({"-1: No Shop "}, Options(GetPage(), "ddlProductlevel"))
    End Sub

    <Fact>
    Public Sub DailyReportCountsPaidBillsOfTheShopUpToTheEndDate()
        SetRows(Sales)
        ' Daily report of shop 1: bill 1 makes 2×50 + 20 = 120, bill 2 makes 50 + 2×40 = 130 less
        ' 5, bill 3 at 23:30 on the end day 3×20 = 60. Void bill 4, shop 2's bill 5 and bill 6
        ' after the range stay out.
        Dim page As String = ViewReport("rd1", "1", "1", "01/11/2026", "02/12/2026")
        Assert.Contains(">Sale Report of Main Shop (1 November 2026 - 2 December 2026)<", page)
        Assert.Equal({"Date | # Bills | Sub Total | Discount | Total",
                      "20 November 2026 | 1 | 120.00 | 0.00 | 120.00",
                      "1 December 2026 | 1 | 130.00 | 5.00 | 125.00",
                      "2 December 2026 | 1 | 60.00 | 0.00 | 60.00",
                      "Total | 3 | 310.00 | 5.00 | 305.00"}, GridRows(page, "gViewReport"))
        ' Cash is 120 + 100 = 220 and Card 25 + 60 = 85, so Card's share is 85 × 100 / 305 =
        ' 27.87.
        Assert.Equal({"Payment Type | Amount | %", "Card | 85.00 | 27.87", "Cash | 220.00 | 72.13", "Total | 305.00 | 100.00"}, GridRows(page, "gPayment"))
        ' Only bill 2's rice row names a discount type.
        Assert.Equal({"Name | Discount | %", "Member | 5.00 | 100.00", "Total | 5.00 | 100.00"}, GridRows(page, "gDiscount"))
        ' Customers are 2 + 1 + 3 = 6, so the averages are 305 / 3 = 101.67 and 305 / 6 = 50.83.
        Assert.Equal({" | # | Total | Avg", "Bills | 3 | 305.00 | 101.67", "Customers | 6 | 305.00 | 50.83"}, GridRows(page, "gStat"))
        ' Void bill 4 holds 10 × 50 = 500.
        Assert.Equal({" | # | Amount", "Paid Bills | 3 | 305.00", "Void Bills | 1 | 500.00"}, GridRows(page, "gBill"))
    End Sub

    <Fact>
    Public Sub ProductReportGroupsProductsWithSubtotals()
        SetRows(Sales)
        ' Group by 1 puts Drink before Food, each between its name row and total row, numbers
        ' running on across groups. Water sells 1 + 3 = 4 of 9 units, 44.44%; rice 2 + 1 = 3,
        ' without void bill 4's 10.
        Dim page As String = ViewReport("rd2", "1", "1", "01/11/2026", "02/12/2026")
        Assert.Equal({"NO | Code | Product Name | Unit Price | Qty | % | Sub Total | % | Discount | % | Total",
                      "[11]Drink",
                      "1 | D01 | Water | 20.00 | 4 | 44.44 | 80.00 | 25.81 | 0.00 | 0.00 | 80.00",
                      "[4]Total Drink | 4 | 44.44 | 80.00 | 25.81 | 0.00 | 0.00 | 80.00",
                      "[11]Food",
                      "2 | F01 | Rice | 50.00 | 3 | 33.33 | 150.00 | 48.39 | 5.00 | 100.00 | 145.00",
                      "3 | F02 | Noodle | 40.00 | 2 | 22.22 | 80.00 | 25.81 | 0.00 | 0.00 | 80.00",
                      "[4]Total Food | 5 | 55.56 | 230.00 | 74.19 | 5.00 | 100.00 | 225.00",
                      "[4]Grand Total | 9 | 100.00 | 310.00 | 100.00 | 5.00 | 100.00 | 305.00"}, GridRows(page, "gViewReport"))
        ' The bill summary is built for the product report too.
        Assert.Equal(" | # | Amount", GridRows(page, "gBill")(0))
    End Sub

    <Fact>
    Public Sub ProductReportUngroupedListsByCode()
        SetRows(Sales)
        ' Group by 2 lists products by code alone, with no group rows before the Grand Total.
        Dim rows() As String = GridRows(ViewReport("rd2", "2", "1", "01/11/2026", "02/12/2026"), "gViewReport")
        Assert.Equal({"1 | D01", "2 | F01", "3 | F02", "[4]Grand Total | 9"}, rows.Skip(1).Select(Function(row) String.Join(" | ", row.Split({" | "}, StringSplitOptions.None).Take(2))))
    End Sub

    <Fact>
    Public Sub MonthlyReportSumsEachMonth()
        SetRows(Sales)
        ' By month, December takes bills 2 and 3: 130 + 60 = 190 with the 5.00 discount.
        Dim page As String = ViewReport("rd3", "1", "1", "01/11/2026", "02/12/2026")
        Assert.Equal({"Date | # Bills | Sub Total | Discount | Total",
                      "November 2026 | 1 | 120.00 | 0.00 | 120.00",
                      "December 2026 | 2 | 190.00 | 5.00 | 185.00",
                      "Total | 3 | 310.00 | 5.00 | 305.00"}, GridRows(page, "gViewReport"))
        Assert.Equal({"Paid Bills | 3 | 305.00", "Void Bills | 1 | 500.00"}, GridRows(page, "gBill").Skip(1))
    End Sub

    <Fact>
    Public Sub RangeWithoutBillsGivesZeroPercent()
        SetRows(Sales)
        ' Shop 2 has no bill in this range, so each share and average has a zero divisor and must
        ' show 0.00.
        Dim page As String = ViewReport("rd2", "1", "2", "01/01/2026", "31/01/2026")
        Assert.Equal("[4]Grand Total | 0 | 0.00 | 0.00 | 0.00 | 0.00 | 0.00 | 0.00", GridRows(page, "gViewReport").Last())
        Assert.Equal({"Payment Type | Amount | %", "Total | 0.00 | 0.00"}, GridRows(page, "gPayment"))
        Assert.Equal({" | # | Total | Avg", "Bills | 0 | 0.00 | 0.00", "Customers | 0 | 0.00 | 0.00"}, GridRows(page, "gStat"))
    End Sub

    Private Function Options(ByVal page As String, ByVal id As String) As String()
        ' Takes the select whose name is the id, then each option as value:text; an option matches
        ' only when value is its last attribute.
        Dim list As String = Regex.Match(page, "<select name=""" & id & """.*?</select>", RegexOptions.Singleline).Value
        Return (From opt As Match In Regex.Matches(list, "<option[^>]*value=""([^""]*)"">([^<]*)</option>")
                Select opt.Groups(1).Value & ":" & opt.Groups(2).Value).ToArray()
    End Function

End Class
