<%@ Page Language="VB" MasterPageFile="~/Laundry/LaundyHome.master" AutoEventWireup="false"
    CodeBehind="UniformRequest.aspx.vb" Inherits="Laundry_UniformRequest" Title=""
    EnableEventValidation="false" Culture="en-GB" %>

<asp:Content ID="UniformRequestHead" ContentPlaceHolderID="head" runat="Server">
    <link href="../css/CssAddTemplate.css" rel="stylesheet" type="text/css" />
    <script type="text/javascript" src="../JS/ToolBar.js"></script>
</asp:Content>
<asp:Content ID="ContentPlaceHolder1" ContentPlaceHolderID="ContentPlaceHolder1" runat="Server">
    <span class="UserName">Document</span> <b id="lblDocNo" runat="server"></b>
    <a href="UniformRequestList.aspx" style="margin-left: 20px;">Back to list</a>
    <span id="lblMessage" runat="server" class="UserName" style="margin-left: 20px;"></span>
    <div id="divLines" runat="server">
        <asp:Repeater ID="rptLines" runat="server">
            <HeaderTemplate>
                <table style="border: 1px #CCCCCC solid; margin-top: 10px;">
                    <tr class="Gridheader">
                        <td>Department</td>
                        <td>Employee</td>
                        <td>Uniform Type</td>
                        <td>Quantity</td>
                    </tr>
            </HeaderTemplate>
            <ItemTemplate>
                <tr class="TableData">
                    <td title='<%#Convert.ToString(Container.DataItem("DeptName"), CultureInfo.CurrentCulture)%>'>
                        <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("DeptAlias"), CultureInfo.CurrentCulture))%>
                    </td>
                    <td>
                        <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("EmpName"), CultureInfo.CurrentCulture))%>
                    </td>
                    <td>
                        <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("UniformType"), CultureInfo.CurrentCulture))%>
                    </td>
                    <td>
                        <asp:TextBox ID="txtQuantity" runat="server" Width="50px" MaxLength="5"
                            Text='<%#Convert.ToString(Container.DataItem("Quantity"), CultureInfo.CurrentCulture)%>' />
                        <input type="hidden" id="hidLineNo" runat="server"
                            value='<%#Convert.ToString(Container.DataItem("LineNo"), CultureInfo.CurrentCulture)%>' />
                    </td>
                </tr>
            </ItemTemplate>
            <FooterTemplate>
                </table>
            </FooterTemplate>
        </asp:Repeater>
        <asp:Button ID="btnSave" runat="server" CssClass="NewButton" Text="Save" Width="90px" Height="29px" />
    </div>
    <div id="infodiv" runat="server" class="cssNoContent" style="margin-top: 59px;">
        No Data Found !</div>
</asp:Content>
