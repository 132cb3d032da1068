' STAND-IN: the larger program's sign-in page is not part of this repository. This plain form
' only asks for the three session values the Quotation Linking page reads and goes back to it.
Imports System.Web
Imports System.Web.SessionState

''' <summary>Serves /Login.aspx: asks user code, store code and hospital code and puts them into the session.</summary>
Public Class LoginStandIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        If context.Request.HttpMethod = "POST" Then
            context.Session("UserCode") = context.Request.Form("UserCode")
            context.Session("StoreCounter") = context.Request.Form("StoreCounter")
            context.Session("HoCode") = context.Request.Form("HoCode")
            context.Response.Redirect("~/PharmacyStore/QuotationLinking.aspx", False)
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in (stand-in)</title></head><body>" &
            "<p>Stand-in sign-in: the larger program's sign-in page is not here.</p><form method=""post"">" &
            "<p><label>User code <input name=""UserCode"" value=""admin"" /></label></p>" &
            "<p><label>Store code <input name=""StoreCounter"" value=""ST1"" /></label></p>" &
            "<p><label>Hospital code <input name=""HoCode"" value=""H1"" /></label></p>" &
            "<p><input type=""submit"" value=""Sign in"" /></p></form></body></html>")
    End Sub
End Class
