Namespace ASP
    ''' <summary>
    ''' Application class for the site, with no members of its own.
    ''' </summary>
    Public Class GlobalParam
        Inherits System.Web.HttpApplication
    End Class
End Namespace
