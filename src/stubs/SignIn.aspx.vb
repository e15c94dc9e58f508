' Stand-in for the hospital's sign-in, which is not part of this project:
' it puts the user code that is typed into Session("UserCode") and returns to the page named by ReturnUrl.
Public Class Stubs_SignIn
    Inherits System.Web.UI.Page

    Protected WithEvents txtusercode As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btSignIn As System.Web.UI.WebControls.Button

    Protected Sub btSignIn_Click(sender As Object, e As EventArgs) Handles btSignIn.Click
        If txtusercode.Value <> "" Then
            Session("UserCode") = txtusercode.Value
            Response.Redirect(Request("ReturnUrl"))
        End If
    End Sub
End Class
