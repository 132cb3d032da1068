Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports System.Web
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Helpers the pages share: session check, dates, the log file and startup scripts.</summary>
    Public Class GenFunction
        ''' <summary>Sends a signed-out user to the sign-in page and ends the request.</summary>
        Public Sub CheckSession()
            Dim context = HttpContext.Current
            If Len(context.Session("UserCode")) = 0 Then context.Response.Redirect("~/Login.aspx", True)
        End Sub

        ''' <summary>Parses text written exactly in the given format; False when it is not.</summary>
        Public Function ConvertToDate(text As String, ByRef result As Date, format As String) As Boolean
            Return Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
        End Function

        ''' <summary>Appends a dated line with the message and the exception to App_Data/error.log.</summary>
        Public Sub AddToLogFile(message As String, ex As Exception, s1 As String, s2 As String)
            Dim folder = Path.Combine(HttpRuntime.AppDomainAppPath, "App_Data")
            Directory.CreateDirectory(folder)
            File.AppendAllText(Path.Combine(folder, "error.log"),
                               Date.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & message & " " & s1 & s2 & " " & Convert.ToString(ex) & Environment.NewLine)
            ' A request ended by Response.End passes through the catch that logs it. On Mono the work
            ' done in that catch can drop the pending abort on a first request, and the page would run
            ' on after CheckSession's redirect: ask for the abort again.
            Dim abort = TryCast(ex, ThreadAbortException)
            If abort IsNot Nothing Then Thread.CurrentThread.Abort(abort.ExceptionState)
        End Sub

        ''' <summary>Registers a script to run after the page, or the partial postback, has loaded.</summary>
        Public Sub RunScript(page As Page, script As String, addScriptTags As Boolean)
            ScriptManager.RegisterStartupScript(page, page.GetType(), Guid.NewGuid().ToString("N"), script, addScriptTags)
        End Sub
    End Class
End Namespace
