' Stand-in for the commercial Telerik.Web.UI control suite, which no package registry here serves.
' It holds only the controls the page uses, each doing the work of its plain ASP.NET base control.
Namespace Telerik.Web.UI

    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    Public Class RadAjaxManager
        Inherits WebControl
    End Class

    Public Class RadAjaxPanel
        Inherits Panel
    End Class

    Public Class RadCodeBlock
        Inherits Control
    End Class

End Namespace
