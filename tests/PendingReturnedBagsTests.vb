' Each test seeds fresh rows in PostgreSQL, signs in through the login handler, then walks the
' page's postbacks and checks both the rendered HTML and the stored rows. Each postback replays
' the page's hidden state together with the fields a browser would send. The field page carries
' the last HTML from one request into the next, so Accept must follow SignIn and Save must follow
' Accept. Each test instance owns its HttpClient, whose cookies keep one session across its
' requests, while a new instance starts signed out.
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Npgsql
Imports Xunit

' Drives the served Pending Returned Bags page over HTTP as a browser does, on data seeded in
' PostgreSQL. The site must be running (../start.sh); WEB_PORT names its port as there.
Public Class PendingReturnedBagsTests
    Private Const PagePath As String = "/BloodBank/PendingReturnedBags.aspx"
    Private Const Database As String = "Host=127.0.0.1;Database=bloodbank;Username=bloodbank;Password=bloodbank"
    ''' <summary>
    ''' Climbs from the test output folder to the site's error log, which the failing-database test
    ''' reads.
    ''' </summary>
    Private Shared ReadOnly LogFile As String = Path.Combine(AppContext.BaseDirectory, "../../../../site/App_Data/Logs/ErrorLog.txt")

    ''' <summary>
    ''' Redirects are not followed so the guard test can see the 302 itself; cookies kept by the
    ''' handler carry the session.
    ''' </summary>
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}) With {
        .BaseAddress = New Uri("http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("WEB_PORT"), "8080"))}
    ''' <summary>
    ''' Last HTML the page answered; PostBack reads its hidden fields and the tests assert on it.
    ''' </summary>
    Private page As String

    ' Two pending returns (BB1 returned whole, BB2 partly used: SC, with its note), BB3 accepted
    ' already, and two lab technicians.
    Public Sub New()
        ' xUnit builds a new instance per test, so this reseeds before each one; RESTART IDENTITY
        ' restarts brc_slno so BB1, BB2 and BB3 get 1, 2 and 3, the serial numbers the tests post
        ' and query. The note row belongs to return 2 and supplies the (120) and 01:30 that the
        ' list test expects.
        Sql("TRUNCATE brn_returnnote, brc_bagreturn, bcsd_componentstock, bbcm_bagcomponent, lt_labtechnician RESTART IDENTITY;
             INSERT INTO lt_labtechnician VALUES ('LT01', 'Anita Joseph'), ('LT02', 'Rahul Menon');
             INSERT INTO bcsd_componentstock VALUES ('BB1', 'I'), ('BB2', 'I'), ('BB3', 'N');
             INSERT INTO bbcm_bagcomponent VALUES ('BB1', 'T', 'F', 'F'), ('BB2', 'T', 'F', 'F'), ('BB3', 'F', 'T', 'F');
             INSERT INTO brc_bagreturn (bcsd_finalbagno, brc_statuscode, brc_status, brc_remarks, brc_recvdbagstatus) VALUES
                 ('BB1', 'R', 'Returned unused', 'Surgery postponed', NULL), ('BB2', 'SC', 'Partially used', NULL, NULL),
                 ('BB3', 'R', 'Returned unused', NULL, 'N');
             INSERT INTO brn_returnnote VALUES (2, 120, '01', '30');")
    End Sub

    Private Shared Function Sql(ByVal text As String, ParamArray values() As Object) As Object
        Using connection As New NpgsqlConnection(Database)
            connection.Open()
            Dim command As New NpgsqlCommand(text, connection)
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("p" & i, values(i))
            Next
            Return command.ExecuteScalar()
        End Using
    End Function

    Private Function Send(ByVal url As String, Optional ByVal form As Dictionary(Of String, String) = Nothing) As HttpResponseMessage
        Dim request As New HttpRequestMessage(If(form Is Nothing, HttpMethod.Get, HttpMethod.Post), url)
        If form IsNot Nothing Then request.Content = New FormUrlEncodedContent(form)
        ' Blocks on the async call so each test runs its requests strictly in sequence.
        Return client.SendAsync(request).Result
    End Function

    Private Sub SignIn()
        ' The login answers with a redirect that is not followed, so the page is fetched by a
        ' second request on the same session cookie.
        Send("/Login.aspx", New Dictionary(Of String, String) From {{"UserCode", "USR1"}, {"HoCode", "HO1"}})
        page = Send(PagePath).Content.ReadAsStringAsync().Result
    End Sub

    ' Posts the page back with its hidden state and the given fields, as the browser does.
    Private Sub PostBack(ByVal fields As Dictionary(Of String, String))
        Dim form As New Dictionary(Of String, String)
        ' Takes the page's __ hidden fields, such as view state, as rendered and decodes their
        ' HTML-escaped values; the caller's fields are then written over them.
        For Each field As Match In Regex.Matches(page, "<input type=""hidden"" name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            form(field.Groups(1).Value) = WebUtility.HtmlDecode(field.Groups(2).Value)
        Next
        For Each field In fields
            form(field.Key) = field.Value
        Next
        page = Send(PagePath, form).Content.ReadAsStringAsync().Result
    End Sub

    ' Accept on a row: the page's script fills the hidden fields and clicks BTNpopup.
    Private Sub Accept(ByVal slno As String, ByVal bagNo As String, ByVal status As String)
        ' A submit button posts its name and value, which the page takes as a click on BTNpopup.
        PostBack(New Dictionary(Of String, String) From {{"hdnslno", slno}, {"hdnbgno", bagNo}, {"hdnStatus", status}, {"BTNpopup", "Button"}})
    End Sub

    Private Sub Save(ByVal labTech As String, ByVal status As String)
        ' cmdSave posts through __EVENTTARGET rather than as a button value; the typed name and
        ' the picked code in hidLabTech are sent separately.
        Dim fields As New Dictionary(Of String, String) From {
            {"__EVENTTARGET", "cmdSave"}, {"txtLabTech", "Anita Joseph"}, {"hidLabTech", labTech}, {"txtremarks", "Seal intact"}}
        ' Nothing leaves drpstatus out, as a browser does for a disabled select.
        If status IsNot Nothing Then fields("drpstatus") = status
        PostBack(fields)
    End Sub

    ' The given columns of a return, its stock row and its component row, joined by |.
    Private Shared Function BagRow(ByVal columns As String, ByVal slno As Integer) As String
        ' Columns are spliced into the SQL text, so callers here pass only fixed column
        ' expressions; concat_ws drops NULLs and prints booleans as t or f.
        Return Sql("SELECT concat_ws('|', " & columns & ") FROM brc_bagreturn JOIN bcsd_componentstock USING (bcsd_finalbagno) " &
                   "JOIN bbcm_bagcomponent USING (bcsd_finalbagno) WHERE brc_slno = @p0", slno).ToString()
    End Function

    <Fact>
    Public Sub Guard_SendsUserWithoutSessionToSignIn()
        ' A fresh client has no session cookie yet.
        Dim response As HttpResponseMessage = Send(PagePath)
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.Equal("/Login.aspx", response.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub List_ShowsPendingReturnsOnly()
        SignIn()
        ' Tags and &nbsp; become spaces and runs of whitespace collapse, so a row reads as its
        ' cells in order; BB1 has no note, hence its empty brackets.
        Dim cells As String = Regex.Replace(Regex.Replace(page, "<[^>]+>|&nbsp;", " "), "\s+", " ")
        Assert.Contains("1 BB1 Returned unused () Surgery postponed", cells)
        Assert.Contains("2 BB2 Partially used (120) 01:30", cells)
        ' BB3 already has a received status, so it must not appear anywhere in the HTML.
        Assert.DoesNotContain("BB3", page)
        Assert.Equal(1, Regex.Matches(page, "<div style='display:none'  title=""Quantity""").Count)
    End Sub

    <Fact>
    Public Sub List_WithoutPendingBag_ShowsHeaderAlone()
        ' Marking every return received leaves the list empty.
        Sql("UPDATE brc_bagreturn SET brc_recvdbagstatus = 'N'")
        SignIn()
        Assert.Contains("<th>Sl#</th>", page)
        Assert.DoesNotContain("name=""remark""", page)
        Assert.DoesNotContain("ShowError('", page)
    End Sub

    <Fact>
    Public Sub List_FailingDatabase_ShowsMessageAndLogs()
        ' Remembers the log's length so only lines written by this request are read; zero if the
        ' log is not there yet.
        Dim logged As Long = If(File.Exists(LogFile), New FileInfo(LogFile).Length, 0)
        ' Renaming the note table makes the list query fail; Finally restores it even when sign-in
        ' throws.
        Sql("ALTER TABLE brn_returnnote RENAME TO brn_returnnote_away")
        Try
            SignIn()
        Finally
            Sql("ALTER TABLE brn_returnnote_away RENAME TO brn_returnnote")
        End Try
        Assert.Contains("ShowError('Error','Failed to Load Pending Returned Bags Details.');", page)
        ' ReadWrite sharing lets the file be opened while the site may still hold it for writing.
        Using log As New FileStream(LogFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            log.Seek(logged, SeekOrigin.Begin)
            Assert.Contains("Method : FillRepeater", New StreamReader(log).ReadToEnd())
        End Using
    End Sub

    <Fact>
    Public Sub Accept_OpensPopupWithUsefulPreset()
        SignIn()
        Accept("1", "BB1", "R")
        Assert.Contains("id=""divRemarks""", page)
        Assert.Contains("<option selected=""selected"" value=""N"">Useful</option>", page)
        Assert.DoesNotContain("class=""aspNetDisabled""", page)
    End Sub

    <Fact>
    Public Sub Save_Useful_StoresAcceptanceAndDropsTheBag()
        SignIn()
        Accept("1", "BB1", "R")
        Save("LT02", "N")
        Assert.Contains("ShowError('Info','Updated Successfully ');", page)
        Assert.DoesNotContain("id=""divRemarks""", page)
        Assert.DoesNotContain("data-bgno='BB1'", page)
        ' Expected: received status N, the remarks, LT02, then USR1 and HO1 from the session, t
        ' for a date within the last minute, stock status N, and component flags issue F, return
        ' T, unuseful F.
        Assert.Equal("N|Seal intact|LT02|USR1|HO1|t|N|F|T|F", BagRow("brc_recvdbagstatus, brc_recvdremarks, lt_code, brc_markuscode, mh_code, " &
                     "brc_recvddate > now() - interval '1 minute', bcsd_issuedstatus, bbcm_issue, bbcm_return, bbcm_unuseful", 1))
    End Sub

    <Theory>
    <InlineData("U")>
    <InlineData("D")>
    <InlineData("E")>
    Public Sub Save_UnusableStatus_MarksTheBagUnuseful(ByVal status As String)
        SignIn()
        Accept("1", "BB1", "R")
        Save("LT01", status)
        ' Each of U, D and E is stored on both the return and the stock row, and the component
        ' becomes unuseful rather than returned.
        Assert.Equal(status & "|" & status & "|F|F|T", BagRow("brc_recvdbagstatus, bcsd_issuedstatus, bbcm_issue, bbcm_return, bbcm_unuseful", 1))
    End Sub

    <Fact>
    Public Sub Accept_PartlyUsedBag_IsFixedToUnusefulAndSavedSo()
        SignIn()
        Accept("2", "BB2", "SC")
        ' A return coded SC locks the status to Unuseful.
        Assert.Contains("<select name=""drpstatus"" id=""drpstatus"" class=""aspNetDisabled""", page)
        Assert.Contains("<option selected=""selected"" value=""U"">Unuseful</option>", page)
        ' The disabled select is not posted, yet U is still stored.
        Save("LT01", Nothing)
        Assert.Equal("U|U|T", BagRow("brc_recvdbagstatus, bcsd_issuedstatus, bbcm_unuseful", 2))
    End Sub

    <Fact>
    Public Sub Save_WithoutLabTechnicianPicked_WarnsAndSavesNothing()
        SignIn()
        Accept("2", "BB2", "SC")
        Save("LT02", Nothing)
        Accept("1", "BB1", "R")
        ' Posts back whatever code the page renders in hidLabTech after the earlier save, or empty
        ' when it has no value attribute; the warning and the unchanged row show this counts as no
        ' technician picked.
        Save(Regex.Match(page, "id=""hidLabTech""[^>]*?(?:value=""(\w*)"")?\s*/>").Groups(1).Value, "N")
        Assert.Contains("ShowError('Warning','Please select received person from the list ');", page)
        ' coalesce keeps the still-NULL status visible, since concat_ws would drop it.
        Assert.Equal("pending|I", BagRow("coalesce(brc_recvdbagstatus, 'pending'), bcsd_issuedstatus", 1))
    End Sub

    <Fact>
    Public Sub Save_ReturnAcceptedMeanwhile_IsRefused()
        SignIn()
        Accept("1", "BB1", "R")
        ' The return is marked received directly in the database between opening the popup and
        ' saving.
        Sql("UPDATE brc_bagreturn SET brc_recvdbagstatus = 'D' WHERE brc_slno = @p0", 1)
        Save("LT01", "N")
        Assert.Contains("ShowError('Warning','Sorry, Unable to save...Something went wrong ');", page)
        Assert.Equal("D|I|T", BagRow("brc_recvdbagstatus, bcsd_issuedstatus, bbcm_issue", 1))
    End Sub

    <Fact>
    Public Sub ClosePopup_ClearsAndHidesIt()
        SignIn()
        Accept("2", "BB2", "SC")
        ' An image button posts its click point as .x and .y.
        PostBack(New Dictionary(Of String, String) From {{"txtLabTech", "Anita Joseph"}, {"hidLabTech", "LT01"}, {"btnCloseRemarks.x", "5"}, {"btnCloseRemarks.y", "5"}})
        Assert.DoesNotContain("id=""divRemarks""", page)
        Assert.Contains("$('#divOverlaymsg').hide();", page)
        Accept("1", "BB1", "R")
        ' Reopening for another bag shows an empty name box, so closing cleared what was typed.
        Assert.Contains("id=""txtLabTech"" type=""text"" style=""text-align: left;width : 90%;"" size=""65"" autocomplete=""off"" tabindex=""5"" value=""""", page)
    End Sub

    <Fact>
    Public Sub LabTechnicians_AnswersTheMatchingNamesAsJson()
        ' Needs no sign-in; ANI finding LT01's name though the case differs shows the match
        ' ignores case, and no match gives an empty array.
        Assert.Equal("[{""code"":""LT01"",""name"":""Anita Joseph""}]", Send("/BloodBank/LabTechnicians.ashx?term=ANI").Content.ReadAsStringAsync().Result)
        Assert.Equal("[]", Send("/BloodBank/LabTechnicians.ashx?term=zz").Content.ReadAsStringAsync().Result)
    End Sub
End Class
