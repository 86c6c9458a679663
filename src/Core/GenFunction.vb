Imports System.Globalization
Imports System.IO
Imports System.Web.Hosting
Imports System.Web.UI

Namespace Cylaza.Sysatro.CAS.Core

    Public Class GenFunction

        ''' <summary>Sends a request without a signed-in user to the sign-in page named by the setting SignInUrl, which returns to it.</summary>
        Public Sub CheckSession()
            Dim context = HttpContext.Current
            If Len(context.Session("UserCode")) = 0 Then
                context.Response.Redirect(VirtualPathUtility.ToAbsolute(ConfigurationManager.AppSettings("SignInUrl")) &
                                          "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub

        ''' <summary>Runs the script in the browser when the page, or an UpdatePanel's partial postback, arrives.
        ''' Every call of a request runs; the script is sent in its tags whatever the flag says.</summary>
        Public Sub RunScript(page As Page, script As String, addScriptTags As Boolean)
            ScriptManager.RegisterStartupScript(page, page.GetType(), Guid.NewGuid().ToString(), script, True)
        End Sub

        ''' <summary>Parses text in the given format; says whether it could.</summary>
        Public Function ConvertToDate(text As String, ByRef result As DateTime, format As String) As Boolean
            Return DateTime.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
        End Function

        ''' <summary>Appends the message and the exception to the log file named by the setting LogFile.</summary>
        Public Sub AddToLogFile(message As String, ex As Exception, userCode As String, source As String)
            Dim path As String = ConfigurationManager.AppSettings("LogFile")
            If path.StartsWith("~") Then path = HostingEnvironment.MapPath(path)
            File.AppendAllText(path, String.Join(" | ", Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture),
                                                 message, userCode, source, ex) & Environment.NewLine)
        End Sub

    End Class

End Namespace
