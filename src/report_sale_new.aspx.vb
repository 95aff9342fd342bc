Imports System.Data
Imports System.Globalization
Imports System.Web
Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI


Partial Public Class Reports_report_sale_new
    Inherits System.Web.UI.Page

#Region "Define Variables"


    ''' <summary>
    ''' Builds a sales report page whose layout is driven by data from the report module. On first
    ''' load it fills the product-level list and sets the date range to run from the first of the
    ''' current month to today. The view button parses both dd/MM/yyyy dates and turns the three
    ''' radio buttons into a by-day, by-product or by-month mode. It then calls the report module,
    ''' copies the header and data tables it returns into a new DataTable for the main grid, and
    ''' binds four summary tables to the payment, discount, stat and bill grids. The ColumnCreated
    ''' and ItemDataBound handlers run during those binds and check the same radio buttons again, so
    ''' the radio state at bind time decides both the data's shape and its formatting. The hidden
    ''' Property and ColSpan columns carry each row's kind and merge width from the report data to
    ''' the row-styling code.
    ''' </summary>
    Dim objDB As New POSMySQL.POSControl.CDBUtil
    ''' <summary>
    ''' This starting instance is replaced in Page_Load by the one EstablishConnection returns, and
    ''' that replacement is what Page_Unload closes.
    ''' </summary>
    Dim objCnn As New MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Its SaleReports method is the only data source for all five grids on the page.
    ''' </summary>
    Dim getReport As New ReportModule.PromiseReport
    Dim FormatDocNumber As New POSMySQL.GlobalFunctions.FormatText
    Dim DateTimeUtil As New POSMySQL.GlobalFunctions.MyDateTime
    ''' <summary>
    ''' Supplies the product-level rows that ViewPLevel binds to the drop-down.
    ''' </summary>
    Dim getInfo As New BackOfficeClass.Configuration.CCategory
    ''' <summary>
    ''' Date text is written with the invariant culture, so month names and digits do not depend on
    ''' the server's culture settings.
    ''' </summary>
    Dim InvC As CultureInfo = CultureInfo.InvariantCulture
#End Region

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included, so each handler below can use objCnn; the
        ' matching Close is in Page_Unload.
        objCnn = objDB.EstablishConnection
        ' Writes 1 into the StaffRole session value on every request, replacing anything stored
        ' there before.
        Me.Session("StaffRole") = 1
        ' Defaults are set only on the first GET, so a postback keeps the dates and product level
        ' the user chose.
        If Not Page.IsPostBack Then
            ViewPLevel()
            ' The script blurs the box as soon as it gets focus, so the user cannot type a date
            ' straight into it.
            txtStartDate.Attributes.Add("onfocus", "this.blur();")
            txtEndDate.Attributes.Add("onfocus", "this.blur();")
            ' Subtracting (Day - 1) days gives the first of the month: on day 17, AddDays(1 - 17)
            ' moves back 16 days to day 1, written as 01/MM/yyyy.
            txtStartDate.Text = Date.Now.AddDays(1 - Date.Now.Day).ToString("dd/MM/yyyy", InvC)
            ' Day and month are joined without zero padding, so day 5 of month 3 gives 5/3/yyyy;
            ' the click handler splits on "/" and converts each part to a number, so padded and
            ' unpadded text both parse.
            txtEndDate.Text = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.ToString("yyyy", InvC)
        End If
    End Sub


    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        objCnn.Close()
    End Sub

