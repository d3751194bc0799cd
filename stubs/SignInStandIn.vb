' Stand-in for the portal's sign-in, which is not part of this project: it asks for a portal user
' code (no password), keeps it in Session("PortalUserCode") and returns to Package History.
Imports System.Web
Imports System.Web.SessionState

Public Class SignInStandIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim code As String = context.Request("PortalUserCode")
        If String.IsNullOrEmpty(code) Then
            context.Response.Write("<!DOCTYPE html><html><body><form method=""post"">Portal user code " &
                "<input name=""PortalUserCode"" /> <input type=""submit"" value=""Sign in"" /></form></body></html>")
        Else
            context.Session("PortalUserCode") = code
            context.Response.Redirect("~/PP/PackageHistory.aspx")
        End If
    End Sub
End Class
