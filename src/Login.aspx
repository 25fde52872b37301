<%@ Page Language="VB" %>
<%-- Stand-in for the hospital system's sign-in, which is not part of this project: it takes a user code and a
     hospital code into the session, with no password, and returns to the page that was asked for. --%>
<script runat="server">
    Protected Sub btnSignIn_Click(ByVal sender As Object, ByVal e As EventArgs)
        Session("UserCode") = txtUserCode.Text.Trim
        Session("HoCode") = txtHoCode.Text.Trim
        Response.Redirect(If(Request.QueryString("ReturnUrl"), "~/Laundry/UniformRequestList.aspx"))
    End Sub
</script>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Sign in</title>
</head>
<body>
    <form id="form1" runat="server">
        User code <asp:TextBox ID="txtUserCode" runat="server" />
        Hospital code <asp:TextBox ID="txtHoCode" runat="server" />
        <asp:Button ID="btnSignIn" runat="server" Text="Sign in" OnClick="btnSignIn_Click" />
    </form>
</body>
</html>