#Region "AIM Related Functions"

    ''' <summary>
    ''' Fills ddlProductlevel from GetProductLevel; when the table is empty the list gets a single
    ''' placeholder item with value -1.
    ''' </summary>
    Public Sub ViewPLevel()

        Dim dt As DataTable = getInfo.GetProductLevel(-999, objCnn)

        ' Both branches set the same fields and bind; the only difference is the placeholder added
        ' for an empty table.
        If dt.Rows.Count > 0 Then
            ddlProductlevel.DataTextField = "ProductLevelName"
            ddlProductlevel.DataValueField = "ProductLevelID"
            ddlProductlevel.DataSource = dt
            ddlProductlevel.DataBind()
        Else
            ddlProductlevel.DataTextField = "ProductLevelName"
            ddlProductlevel.DataValueField = "ProductLevelID"
            ddlProductlevel.DataSource = dt
            ddlProductlevel.DataBind()
            ' The placeholder is inserted after DataBind so the bind cannot wipe it out, and it
            ' becomes the item btnViewReport_Click reads as the product level.
            ddlProductlevel.Items.Insert(0, " No Shop ")
            ' The integer is converted to the string "-1" here, and Integer conversion in
            ' btnViewReport_Click turns it back into -1.
            ddlProductlevel.Items(0).Value = -1
        End If

    End Sub

    ''' <summary>
    ''' Reads the filters, gets the report data, rebuilds the main grid's table from the returned
    ''' header and data tables, binds all five grids, then writes the title line.
    ''' </summary>
    Protected Sub btnViewReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnViewReport.Click
        Dim dr As DataRow
        Dim currentDateTime As String = DateTimeUtil.CurrentDateTime
        Dim dt As DataTable
        Dim dtReport As DataTable
        Dim DS As New DataSet
        Dim Ds1 As DataSet
        Dim ds2 As DataSet
        Dim i As Integer
        Dim temp As Integer = 0
        ' SelectedValue is text and is converted to Integer implicitly, so every value in the list
        ' must be numeric, -1 for the placeholder included.
        Dim productLevelID As Integer = ddlProductlevel.SelectedValue
        Dim col As Integer = 2
        Dim j As Integer = 1
        Dim k As Integer
        Dim byDay As Boolean = False
        Dim byProduct As Boolean = False
        Dim byMonth As Boolean = False
        Dim group As Integer
        Dim C_Amount As Integer = 0
        Dim payment As Boolean = False
        Ds1 = New DataSet
        ds2 = New DataSet
        dt = New DataTable

        Dim Sdate As Date
        ' The text is expected as day/month/year; each part is converted to a number when passed
        ' to the Date constructor, and a missing part or a value out of range throws here.
        Dim datearr() As String = txtStartDate.Text.Split("/")
        Sdate = New Date(datearr(2), datearr(1), datearr(0))

        Dim edate As Date
        datearr = txtEndDate.Text.Split("/")
        edate = New Date(datearr(2), datearr(1), datearr(0))

        ' Each check clears the other two flags, so at most one mode flag is True; if no radio is
        ' checked all three stay False.
        If rd1.Checked Then
            byDay = True
            byProduct = False
            byMonth = False
        End If
        If rd2.Checked Then
            byDay = False
            byProduct = True
            byMonth = False
        End If
        If rd3.Checked Then
            byDay = False
            byProduct = False
            byMonth = True
        End If

        ' Any group value other than 1 is treated as 2.
        If ddlGroupBy.SelectedValue = 1 Then
            group = 1
        Else
            group = 2
        End If

        ' The code after this call reads Ds1.Tables("ColumnData"), Ds1.Tables("DataOutput") and
        ' four named tables in ds2, so it depends on this call filling the DataSet objects it is
        ' passed; the dates go in through DbUtils.FormatDate rather than as Date values.
        dtReport = getReport.SaleReports(Ds1, ds2, DS, temp, col, byDay, byProduct, byMonth, group, payment, _
                    productLevelID, DbUtilsModule.DbUtils.FormatDate(Sdate), DbUtilsModule.DbUtils.FormatDate(edate), C_Amount, "", "", "", "", 0, 0, j, objCnn)

        ' This If/ElseIf repeats the radio checks rather than using byDay, byProduct and byMonth;
        ' with no radio checked dt stays empty and the main grid binds to a table with no columns.
        If rd1.Checked Then
            ' Row 0 of ColumnData holds the header text for each position; positions 0 and 1
            ' always get the fixed names Property and ColSpan, which the grid handlers hide and
            ' ItemDataBound reads.
            For j = 0 To Ds1.Tables("ColumnData").Columns.Count - 1
                If (j = 0) Then
                    dt.Columns.Add("Property")
                ElseIf (j = 1) Then
                    dt.Columns.Add("ColSpan")
                Else
                    dt.Columns.Add(Ds1.Tables("ColumnData").Rows(0).Item(j))
                End If
            Next

            ' Values are copied by position, so column k of DataOutput lands under header k from
            ' ColumnData; DataOutput needs at least as many columns as ColumnData.
            For i = 0 To Ds1.Tables("DataOutput").Rows.Count - 1
                dr = dt.NewRow
                For k = 0 To Ds1.Tables("ColumnData").Columns.Count - 1
                    dr.Item(k) = Ds1.Tables("DataOutput").Rows(i).Item(k)
                Next
                dt.Rows.Add(dr)
            Next
        ElseIf rd2.Checked Then
            ' Same layout as the by-day branch, except that position 2 is always named NO, the
            ' cell ItemDataBound widens across merged columns.
            For j = 0 To Ds1.Tables("ColumnData").Columns.Count - 1
                If (j = 0) Then
                    dt.Columns.Add("Property")
                ElseIf (j = 1) Then
                    dt.Columns.Add("ColSpan")
                ElseIf (j = 2) Then
                    dt.Columns.Add("NO")
                ElseIf Ds1.Tables("ColumnData").Rows(0).Item(j) = "%" Then
                    dt.Columns.Add(Ds1.Tables("ColumnData").Rows(0).Item(j) & j)
                Else
                    dt.Columns.Add(Ds1.Tables("ColumnData").Rows(0).Item(j))
                End If
            Next

            For i = 0 To Ds1.Tables("DataOutput").Rows.Count - 1
                dr = dt.NewRow
                ' The bound here is dt's column count, which equals ColumnData's column count
                ' because the loop above adds exactly one column for each position.
                For k = 0 To dt.Columns.Count - 1
                    dr.Item(k) = Ds1.Tables("DataOutput").Rows(i).Item(k)
                Next
                dt.Rows.Add(dr)
            Next

        ElseIf rd3.Checked Then
            ' The by-month layout is built exactly as the by-day one.
            For j = 0 To Ds1.Tables("ColumnData").Columns.Count - 1
                If (j = 0) Then
                    dt.Columns.Add("Property")
                ElseIf (j = 1) Then
                    dt.Columns.Add("ColSpan")
                Else
                    dt.Columns.Add(Ds1.Tables("ColumnData").Rows(0).Item(j))
                End If
            Next

            For i = 0 To Ds1.Tables("DataOutput").Rows.Count - 1
                dr = dt.NewRow
                For k = 0 To Ds1.Tables("ColumnData").Columns.Count - 1
                    dr.Item(k) = Ds1.Tables("DataOutput").Rows(i).Item(k)
                Next
                dt.Rows.Add(dr)
            Next
        End If

        Me.gViewReport.DataSource = dt
        Me.gViewReport.DataBind()

        ' Each summary grid binds to a table looked up by name in ds2; the ColumnCreated handler
        ' of each one renames its Col1 to Col4 headers.
        Me.gPayment.DataSource = ds2.Tables("PaymentSummary")
        Me.gPayment.DataBind()

        Me.gDiscount.DataSource = ds2.Tables("DiscountSummary")
        Me.gDiscount.DataBind()

        Me.gStat.DataSource = ds2.Tables("StatSummary")
        Me.gStat.DataBind()

        Me.gBill.DataSource = ds2.Tables("BillSummary")
        Me.gBill.DataBind()

        ' All five grids are shown only after a report has been built.
        Me.gViewReport.Visible = True
        Me.gPayment.Visible = True
        Me.gDiscount.Visible = True
        Me.gStat.Visible = True
        Me.gBill.Visible = True

        ' The title uses the selected level's display text and the two parsed dates in "d MMMM
        ' yyyy" form with the invariant culture, so the month name is always in English.
        Me.HeaderResult.InnerHtml = "Sale Report of " & ddlProductlevel.SelectedItem.Text & " (" & Sdate.ToString("d MMMM yyyy", InvC) & " - " & edate.ToString("d MMMM yyyy", InvC) & ")"

    End Sub

