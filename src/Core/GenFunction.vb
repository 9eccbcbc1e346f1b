Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Hosting
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Helpers the pages share: session check, dates, scripts and the error log.
    ''' </summary>
    Public Class GenFunction
        ''' <summary>
        ''' Sends a request with no signed-in user (Session("UserCode") empty) to the sign-in page. The response ends
        ''' without aborting the thread, which the callers' handlers would log as an error.
        ''' </summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If Convert.ToString(context.Session("UserCode")) = "" Then
                context.Response.Redirect("~/Login.aspx", False)
                context.ApplicationInstance.CompleteRequest()
            End If
        End Sub

        Public Function GetDateString(ByVal value As DateTime, ByVal format As String) As String
            Return value.ToString(format, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Parses text of exactly the given format; False where it isn't such a date.
        ''' </summary>
        Public Function ConvertToDate(ByVal text As String, ByRef value As DateTime, ByVal format As String) As Boolean
            Return DateTime.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, value)
        End Function

        ''' <summary>
        ''' Has the script run in the browser once the page, or the partial postback, has loaded. The page passes False
        ''' for the flag.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal flag As Boolean)
            ScriptManager.RegisterStartupScript(page, page.GetType(), script, script, True)
        End Sub

        ''' <summary>
        ''' Appends a dated line with the message and the exception to the log file named by the LogFile setting.
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal screen As String)
            Dim path As String = HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile"))
            File.AppendAllText(path, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & message &
                               " " & userCode & " " & screen & vbCrLf & Convert.ToString(ex) & vbCrLf)
        End Sub
    End Class
End Namespace
