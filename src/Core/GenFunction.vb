Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Hosting
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Helpers shared by the portal's pages: the sign-in check, the error log, start-up scripts and
    ''' date parsing.
    ''' </summary>
    Public Class GenFunction
        Public Const SignInPage As String = "~/PP/Login.aspx"

        ''' <summary>
        ''' Sends a visitor whose session holds no PortalUserCode to the sign-in page.
        ''' </summary>
        Public Sub CheckPotalSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session("PortalUserCode") Is Nothing Then
                context.Response.Redirect(SignInPage)
            End If
        End Sub

        ''' <summary>
        ''' Appends the time, the message and the exception to the log file named by the
        ''' LogFilePath setting.
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal formName As String)
            Dim path As String = HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFilePath"))
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(path))
            File.AppendAllText(path, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & userCode & " " & formName & " " & message & Environment.NewLine & Convert.ToString(ex) & Environment.NewLine)
        End Sub

        ''' <summary>
        ''' Registers the script to run on the page after a full or a partial postback.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTags As Boolean)
            ScriptManager.RegisterStartupScript(page, page.GetType(), Guid.NewGuid().ToString(), script, addScriptTags)
        End Sub

        ''' <summary>
        ''' Parses the text with the pattern into the date; returns False and leaves the date
        ''' empty when the text does not fit.
        ''' </summary>
        Public Function ConvertToDate(ByVal text As String, ByRef value As Date, ByVal pattern As String) As Boolean
            Return Date.TryParseExact(text, pattern, CultureInfo.CurrentCulture, DateTimeStyles.None, value)
        End Function
    End Class
End Namespace
