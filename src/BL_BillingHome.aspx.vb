Imports System
Imports System.Text
Imports System.Web
Imports System.Web.Script.Serialization
Imports System.Data
Imports System.Web.UI.WebControls
Imports System.IO
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web.Services
Imports System.Web.UI


''' <summary>
''' Searches bills and shows them in a paged grid, alongside a summary panel of bill counts. On
''' first load it reads the decimal precision from the hospital record, sets both date boxes to
''' today and binds an empty grid. On every request, postbacks included, it then sets the edit and
''' cancel rights flags. The search button and grid paging both call GetData, which rebuilds the
''' query filter from the current control values and the session's hospital and outlet codes, then
''' fills the grid and DivRightSummary. A shared web method lets client script ask for a bill's
''' sample collection status without a postback.
''' </summary>
Public Class BL_BillingHome
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Set to "yes" by EditDelRights when the user's menu data holds ALLOW_BILL_EDIT; left
    ''' unchanged otherwise.
    ''' </summary>
    Protected WithEvents hideditrights As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Set to "yes" by EditDelRights when the user's menu data holds ALLOW_BILL_CANCEL.
    ''' </summary>
    Protected WithEvents hiddelright As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Decimal places passed to the client; holds 2 when the hospital's configured value is 0.
    ''' </summary>
    Protected WithEvents hidDecimal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Read by GetData as the grid page size; values of 1 or less, and text that Val turns into 0,
    ''' keep the grid's existing page size.
    ''' </summary>
    Protected WithEvents hidHeight As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtFDate As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtTDate As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtBillno As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents ddlBill As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtPatientName As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtPatientNo As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnSearch As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnClear As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Updatepanel_Master1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents grdBillSearch As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents DivRightSummary As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents UpdatePanel2 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress
    Protected WithEvents name As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents billno As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents ptno As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents billdate As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents billtype As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents net As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtCancelRemarks As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents hdbillno As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    ''' <summary>
    ''' Used by Page_Load; GetData and the web method create their own GenFunction instances
    ''' instead.
    ''' </summary>
    Dim objGenFun As New GenFunction


    Dim _dtoLH As New HospitalDto

    Dim _Bill As New BillingDto

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Session check runs before anything else on every request, postbacks included.
            objGenFun.CheckSession()
            If Not (IsPostBack) Then
                Dim _dto As New HospitalDto
                Dim _hisBll As New HospitalBLL
                Dim ccriteria As New Criteria

                ' Takes the first hospital record found with empty criteria; if none is returned,
                ' the indexing throws and the catch below only logs it, leaving the controls
                ' unset.
                _dto = _hisBll.Retrieve(ccriteria)(0)
                ' Zero falls back to 2, so a hospital value of 0 gives 2 and a value of 3 gives 3.
                hidDecimal.Value = IIf(Convert.ToInt32(_dto.HospitalDecimal) = 0, 2, Convert.ToInt32(_dto.HospitalDecimal))

                txtFDate.Value = objGenFun.GetDateString(DateTime.Now, "dd/MM/yyyy")
                txtTDate.Value = objGenFun.GetDateString(DateTime.Now, "dd/MM/yyyy")

                ' Binding an empty table makes the grid render its empty state before any search
                ' is run.
                grdBillSearch.DataSource = New DataTable
                grdBillSearch.DataBind()

            End If
            ' Runs outside the IsPostBack check, so rights are evaluated again on each request.
            EditDelRights()

        Catch ex As Exception
            ' Failures are only logged; the user sees no message.
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Validates the date range, builds a SQL filter string, loads the matching bills into the
    ''' grid, then runs a second query for pending requests and renders the summary counts. The
    ''' search button and paging both call this method.
    ''' </summary>
    Sub GetData()
        Dim objGenFun As New GenFunction
        Try

            Dim strSQLQuery As String = ""
            Dim objBill As New BillingBLL
            Dim objSbll As New SettingsBLL
            Dim _dtoHSetting As New HospitalSettingsDto
            Dim dt As New DataTable
            Dim FDate As DateTime = Nothing
            Dim Tdate As DateTime = Nothing

            ' An empty or unparsable from date stops the search with a warning.
            If txtFDate.Value = "" Then
                objGenFun.RunScript(Me, "ShowError('Warning','Please select from date');", False)
                txtFDate.Focus()
                Exit Sub
            Else
                If objGenFun.ConvertToDate(txtFDate.Value, FDate, "dd/MM/yyyy") = False Then
                    objGenFun.RunScript(Me, "ShowError('Warning','Please select a valid from date');", False)
                    txtFDate.Focus()
                    Exit Sub
                End If
            End If

            If txtTDate.Value = "" Then
                objGenFun.RunScript(Me, "ShowError('Warning','Please select to date');", False)
                txtTDate.Focus()
                Exit Sub
            Else
                ' An unparsable to date does not stop the search; it falls back to the from date,
                ' which turns the search into a single-day search.
                If objGenFun.ConvertToDate(txtTDate.Value, Tdate, "dd/MM/yyyy") = False Then
                    Tdate = FDate
                End If

            End If


            ' Runs only after both dates are set, so the fallback above can never trip this check.
            If FDate > Tdate Then
                objGenFun.RunScript(Me, "ShowError('Warning','From date cannot be greater than to date.');", False)
                txtTDate.Focus()
                Exit Sub
            End If

            If Not (txtPatientNo.Value.Trim.Length = 0) Then
                Dim objPBll As New PatientBLL
                ' The normalised patient number is written back to the text box, so the user sees
                ' the converted form after searching.
                txtPatientNo.Value = objPBll.PatientNumberConvert(txtPatientNo.Value.Trim)
                strSQLQuery += " and BILLMAST.PT_NO ='" & txtPatientNo.Value.Replace("'", "''") & "'  "
            End If
            ' Every search is limited to the session's hospital code and outlet code.
            strSQLQuery += " and  BILLMAST.MH_CODE ='" & Session("HoCode") & "' and BILLMAST.ou_code = '" & Session("OutletCode") & "' "

            ' Covers whole days, from 00:00:00 on the from date to 23:59:59 on the to date.
            ' Invariant culture keeps the digits in the dd/MM/yyyy shape that the TO_DATE mask
            ' expects.
            strSQLQuery += "and BILLMAST.BMD_DATE " & _
