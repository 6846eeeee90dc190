' The portal's application class: ApplicationInstance in importad.aspx.designer.vb casts the
' request's application to it, and bin/App_global.asax.compiled tells the host to use it.
Namespace ASP
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
