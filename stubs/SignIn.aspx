<%@ Page Language="VB" %>
<%-- Stand-in for the hospital's sign-in: it takes a user code, hospital code, pharmacy and counter, keeps them as the
     session values that the screens read, and sends the browser back to the page it came from. --%>
<script runat="server">
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        If Request.HttpMethod = "POST" Then
            Session("UserCode") = Request.Form("UserCode")
            Session("HoCode") = Request.Form("HoCode")
            Session("PHCode") = Request.Form("PHCode")
            Session("PHCounter") = Request.Form("PHCounter")
            Response.Redirect(If(Request.QueryString("ReturnUrl"), "~/Pharmacy/CPOEMedicines.aspx"))
        End If
    End Sub
</script>
<!DOCTYPE html>
<html>
<head><title>Sign in</title></head>
<body>
    <form method="post">
        <p>User code <input name="UserCode" required /></p>
        <p>Hospital code <input name="HoCode" value="H01" /></p>
        <p>Pharmacy <input name="PHCode" value="PH1" /></p>
        <p>Counter <input name="PHCounter" value="C1" /></p>
        <p><input type="submit" id="btnSignIn" value="Sign in" /></p>
    </form>
</body>
</html>