"between TO_DATE ('" & FDate.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) & " 00:00:00',  'dd/MM/yyyy hh24:mi:ss')  And TO_DATE ('" & Tdate.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) & " 23:59:59',  'dd/MM/yyyy hh24:mi:ss')  "

            ' "0" counts as no bill number. Other input is left-padded to six digits, so "42" is
            ' searched as "000042"; quotes are stripped here rather than doubled.
            If Not (txtBillno.Value.Trim.Length = 0) And Not (txtBillno.Value = "0") Then
                txtBillno.Value = txtBillno.Value.PadLeft(6, "0"c)
                strSQLQuery += " and BILLMAST.BM_NO ='" & txtBillno.Value.Replace("'", "") & "'  "
            End If



            If Not (txtPatientName.Value.Trim.Length = 0) And Not (txtPatientName.Value = "") Then
                ' Case-insensitive substring match against either PTC_PTNAME or BILLMAST.PTC_NAME.
                strSQLQuery += " and (upper(PTC_PTNAME) LIKE '%" & txtPatientName.Value.Trim.ToUpper.Replace("'", "''") & "%'  or upper(BILLMAST.PTC_NAME) LIKE '%" & txtPatientName.Value.Trim.ToUpper.Replace("'", "''") & "%' )"
            End If

            If ddlBill.SelectedValue.Trim <> Nothing Then
                If Not (ddlBill.SelectedValue.Trim.Length = 0) And Not (ddlBill.SelectedValue.Trim = "") Then
                    If Not (ddlBill.SelectedValue = "A") Then
                        strSQLQuery += " and BILLMAST.BMC_CACR ='" & ddlBill.SelectedValue.Replace("'", "''") & "'  "
                    End If
                End If
            End If

            ' The accumulated fragments, each beginning with "and", form the whole filter handed
            ' to BL_DashBoard.
            dt = objBill.BL_DashBoard(strSQLQuery)

            Dim column As DataColumn = New DataColumn()
            column.ColumnName = "Photo"
            _dtoHSetting = objSbll.GetHospitalSettings()
            ' Every row gets the same Photo value: the hospital's web image path followed by the
            ' PatientPhoto folder.
            column.DefaultValue = _dtoHSetting.WebImagePath & "\PatientPhoto\"
            dt.Columns.Add(column)

            If dt.Rows.Count > 0 Then
                If Val(hidHeight.Value) > 1 Then
                    grdBillSearch.PageSize = Val(hidHeight.Value)
                End If
                ' Binding Nothing first clears the previous binding before the new table is bound.
                grdBillSearch.DataSource = Nothing
                grdBillSearch.DataBind()
                grdBillSearch.DataSource = dt
                grdBillSearch.DataBind()
                txtBillno.Focus()
            Else
                ' When no rows are found, the empty table is still bound so old results disappear,
                ' and the client-side no-items message is shown.
                grdBillSearch.DataSource = dt
                grdBillSearch.DataBind()
                objGenFun.RunScript(Me, "$('#divNoItemFound').show();", False)
                txtBillno.Focus()
            End If

            Dim d As Integer = 0
            Dim dtPending As New DataTable
            Dim sbDash As New System.Text.StringBuilder()
            strSQLQuery = ""
            ' If outletwise is "Y", pending requests are filtered by lab code equal to the outlet
            ' code and a null pk_code. Otherwise they are filtered by hospital code. A missing
            ' session value becomes an empty string.
            If Session("outletwise") = "Y" Then
                strSQLQuery += "AND patprocdreqmst.pk_code is null and LB_CODE ='" & IIf(Session("OutletCode") <> Nothing, Session("OutletCode"), "") & "'"
            Else
                strSQLQuery += "and PRC_MHCODE ='" & IIf(Session("HoCode") <> Nothing, Session("HoCode"), "") & "'"
            End If
            ' Uses the same whole-day range as the bill query, so both result sets cover the same
            ' dates.
            strSQLQuery += "and PRD_DATE " & _
