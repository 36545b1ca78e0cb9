' Stand-in for the larger program's sign-in page, which is not rebuilt here. It checks no password:
' it takes a user code and a hospital code, puts them in Session("UserCode") and Session("HoCode"),
' and returns to ReturnUrl, the page that CheckSession sent the user from. web.config maps
' ~/Login.aspx to it; scripts/start.sh builds it into src/bin.
Imports System.Web
Imports System.Web.SessionState

Public Class SignInStandIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim sReturnUrl As String = If(context.Request("ReturnUrl"), "")
        If context.Request.HttpMethod = "POST" AndAlso context.Request.Form("UserCode") <> "" Then
            context.Session("UserCode") = context.Request.Form("UserCode")
            context.Session("HoCode") = context.Request.Form("HoCode")
            context.Response.Redirect(If(sReturnUrl = "", "~/", sReturnUrl), False)
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in (stand-in)</title></head><body>" &
            "<form method=""post""><p>Sign-in stand-in: no password is checked.</p>" &
            "<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(sReturnUrl) & """ />" &
            "<label>User code <input id=""UserCode"" name=""UserCode"" value=""U001"" /></label> " &
            "<label>Hospital code <input id=""HoCode"" name=""HoCode"" value=""H01"" /></label> " &
            "<input id=""btnSignIn"" type=""submit"" value=""Sign in"" /></form></body></html>")
    End Sub

End Class
