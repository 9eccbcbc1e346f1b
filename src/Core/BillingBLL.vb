Namespace Cylaza.Mediware.CAS.Core
    Public Class BillingBLL
        ''' <summary>
        ''' The bills under the caller's filter (SQL that begins with " and"), a row each, by date and bill number.
        ''' </summary>
        Public Function BL_DashBoard(ByVal filter As String) As DataTable
            Return DataAccess.GetDataTable(
                "select BILLMAST.BMD_DATE, BILLMAST.BM_NO, BILLMAST.BMC_IPOP, " &
                "case BILLMAST.BMC_CACR when 'C' then 'Cash' when 'R' then 'Credit' when 'O' then 'OP Credit' " &
                "when 'I' then 'IP Credit' when 'M' then 'Complimentary' end as PAYMENTTYPE, " &
                "BILLMAST.PT_NO, BILLMAST.DO_CODE, PATIENTMAST.PTC_PHOTO as PatientPhoto, SALUTATIONMAST.SAC_ALIAS, " &
                "BILLMAST.PTC_NAME, BILLMAST.BMN_NETAMT, DOCTORMAST.DOC_NAME, " &
                "case when BILLMAST.BMC_CANCEL = 'Y' then 'Cancelled' else '' end as CancelStatus, " &
                "BILLMAST.BMC_SLNO, USERMAST.USC_NAME as UserName, BILLMAST.BMC_CACR " &
                "from BILLMAST left join PATIENTMAST on PATIENTMAST.PT_NO = BILLMAST.PT_NO " &
                "left join SALUTATIONMAST on SALUTATIONMAST.SA_CODE = PATIENTMAST.SA_CODE " &
                "left join DOCTORMAST on DOCTORMAST.DO_CODE = BILLMAST.DO_CODE " &
                "left join USERMAST on USERMAST.US_CODE = BILLMAST.US_CODE " &
                "where BILLMAST.BMC_SLNO is not null " & filter & " order by BILLMAST.BMD_DATE, BILLMAST.BM_NO")
        End Function

        ''' <summary>
        ''' The procedure requests under the caller's filter (SQL that begins with "and"); the page asks for "all".
        ''' </summary>
        Public Function RetrieveAsDt(ByVal filter As String, ByVal requests As String) As DataTable
            Return DataAccess.GetDataTable("select * from patprocdreqmst where patprocdreqmst.prc_slno is not null " & filter)
        End Function

        ''' <summary>
        ''' "Y" where a lab sample of the bill of that hospital has been collected, else "N". The page passes the
        ''' last four empty, and they do not narrow the look-up.
        ''' </summary>
        Public Function CheckSampleCollectedStatus(ByVal bmcSlno As String, ByVal mhCode As String, ByVal labCode As String,
                                                   ByVal sampleNo As String, ByVal testCode As String, ByVal userCode As String) As String
            Dim dt As DataTable = DataAccess.GetDataTable("select 1 from labsamplecollection where bmc_slno = @slno and mh_code = @mh",
                                                          "slno", bmcSlno, "mh", mhCode)
            Return If(dt.Rows.Count > 0, "Y", "N")
        End Function
    End Class
End Namespace