"between TO_DATE ('" & FDate.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) & " 00:00:00',  'dd/MM/yyyy hh24:mi:ss')  And TO_DATE ('" & Tdate.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) & " 23:59:59',  'dd/MM/yyyy hh24:mi:ss')  "

            ' Pending requests come from a separate query; only their row count is used.
            dtPending = objBill.RetrieveAsDt(strSQLQuery, "all")

            sbDash.AppendLine(" 	<h1 style='margin-top: 0px;'>Summary Information</h1>             ")

            sbDash.AppendLine("      <!-- Summary Values and Notes -->                               ")
            ' Counts are taken over the full result table, not the grid page on screen. For
            ' example, 10 rows with 6 'C' and 4 'R' show Total 10, Cash 6 and Credit 4.
            Dim cnt As Integer = dt.Rows.Count
            d += cnt
            sbDash.AppendLine("  <div style='height:90%;overflow-y:scroll;'>   <div class='SummaryMain'>       ")
            sbDash.AppendLine("     	<div class='SummaryCount'>" & cnt & "</div>")
            sbDash.AppendLine("         <div class='SummaryNote'>Total Bills</div>          ")
            sbDash.AppendLine("     </div>")
            cnt = dt.Select("[BMC_CACR]='C'").Count
            d += cnt
            sbDash.AppendLine("     <div class='SummaryMain'>                                        ")
            sbDash.AppendLine("     	<div class='SummaryCount'>" & cnt & "</div>")
            sbDash.AppendLine("         <div class='SummaryNote'>Cash Bills</div>           ")
            sbDash.AppendLine("     </div> ")
            cnt = dt.Select("[BMC_CACR]='R'").Count
            sbDash.AppendLine("     <div class='SummaryMain'>                                        ")
            sbDash.AppendLine("     	<div class='SummaryCount'>" & cnt & "</div>")
            sbDash.AppendLine("         <div class='SummaryNote'>Credit Bills</div>              ")
            sbDash.AppendLine("     </div>")
            cnt = dt.Select("[BMC_CACR]='O'").Count
            d += cnt
            sbDash.AppendLine("     <div class='SummaryMain'>                                        ")
            sbDash.AppendLine("     	<div class='SummaryCount'>" & cnt & "</div>")
            sbDash.AppendLine("         <div class='SummaryNote'>OP Credit Bills</div>        ")
            sbDash.AppendLine("     </div>")
            cnt = dt.Select("[BMC_CACR]='I'").Count
            d += cnt
            sbDash.AppendLine("      <div class='SummaryMain'>                                       ")
            sbDash.AppendLine("     	<div class='SummaryCount'>" & cnt & "</div> ")
            sbDash.AppendLine("         <div class='SummaryNote'>IP Credit Bills</div>        ")
            sbDash.AppendLine("     </div>  ")
            cnt = dt.Select("[BMC_CACR]='M'").Count
            d += cnt
            sbDash.AppendLine("     <div class='SummaryMain'>                                        ")
            sbDash.AppendLine("     	<div class='SummaryCount'>" & cnt & "</div>")
            sbDash.AppendLine("         <div class='SummaryNote'>Complimentary Bills</div>           ")
            sbDash.AppendLine("     </div> ")
            ' The pending count is the number of rows returned by the second query.
            cnt = dtPending.Rows.Count
            d += cnt
            sbDash.AppendLine("     <div class='SummaryMain'>                                        ")
            sbDash.AppendLine("     	<div class='SummaryCount'>" & cnt & "</div>")
            sbDash.AppendLine("         <div class='SummaryNote'>Pending Request</div>           ")
            sbDash.AppendLine("     </div> ")
            cnt = 0
            sbDash.AppendLine("     <div class='SummaryMain'>                                        ")
            sbDash.AppendLine("     	<div class='SummaryCount'>" & cnt & "</div>")
            sbDash.AppendLine("         <div class='SummaryNote'>Emergency Bills</div>  ")
            sbDash.AppendLine("     </div>")
            sbDash.AppendLine("     </div></div>")
            ' Replaces the whole panel on each search, so the counts always match the latest
            ' result.
            DivRightSummary.InnerHtml = sbDash.ToString()

        Catch ex As Exception

            ' On any failure the grid and summary are both cleared, so results from an earlier
            ' search are not left beside the error message.
            grdBillSearch.DataSource = New DataTable
            grdBillSearch.DataBind()
            DivRightSummary.InnerHtml = ""
            objGenFun.RunScript(Me, "ShowError('Error','The bills could not be loaded.');", False)
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Registers client script under a key built from the current time to the second. ScriptManager
    ''' ignores a second block that has the same type and key within one request.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String)

        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss"), Script, True)
    End Sub

    ''' <summary>
    ''' Loads the user's menu entries for the BL module using the session's hospital, user code and
    ''' user name, then sets each rights flag when its matching unique ID appears in any row.
    ''' </summary>
    Private Sub EditDelRights()
        Dim dtm As DataTable
        Dim objMBll As New MenuBLL
        dtm = New DataTable
        Dim MainSB As New StringBuilder()
        Dim _menu As String = ""
        dtm = objMBll.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "BL", "S", "")

        If dtm.Rows.Count > 0 Then
            ' All rows are checked; the order does not matter, and a duplicate entry just sets
            ' "yes" again.
            For i As Integer = 0 To dtm.Rows.Count - 1
                If dtm.Rows(i)("CMENU_UNIQUEID").ToString = "ALLOW_BILL_EDIT" Then
                    hideditrights.Value = ("yes")
                End If

                If dtm.Rows(i)("CMENU_UNIQUEID").ToString = "ALLOW_BILL_CANCEL" Then
                    hiddelright.Value = ("yes")
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Page method that client script calls through AJAX. It passes bmcslno and MHcode to
    ''' CheckSampleCollectedStatus and returns the result under the key "collectedsatatus".
    ''' </summary>
    <WebMethod()>
    Public Shared Function GetSampleCollectedStatus(ByVal paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim dicResults As New Dictionary(Of String, String)
        Dim objGenFun As New GenFunction
        Try

            Dim _objbl As New BillingBLL
            ' A missing bmcslno or MHcode key throws here; the catch logs it and returns Nothing,
            ' which the client receives as null.
            Dim data As String = _objbl.CheckSampleCollectedStatus(paramData("bmcslno"), paramData("MHcode"), "", "", "", "")
            dicResults.Add("collectedsatatus", data)
            Return dicResults
        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Each search starts from the current control values; nothing from earlier searches is reused.
    ''' </summary>
    Protected Sub btnSearch_ServerClick(sender As Object, e As EventArgs) Handles btnSearch.ServerClick
        GetData()
    End Sub

    ''' <summary>
    ''' The new page index is set before GetData rebinds, so the refreshed data opens on the
    ''' requested page. Both queries and the summary are rebuilt from whatever the filter boxes hold
    ''' at that moment.
    ''' </summary>
    Protected Sub grdBillSearch_PageIndexChanging(sender As Object, e As GridViewPageEventArgs) Handles grdBillSearch.PageIndexChanging
        grdBillSearch.PageIndex = e.NewPageIndex
        GetData()
    End Sub


End Class
