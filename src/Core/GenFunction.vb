Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Hosting
Imports System.Web.UI

Namespace Cylaza.Sysatro.CAS.Core
    Public Class GenFunction

        ''' <summary>Sends a request with no signed-in user to the sign-in page, which returns to this URL.</summary>
        Public Sub CheckSession()
            Dim oContext As HttpContext = HttpContext.Current
            If oContext.Session("UserCode") Is Nothing Then
                oContext.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(oContext.Request.RawUrl), True)
            End If
        End Sub

        ''' <summary>Runs the script in the browser after this request, full or partial postback, in the order
        ''' registered. bAfterUpdate holds it until the page has finished the update, for a script that asks
        ''' the user something or posts back again.</summary>
        Public Sub RunScript(oPage As Page, sScript As String, bAfterUpdate As Boolean)
            If bAfterUpdate Then sScript = "setTimeout(function () { " & sScript & " }, 0);"
            Dim iCount As Integer = CInt(If(oPage.Items("RunScript"), 0)) + 1
            oPage.Items("RunScript") = iCount
            ScriptManager.RegisterStartupScript(oPage, GetType(GenFunction), "RunScript" & iCount, sScript, True)
        End Sub

        ''' <summary>Appends a dated line to ErrorLog.txt in the folder named by the LogFolder setting.</summary>
        Public Sub AddToLogFile(sMessage As String, oException As Exception, sPage As String, sUser As String)
            Dim sFolder As String = ConfigurationManager.AppSettings("LogFolder")
            If sFolder.StartsWith("~") Then sFolder = HostingEnvironment.MapPath(sFolder)
            Directory.CreateDirectory(sFolder)
            File.AppendAllText(Path.Combine(sFolder, "ErrorLog.txt"),
                               String.Join(" | ", Now.ToString("dd/MM/yyyy HH:mm:ss"), sMessage, sPage, sUser,
                                           oException.ToString().Replace(Environment.NewLine, " ")) & Environment.NewLine)
        End Sub

        Public Function GetDateString(oValue As Object, sFormat As String) As String
            If IsDBNull(oValue) OrElse oValue Is Nothing Then Return ""
            Return CDate(oValue).ToString(sFormat, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Parses text written in exactly sFormat; False when it can't.</summary>
        Public Function ConvertToDate(sValue As String, ByRef dtValue As Date, sFormat As String) As Boolean
            Return Date.TryParseExact(sValue, sFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, dtValue)
        End Function

    End Class
End Namespace
