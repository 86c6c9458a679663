Imports Cylaza.Sysatro.CAS.Domain

Namespace Cylaza.Sysatro.CAS.Core

    Public Class RadiologyBLL

        Private Const StudyKey As String = "bmc_slno = @slno AND bmc_cnt = @cnt AND pd_code = @pd"

        ''' <summary>The hospital's radiology outlet.</summary>
        Public Function GetRadiooutlet(hoCode As String) As String
            Return CStr(Db.Value("SELECT ou_code FROM outlets WHERE ho_code = @ho AND ou_type = 'R' ORDER BY ou_code LIMIT 1", "ho", hoCode))
        End Function

        ''' <summary>How many days back the radiology worklist starts by default.</summary>
        Public Function GetRADBackdaysParameter(hoCode As String) As Integer
            Return CInt(Db.Value("SELECT rad_back_days FROM hospitals WHERE ho_code = @ho", "ho", hoCode))
        End Function

        ''' <summary>The procedure categories (PC_CODE, PCC_DESC) of a type whose names hold the filter.</summary>
        Public Function GetProcedureCategory(categoryType As String, filter As String) As DataTable
            Return Db.Table("SELECT pc_code, pcc_desc FROM proc_categories WHERE pc_type = @type AND pcc_desc ILIKE '%' || @filter || '%' ORDER BY pcc_desc",
                            "type", categoryType, "filter", filter)
        End Function

        Public Function GetRadiologyParameterSettings(hoCode As String, outletCode As String) As RadiologyParameterDTO
            Dim dt = Db.Table("SELECT order_accept_req, show_procedure FROM outlets WHERE ho_code = @ho AND ou_code = @ou", "ho", hoCode, "ou", outletCode)
            Return New RadiologyParameterDTO With {.orderAcceptenceRequResultEntry = dt.Rows(0)("order_accept_req"), .ShowProcedure = dt.Rows(0)("show_procedure")}
        End Function

        ''' <summary>The studies in a status at an outlet, of the procedure groups given as 'G1','G2', billed from the first day through the whole last day.
        ''' A bill number narrows them to that bill; where order acceptance is required only accepted studies (with a work order) are listed;
        ''' the procedure's description is given only where the outlet shows it; with assigned "Y" and a radiologist, only the studies assigned to him.</summary>
        Public Function GetResultEntryDetails(status As String, outletCode As String, groupCodes As String, fromDate As DateTime, toDate As DateTime,
                                              billNo As String, orderAcceptance As String, showProcedure As String, assigned As String,
                                              category As String, radiologist As String) As DataTable
            Dim groups = groupCodes.Split(","c).Select(Function(g) g.Trim().Trim("'"c)).Where(Function(g) g <> "").ToArray()
            Return Db.Table(
                "SELECT p.pt_no, p.ptc_name, p.ptc_pttype, l.bdc_radorderno, b.bm_no, b.bmd_date, d.pdc_desc, d.pd_code, " &
                "CASE WHEN @showproc = 'Y' THEN d.prodesc END AS prodesc, d.techinstns, l.remarks, b.billing_remark AS billingremark, " &
                "l.bmc_priority AS priority, l.bmc_priority, l.bmc_slno, l.bmc_cnt, b.bmc_er, b.bmc_ipopind, b.bmc_cacr, " &
                "(SELECT string_agg(r.doc_name, ', ' ORDER BY r.doc_name) FROM study_assignments a JOIN radiologists r ON r.do_code = a.do_code " &
                " WHERE a.bmc_slno = l.bmc_slno AND a.bmc_cnt = l.bmc_cnt AND a.pd_code = l.pd_code) AS raddoctor " &
                "FROM bill_lines l JOIN bills b ON b.bmc_slno = l.bmc_slno JOIN patients p ON p.pt_no = b.pt_no JOIN procedures d ON d.pd_code = l.pd_code " &
                "WHERE l.status = @status AND l.ou_code = @outlet AND d.pg_code = ANY(@groups) " &
                "AND b.bmd_date >= @from AND b.bmd_date < CAST(@to AS date) + 1 AND (@billno = '' OR b.bm_no = @billno) " &
                "AND (@orderacc <> 'Y' OR l.bdc_radorderno IS NOT NULL) AND (@category = '' OR d.pc_code = @category) " &
                "AND (@assigned <> 'Y' OR @radiologist = '' OR EXISTS (SELECT 1 FROM study_assignments a " &
                " WHERE a.bmc_slno = l.bmc_slno AND a.bmc_cnt = l.bmc_cnt AND a.pd_code = l.pd_code AND a.do_code = @radiologist)) " &
                "ORDER BY b.bmd_date DESC, b.bm_no, d.pd_code",
                "showproc", showProcedure, "status", status, "outlet", outletCode, "groups", groups, "from", fromDate.Date, "to", toDate.Date,
                "billno", billNo, "orderacc", orderAcceptance, "category", category, "assigned", assigned, "radiologist", radiologist)
        End Function

        ''' <summary>Records every study of the list as performed by its user, now, all or none; False when one of them is not an ordered study.</summary>
        Public Function UpdateStudyStatus(studies As List(Of RadiologyOrderAcceptanceDTO)) As Boolean
            Using con = Db.Open(), tran = con.BeginTransaction()
                For Each study In studies
                    Dim cmd = Db.Command(con, "UPDATE bill_lines SET status = 'Performed', performed_by = @user, performed_at = now() " &
                                         "WHERE " & StudyKey & " AND status = 'Ordered' AND bmc_slno = (SELECT bmc_slno FROM bills WHERE bm_no = @bmno)",
                                         "user", study.User, "slno", CInt(study.BmcSlno), "cnt", CInt(study.BmcCnt), "pd", study.pdcode, "bmno", study.BMNo)
                    If cmd.ExecuteNonQuery() <> 1 Then
                        tran.Rollback()
                        Return False
                    End If
                Next
                tran.Commit()
                Return True
            End Using
        End Function

        ''' <summary>The hospital's radiologists (DOC_NAME, DO_CODE) whose names hold the filter.</summary>
        Public Function GetMarkedRadiologists(userCode As String, hoCode As String, filter As String) As DataTable
            Return Db.Table("SELECT do_code, doc_name FROM radiologists WHERE ho_code = @ho AND doc_name ILIKE '%' || @filter || '%' ORDER BY doc_name",
                            "ho", hoCode, "filter", filter)
        End Function

        ''' <summary>The radiologist's assignment to the study, if there is one.</summary>
        Public Function GetAssignStudy(bmcslno As String, bmccnt As String, pdcode As String, docode As String) As DataTable
            Return Db.Table("SELECT * FROM study_assignments WHERE " & StudyKey & " AND do_code = @do",
                            "slno", CInt(bmcslno), "cnt", CInt(bmccnt), "pd", pdcode, "do", docode)
        End Function

        ''' <summary>Makes the radiologists of the list exactly those assigned to the study: True when stored, False when a radiologist is unknown, a message when there is no such study.</summary>
        Public Function AssignStudy(radiologists As List(Of AssignStudy), docode As String, bmcslno As String, bmccnt As String, pdcode As String) As Object
            Using con = Db.Open(), tran = con.BeginTransaction()
                Dim key As Object() = {"slno", CInt(bmcslno), "cnt", CInt(bmccnt), "pd", pdcode}
                If CInt(Db.Command(con, "SELECT count(*) FROM bill_lines WHERE " & StudyKey, key).ExecuteScalar()) = 0 Then Return "Study not found"
                Db.Command(con, "DELETE FROM study_assignments WHERE " & StudyKey, key).ExecuteNonQuery()
                Try
                    For Each radiologist In radiologists
                        Db.Command(con, "INSERT INTO study_assignments (bmc_slno, bmc_cnt, pd_code, do_code) VALUES (@slno, @cnt, @pd, @do)",
                                   key.Concat({"do", radiologist.DO_CODE}).ToArray()).ExecuteNonQuery()
                    Next
                Catch ex As PostgresException
                    Return False
                End Try
                tran.Commit()
                Return True
            End Using
        End Function

    End Class

End Namespace