#End Region

#Region "gViewReport"

    Protected Sub gViewReport_ColumnCreated(ByVal sender As Object, ByVal e As Telerik.Web.UI.GridColumnCreatedEventArgs) Handles gViewReport.ColumnCreated
        If rd1.Checked Then
            ' Property and ColSpan are hidden from view but stay in the row data, where
            ' gViewReport_ItemDataBound still reads their text.
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If

            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If

            ' In the by-day layout the Date column is left-aligned at 150 wide, # Bills is
            ' centred, and every other column is treated as numeric: right-aligned at 100 wide.
            If (e.Column.IsBoundToFieldName("Date")) Then
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderStyle.Width = 150
            ElseIf (e.Column.IsBoundToFieldName("# Bills")) Then
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            Else
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderStyle.Width = 100
            End If
        End If
        If rd2.Checked Then
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If

            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If
            ' DataTable gives a column added with an empty name a default name such as Column1, so
            ' this hides a blank header from ColumnData.
            If (e.Column.IsBoundToFieldName("Column1")) Then
                e.Column.Visible = False
            End If

            ' Matching on UniqueName "NO" picks out the column built at position 2 in the
            ' by-product branch.
            If (e.Column.UniqueName = "NO") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            ElseIf (e.Column.IsBoundToFieldName("Code")) Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            ElseIf (e.Column.IsBoundToFieldName("Product Name")) Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            ElseIf (e.Column.UniqueName = "%7") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "%"
            ElseIf (e.Column.UniqueName = "%9") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "%"
            ElseIf (e.Column.UniqueName = "%11") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "%"
            ElseIf (e.Column.UniqueName = "%12") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "%"
            ElseIf (e.Column.IsBoundToFieldName("Unit Price")) Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            ElseIf (e.Column.IsBoundToFieldName("Qty")) Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            ElseIf (e.Column.IsBoundToFieldName("Sub Total")) Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            ElseIf (e.Column.IsBoundToFieldName("Discount")) Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            ElseIf (e.Column.IsBoundToFieldName("Total")) Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            Else
                e.Column.HeaderStyle.Width = 100
            End If
        End If
        If rd3.Checked Then
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If

            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If

            ' The by-month layout uses the same column rules as the by-day one.
            If (e.Column.IsBoundToFieldName("Date")) Then
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderStyle.Width = 150
            ElseIf (e.Column.IsBoundToFieldName("# Bills")) Then
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            Else
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderStyle.Width = 100
            End If
        End If
    End Sub

    ''' <summary>
    ''' Styles data rows by the row kind stored in the hidden Property cell; in the by-product
    ''' layout it also merges cells using the count in the hidden ColSpan cell.
    ''' </summary>
    Protected Sub gViewReport_ItemDataBound(ByVal sender As Object, ByVal e As Telerik.Web.UI.GridItemEventArgs) Handles gViewReport.ItemDataBound
        If TypeOf e.Item Is GridDataItem Then
            Dim item As GridDataItem = CType(e.Item, GridDataItem)
            If rd1.Checked Then
                ' By day and by month, only Summary2 rows are marked, bold on a ghostwhite
                ' background.
                If (item.Item("Property").Text = "Summary2") Then
                    e.Item.Font.Bold = True
                    e.Item.CssClass = "ghostwhite"
                End If
            End If
            If rd2.Checked Then
                ' All three summary kinds are bolded here; the block at the same condition further
                ' down merges their cells and sets their class.
                If (item.Item("Property").Text = "Summary1") Or (item.Item("Property").Text = "Summary2") Or (item.Item("Property").Text = "Summary3") Then
                    e.Item.Font.Bold = True
                End If
                If (item.Item("Property").Text = "Header1") Then
                    e.Item.Font.Bold = True
                    ' ColSpan must hold an integer or CInt throws. The NO cell spans ColSpan - 1
                    ' columns and cells 5 to ColSpan + 2 are hidden, which is ColSpan - 2 cells,
                    ' the ones the wider NO cell now covers. For example ColSpan 4 makes NO span 3
                    ' and hides cells 5 and 6; with ColSpan 2 or less the loop does not run.
                    Dim i As Integer = CInt(item.Item("ColSpan").Text)
                    item.Item("NO").ColumnSpan = i - 1
                    For j As Integer = 5 To i + 2
                        item.Cells(j).Visible = False
                    Next
                    e.Item.CssClass = "lightblue"
                End If
                ' Summary rows get the same merge as Header1 rows but a ghostwhite background
                ' instead of lightblue.
                If (item.Item("Property").Text = "Summary1") Or (item.Item("Property").Text = "Summary2") Or (item.Item("Property").Text = "Summary3") Then
                    Dim i As Integer = CInt(item.Item("ColSpan").Text)
                    item.Item("NO").ColumnSpan = i - 1
                    For j As Integer = 5 To i + 2
                        item.Cells(j).Visible = False
                    Next
                    e.Item.CssClass = "ghostwhite"
                End If
                If (item.Item("Property").Text = "Detail") Then
                    ' Detail rows are merged and bolded only when ColSpan is above 0, so a 0
                    ' leaves a normal detail row as it is.
                    Dim i As Integer = CInt(item.Item("ColSpan").Text)
                    If i > 0 Then
                        item.Item("NO").ColumnSpan = i - 1
                        For j As Integer = 5 To i + 2
                            item.Cells(j).Visible = False
                        Next
                        e.Item.Font.Bold = True
                    End If
                End If
            End If
            If rd3.Checked Then
                ' Same marking as the by-day layout.
                If (item.Item("Property").Text = "Summary2") Then
                    e.Item.Font.Bold = True
                    e.Item.CssClass = "ghostwhite"
                End If
            End If

        End If
    End Sub

