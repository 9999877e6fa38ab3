' The site's application class: the page's designer names it and Global.asax starts it.
Namespace ASP
    Public Class global_asax
        Inherits HttpApplication
    End Class
End Namespace
