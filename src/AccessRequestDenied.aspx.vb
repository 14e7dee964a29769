Imports Passwordstate

Partial Class passwords_shared_accessrequestdenied
Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Runs only on first load, so the close button's postback skips the session check and head
        ' styling.
        If Page.IsPostBack = False Then

            ' Passes this page's own path to the session check.
            Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)
        
            litHead.Text = System.Environment.NewLine & Common.ReturnCSSStyling()

        End If

    End Sub

    Protected Sub CloseButton_Click(sender As Object, e As System.EventArgs) Handles CloseButton.Click

        ' Removes the request named in the query string, passing the typed denial notes, before
        ' the startup script closes the window.
        PasswordList.DeleteAccessRequest( Request.QueryString("AccessRequestID"), True, AccessDeniedNotes.Text)

        ' Close the window callback
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "CloseWindow", "Close_Window('');", True)

    End Sub

End Class
