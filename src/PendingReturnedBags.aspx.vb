' Lists returned blood bags still awaiting receipt and lets the user record each bag's received
' status, receiving person and remarks. On the first load, the repeater is bound from
' BloodBankBLL.GetBloodBagRetDetl. If no rows come back, an empty table with fixed column headers
' is bound instead. BTNpopup opens the remarks panel and presets the status dropdown from
' hdnStatus. cmdSave then builds a BloodBankPendinReturnedBagDTO from hidden fields, inputs and
' session values and passes it to UpdatePendingBagRemarks. A successful save hides the panel,
' rebinds the list and clears the inputs.
Imports System.Web
Imports System.Data
Imports System.Reflection
Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain

Partial Class BloodBank_PendingReturnedBags
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Shared helper used by every handler for session checks, client script registration and error
    ''' logging.
    ''' </summary>
    Dim objGenFun As New GenFunction

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objGenFun.CheckSession()
        ' Registered on every request, postbacks included, while the data binding below runs only
        ' on the first load.
        objGenFun.RunScript(Me, "SetDataTable();", True)
        If (Page.IsPostBack = False) Then
            Try
                FillRepeater()
                clear()
            Catch Ex As Exception

                objGenFun.AddToLogFile("Method : " & MethodBase.GetCurrentMethod().Name & " , Exception: " & Ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl() & "", Ex, "", "")

            End Try
        End If
    End Sub

    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag = True Then
            ' Wrapping the script in a document-ready handler defers it until the page's elements
            ' exist on the client.
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ' The key combines the current second with a random number, so several registrations in
        ' one request get distinct keys; a repeated key would drop the later script.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), _
                                                DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), _
                                                Script, _
                                                True)
    End Sub

    ''' <summary>
    ''' Binding an empty table with the expected headers lets the repeater render when nothing is
    ''' pending.
    ''' </summary>
    Private Sub fillrepNothing()

        Dim dtEmpty As New DataTable

        dtEmpty.Columns.Add("Sl#")
        dtEmpty.Columns.Add("Bag No")
        dtEmpty.Columns.Add("Status")
        dtEmpty.Columns.Add("Thawing Time")
        dtEmpty.Columns.Add("Remarks")
        Rptlist.DataSource = dtEmpty
        Rptlist.DataBind()
    End Sub
    Private Sub FillRepeater()
        Dim objDtl As New BloodBankBLL
        Dim dtReturnedBags As DataTable
        Try
            dtReturnedBags = objDtl.GetBloodBagRetDetl()
            ' A count of zero falls through to fillrepNothing instead of binding the empty result.
            If (dtReturnedBags.Rows.Count > 0) Then
                Rptlist.DataSource = dtReturnedBags
                Rptlist.DataBind()
            Else
                fillrepNothing()

            End If

        Catch ex As Exception

            objGenFun.AddToLogFile("Method : " & MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl() & "", ex, "", "")

            RunScript("ShowError('Error','Failed to Load Pending Returned Bags Details.');")
        End Try
    End Sub



    Private Sub clear()
        txtremarks.InnerText = ""
        txtLabTech.Value = ""
        hidLabTech.Value = ""
    End Sub
    Private Sub saveRemarks()
        Dim objDtl As New BloodBankBLL
        Dim ObjPenTrans As BloodBankPendinReturnedBagDTO
        Dim rowseffect As Boolean = False
        Dim status As String
        ObjPenTrans = New BloodBankPendinReturnedBagDTO
        Try
            status = Trim(drpstatus.SelectedValue)
            ObjPenTrans.LT_CODE = hidLabTech.Value
            ObjPenTrans.BRC_MARKUSCODE = Session("UserCode")
            ObjPenTrans.BRC_RECVDBAGSTATUS = status
            ObjPenTrans.BRC_RECVDREMARKS = txtremarks.Value
            ObjPenTrans.BRC_SLNO = hdnslno.Value
            ObjPenTrans.BCSD_FINALBAGNO = hdnbgno.Value
            ObjPenTrans.MH_CODE = Session("HoCode")
            ObjPenTrans.BloodBagStatus = hdnStatus.Value.Trim

            ' Code N marks the bag as returned and not issued. Codes U, D and E all set the
            ' unuseful flag and copy the code into BCSD_ISSUEDSTATUS. Any other value leaves those
            ' four properties unset.
            If status = "N" Then
                ObjPenTrans.BBCM_ISSUE = "F"
                ObjPenTrans.BBCM_RETURN = "T"
                ObjPenTrans.BBCM_UNUSEFUL = "F"
                ObjPenTrans.BCSD_ISSUEDSTATUS = "N"
            ElseIf status = "U" Then
                ObjPenTrans.BBCM_ISSUE = "F"
                ObjPenTrans.BBCM_RETURN = "F"
                ObjPenTrans.BBCM_UNUSEFUL = "T"
                ObjPenTrans.BCSD_ISSUEDSTATUS = "U"
            ElseIf status = "D" Then
                ObjPenTrans.BBCM_ISSUE = "F"
                ObjPenTrans.BBCM_RETURN = "F"
                ObjPenTrans.BBCM_UNUSEFUL = "T"
                ObjPenTrans.BCSD_ISSUEDSTATUS = "D"
            ElseIf status = "E" Then
                ObjPenTrans.BBCM_ISSUE = "F"
                ObjPenTrans.BBCM_RETURN = "F"
                ObjPenTrans.BBCM_UNUSEFUL = "T"
                ObjPenTrans.BCSD_ISSUEDSTATUS = "E"
            End If

            ' Only the hidden code, filled when a person is picked from the list, is checked;
            ' whitespace-only counts as empty, so typed text alone is rejected before any update.
            If Len(Trim(hidLabTech.Value)) > 0 Then
                rowseffect = objDtl.UpdatePendingBagRemarks(ObjPenTrans)
            Else
                objGenFun.RunScript(Me, "ShowError('Warning','Please select received person from the list ');", True)
                Exit Sub
            End If

            If rowseffect Then
                objGenFun.RunScript(Me, "ShowError('Info','Updated Successfully ');", True)
                divRemarks.Visible = False
                ' After a successful save the overlay is hidden together with the panel, and the
                ' list is reloaded so the saved bag's new state shows.
                RunScript("$('#divOverlaymsg').hide();", True)
                FillRepeater()
                clear()
            Else
                ' On a false result the inputs are cleared but the panel stays open.
                clear()
                RunScript("ShowError('Warning','Sorry, Unable to save...Something went wrong ');")
            End If

        Catch ex As Exception

            objGenFun.AddToLogFile("Method : " & MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl() & "", ex, "", "")

            RunScript("ShowError('Error','Failed to update Pending Returned Bags remarks.');")
        End Try
    End Sub

    Protected Sub BTNpopup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTNpopup.Click
        divRemarks.Visible = True
        ' A bag whose status is SC can only be recorded as U, so the dropdown is locked; every
        ' other bag defaults to N and stays editable.
        If hdnStatus.Value.Trim = "SC" Then
            drpstatus.SelectedValue = "U"
            drpstatus.Enabled = False
        Else
            drpstatus.SelectedValue = "N"
            drpstatus.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Closing resets the same inputs as clear, returns the dropdown to N and hides the panel and
    ''' overlay without saving.
    ''' </summary>
    Protected Sub btnCloseRemarks_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnCloseRemarks.Click
        txtLabTech.Value = ""
        hidLabTech.Value = ""
        txtremarks.Value = ""
        drpstatus.SelectedValue = "N"
        divRemarks.Visible = False
        RunScript("$('#divOverlaymsg').hide();", True)
    End Sub
    Protected Sub cmdSave_ServerClick(sender As Object, e As EventArgs) Handles cmdSave.ServerClick
        saveRemarks()
    End Sub
End Class