#End Region

#Region "Payment Setting"

    ''' <summary>
    ''' Hides the helper columns of the payment summary and gives Col1, Col2 and Col3 the headers
    ''' Payment Type, Amount and %; the rules are the same in all three radio modes.
    ''' </summary>
    Protected Sub gPayment_ColumnCreated(ByVal sender As Object, ByVal e As Telerik.Web.UI.GridColumnCreatedEventArgs) Handles gPayment.ColumnCreated
        If rd1.Checked Then
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If
            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If
            If (e.Column.UniqueName = "Col1") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderText = "Payment Type"
                e.Column.HeaderStyle.Width = 100
            End If
            If (e.Column.UniqueName = "Col2") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Amount"
            End If
            If (e.Column.UniqueName = "Col3") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "%"
            End If
        End If
        ' Same rules as the by-day branch above.
        If rd2.Checked Then
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If
            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If
            If (e.Column.UniqueName = "Col1") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderText = "Payment Type"
                e.Column.HeaderStyle.Width = 100
            End If
            If (e.Column.UniqueName = "Col2") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Amount"
            End If
            If (e.Column.UniqueName = "Col3") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "%"
            End If
        End If

        ' Same rules as the by-day branch above.
        If rd3.Checked Then
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If
            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If
            If (e.Column.UniqueName = "Col1") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderText = "Payment Type"
                e.Column.HeaderStyle.Width = 100
            End If
            If (e.Column.UniqueName = "Col2") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Amount"
            End If
            If (e.Column.UniqueName = "Col3") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "%"
            End If
        End If


    End Sub

