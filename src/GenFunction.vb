Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.UI

''' <summary>General functions shared by the pages.</summary>
Public Class GenFunction

    ''' <summary>Sends a browser with no signed-in user to the sign-in page that Web.config names, with a way back.</summary>
    Public Sub CheckSession()
        Dim context As HttpContext = HttpContext.Current
        If context.Session Is Nothing OrElse context.Session("UserCode") Is Nothing Then
            context.Response.Redirect(VirtualPathUtility.ToAbsolute(ConfigurationManager.AppSettings("LoginPage")) & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
        End If
    End Sub

    ''' <summary>Runs the script in the browser once the page has loaded, on full and partial (UpdatePanel) loads alike.</summary>
    Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal hasScriptTags As Boolean)
        ScriptManager.RegisterStartupScript(page, page.GetType(), script, If(hasScriptTags, script, script & ";"), Not hasScriptTags)
    End Sub

    ''' <summary>Appends the message and the exception to the log file that Web.config names.</summary>
    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal moduleName As String)
        Dim logFile As String = HttpContext.Current.Server.MapPath(ConfigurationManager.AppSettings("LogFile"))
        Directory.CreateDirectory(Path.GetDirectoryName(logFile))
        File.AppendAllText(logFile, String.Format("{0:yyyy-MM-dd HH:mm:ss} {1} {2} {3}{4}{5}{4}", DateTime.Now, userCode, moduleName, message, Environment.NewLine, ex))
    End Sub

    ''' <summary>Parses the text in exactly the given format; False when it can't.</summary>
    Public Function ConvertToDate(ByVal text As String, ByRef result As DateTime, ByVal format As String) As Boolean
        Return DateTime.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
    End Function

    ''' <summary>Formats a date value; empty when there is none.</summary>
    Public Function GetDateString(ByVal value As Object, ByVal format As String) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CDate(value).ToString(format, CultureInfo.InvariantCulture)
    End Function

End Class
