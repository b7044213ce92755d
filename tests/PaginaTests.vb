''' <summary>
''' Fetches the patient screen's HTML and checks that it shows the signed-in user, "doctor", inside
''' the usuario span, and that it carries the hidden hidpaciente field.
''' </summary>
<Collection("Sitio")>
Public Class PaginaTests
    Private ReadOnly sitio As Sitio

    Public Sub New(ByVal sitio As Sitio)
        Me.sitio = sitio
    End Sub

    <Fact>
    Public Sub AbrirPantalla_MuestraUsuarioConectadoYCampoPaciente()
        Dim html = sitio.Obtener("/privado/paciente.aspx")
        Assert.Contains("Usuario Conectado: <span id=""usuario""", html)
        Assert.Matches("<span id=""usuario""[^>]*>doctor</span>", html)
        Assert.Matches("<input name=""hidpaciente"" id=""hidpaciente"" type=""hidden""", html)
    End Sub
End Class
