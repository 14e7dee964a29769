' Stand-in for the larger program's sign-in page, mapped at the forms loginUrl: it signs in the user named
' in the query string (?UserName=...) and sends them back to ReturnUrl. It checks no password.
Public Class SignIn
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        FormsAuthentication.RedirectFromLoginPage(context.Request.QueryString("UserName"), False)
    End Sub

End Class
