Namespace ASP
    ''' <summary>The site's application class, named by Global.asax. It adds nothing to HttpApplication.</summary>
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
