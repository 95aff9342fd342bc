<%@ Page Language="C#" AutoEventWireup="false" Inherits="Reports_report_sale_new" %>
<%@ Register Assembly="Telerik.Web.UI" Namespace="Telerik.Web.UI" TagPrefix="telerik" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<!DOCTYPE html>
<html>
<head>
    <title>Sale Report</title>
    <style type="text/css">
        .ghostwhite { background-color: ghostwhite; }
        .lightblue { background-color: lightblue; }
        table { border-collapse: collapse; }
        th, td { padding: 2px 6px; }
    </style>
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server" />
        <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" />
        <telerik:RadAjaxLoadingPanel ID="RadAjaxLoadingPanel1" runat="server" />
        <table>
            <tr>
                <td>Shop</td>
                <td><asp:DropDownList ID="ddlProductlevel" runat="server" /></td>
            </tr>
            <tr>
                <td>Report</td>
                <td>
                    <asp:RadioButton ID="rd1" runat="server" GroupName="ReportType" Text="Daily" Checked="true" />
                    <asp:RadioButton ID="rd2" runat="server" GroupName="ReportType" Text="Product" />
                    <asp:RadioButton ID="rd3" runat="server" GroupName="ReportType" Text="Monthly" />
                </td>
            </tr>
            <tr>
                <td>Group By</td>
                <td>
                    <asp:DropDownList ID="ddlGroupBy" runat="server">
                        <asp:ListItem Value="1" Text="Product Group" />
                        <asp:ListItem Value="2" Text="None" />
                    </asp:DropDownList>
                </td>
            </tr>
            <tr>
                <td><asp:Label ID="lbStartDate" runat="server" Text="Start Date" /></td>
                <td>
                    <asp:TextBox ID="txtStartDate" runat="server" />
                    <ajaxToolkit:CalendarExtender ID="CalendarExtender1" runat="server" TargetControlID="txtStartDate" Format="dd/MM/yyyy" />
                </td>
            </tr>
            <tr>
                <td><asp:Label ID="lbEndDate" runat="server" Text="End Date" /></td>
                <td>
                    <asp:TextBox ID="txtEndDate" runat="server" />
                    <ajaxToolkit:CalendarExtender ID="CalendarExtender2" runat="server" TargetControlID="txtEndDate" Format="dd/MM/yyyy" />
                </td>
            </tr>
            <tr>
                <td></td>
                <td>
                    <asp:Button ID="btnViewReport" runat="server" Text="View Report" />
                    <asp:CheckBox ID="chViewGraph" runat="server" Text="View Graph" />
                    <asp:RadioButtonList ID="rdlViewGraph" runat="server" RepeatLayout="Flow" />
                </td>
            </tr>
        </table>
        <div id="HeaderResult" runat="server" style="font-weight: bold;"></div>
        <telerik:RadGrid ID="gViewReport" runat="server" Visible="false" />
        <br />
        <telerik:RadGrid ID="gPayment" runat="server" Visible="false" />
        <br />
        <telerik:RadGrid ID="gDiscount" runat="server" Visible="false" />
        <br />
        <telerik:RadGrid ID="gStat" runat="server" Visible="false" />
        <br />
        <telerik:RadGrid ID="gBill" runat="server" Visible="false" />
    </form>
</body>
</html>
