Namespace Cylaza.Sysatro.CAS.Core

    Public Class LabResultBLL

        ''' <summary>The procedure groups (PG_CODE, PGC_DESC) of a module that the user has the right to see.</summary>
        Public Function GetProcedureGroups(moduleCode As String, userCode As String) As DataTable
            Return Db.Table("SELECT g.pg_code, g.pgc_desc FROM proc_groups g JOIN user_proc_groups u ON u.pg_code = g.pg_code " &
                            "WHERE g.module = @module AND u.us_code = @user ORDER BY g.pgc_desc", "module", moduleCode, "user", userCode)
        End Function

    End Class

End Namespace
