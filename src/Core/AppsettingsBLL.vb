Namespace Cylaza.Sysatro.CAS.Core

    Public Class AppsettingsBLL

        ''' <summary>Whether the setting SysatroPACSEnabled in web.config is true.</summary>
        Public Function IsSysatroPACSEnabled() As Boolean
            Return String.Equals(ConfigurationManager.AppSettings("SysatroPACSEnabled"), "true", StringComparison.OrdinalIgnoreCase)
        End Function

    End Class

End Namespace