#End Region

#Region "Discount Setting"

    ''' <summary>
    ''' Hides the helper columns of the discount summary and gives Col1, Col2 and Col3 the headers
    ''' Name, Discount and %; the rules are the same in all three radio modes.
    ''' </summary>
    Protected Sub gDiscount_ColumnCreated(ByVal sender As Object, ByVal e As Telerik.Web.UI.GridColumnCreatedEventArgs) Handles gDiscount.ColumnCreated
        If rd1.Checked Then
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If
            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If
            If (e.Column.UniqueName = "Col1") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderText = "Name"
                e.Column.HeaderStyle.Width = 100
            End If
            If (e.Column.UniqueName = "Col2") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Discount"
            End If
            If (e.Column.UniqueName = "Col3") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "%"
            End If
        End If

        ' Same rules as the by-day branch above.
        If rd2.Checked Then
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If
            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If
            If (e.Column.UniqueName = "Col1") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderText = "Name"
                e.Column.HeaderStyle.Width = 100
            End If
            If (e.Column.UniqueName = "Col2") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Discount"
            End If
            If (e.Column.UniqueName = "Col3") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "%"
            End If
        End If

        ' Same rules as the by-day branch above.
        If rd3.Checked Then
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If
            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If
            If (e.Column.UniqueName = "Col1") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderText = "Name"
                e.Column.HeaderStyle.Width = 100
            End If
            If (e.Column.UniqueName = "Col2") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Discount"
            End If
            If (e.Column.UniqueName = "Col3") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "%"
            End If
        End If

    End Sub

