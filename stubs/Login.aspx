<%-- Stand-in for the hospital system's sign-in (not the real one): takes a user code, finds it in the users table, signs in without a password
     and returns to the page asked for. site.sh copies it into the site as ~/Login.aspx. --%>
<%@ Page Language="VB" %>
<script runat="server">
    Sub SignIn(sender As Object, e As EventArgs)
        Dim user = Cylaza.Sysatro.CAS.Core.Db.Table("SELECT us_code, ho_code FROM users WHERE us_code = @user", "user", txtUser.Text.Trim())
        If user.Rows.Count = 0 Then
            lblError.Text = "Unknown user"
            Return
        End If
        Session("UserCode") = user.Rows(0)("us_code")
        Session("HoCode") = user.Rows(0)("ho_code")
        Response.Redirect(If(Request("ReturnUrl"), "~/"))
    End Sub
</script>
<html>
<head><title>Sign in</title></head>
<body>
    <form runat="server">
        User code <asp:TextBox ID="txtUser" runat="server" />
        <asp:Button ID="btnSignIn" runat="server" Text="Sign in" OnClick="SignIn" />
        <asp:Label ID="lblError" runat="server" ForeColor="Red" />
    </form>
</body>
</html>
