Imports System.Configuration
Imports System.IO
Imports System.Web
Imports System.Web.Hosting
Imports System.Web.UI

Namespace Datamate.Mediware.CAS.Core

    Public Class GenFunction

        ''' <summary>Sends a request that has no signed-in user to the sign-in page, and ends it.</summary>
        Public Sub CheckSession()
            Dim oContext As HttpContext = HttpContext.Current
            If oContext.Session("UserCode") Is Nothing Then
                oContext.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(oContext.Request.RawUrl), True)
            End If
        End Sub

        ''' <summary>Registers a script with the page's ScriptManager, so that it runs after full and partial postbacks.</summary>
        Public Sub RunScript(ByVal oPage As Page, ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
            If addScriptTag = True Then
                Script = "$(document).ready(function() {   " + Script + "});"
            End If
            ScriptManager.RegisterClientScriptBlock(oPage, oPage.GetType(), Guid.NewGuid().ToString("N"), Script, True)
        End Sub

        Public Function GetDateString(ByVal oValue As Object, ByVal sFormat As String) As String
            If oValue Is Nothing OrElse IsDBNull(oValue) Then Return ""
            Return CDate(oValue).ToString(sFormat)
        End Function

        ''' <summary>Appends a dated entry with the message and the exception to the log file named in web.config.</summary>
        Public Sub AddToLogFile(ByVal sMessage As String, ByVal ex As Exception, ByVal sValue1 As String, ByVal sValue2 As String)
            Dim sPath As String = HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile"))
            File.AppendAllText(sPath, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & sMessage & " " & sValue1 & " " & sValue2 & Environment.NewLine & If(ex Is Nothing, "", ex.ToString() & Environment.NewLine))
        End Sub
    End Class
End Namespace
