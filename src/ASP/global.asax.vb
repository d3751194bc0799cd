Namespace ASP
    ''' <summary>
    ''' The site's HttpApplication, the class that ASP.NET's precompiler makes from global.asax. The
    ''' host creates it from bin/App_global.asax.compiled.
    ''' </summary>
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
