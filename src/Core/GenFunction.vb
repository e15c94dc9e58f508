Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Hosting

Namespace Cylaza.Mediware.CAS.Core

    Public Class GenFunction

        ' Sends a visitor whose session has no UserCode to the sign-in page (setting "SignInPage"), which returns to this page.
        Public Sub CheckSession()
            Dim Context As HttpContext = HttpContext.Current
            If String.IsNullOrEmpty(Context.Session("UserCode")) Then
                Context.Response.Redirect(ConfigurationManager.AppSettings("SignInPage") & "?ReturnUrl=" & HttpUtility.UrlEncode(Context.Request.RawUrl))
            End If
        End Sub

        ' Adds a line to the log file (setting "LogFile").
        Public Sub AddToLogFile(ByVal Message As String, ByVal Ex As Exception, ByVal Extra1 As String, ByVal Extra2 As String)
            Dim LogFile As String = HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile"))
            Directory.CreateDirectory(Path.GetDirectoryName(LogFile))
            File.AppendAllText(LogFile, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & Message & Environment.NewLine)
        End Sub

        Public Function ConvertToDate(ByVal Text As String, ByRef Value As DateTime, ByVal Format As String) As Boolean
            Return DateTime.TryParseExact(Text, Format, CultureInfo.InvariantCulture, DateTimeStyles.None, Value)
        End Function

    End Class

End Namespace
