' Fills the litHead literal with a newline and then the shared CSS styling text, only on the first
' load and not on postbacks. The session-state marker interface gives the page read/write session
' access.
Imports System.Web.UI

        Partial Class sessionendprep
            Inherits System.Web.UI.Page
            Implements System.Web.SessionState.IRequiresSessionState

            Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
                If Not Page.IsPostBack Then

                    litHead.Text = System.Environment.NewLine + Passwordstate.Common.ReturnCSSStyling()

                End If
            End Sub
        End Class
