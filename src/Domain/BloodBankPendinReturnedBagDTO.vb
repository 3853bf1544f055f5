Namespace Cylaza.Sysatro.CAS.Domain
    ' The acceptance of one returned bag, as the Pending Returned Bags page fills it.
    Public Class BloodBankPendinReturnedBagDTO
        Public Property BRC_SLNO As Integer
        Public Property BCSD_FINALBAGNO As String
        Public Property BloodBagStatus As String
        Public Property BRC_RECVDBAGSTATUS As String
        Public Property BRC_RECVDREMARKS As String
        Public Property LT_CODE As String
        Public Property BRC_MARKUSCODE As String
        Public Property MH_CODE As String
        Public Property BCSD_ISSUEDSTATUS As String
        Public Property BBCM_ISSUE As String
        Public Property BBCM_RETURN As String
        Public Property BBCM_UNUSEFUL As String
    End Class
End Namespace
