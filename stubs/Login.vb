Imports System.Web

' Stand-in for the program's sign-in, which is not part of this code: it takes a user code and a
' hospital code, with no password, signs the user in and goes on to the Pending Returned Bags page.
Public Class LoginStub
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        If context.Request.HttpMethod = "POST" Then
            context.Session("UserCode") = context.Request.Form("UserCode")
            context.Session("HoCode") = context.Request.Form("HoCode")
            context.Response.Redirect("~/BloodBank/PendingReturnedBags.aspx")
        Else
            context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""post"">" & _
                                   "<p>User code <input name=""UserCode"" /></p><p>Hospital code <input name=""HoCode"" /></p>" & _
                                   "<p><input type=""submit"" value=""Sign in"" /></p></form></body></html>")
        End If
    End Sub
End Class
