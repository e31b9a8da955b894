Imports System.Globalization
Imports System.IO

Public Class GenFunction

    Public Sub CheckSession()
        Dim Context As HttpContext = HttpContext.Current
        If Convert.ToString(Context.Session("UserCode")) = "" Then
            Context.Response.Redirect(VirtualPathUtility.ToAbsolute(ConfigurationManager.AppSettings("LoginPage")) & "?ReturnUrl=" & HttpUtility.UrlEncode(Context.Request.RawUrl))
        End If
    End Sub

    Public Function GetDateString(ByVal Value As Date, ByVal Format As String) As String
        Return Value.ToString(Format, CultureInfo.InvariantCulture)
    End Function

    Public Function ConvertToDate(ByVal Value As String, ByRef Result As Date, ByVal Format As String) As Boolean
        Dim Parsed As Date
        If Not Date.TryParseExact(Value, Format, CultureInfo.InvariantCulture, DateTimeStyles.None, Parsed) Then
            Return False
        End If
        Result = Parsed
        Return True
    End Function

    Public Sub AddToLogFile(ByVal Message As String, ByVal Ex As Exception, ByVal ModuleName As String, ByVal UserName As String)
        Dim LogFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("LogFile"))
        Directory.CreateDirectory(Path.GetDirectoryName(LogFile))
        File.AppendAllText(LogFile, Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture) & " " & Message & vbCrLf & Convert.ToString(Ex) & vbCrLf)
    End Sub

    Public Sub RunScript(ByVal Page As Page, ByVal Script As String, ByVal AddScriptTag As Boolean)
        If AddScriptTag Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Page, Page.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
End Class
