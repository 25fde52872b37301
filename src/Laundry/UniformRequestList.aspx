<%@ Page Language="VB" MasterPageFile="~/Laundry/LaundyHome.master" AutoEventWireup="false"
    CodeBehind="UniformRequestList.aspx.vb" Inherits="Laundry_UniformRequestList" Title=""
    EnableEventValidation="false" Culture="en-GB"  %>

<asp:Content ID="UniformRequestHead" ContentPlaceHolderID="head" runat="Server">
    <link href="../css/CssAddTemplate.css" rel="stylesheet" type="text/css" />
    <script type="text/javascript" src="../StockNJS/FixMyDropWide.js"></script>
    <script src="../JSNancy/UniformRequestList.js?v22" type="text/javascript"></script>
    <script type="text/javascript" src="../JS/datetimepicker.js"></script>
    <script type="text/javascript" src="../JS/ToolBar.js"></script>
</asp:Content>
<asp:Content ID="ContentPlaceHolder1" ContentPlaceHolderID="ContentPlaceHolder1"
    runat="Server">
   
    <div id="divLoadStatus" class="divLoadStatus" style="display: none;">
        Refreshing....</div>
    <asp:UpdatePanel ID="UpdatePanel2" runat="server">
        <ContentTemplate>
            <input id="btnCounterChange" runat="server" style="display: none;" />
       <div id="DivResultEntry" runat="server" style="margin-top: -36px;position:absolute;  margin-left: 21%;
                width: 45%;">
                <span id="" class="UserName" style="cursor: default; margin-left: 10px; font-size: 12px;
                    padding-right: 5px; font-weight: bold; ">From</span>
                <input type="text" id="txtFRMdate" name="txtFRMdate" style="width: 15%;
                    margin-left: 5px;" placeholder="dd/mm/yyyy" onclick="javascript: NewCal('txtFRMdate', 'ddmmyyyy')"
                tabindex="1" class="" autocomplete="off" runat="server" />
                <input type="hidden" id="hidFrmDate" runat="server" />
                <span id="" class="UserName" style="cursor: default; margin-left: 10px; font-size: 12px;
                    padding-right: 5px; font-weight: bold;  ">To</span>
                <input type="text" id="txtTOdate" name="txtTOdate" style="width: 15%;
                    margin-left: 5px;" placeholder="dd/mm/yyyy" onclick="javascript: NewCal('txtTOdate', 'ddmmyyyy')"
                tabindex="2" class="" autocomplete="off" runat="server" />
                <input type="hidden" id="hidToDate" runat="server" />
                <input type="button" id="btnSearchDate" runat="server" style="width:70px;" class="NewButton"
                value="Show" />
            </div>
                    <table style="width: 100%;">
                        <tr id="SearchROW" runat="server">
                            <td>
                                <table style="width: 100%;">
                                    <tr>
                                        <td style="width: 65%; vertical-align: top;">
                                            <input Size="15" type="text" style="margin-left: 5px;" maxlength="30" id="txtDateSearch" runat="server"
                                                tabindex="14" autocomplete="off" onclick="javascript: NewCal('txtDateSearch', 'ddmmyyyy')" placeholder="Date of Transaction" visible="false" />
                                            <input Size="15" type="text" style="margin-left: 5px;" maxlength="30" id="TXTdateEntrySearch" runat="server"
                                                tabindex="15" autocomplete="off" onclick="javascript: NewCal('TXTdateEntrySearch', 'ddmmyyyy')" placeholder="Date of Entry" visible="false" />
                                            <asp:RadioButton ID="RDBhrSearch" runat="server" autocomplete="off" AutoPostBack="true" Checked="true" GroupName="NSD" Style="margin-left: 5px; color: black;" TabIndex="-1" Text="Requested by HR" />
                                            <asp:RadioButton ID="RDBhodSearch" runat="server" autocomplete="off" AutoPostBack="true" GroupName="NSD" Style="margin-left: 5px; color: black;" TabIndex="-1" Text="Requested by HOD" />
                                            <input style="margin-left: 2px;width:18%!important" maxlength="30" type="text" id="txtHRHODSearch" runat="server"
                                                tabindex="16" autocomplete="off" spellcheck="false" class="" autofocus="autofocus" value="" />
                                            <input type="hidden" id="txtHRHODActiveListSearch" runat="server" />
                                            <input type="hidden" id="txtHRHODHideListSearch" runat="server" />
                                            <input type="text" style="margin-left: 2px;width:18%" maxlength="30" id="txtdocSearchNo" runat="server"
                                                placeholder="Doc#" tabindex="17" autocomplete="off" onkeypress="return NumbersOnly(event);" />
                                            <asp:Button ID="btnSearch" runat="server" AccessKey="R" CssClass="NewButton" Style="cursor: pointer"
                                                TabIndex="18" Text="Search[Alt+R]" Width="90px" Height="29px" />
                                            <asp:Button Style="cursor: pointer;" ID="btnClear" runat="server"
                                                AccessKey="C" CssClass="NewButton" TabIndex="6" autocomplete="off" Width="90px"
                                                Height="29px" Text="Clear[Alt+C]" />
                                            <input id="TxtInit" type="hidden" runat="server" style="size: 10; width: 36px;" name="TxtInit" />

                                        </td>
                                    </tr>
                                </table>
                                <table style="width: 99%; height: 100%; background-color: #F6CECE; vertical-align: middle;
                                    border-collapse: collapse; background-image: url('../img/GridBackNew.gif'); padding: 10px;
                                    padding-left: 0px; color: Green;">
                                    <tr style="background-color: whitesmoke;">
                                        <td style="width: 100%;">
                                            <div style="height: 450px; width: 100%; overflow-x: auto; display: table-cell; white-space: nowrap;">
                                                <div id="divRpt" runat="server">
                                                    <asp:Repeater ID="rptIssueList" runat="server" Visible="true">
                                                        <HeaderTemplate>
                                                            <%--Header--%>
                                                            <table style="border: 1px #CCCCCC solid">
                                                                <tr class="Gridheader" style="text-align: left;">
                                                                    <td style="width: 1%;">
                                                                        S.No
                                                                    </td>
                                                                    <td style="width: 12%;">
                                                                        Document
                                                                    </td>
                                                                    <td style="width: 13%;" colspan="2">
                                                                        Request By
                                                                    </td>
                                                                    <td>
                                                                        Departments
                                                                    </td>
                                                                    <td style="width: 6%;">
                                                                        No. of Employees
                                                                    </td>
                                                                    <td style="width: 8%;">
                                                                        Uniform Types
                                                                    </td>
                                                                    <td style="width: 7%;">
                                                                        Total Uniforms
                                                                    </td>
                                                                    <td style="width: 8%;">
                                                                        Reference Date
                                                                    </td>
                                                                    <td style="width: 8%;">
                                                                        Entry Date
                                                                    </td>
                                                                    <td style="width: 6%;">
                                                                    </td>
                                                                </tr>
                                                        </HeaderTemplate>
                                                        <ItemTemplate>
                                                            <tr class="TableData">
                                                                <td style="text-align: left;">
                                                                    <%#Convert.ToString(Container.ItemIndex + 1, CultureInfo.CurrentCulture)%>
                                                                </td>
                                                                <td style="text-align: left;">
                                                                    <%#Convert.ToString(Container.DataItem("DocNo"), CultureInfo.CurrentCulture)%>
                                                                </td>
                                                                <td style="text-align: left;">
                                                                    <%#Convert.ToString(Container.DataItem("HRHOD"), CultureInfo.CurrentCulture)%>
                                                                </td>
                                                                <td style="text-align: left; max-width: 125px; overflow: hidden; text-overflow: ellipsis;">
                                                                    <asp:Label ID="LBLHRHODname" Text='<%#Convert.ToString(Container.DataItem("HRHODname"), CultureInfo.CurrentCulture)%>' ToolTip='<%# Convert.ToString(Container.DataItem("HRHODname"), CultureInfo.CurrentCulture)%>'
                                                                        runat="server"></asp:Label>
                                                                </td>
                                                                <td style="text-align: left;">
                                                                    <%#Convert.ToString(Container.DataItem("NoDepartments"), CultureInfo.CurrentCulture)%>
                                                                    <input type="hidden" id="hiHRHODname" value='<%#Convert.ToString(Container.DataItem("HRHODname"), CultureInfo.CurrentCulture)%>' runat="server" />
                                                                    <input type="hidden" id="hiHRHODCode" value='<%#Convert.ToString(Container.DataItem("HRHODname"), CultureInfo.CurrentCulture)%>' runat="server" />
                                                                </td>
                                                                <td style="text-align: left;">
                                                                    <%#Convert.ToString(Container.DataItem("NoEmployees"), CultureInfo.CurrentCulture)%>
                                                                </td>
                                                                <td style="text-align: left;">
                                                                    <%#Convert.ToString(Container.DataItem("NoUniformTypes"), CultureInfo.CurrentCulture)%>
                                                                </td>
                                                                <td style="text-align: left;">
                                                                    <%#Convert.ToString(Container.DataItem("TotalUniforms"), CultureInfo.CurrentCulture)%>
                                                                </td>
                                                                <td style="text-align: left;">
                                                                    <%#Convert.ToString(Container.DataItem("ReferenceDate"), CultureInfo.CurrentCulture)%>
                                                                </td>
                                                                <td style="text-align: left;">
                                                                    <%#Convert.ToString(Container.DataItem("EntryDate"), CultureInfo.CurrentCulture)%>
                                                                </td>
                                                                <td>
                                                                    <img src="../img/Edit.png" class="NewButton" style="margin-top: 1px; height: 14px;
                                                                        margin-right: 6px;" onclick="EditUniformRequests('<%#Convert.ToString(Container.DataItem("DocNo"), CultureInfo.CurrentCulture)%>');" />
                                                                </td>
                                                            </tr>
                                                        </ItemTemplate>
                                                        <FooterTemplate>
                                                            </table>
                                                        </FooterTemplate>
                                                    </asp:Repeater>
                                                </div>
                                                <div id="infodiv" runat="server" class="cssNoContent" style="margin-top: 59px; display: block">
                                                    No Data Found !</div>
                                            </div>
                                        </td>
                                    </tr>
                                </table>
                            </td>
                        </tr>
                    </table>
            <div style="margin-left: 65%; float: none; clear: both;">
                <div id='DivHr'>
                </div>
                <div class='SummaryMain HrSUM Type'>
                    <div class='SummaryCount HrSub' id="divHr" runat="server">
                        0</div>
                    <div class='SummaryNote HrSub'>
                        HR</div>
                    <asp:RadioButton GroupName="Summery" ID="rdbHr" runat="server"
                        Style="display: none;" />
                </div>
                <div class='SummaryMain HODSUM Type'>
                    <div class='SummaryCount HodSub' id="divHod" runat="server">
                        0</div>
                    <div class='SummaryNote HodSub Type'>
                        HOD</div>
                    <asp:RadioButton GroupName="Summery" ID="rdbHod" runat="server"
                        Style="display: none;" />
                </div>
                <div onclick="tellClickedDivTot();" id="DivTot" class='SummaryMain'>
                    <div class='SummaryCount tot' id="divtotReq" runat="server">
                        0</div>
                    <div class='SummaryNote tot'>
                        <b class='DocName'>Total</b></div>
                    <asp:RadioButton GroupName="Summery" ID="rdbTotal" runat="server"
                        Checked="true" Style="display: none;" />
                    <input type="hidden" id="hdnTotTxt" runat="server" value='' />
                </div>
            </div>
        </ContentTemplate>
    </asp:UpdatePanel>
</asp:Content>
