Imports System.IO
Imports System.Web
Imports System.Web.Configuration

Namespace Cylaza.Sysatro.CAS.Core
    Public Class GenFunction

        ' Sends a request without a signed-in user to the sign-in page.
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            ' Appending "" turns a missing session value into an empty string, and Trim makes a
            ' code of only spaces count as signed out too.
            If Len(Trim(context.Session("UserCode") & "")) = 0 Then
                ' Redirect also ends the response, so code after CheckSession does not run for
                ' such a request.
                context.Response.Redirect("~/Login.aspx")
            End If
        End Sub

        ''' <summary>
        ''' addScriptTag only picks the jQuery ready wrapper; the final True always adds script
        ''' tags. The key joins a timestamp with Rnd, which returns a number from 0 up to 1, so
        ''' calls in one second normally get distinct keys.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTag As Boolean)
            If addScriptTag = True Then
                script = "$(document).ready(function() {   " & script & "});"
            End If
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), _
                                                    DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), _
                                                    script, _
                                                    True)
        End Sub

        ' Appends a dated line to ErrorLog.txt in the folder that the LogFolder setting names.
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal moduleName As String)
            ' MapPath resolves the LogFolder setting against the site, and CreateDirectory does
            ' nothing when the folder exists.
            Dim folder As String = HttpContext.Current.Server.MapPath(WebConfigurationManager.AppSettings("LogFolder"))
            Directory.CreateDirectory(folder)
            File.AppendAllText(Path.Combine(folder, "ErrorLog.txt"), _
                               DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & userCode & " " & moduleName & " " & message & " " & ex.ToString() & vbCrLf)
        End Sub
    End Class
End Namespace
