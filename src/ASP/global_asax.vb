Namespace ASP
    ' The site's application class; the site handles no application events.
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
