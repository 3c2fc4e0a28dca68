' Stand-in for Telerik UI for ASP.NET AJAX: only the two controls that the pages use.
Namespace Telerik.Web.UI

    ''' <summary>Renders what it holds.</summary>
    Public Class RadCodeBlock
        Inherits System.Web.UI.Control
    End Class

    ''' <summary>ASP.NET's own ScriptManager, which brings the AJAX client framework.</summary>
    Public Class RadScriptManager
        Inherits System.Web.UI.ScriptManager
    End Class

End Namespace
