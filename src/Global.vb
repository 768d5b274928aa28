Namespace ASP
    ' The site's application class, which the page's ApplicationInstance names; Global.asax points the host at it.
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
