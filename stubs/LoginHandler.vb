' Stand-in for the hospital program's sign-in, which is not part of this page and is not rebuilt.
' Mapped to ~/Login.aspx in web.config: it puts UserCode, UserName, HoCode and OutletCode from its
' query string into the session, then sends the browser on to ReturnUrl.
Imports System.Web
Imports System.Web.SessionState

Public Class LoginHandler
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        For Each sKey As String In New String() {"UserCode", "UserName", "HoCode", "OutletCode"}
            If context.Request.QueryString(sKey) IsNot Nothing Then context.Session(sKey) = context.Request.QueryString(sKey)
        Next
        If context.Session("UserCode") Is Nothing Then
            context.Response.ContentType = "text/plain"
            context.Response.Write("Sign-in stand-in: open Login.aspx?UserCode=...&UserName=...&HoCode=...&OutletCode=...&ReturnUrl=...")
        Else
            context.Response.Redirect(If(context.Request.QueryString("ReturnUrl"), "~/NS/BedShifting.aspx"), False)
        End If
    End Sub
End Class
