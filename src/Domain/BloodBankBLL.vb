Imports System.Data
Imports System.Web.Configuration
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Domain
    ' The blood bank's data access, on the PostgreSQL database that the BloodBank connection string names.
    Public Class BloodBankBLL

        ''' <summary>
        ''' Returns an already open connection that the caller owns; each method here disposes it
        ''' with Using.
        ''' </summary>
        Private Function OpenConnection() As NpgsqlConnection
            Dim connection As New NpgsqlConnection(WebConfigurationManager.ConnectionStrings("BloodBank").ConnectionString)
            connection.Open()
            Return connection
        End Function

        ' The returned bags that the blood bank has not accepted yet.
        Public Function GetBloodBagRetDetl() As DataTable
            Dim dtReturns As New DataTable
            Using connection As NpgsqlConnection = OpenConnection()
                ' The LEFT JOIN keeps returns that have no note row, and their note columns come
                ' back as DBNull. Columns come back in lower case, but DataTable lookup by name
                ' ignores case when only one column matches, so BRC_SLNO or Status still finds
                ' them.
                Dim adapter As New NpgsqlDataAdapter( _
                    "SELECT r.brc_slno, r.bcsd_finalbagno, r.brc_status, r.brc_statuscode AS status, n.brn_wastageqty, " & _
                    "n.brn_ffpthawinghr, n.brn_ffpthawingmin, r.brc_remarks " & _
                    "FROM brc_bagreturn r LEFT JOIN brn_returnnote n ON n.brc_slno = r.brc_slno " & _
                    "WHERE r.brc_recvdbagstatus IS NULL ORDER BY r.brc_slno", connection)
                adapter.Fill(dtReturns)
            End Using
            Return dtReturns
        End Function

        ' Saves the acceptance of a returned bag in one transaction. False when the return was not
        ' pending any more.
        Public Function UpdatePendingBagRemarks(ByVal objPending As BloodBankPendinReturnedBagDTO) As Boolean
            Using connection As NpgsqlConnection = OpenConnection()
                Using transaction As NpgsqlTransaction = connection.BeginTransaction()
                    Dim command As New NpgsqlCommand( _
                        "UPDATE brc_bagreturn SET brc_recvdbagstatus = @status, brc_recvdremarks = @remarks, lt_code = @labtech, " & _
                        "brc_markuscode = @user, mh_code = @hospital, brc_recvddate = now() " & _
                        "WHERE brc_slno = @slno AND brc_recvdbagstatus IS NULL", connection, transaction)
                    ' Turns Nothing into DBNull, so an unset DTO property is written as SQL NULL.
                    Dim addParameter = Sub(name As String, value As Object) command.Parameters.AddWithValue(name, If(value, DBNull.Value))
                    With objPending
                        ' All eleven parameters are added up front because the same command
                        ' object, with these parameters, also runs the second batch below.
                        addParameter("status", .BRC_RECVDBAGSTATUS)
                        addParameter("remarks", .BRC_RECVDREMARKS)
                        addParameter("labtech", .LT_CODE)
                        addParameter("user", .BRC_MARKUSCODE)
                        addParameter("hospital", .MH_CODE)
                        addParameter("slno", .BRC_SLNO)
                        addParameter("bagno", .BCSD_FINALBAGNO)
                        addParameter("issuedstatus", .BCSD_ISSUEDSTATUS)
                        addParameter("issue", .BBCM_ISSUE)
                        addParameter("return", .BBCM_RETURN)
                        addParameter("unuseful", .BBCM_UNUSEFUL)
                    End With
                    ' The IS NULL condition lets a return be accepted only once. A second save for
                    ' the same return matches no row, rolls back and returns False without
                    ' touching stock.
                    If command.ExecuteNonQuery() = 0 Then
                        transaction.Rollback()
                        Return False
                    End If
                    ' Both updates run in the same transaction, so stock status and component
                    ' counts change only together with the accepted return.
                    command.CommandText = _
                        "UPDATE bcsd_componentstock SET bcsd_issuedstatus = @issuedstatus WHERE bcsd_finalbagno = @bagno; " & _
                        "UPDATE bbcm_bagcomponent SET bbcm_issue = @issue, bbcm_return = @return, bbcm_unuseful = @unuseful " & _
                        "WHERE bcsd_finalbagno = @bagno"
                    command.ExecuteNonQuery()
                    ' If an exception is thrown before this point, the transaction is never
                    ' committed, and disposing it in the Using block rolls it back.
                    transaction.Commit()
                    Return True
                End Using
            End Using
        End Function

        ' The lab technicians whose name holds the given text, whatever its case.
        Public Function GetLabTechnicians(ByVal name As String) As DataTable
            Dim dtTechnicians As New DataTable
            Using connection As NpgsqlConnection = OpenConnection()
                Dim adapter As New NpgsqlDataAdapter( _
                    "SELECT lt_code, lt_name FROM lt_labtechnician WHERE lt_name ILIKE '%' || @name || '%' ORDER BY lt_name", connection)
                adapter.SelectCommand.Parameters.AddWithValue("name", name)
                adapter.Fill(dtTechnicians)
            End Using
            Return dtTechnicians
        End Function
    End Class
End Namespace
