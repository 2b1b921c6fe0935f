' Sign-in stand-in: the larger program's sign-in is not part of this project. SignIn.axd?UserCode=..&HoCode=..[&OutletCode=..]
' puts those values into the session, as the page reads them, and opens the Kit Issue page. It checks no password.
Imports System.Web
Imports System.Web.SessionState

Public Class SignIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim q = context.Request.QueryString
        If String.IsNullOrEmpty(q("UserCode")) Then
            context.Response.Write("<form>User <input name=""UserCode""> Hospital <input name=""HoCode"" value=""H1""> Outlet <input name=""OutletCode"" value=""CSSD""> <input type=""submit"" value=""Sign in""></form>")
            Exit Sub
        End If
        context.Session("UserCode") = q("UserCode")
        context.Session("HoCode") = If(q("HoCode"), "")
        context.Session.Remove("OutletCode")
        If Not String.IsNullOrEmpty(q("OutletCode")) Then context.Session("OutletCode") = q("OutletCode")
        context.Response.Redirect("~/CSSD/CSSDKitIssue.aspx")
    End Sub
End Class
