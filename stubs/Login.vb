' Stand-in for the portal's sign-in page, which lies outside this program (built into bin/Stubs.dll,
' no part of App.dll). It takes a portal user code and whether the session is a central hospital's,
' puts them in the session and goes on to the General Settings page. It checks nothing else.
Imports System.Web
Imports System.Web.SessionState

Public Class Login
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim userCode As String = context.Request("UserCode")
        If String.IsNullOrEmpty(userCode) Then
            context.Response.ContentType = "text/html"
            context.Response.Write("<!DOCTYPE html><html><head><title>Portal sign-in</title></head><body><h2>Portal sign-in (stand-in)</h2>" &
                "<form method=""post""><p>Portal user code <input name=""UserCode"" value=""U01"" /></p>" &
                "<p><label><input type=""checkbox"" name=""CentralHospital"" value=""Y"" checked /> Central hospital</label></p>" &
                "<p><input type=""submit"" value=""Sign in"" /></p></form></body></html>")
            Return
        End If
        context.Session("PortalUserCode") = userCode
        context.Session("CentralHospital") = If(context.Request("CentralHospital") = "Y", "Y", "N")
        context.Response.Redirect("~/PP/GeneralSettings.aspx")
    End Sub
End Class
