Namespace Passwordstate

    Public Class Common

        ''' <summary>The site's styling (appSettings "CSSStyling" in web.config) as a style element for a page's head.</summary>
        Public Shared Function ReturnCSSStyling() As String
            Return "<style type=""text/css"">" & System.Web.Configuration.WebConfigurationManager.AppSettings("CSSStyling") & "</style>"
        End Function

    End Class

End Namespace
