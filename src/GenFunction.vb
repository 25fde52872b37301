Imports System.IO
Imports System.Web
Imports System.Web.Hosting
Imports System.Web.UI

''' <summary>
''' The general helpers the module's pages share: the session check, dates, scripts and the error log.
''' </summary>
Public Class GenFunction

    ''' <summary>Sends a request without a signed-in session to the sign-in page, which returns to this one.</summary>
    Public Sub CheckSession()
        Dim ctx As HttpContext = HttpContext.Current
        If Convert.ToString(ctx.Session("UserCode")) = "" Then
            ctx.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(ctx.Request.RawUrl))
        End If
    End Sub

    Public Function GetDateString(ByVal d As DateTime, ByVal format As String) As String
        Return d.ToString(format, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Reads text in exactly the given format; False when it doesn't parse.</summary>
    Public Function ConvertToDate(ByVal text As String, ByRef d As DateTime, ByVal format As String) As Boolean
        Return DateTime.TryParseExact(Trim(text), format, CultureInfo.InvariantCulture, DateTimeStyles.None, d)
    End Function

    ''' <summary>
    ''' Runs the script in the browser through the ScriptManager, after full and partial postbacks alike:
    ''' atStartup places it after the form's elements, otherwise it runs as the form begins.
    ''' </summary>
    Public Sub RunScript(ByVal pg As Page, ByVal script As String, ByVal atStartup As Boolean)
        Dim key As String = "RunScript" & script.GetHashCode().ToString(CultureInfo.InvariantCulture)
        If atStartup Then
            ScriptManager.RegisterStartupScript(pg, pg.GetType(), key, script, True)
        Else
            ScriptManager.RegisterClientScriptBlock(pg, pg.GetType(), key, script, True)
        End If
    End Sub

    ''' <summary>Appends the message, its details and the exception to App_Data/ErrorLog.txt.</summary>
    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal detail As String, ByVal moreDetail As String)
        File.AppendAllText(HostingEnvironment.MapPath("~/App_Data/ErrorLog.txt"),
            DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & message & " " & detail & " " & moreDetail & Environment.NewLine & Convert.ToString(ex) & Environment.NewLine)
    End Sub

End Class
