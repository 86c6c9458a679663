Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>A radiology outlet's settings: "Y" or "N" each.</summary>
    Public Class RadiologyParameterDTO
        Public Property orderAcceptenceRequResultEntry As String
        Public Property ShowProcedure As String
    End Class

    ''' <summary>A study (bill line and procedure) to mark as performed, and who does it.</summary>
    Public Class RadiologyOrderAcceptanceDTO
        Public Property BmcSlno As String
        Public Property BmcCnt As String
        Public Property BMNo As String
        Public Property pdcode As String
        Public Property User As String
    End Class

    ''' <summary>A radiologist to assign to a study.</summary>
    Public Class AssignStudy
        Public Property DO_CODE As String
    End Class

End Namespace
