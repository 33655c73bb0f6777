Imports System.Globalization
Imports System.IO

Namespace Cylaza.Mediware.CAS.Core

    Public Class GenFunction

        ''' <summary>
        ''' Registers script that runs in the browser after a full or partial postback. With
        ''' addScriptTag the script runs where it is written; without, it waits for the document.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTag As Boolean)
            If Not addScriptTag Then script = "<script type=""text/javascript"">$(function(){" & script & "});</script>"
            ScriptManager.RegisterStartupScript(page, GetType(Page), "RunScript" & script.GetHashCode(), script, addScriptTag)
        End Sub

        Public Function ConvertToDate(ByVal value As String, ByRef result As Date, ByVal format As String) As Boolean
            Return Date.TryParseExact(value, format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
        End Function

        Public Function GetDateString(ByVal value As Object, ByVal format As String) As String
            If TypeOf value Is Date Then Return CDate(value).ToString(format, CultureInfo.InvariantCulture)
            Dim parsed As Date
            If ConvertToDate(value & "", parsed, format) OrElse Date.TryParse(value & "", CultureInfo.InvariantCulture, DateTimeStyles.None, parsed) Then
                Return parsed.ToString(format, CultureInfo.InvariantCulture)
            End If
            Return ""
        End Function

        ''' <summary>Appends the message and the exception to the log file named by the LogPath setting.</summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal moduleName As String, ByVal screen As String)
            Dim path As String = System.Web.Hosting.HostingEnvironment.MapPath(If(Configuration.ConfigurationManager.AppSettings("LogPath"), "~/App_Data/error.log"))
            File.AppendAllText(path, Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & moduleName & " " & screen & " " & message & Environment.NewLine & If(ex Is Nothing, "", ex.ToString() & Environment.NewLine))
        End Sub

        Public Function GetClientIPAddress() As String
            Dim request As HttpRequest = HttpContext.Current.Request
            Dim forwarded As String = request.ServerVariables("HTTP_X_FORWARDED_FOR")
            If Not String.IsNullOrEmpty(forwarded) Then Return forwarded.Split(","c)(0).Trim()
            Return request.ServerVariables("REMOTE_ADDR")
        End Function

        ''' <summary>Sends a request that has no signed-in user to the sign-in page, which returns to it.</summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session("UserCode") Is Nothing OrElse context.Session("HoCode") Is Nothing Then
                context.Response.Redirect(If(Configuration.ConfigurationManager.AppSettings("SignInUrl"), "~/SignIn.aspx") & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub

    End Class

End Namespace
