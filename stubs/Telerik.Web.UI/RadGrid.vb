' Stand-in for the Telerik.Web.UI control library, which no package registry here serves.
' It holds only the members that the report page, its designer file and its markup use:
' RadGrid binds a DataTable, one column per data column, and renders a plain HTML table.

Namespace Telerik.Web.UI

    ' The page posts back in full: these render nothing.
    Public Class RadAjaxManager
        Inherits Control
    End Class

    Public Class RadAjaxLoadingPanel
        Inherits Control
    End Class

    Public Class GridColumn
        Public Property UniqueName As String
        Public Property DataField As String
        Public Property HeaderText As String
        Public Property Visible As Boolean = True
        Public ReadOnly Property HeaderStyle As New TableItemStyle
        Public ReadOnly Property ItemStyle As New TableItemStyle

        Public Function IsBoundToFieldName(ByVal name As String) As Boolean
            Return DataField = name
        End Function
    End Class

    Public Class GridColumnCreatedEventArgs
        Inherits EventArgs
        Public Property Column As GridColumn
    End Class

    Public Class GridItem
        Inherits TableRow
    End Class

    ' Cells: two leading cells, then one cell per column.
    Public Class GridDataItem
        Inherits GridItem
        Friend Columns As List(Of GridColumn)

        Default Public ReadOnly Property Item(ByVal uniqueName As String) As TableCell
            Get
                Return Cells(Columns.FindIndex(Function(column) column.UniqueName = uniqueName) + 2)
            End Get
        End Property
    End Class

    Public Class GridItemEventArgs
        Inherits EventArgs
        Public Property Item As GridItem
    End Class

    Public Class RadGrid
        Inherits Control

        Public Property DataSource As Object
        Public Event ColumnCreated(ByVal sender As Object, ByVal e As GridColumnCreatedEventArgs)
        Public Event ItemDataBound(ByVal sender As Object, ByVal e As GridItemEventArgs)
        Private Columns As New List(Of GridColumn)
        Private Items As New List(Of GridDataItem)

        Public Overrides Sub DataBind()
            ' Only a DataTable binds in this stub; Telerik's RadGrid also takes sources such as a
            ' DataSet or DataView, which fail this cast here.
            Dim table As DataTable = DataSource
            Columns.Clear()
            Items.Clear()
            For Each dataColumn As DataColumn In table.Columns
                Dim column As New GridColumn With {.UniqueName = dataColumn.ColumnName, .DataField = dataColumn.ColumnName, .HeaderText = dataColumn.ColumnName}
                Columns.Add(column)
                RaiseEvent ColumnCreated(Me, New GridColumnCreatedEventArgs With {.Column = column})
            Next
            For Each row As DataRow In table.Rows
                Dim item As New GridDataItem With {.Columns = Columns}
                item.Cells.Add(New TableCell With {.Visible = False})
                item.Cells.Add(New TableCell With {.Visible = False})
                For Each value As Object In row.ItemArray
                    item.Cells.Add(New TableCell With {.Text = HttpUtility.HtmlEncode(Convert.ToString(value))})
                Next
                Items.Add(item)
                ' ItemDataBound fires only for data rows here; Telerik's RadGrid raises it for
                ' header and other items too.
                RaiseEvent ItemDataBound(Me, New GridItemEventArgs With {.Item = item})
            Next
        End Sub

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID)
            writer.RenderBeginTag(HtmlTextWriterTag.Table)
            Dim header As New TableRow
            For Each column As GridColumn In Columns
                Dim cell As New TableHeaderCell With {.Text = HttpUtility.HtmlEncode(column.HeaderText), .Visible = column.Visible}
                cell.ApplyStyle(column.HeaderStyle)
                header.Cells.Add(cell)
            Next
            header.RenderControl(writer)
            For Each item As GridDataItem In Items
                For i As Integer = 0 To Columns.Count - 1
                    item.Cells(i + 2).Visible = item.Cells(i + 2).Visible AndAlso Columns(i).Visible
                    item.Cells(i + 2).MergeStyle(Columns(i).ItemStyle)
                Next
                item.RenderControl(writer)
            Next
            writer.RenderEndTag()
        End Sub

    End Class

End Namespace
