Imports System.Data
Imports System.Web
Imports System.Web.Script.Serialization
Imports Cylaza.Sysatro.CAS.Domain

' The lab technicians whose name holds the typed text (?term=), as JSON [{code, name}], for the
' Received By box of the Pending Returned Bags page.
Public Class BloodBank_LabTechnicians
    Implements IHttpHandler

    Public ReadOnly Property IsReusable() As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim technicians As New List(Of Dictionary(Of String, Object))
        For Each row As DataRow In New BloodBankBLL().GetLabTechnicians(context.Request.QueryString("term") & "").Rows
            technicians.Add(New Dictionary(Of String, Object) From {{"code", row("lt_code")}, {"name", row("lt_name")}})
        Next
        context.Response.ContentType = "application/json"
        context.Response.Write(New JavaScriptSerializer().Serialize(technicians))
    End Sub
End Class
