Namespace Passwordstate

    Public Class Common

        ' Sends a visitor who is not signed in to the sign-in page, which sends them back to the path once signed in.
        Public Shared Sub QuerySessionStatus(ByVal path As String)

            If HttpContext.Current.Request.IsAuthenticated = False Then
                HttpContext.Current.Response.Redirect(FormsAuthentication.LoginUrl & "?ReturnUrl=" & HttpUtility.UrlEncode(path))
            End If

        End Sub

        ' The style element that a page puts into its head, with the site's styling from web.config.
        Public Shared Function ReturnCSSStyling() As String

            Return "<style type=""text/css"">" & ConfigurationManager.AppSettings("CSSStyling") & "</style>"

        End Function

    End Class

End Namespace
