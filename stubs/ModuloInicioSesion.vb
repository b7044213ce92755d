' STAND-IN for the clinic's sign-in service, which is not part of this screen. Every request is
' taken as signed in, by the user whose name is the "usuarioConectado" setting of web.config.
Public Class ModuloInicioSesion
    Implements IHttpModule

    Public Sub Init(ByVal app As HttpApplication) Implements IHttpModule.Init
        AddHandler app.AuthenticateRequest,
            Sub(sender, e) app.Context.User = New System.Security.Principal.GenericPrincipal(
                New System.Security.Principal.GenericIdentity(
                    System.Web.Configuration.WebConfigurationManager.AppSettings("usuarioConectado")), New String() {})
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub

End Class
