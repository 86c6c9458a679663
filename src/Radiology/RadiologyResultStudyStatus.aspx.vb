Imports System.Web.Services
Imports System.Web
Imports System.Web.Services.Protocols
Imports System.Collections.Generic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core
Imports System.Text
Imports System.Text.RegularExpressions

Partial Class Radiology_RadiologyResultStudyStatus
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Page-wide helper used for the session check, client-script injection and error logging
    ''' throughout the code-behind.
    ''' </summary>
    Dim _genFn As New GenFunction
    ''' <summary>
    ''' Runs on every request. Only the first GET sets up the default dates, the procedure-group
    ''' picker, the category list and the initial grid. Postbacks keep those values from view state
    ''' and refresh only through the button handlers.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The session is checked before anything else reads Session values such as HoCode,
        ' UserCode or OutletCode.
        _genFn.CheckSession()
        _genFn.RunScript(Me, "ChanegActive();", True)

        ' Defaults are applied once, so dates, filters and group selections the user has changed
        ' are not reset on postback.
        If Page.IsPostBack = False Then

            ' The radiology outlet is resolved from the head-office code only when the session
            ' lacks it. FillRepeater and the result query depend on it.
            If IsNothing(Session("OutletCode")) Then
                Session("OutletCode") = (New RadiologyBLL).GetRadiooutlet(Session("HoCode"))
            End If

            Dim appsettingsBLL As AppsettingsBLL
            Dim RadBLL As New RadiologyBLL

            ' Dates are written in invariant dd/MM/yyyy because FillRepeater parses both fields
            ' back with exactly that format.
            Me.txtTdate.Value = DateTime.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
            Dim backdays As Integer = RadBLL.GetRADBackdaysParameter(Session("HoCode"))
            ' The configured back-days count is negated so AddDays moves backwards. A setting of 7
            ' gives a from-date seven days before today.
            backdays = backdays * -1
            Me.txtFdate.Value = Now.Date.AddDays(backdays).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
            ' The hidden field stores the negated value, so 7 in the settings is stored as -7.
            hidLabBackDays.Value = backdays
            ' Categories must be bound before FillRepeater, which reads CmbCategory.SelectedValue
            ' and treats "0" as no category.
            LoadCategory()
            ' The group picker is built only while no group codes are held yet. With an empty
            ' hidden field, every group is rendered as checked.
            If Len(hdnNSCode.Value) = 0 Then
                FillProcedures()
            End If

            ' A trailing comma is trimmed so that splitting the list in FillRepeater yields only
            ' code entries.
            hdnNSCode.Value = hdnNSCode.Value.TrimEnd(",")
            Me.FillRepeater()
            appsettingsBLL = New AppsettingsBLL
            Me.hdnSysatroPacs.Value = appsettingsBLL.IsSysatroPACSEnabled()
            ' Selects the ID-search mode from the SearchSelection query value and puts focus on
            ' the ID box. This runs after the grid is first filled.
            FocuscmbWiseSelection()

        End If

        ' Client date pickers and layout height are set up on every request, postbacks included.
        _genFn.RunScript(Me, "DateFunction();SetMainHeight();", True)

    End Sub

    ''' <summary>
    ''' Renders the procedure-group picker as raw HTML: a select-all header, one checkbox list item
    ''' per group sorted by description, and Ok/Cancel buttons. Each list item carries its group
    ''' code in data-Nscode. When the user has no groups, the container is emptied and hidden.
    ''' </summary>
    Sub FillProcedures()
        Dim strTmp As String = ""
        Dim classval As String = ""
        Dim checkedval As String = ""
        Dim dtr As DataRow
        Dim Count As Integer
        Dim dtProcGroups As DataTable

        Count = 0


        Dim labBll As New LabResultBLL
        dtProcGroups = labBll.GetProcedureGroups(Request("Module"), Session("UserCode"))
        Dim Usernscodes As String = hdnNSCode.Value

        If dtProcGroups.Rows.Count > 0 Then
            strTmp = "<span style=""line-height: 10px;margin-top: -10px;"" class='DocSelTitle'><input type='checkbox' id='ChkAll' runat='server' style='float: left;margin-right: 19px;'/>Change Procedure Groups</span> <img id='imgNurseClose' src='../Img/whiteclose.png' title='Close' class='BoxClose' style='background: rgb(100, 93, 93);width: 14px;height: 14px;margin-right: 6px;margin-top:19px;'><ul>"

            ' Rows are sorted by PGC_DESC, the same order FillRepeater uses when it builds the
            ' code list.
            For Each dtr In dtProcGroups.Select("", "PGC_DESC")

                ' When codes are already held, a group is checked only if its code appears in that
                ' text. Otherwise every group starts checked, meaning all groups are selected.
                If hdnNSCode.Value <> "" Then
                    If hdnNSCode.Value.Contains(dtr("PG_CODE").ToString) Then
                        classval = " class='Active' "
                        checkedval = " checked='checked' "
                    Else
                        classval = ""
                        checkedval = ""
                    End If
                Else
                    classval = " class='Active' "
                    checkedval = " checked='checked' "
                End If

                ' The running counter gives each checkbox a unique id (chkProcedure1,
                ' chkProcedure2, …) so that its label's for attribute targets the right box.
                Count = Count + 1
                ' Descriptions are trimmed and proper-cased for display, so "CT SCAN" shows as "Ct
                ' Scan".
                strTmp = strTmp & "<li data-Nscode=" & dtr("PG_CODE") & "><a href='#' " & classval & "><input type='checkbox' " & checkedval & " id=chkProcedure" & Count.ToString & " style='float: left;margin-right: 19px;top: 3px;'/><label for=chkProcedure" & Count.ToString & ">" & Trim(StrConv(Trim(dtr("PGC_DESC")), VbStrConv.ProperCase)) & "</label></a></li>"

            Next
            strTmp = strTmp & "</ul>"
            strTmp = strTmp & "<input type='button' class='NewButton' id='btnNurseOk' value='Ok' runat='server' style='width: 55px;margin-left: 147px;margin-top: 5px;margin-bottom: 5px;'/>"
            strTmp = strTmp & "<input type='button' class='NewButton' id='btnNurseClose' value='Cancel' runat='server' style='width: 55px;margin-left: 4px' />"
            divNurseStationSel.InnerHtml = strTmp


        Else
            Me.divNurseStationSel.InnerHtml = ""
            _genFn.RunScript(Me, "$('#divNurseStationSel').hide();", True)
        End If

    End Sub

    ''' <summary>
    ''' Loads the radiology studies for the selected dates, groups, status and category. It fills
    ''' the header totals from the full result, then narrows the rows with a DataTable.Select
    ''' expression built from the on-page filters and binds them to the repeater. Any failure is
    ''' logged and reported with a generic error, and "Refresh Complete." is always shown.
    ''' </summary>
    Private Sub FillRepeater()

        Dim dt As DataTable
        Dim strgroupcode As String
        Dim RadiologyBLL As RadiologyBLL
        Dim frdate As DateTime
        Dim tdate As DateTime
        Dim radioparam As RadiologyParameterDTO
        Dim statusparam As String
        Dim orderBy As String
        Try
            RadiologyBLL = New RadiologyBLL
            ' Dates must match dd/MM/yyyy. A bad value throws, which the catch below turns into
            ' the generic loading error.
            If _genFn.ConvertToDate(txtFdate.Value.Trim, frdate, "dd/MM/yyyy") = False Then Throw New Exception("Invalid From Date")
            If _genFn.ConvertToDate(txtTdate.Value.Trim, tdate, "dd/MM/yyyy") = False Then Throw New Exception("Invalid To Date")
            strgroupcode = ""

            ' A reversed range is rejected before any data is fetched.
            If frdate > tdate Then
                Throw New Exception("Please select a valid date range ")
            End If
            ' Selected codes are matched against the groups the user may access, so only codes in
            ' both sets reach the query. With hdnNSCode "'P1','P3'", the list becomes P1 and P3
            ' and strgroupcode becomes "'P1','P3',".
            If hdnNSCode.Value.Trim.Length > 0 Then
                Dim selectedCodes As New List(Of String)
                For Each code As String In hdnNSCode.Value.Split(","c)
                    ' Entries arrive quoted, so spaces and single quotes are stripped before
                    ' comparing them with PG_CODE.
                    selectedCodes.Add(code.Trim.Trim("'"c).Trim)
                Next
                Dim labBll As New LabResultBLL
                dt = labBll.GetProcedureGroups(Request("Module"), Session("UserCode"))
                If dt.Rows.Count > 0 Then
                    For Each dtr As DataRow In dt.Select("", "PGC_DESC")
                        If selectedCodes.Contains(dtr("PG_CODE").ToString.Trim) Then
                            strgroupcode = strgroupcode & "'" & dtr("PG_CODE").Trim & "',"
                        End If
                    Next
                End If
            Else
                ' With nothing selected, every group available to the user is included.
                Dim labBll As New LabResultBLL
                dt = labBll.GetProcedureGroups(Request("Module"), Session("UserCode"))
                If dt.Rows.Count > 0 Then
                    For Each dtr As DataRow In dt.Select("", "PGC_DESC")
                        strgroupcode = strgroupcode & "'" & dtr("PG_CODE").Trim & "',"
                    Next
                End If
            End If

            ' With no groups, a warning is shown and focus moves to the group button. The query
            ' below still runs with an empty group list.
            If strgroupcode.Trim.Length <= 0 Then
                _genFn.RunScript(Me, "ShowError('Warning','Procedure Group Not Found ');$('#BTNprocedure').focus();", True)
            End If
            ' The outlet's radiology settings decide whether order acceptance is required before
            ' result entry and how procedures are shown. Both values are passed to the query.
            radioparam = RadiologyBLL.GetRadiologyParameterSettings(Session("HoCode"), Session("OutletCode"))

            ' The assigned checkbox maps to the "Y"/"N" status flag expected by the result query.
            If chkAssigned.Checked = True Then
                statusparam = "Y"
            Else
                statusparam = "N"
            End If
            Dim testCategory As String
            testCategory = ""
            ' "0" is the placeholder item that LoadCategory inserts, so it means no category
            ' filter.
            If CmbCategory.SelectedValue <> "0" Then
                testCategory = CmbCategory.SelectedValue
            End If
            ' The trailing comma is trimmed here, so the query receives "'P1','P3'".
            dt = RadiologyBLL.GetResultEntryDetails("Ordered", Session("OutletCode"), strgroupcode.TrimEnd(","), frdate, tdate, "", radioparam.orderAcceptenceRequResultEntry, radioparam.ShowProcedure, statusparam, testCategory, hdnAssihnedDr.Value)
            Dim cond As New StringBuilder
            ' These header totals are counted on the unfiltered result, so they don't change when
            ' the text, type or summary filters below narrow the grid.
            Me.divVvipReq.InnerText = dt.Select("PTC_PTTYPE='VV'").Count
            Me.divVipreq.InnerText = dt.Select("PTC_PTTYPE='VI'").Count
            Me.divEmerg.InnerText = dt.Select("BMC_ER='Y'").Count
            Me.div1.InnerText = dt.Select("bmc_ipopind='IP'").Count
            Me.div2.InnerText = dt.Select("bmc_ipopind='OP'").Count
            Me.divHpReq.InnerText = dt.Select("BMC_PRIORITY='H'").Count
            Me.divtotReq.InnerText = dt.Rows.Count
            ' The ID box is matched against bill number (BW), patient number (PW) or radiology
            ' order number (WW), depending on the search mode. Single quotes are doubled so the
            ' text stays a valid Select literal.
            Select Case cmbWiseSelection.Value
                Case "BW"
                    If cond.ToString.Trim.Length > 0 Then
                        cond.Append(" and BM_NO like '%" & txtID.Value.Trim.Replace("'", "''") & "%'")
                    Else
                        cond.Append(" BM_NO like '%" & txtID.Value.Trim.Replace("'", "''") & "%'")
                    End If

                Case "PW"
                    If cond.ToString.Trim.Length > 0 Then
                        cond.Append(" and PT_NO like '%" & txtID.Value.Trim.Replace("'", "''") & "%'")
                    Else
                        cond.Append(" PT_NO like '%" & txtID.Value.Trim.Replace("'", "''") & "%'")
                    End If

                Case "WW"
                    If cond.ToString.Trim.Length > 0 Then
                        cond.Append(" and bdc_radorderno like '%" & txtID.Value.Trim.Replace("'", "''") & "%'")
                    Else
                        cond.Append(" bdc_radorderno like '%" & txtID.Value.Trim.Replace("'", "''") & "%'")
                    End If

            End Select
            ' Index 0 in the type and OP/IP dropdowns means no filter, so a clause is added only
            ' for a real choice. Each clause is prefixed with " and " once cond already holds
            ' text.
            If cmbType.SelectedIndex > 0 Then
                If cond.ToString.Trim.Length > 0 Then
                    cond.Append(" and BMC_CACR ='" & cmbType.Value & "'")
                Else
                    cond.Append(" BMC_CACR ='" & cmbType.Value & "'")
                End If
            End If
            If cmbOPIP.SelectedIndex > 0 Then
                If cond.ToString.Trim.Length > 0 Then
                    cond.Append(" and bmc_ipopind ='" & cmbOPIP.Value & "'")
                Else
                    cond.Append(" bmc_ipopind ='" & cmbOPIP.Value & "'")
                End If
            End If
            If txtPatName.Value.Trim.Length > 0 Then
                If cond.ToString.Trim.Length > 0 Then
                    cond.Append(" and PTC_NAME like '%" & txtPatName.Value.Trim.Replace("'", "''") & "%'")
                Else
                    cond.Append(" PTC_NAME like '%" & txtPatName.Value.Trim.Replace("'", "''") & "%'")
                End If
            End If
            If txtDoctor.Value.Trim.Length > 0 Then
                If cond.ToString.Trim.Length > 0 Then
                    cond.Append(" and RadDoctor like '%" & txtDoctor.Value.Trim.Replace("'", "''") & "%'")
                Else
                    cond.Append(" RadDoctor like '%" & txtDoctor.Value.Trim.Replace("'", "''") & "%'")
                End If
            End If
            If txtTestName.Value.Trim.Length > 0 Then
                If cond.ToString.Trim.Length > 0 Then
                    cond.Append(" and pdc_desc like '%" & txtTestName.Value.Trim.Replace("'", "''") & "%'")
                Else
                    cond.Append(" pdc_desc like '%" & txtTestName.Value.Trim.Replace("'", "''") & "%'")
                End If
            End If
            ' Only one summary filter applies, and the first checked one wins in this order: high
            ' priority, OP, IP, emergency, VIP, VVIP. The matching summary tile is also marked
            ' SummaryActive on the client.
            If radHp.Checked = True Then
                If cond.ToString.Trim.Length > 0 Then
                    cond.Append(" and BMC_PRIORITY='H'")
                Else
                    cond.Append(" BMC_PRIORITY='H'")
                End If
                _genFn.RunScript(Me, "$('.HPSub').addClass('SummaryActive');", True)
            ElseIf radOp.Checked = True Then
                If cond.ToString.Trim.Length > 0 Then
                    cond.Append(" and bmc_ipopind='OP'")
                Else
                    cond.Append(" bmc_ipopind='OP'")
                End If
                _genFn.RunScript(Me, "$('.OPSUB').addClass('SummaryActive');", True)
            ElseIf radIp.Checked = True Then
                If cond.ToString.Trim.Length > 0 Then
                    cond.Append(" and bmc_ipopind='IP'")
                Else
                    cond.Append(" bmc_ipopind='IP'")
                End If
                _genFn.RunScript(Me, "$('.IPSUB').addClass('SummaryActive');", True)
            ElseIf radEmergency.Checked = True Then
                If cond.ToString.Trim.Length > 0 Then
                    cond.Append(" and BMC_ER='Y'")
                Else
                    cond.Append(" BMC_ER='Y'")
                End If
                _genFn.RunScript(Me, "$('.emrgSUB').addClass('SummaryActive');", True)
            ElseIf radVip.Checked = True Then
                If cond.ToString.Trim.Length > 0 Then
                    cond.Append(" and PTC_PTTYPE='VI'")
                Else
                    cond.Append(" PTC_PTTYPE='VI'")
                End If
                _genFn.RunScript(Me, "$('.vipSub').addClass('SummaryActive');", True)
            ElseIf radVvip.Checked = True Then
                If cond.ToString.Trim.Length > 0 Then
                    cond.Append(" and PTC_PTTYPE='VV'")
                Else
                    cond.Append(" PTC_PTTYPE='VV'")
                End If
                _genFn.RunScript(Me, "$('.vvipsub').addClass('SummaryActive');", True)
            End If
            ' Newest bill dates come first, then rows are grouped by bill number and procedure.
            orderBy = "bmd_date DESC,bm_no,PD_CODE,pdc_desc"
            If dt.Rows.Count <> 0 Then
                ' An empty cond makes Select return all rows in the given order.
                Me.RptResultEntryDetails.DataSource = dt.Select(cond.ToString.Trim, orderBy.Trim)
                RptResultEntryDetails.DataBind()
                Me.DivRepeater.Visible = True
                ' When acceptance isn't required before result entry, the order-acceptance
                ' elements are hidden.
                If radioparam.orderAcceptenceRequResultEntry = "N" Then
                    _genFn.RunScript(Me, "$('.OrdrActnce').css('display','none');", True)
                End If
            Else
                ' Binding an empty string gives the repeater no items, which clears rows from an
                ' earlier load.
                Me.RptResultEntryDetails.DataSource = ""
                RptResultEntryDetails.DataBind()
            End If

            ' Sub-counts add each category to the active filter. With radOp checked, cond already
            ' holds bmc_ipopind='OP', so the IP count comes out 0 and the OP count equals the
            ' grid's row count.
            If cond.ToString.Trim.Length > 0 Then
                SpnEmerg.InnerText = dt.Select(cond.ToString & " and BMC_ER='Y'").Count
                SpnIp.InnerText = dt.Select(cond.ToString & " and bmc_ipopind='IP'").Count
                SpnOp.InnerText = dt.Select(cond.ToString & " and bmc_ipopind='OP' ").Count
                SpnVip.InnerText = dt.Select(cond.ToString & " and PTC_PTTYPE='VI'").Count
                SpnVVip.InnerText = dt.Select(cond.ToString & "  and PTC_PTTYPE='VV' ").Count
            Else
                SpnVVip.InnerText = dt.Select("PTC_PTTYPE='VV'").Count
                SpnVip.InnerText = dt.Select("PTC_PTTYPE='VI'").Count
                SpnEmerg.InnerText = dt.Select("BMC_ER='Y'").Count
                SpnIp.InnerText = dt.Select("bmc_ipopind='IP'").Count
                SpnOp.InnerText = dt.Select("bmc_ipopind='OP'").Count
            End If
            ' SetColor is registered with False as its last argument, unlike most script calls in
            ' this class.
            _genFn.RunScript(Me, "SetColor();", False)
        Catch ex As Exception

            _genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFn.RunScript(Me, "ShowError('Error','Error on loading results ');", True)
        Finally
            ' Runs on success and on failure, so the status text always ends the refresh.
            _genFn.RunScript(Me, "$('#divLoadStatus').html('Refresh Complete.');", True)
        End Try

    End Sub

    ''' <summary>
    ''' The Show button reloads the grid with the current filters. It then fires the client change
    ''' handler of the search-mode dropdown once the grid has been rebuilt.
    ''' </summary>
    Protected Sub btnshow_ServerClick(sender As Object, e As System.EventArgs) Handles btnshow.ServerClick
        FillRepeater()
        _genFn.RunScript(Me, "$('#ContentPlaceHolder1_cmbWiseSelection').trigger('change')", False)
    End Sub

    ''' <summary>
    ''' Shortens a bound value for display: DBNull becomes "". A value whose trimmed length is over
    ''' 30 becomes its first 30 characters plus "..", so a 35-character name shows 30 characters and
    ''' "..". Shorter values are returned unchanged.
    ''' </summary>
    Function TrimData(ByVal Val As Object) As String
        If IsDBNull(Val) Then Return "" Else If (Val.ToString.Trim.Length > 30) Then Return Val.ToString.Substring(0, 30) + ".." Else Return Val

    End Function
    ''' <summary>
    ''' Picks the ID-search mode: the SearchSelection query value when it appears in "BW,PW,WW",
    ''' otherwise BW. It then shows that mode's text as the ID box placeholder and focuses the box.
    ''' </summary>
    Sub FocuscmbWiseSelection()
        ' Any earlier selection is cleared so that exactly one item ends up selected.
        Me.cmbWiseSelection.SelectedIndex = -1
        Dim lstItem As ListItem

        Dim lst As String = "BW,PW,WW"
        If Not IsNothing(Request("SearchSelection")) Then
            ' The check is a substring test on "BW,PW,WW". The value is trimmed only for the
            ' FindByValue lookup.
            If lst.Contains(Request("SearchSelection")) Then
                lstItem = Me.cmbWiseSelection.Items.FindByValue(Request("SearchSelection").Trim)
            Else
                lstItem = Me.cmbWiseSelection.Items.FindByValue("BW")
            End If
        Else
            lstItem = Me.cmbWiseSelection.Items.FindByValue("BW")
        End If
        ' The item found by value is reselected by its text, which ToString returns for a
        ' ListItem.
        Me.cmbWiseSelection.Items.FindByText(lstItem.ToString).Selected = True
        Me.txtID.Attributes.Add("placeholder", lstItem.ToString)
        Me.txtID.Focus()

    End Sub

    ''' <summary>
    ''' Page method called from the client. It returns an HTML table of the radiologists marked for
    ''' the session user, each with a checkbox pre-checked when that doctor is already assigned to
    ''' the given bill serial, count and procedure. It returns "" when there are no radiologists or
    ''' on error.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function LoadRadiologist(ByVal docode As String, ByVal bmcslno As String, ByVal bmccnt As String, ByVal pdcode As String) As String
        Dim genFn As New GenFunction
        Try
            Dim dtRadiologist As DataTable
            Dim dtRadiologistExist As DataTable
            Dim RadiologyBLL As RadiologyBLL
            Dim strmLoadRadiologist As New StringBuilder
            RadiologyBLL = New RadiologyBLL
            dtRadiologistExist = New DataTable
            ' Shared page methods have no page instance, so session values are read through
            ' HttpContext.Current. The empty filter returns all marked radiologists.
            dtRadiologist = RadiologyBLL.GetMarkedRadiologists(HttpContext.Current.Session("UserCode"), Web.HttpContext.Current.Session("HoCode"), "")

            If dtRadiologist.Rows.Count > 0 Then
                strmLoadRadiologist.AppendLine("<table id='tblradAssignDr'  class='CommonTable TableDataHover' cellspacing='0' cellpadding='5' style='width:100%'>")
                strmLoadRadiologist.AppendLine("<thead>")
                strmLoadRadiologist.AppendLine(" <tr>")
                strmLoadRadiologist.AppendLine("  <th style='width:5%;text-align:left;' class='tblradAssignHead'>Sl#</th>")
                strmLoadRadiologist.AppendLine("  <th style='width:80%;text-align:left;' class='tblradAssignHead'>Radiologist</th>")
                strmLoadRadiologist.AppendLine("  <th style='width:15%;text-align:left;' class='tblradAssignHead'><input type='checkbox' class='ChkAll' style='margin-right:3px;'  />Select</th>")
                strmLoadRadiologist.AppendLine(" </tr>")
                strmLoadRadiologist.AppendLine("</thead>")
                strmLoadRadiologist.AppendLine("<tbody>")
                Dim slno As Integer = 0
                For Each docrow As DataRow In dtRadiologist.Rows
                    slno = slno + 1
                    strmLoadRadiologist.AppendLine(" <tr>")
                    strmLoadRadiologist.AppendLine("  <td>" & slno & "</td>")
                    strmLoadRadiologist.AppendLine("  <td>" & docrow("DOC_NAME") & "</td>")
                    ' The table is emptied at the start of each row. When bmcslno is empty the
                    ' lookup below is skipped, so every checkbox then renders unchecked.
                    dtRadiologistExist.Clear()
                    If bmcslno <> "" Then
                        dtRadiologistExist = RadiologyBLL.GetAssignStudy(bmcslno, bmccnt, pdcode, docrow("Do_Code"))
                    End If
                    ' A row from GetAssignStudy means this doctor already holds the study, so the
                    ' box is checked. data-docode carries the doctor code back to the client.
                    If dtRadiologistExist.Rows.Count > 0 Then
                        strmLoadRadiologist.AppendLine("  <td><input type='checkbox' id='chkDoctor" & slno & "' checked='checked' class='chkDoctor' data-docode='" & docrow("Do_Code") & "' /></td>")
                    Else
                        strmLoadRadiologist.AppendLine("  <td><input type='checkbox' id='chkDoctor" & slno & "' class='chkDoctor' data-docode='" & docrow("Do_Code") & "' /></td>")
                    End If

                    strmLoadRadiologist.AppendLine(" </tr>")
                Next

                strmLoadRadiologist.AppendLine("</tbody>")
                strmLoadRadiologist.AppendLine(" </table>")
                Return strmLoadRadiologist.ToString
            Else
                Return ""
            End If
        Catch ex As Exception

            genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Page method that saves the radiologists chosen for one study. It parses the doctor codes out
    ''' of the client's "~"-separated text and passes them to RadiologyBLL.AssignStudy. It returns
    ''' "Success", "Failure", the BLL's non-Boolean result as text, or "Error" when anything throws,
    ''' including a missing RadiologistDetails key.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function AssignStudy(ByVal paramData As Dictionary(Of String, String), ByVal docode As String, ByVal bmcslno As String, ByVal bmccnt As String, ByVal pdcode As String) As String
        Dim genFn As New GenFunction
        Dim res As String
        Dim list As New List(Of AssignStudy)
        Try
            Dim radDoctorList = paramData("RadiologistDetails")
            Dim radDoctor As String()
            ' Entries are separated by "~" and empty pieces are dropped. For example,
            ' "~,D01,x~,D02,y" gives ",D01,x" and ",D02,y".
            radDoctor = radDoctorList.Split("~")
            Dim doctorEntries As New ArrayList()
            For Each item As String In radDoctor
                If item <> "" Then
                    doctorEntries.Add(item)
                End If
            Next
            Dim firstChar As String
            For Each i In doctorEntries
                ' One leading comma is removed before splitting, so the first comma-separated
                ' field is the doctor code: ",D01,x" gives D01.
                firstChar = (i.ToString).Substring(0, 1)
                If firstChar = "," Then
                    i = i.ToString.Remove(0, 1)
                End If
                Dim doctorParts() As String = (i).Split(",")
                Dim radiologist As New AssignStudy()
                radiologist.DO_CODE = doctorParts(0)
                list.Add(radiologist)
            Next
            Dim result As Object
            result = (New RadiologyBLL).AssignStudy(list, docode, bmcslno, bmccnt, pdcode)
            ' The BLL result is typed Object. A Boolean maps to Success or Failure, and anything
            ' else is sent to the client as its string form.
            If TypeOf result Is Boolean Then
                'Its successfully got saved. Display the successful message. 
                If CBool(result) = True Then
                    res = "Success"
                Else
                    res = "Failure"
                End If
            Else
                res = CStr(result)
            End If

            Return res
        Catch ex As Exception
            genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "Error"
        End Try

    End Function

    ''' <summary>
    ''' Processes the rows ticked in the grid. It builds one acceptance DTO per checked row from
    ''' that row's hidden fields and the session user, sends the list to UpdateStudyStatus, and
    ''' reloads the grid after a successful save.
    ''' </summary>
    Protected Sub BTNprocess_ServerClick(sender As Object, e As EventArgs) Handles BTNprocess.ServerClick

        Dim genFn As New GenFunction
        Try
            Dim itemSelected As Boolean = False
            Dim radiologyorderacceptanceList As New List(Of RadiologyOrderAcceptanceDTO)
            Dim radioorderBll As New RadiologyBLL

            With RptResultEntryDetails
                ' Repeater items are scanned in display order. The chkSelect, hidBillSerial,
                ' hdnBmcCount, hidBMNO and hidPdcode controls are expected in every item template.
                For index = 0 To .Items.Count - 1
                    If (DirectCast(.Items(index).FindControl("chkSelect"), HtmlInputCheckBox).Checked = True) Then

                        Dim radiologyorderacceptance As New RadiologyOrderAcceptanceDTO
                        itemSelected = True

                        radiologyorderacceptance.BmcSlno = Trim(DirectCast(.Items(index).FindControl("hidBillSerial"), HtmlInputHidden).Value)
                        radiologyorderacceptance.BmcCnt = Trim(DirectCast(.Items(index).FindControl("hdnBmcCount"), HtmlInputHidden).Value)
                        radiologyorderacceptance.BMNo = Trim(DirectCast(.Items(index).FindControl("hidBMNO"), HtmlInputHidden).Value)
                        radiologyorderacceptance.pdcode = Trim(DirectCast(.Items(index).FindControl("hidPdcode"), HtmlInputHidden).Value)
                        radiologyorderacceptance.User = Trim(Session("UserCode"))
                        radiologyorderacceptanceList.Add(radiologyorderacceptance)
                    End If
                Next

            End With

            ' No update call is made when nothing is ticked. The user gets a warning instead.
            If (itemSelected = True) Then

                Dim saved As Boolean
                saved = radioorderBll.UpdateStudyStatus(radiologyorderacceptanceList)

                If (saved = True) Then

                    genFn.RunScript(Me, "ShowError('info', 'Data Saved successfully');", False)

                    ' The grid is refilled only after a successful save, so the processed rows
                    ' show their new status. After a failure the user's selections stay in place.
                    FillRepeater()

                Else
                    genFn.RunScript(Me, "ShowError('Warning', 'Failed to Process');", False)
                End If

            Else
                genFn.RunScript(Me, "ShowError('Warning', 'Select any item to Process');", False)
            End If
        Catch ex As Exception

            genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            genFn.RunScript(Me, "ShowError('Error', 'Failed to Process');", False)
        End Try
    End Sub


    ''' <summary>
    ''' Binds the category dropdown from GetProcedureCategory with code PC_CODE as value and
    ''' description PCC_DESC as text. On error it only logs, leaving the dropdown unbound.
    ''' </summary>
    Private Sub LoadCategory()
        Dim dt As DataTable
        Try
            Dim RadBLL As New RadiologyBLL()
            dt = RadBLL.GetProcedureCategory("R", "")
            CmbCategory.DataSource = dt
            CmbCategory.DataValueField = "PC_CODE"
            CmbCategory.DataTextField = "PCC_DESC"
            CmbCategory.DataBind()
            ' The placeholder is inserted after DataBind, since binding would otherwise replace
            ' it. Its value "0" is what FillRepeater treats as no category.
            CmbCategory.Items.Insert(0, New ListItem("--Category--", "0"))
        Catch ex As Exception
            Dim genFn As New GenFunction
            genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Autocomplete page method. For Type "Radiologist" it returns an HTML list of marked
    ''' radiologists matching sFilter, with each name clickable to call InsertRadiolgist with the
    ''' name and doctor code. An expired session or no matches returns a one-item message list, any
    ''' other Type returns "", and errors return "Error Happens".
    ''' </summary>
    <WebMethod()> _
    Public Shared Function LoadAjax(ByVal paramData As Dictionary(Of String, String)) As String
        Dim dt As DataTable
        Dim sb As New StringBuilder
        Try
            ' Len of a missing session value is 0, so an expired session returns the message list
            ' before any data is read.
            If Len(Web.HttpContext.Current.Session("UserCode")) <= 0 Then
                sb.AppendLine("<Ul>")
                sb.AppendLine("<li><a><span style='color:red'>Session Expired</span></a><li>")
                sb.AppendLine("</Ul>")
                Return sb.ToString
            End If

            Select Case paramData("Type")
                Case "Radiologist"
                    Dim RadiologyBLL As New RadiologyBLL
                    dt = RadiologyBLL.GetMarkedRadiologists(Web.HttpContext.Current.Session("UserCode"), Web.HttpContext.Current.Session("HoCode"), paramData("sFilter"))
                    If dt.Rows.Count > 0 Then
                        sb.AppendLine("<Ul>")
                        For Each dr As DataRow In dt.Rows
                            ' Matches of sFilter are wrapped in red spans, ignoring case and
                            ' escaping only dots. The span holds the filter text itself, so filter
                            ' "an" turns "Anand" into two red "an" spans followed by "d".
                            sb.AppendLine("<li><a href='javascript:void(0)' onclick=""javascript:InsertRadiolgist('" & dr("DOC_NAME") & "','" & dr("do_Code") & "');"">" & Regex.Replace(dr("DOC_NAME").ToString, paramData("sFilter").Replace(".", "\."), "<span style='color:red'>" + paramData("sFilter") + "</span>", RegexOptions.IgnoreCase) & "</a></li>")
                        Next
                        sb.AppendLine("</Ul>")
                    Else
                        sb.AppendLine("<Ul>")
                        sb.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        sb.AppendLine("</Ul>")
                    End If

            End Select
            Return sb.ToString
        Catch ex As Exception
            Dim genFn As New GenFunction
            genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "Error Happens"
        Finally

        End Try
    End Function

End Class
