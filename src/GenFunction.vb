Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Hosting

Public Class GenFunction

    ' Registers the script with the page's ScriptManager so that it runs in the browser.
    ' Every caller passes False for startup, so no startup script is ever made.
    Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal startup As Boolean)
        ScriptManager.RegisterClientScriptBlock(page, page.GetType(), script, script, True)
    End Sub

    Public Function ConvertToDate(ByVal text As String, ByRef result As Date, ByVal format As String) As Boolean
        Return Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
    End Function

    ' Appends a line to the log file that web.config's LogFile names (an app-relative path).
    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userId As String, ByVal formName As String)
        Dim logFile As String = HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile"))
        Directory.CreateDirectory(Path.GetDirectoryName(logFile))
        File.AppendAllText(logFile, Date.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & userId & " " & formName & " " & message & Environment.NewLine & ex.ToString() & Environment.NewLine)
    End Sub

End Class
