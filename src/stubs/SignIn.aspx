<%-- Stand-in for the hospital's sign-in, which is not part of this project: it takes a user code into the session and returns. --%>
<%@ Page AutoEventWireup="false" Inherits="Stubs_SignIn" %>
<!DOCTYPE html>
<html>
<head><title>Sign in (stand-in)</title></head>
<body>
    <form id="signin" runat="server">
        <label for="txtusercode">User code</label>
        <input type="text" id="txtusercode" runat="server" />
        <asp:Button ID="btSignIn" runat="server" Text="Sign in" />
    </form>
</body>
</html>
