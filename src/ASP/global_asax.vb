Namespace ASP
    ''' <summary>
    ''' Adds no members, so the application runs on HttpApplication's default behaviour.
    ''' </summary>
    Public Class global_asax
        Inherits Global.System.Web.HttpApplication
    End Class
End Namespace
