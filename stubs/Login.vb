Imports System.Web
Imports System.Web.SessionState

''' <summary>
''' Stand-in for the hospital system's sign-in, which is not part of this project. Served at ~/Login.aspx, it shows a
''' form for the session values the bill search page reads and, posted, stores them in Session and opens the page.
''' It checks no password.
''' </summary>
Public Class Login
    Implements IHttpHandler, IRequiresSessionState

    Private Shared ReadOnly Fields() As String = {"UserCode", "UserName", "HoCode", "OutletCode", "outletwise"}

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        If context.Request.HttpMethod = "POST" Then
            For Each field As String In Fields
                context.Session(field) = context.Request.Form(field)
            Next
            context.Response.Redirect("~/Billing/BillingSearch.aspx")
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><h1>Sign in (stand-in)</h1><form method=""post"">")
        For Each field As String In Fields
            context.Response.Write("<p><label>" & field & " <input name=""" & field & """ /></label></p>")
        Next
        context.Response.Write("<p><input type=""submit"" value=""Sign in"" /></p></form></body></html>")
    End Sub
End Class
