Imports System.IO
Imports System.Web
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core

    Public Class GenFunction

        ''' <summary>Sends a browser with no portal user in its session to the portal's sign-in page.</summary>
        Public Sub CheckPotalSession()
            Dim context As HttpContext = HttpContext.Current
            If Len(context.Session("PortalUserCode")) <= 0 Then
                context.Response.Redirect("~/Login.aspx")
            End If
        End Sub

        ''' <summary>Appends the time, the message and the exception to App_Data/Portal.log.</summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal screenName As String)
            File.AppendAllText(HttpContext.Current.Server.MapPath("~/App_Data/Portal.log"),
                               Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & userCode & " " & screenName & " " & message & vbCrLf & If(ex Is Nothing, "", ex.ToString() & vbCrLf))
        End Sub

        ''' <summary>
        ''' Has the browser run script once the page has loaded, after full and partial postbacks
        ''' alike, in call order. Each call with eachCall True is kept; with False the script runs
        ''' once in the response however often it is asked for (the page's ShowDialog() calls). Each
        ''' script ends with a semicolon, since a full page joins them in one script block.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal eachCall As Boolean)
            Dim count As Integer = CInt(page.Items("RunScript")) + 1
            page.Items("RunScript") = count
            ScriptManager.RegisterStartupScript(page, GetType(GenFunction), If(eachCall, "RunScript" & count, script), script & ";", True)
        End Sub
    End Class

End Namespace
