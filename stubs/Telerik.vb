' Stand-in for the vendor's Telerik.Web.UI controls, which no registry here serves: plain controls that render what they hold.
Namespace Telerik.Web.UI

    Public Class RadCodeBlock
        Inherits System.Web.UI.Control
    End Class

    Public Class RadScriptManager
        Inherits System.Web.UI.Control
    End Class

    Public Class RadAjaxManager
        Inherits System.Web.UI.Control
    End Class

    Public Class RadAjaxPanel
        Inherits System.Web.UI.WebControls.Panel
    End Class

End Namespace