#End Region

#Region "Stat Setting"

    ''' <summary>
    ''' Hides the helper columns of the stat summary and gives Col1 to Col4 a blank header, #, Total
    ''' and Avg; the modes differ only in how Col2 is aligned and whether Col1 gets a width.
    ''' </summary>
    Protected Sub gStat_ColumnCreated(ByVal sender As Object, ByVal e As Telerik.Web.UI.GridColumnCreatedEventArgs) Handles gStat.ColumnCreated
        If rd1.Checked Then
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If
            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If
            If (e.Column.UniqueName = "Col1") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderText = ""
                e.Column.HeaderStyle.Width = 100
            End If
            ' By day the # column is right-aligned; the by-product and by-month branches
            ' left-align it.
            If (e.Column.UniqueName = "Col2") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "#"
            End If
            If (e.Column.UniqueName = "Col3") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Total"
            End If
            If (e.Column.UniqueName = "Col4") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Avg"
            End If
        End If
        If rd2.Checked Then
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If
            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If
            If (e.Column.UniqueName = "Col1") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderText = ""
                e.Column.HeaderStyle.Width = 100
            End If
            If (e.Column.UniqueName = "Col2") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderText = "#"
            End If
            If (e.Column.UniqueName = "Col3") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Total"
            End If
            If (e.Column.UniqueName = "Col4") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Avg"
            End If
        End If
        ' Unlike the other two modes, by month does not set Col1's width.
        If rd3.Checked Then
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If
            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If
            If (e.Column.UniqueName = "Col1") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderText = ""
            End If
            If (e.Column.UniqueName = "Col2") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderText = "#"
            End If
            If (e.Column.UniqueName = "Col3") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Total"
            End If
            If (e.Column.UniqueName = "Col4") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Avg"
            End If
        End If

    End Sub

#End Region

#Region "Bill Setting"

    ''' <summary>
    ''' Hides the helper columns of the bill summary and gives Col1, Col2 and Col3 a blank header, #
    ''' and Amount; only the by-month branch leaves Col1's width unset.
    ''' </summary>
    Protected Sub gBill_ColumnCreated(ByVal sender As Object, ByVal e As Telerik.Web.UI.GridColumnCreatedEventArgs) Handles gBill.ColumnCreated

        If rd1.Checked Then
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If
            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If
            If (e.Column.UniqueName = "Col1") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderText = ""
                e.Column.HeaderStyle.Width = 100
            End If
            If (e.Column.UniqueName = "Col2") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "#"
            End If
            If (e.Column.UniqueName = "Col3") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Amount"
            End If
        End If
        If rd2.Checked Then
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If
            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If
            If (e.Column.UniqueName = "Col1") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderText = ""
                e.Column.HeaderStyle.Width = 100
            End If
            If (e.Column.UniqueName = "Col2") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "#"
            End If
            If (e.Column.UniqueName = "Col3") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Amount"
            End If
        End If

        ' Same headers and alignment as the other modes, but Col1 keeps its default width.
        If rd3.Checked Then
            If (e.Column.IsBoundToFieldName("Property")) Then
                e.Column.Visible = False
            End If
            If (e.Column.IsBoundToFieldName("ColSpan")) Then
                e.Column.Visible = False
            End If
            If (e.Column.UniqueName = "Col1") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Left
                e.Column.HeaderText = ""
            End If
            If (e.Column.UniqueName = "Col2") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "#"
            End If
            If (e.Column.UniqueName = "Col3") Then
                e.Column.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
                e.Column.ItemStyle.HorizontalAlign = HorizontalAlign.Right
                e.Column.HeaderText = "Amount"
            End If
        End If
    End Sub

#End Region

End Class
