Namespace Cylaza.Sysatro.CAS.Core

    ''' <summary>Doctors' business class; the page makes one and calls none of its members.</summary>
    Public Class DoctorBLL
    End Class

End Namespace
