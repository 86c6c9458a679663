Namespace ASP

    ''' <summary>The site's application class, which the page's designer file names.</summary>
    Public Class global_asax
        Inherits HttpApplication
    End Class

End Namespace
