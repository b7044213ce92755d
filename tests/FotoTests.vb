''' <summary>The patient photo: the webcam's upload to subirfoto.aspx, then the actualizarfoto page method.</summary>
<Collection("Sitio")>
Public Class FotoTests
    ''' <summary>
    ''' This is the same shared site as in the other classes of the collection.
    ''' </summary>
    Private ReadOnly sitio As Sitio

    Public Sub New(ByVal sitio As Sitio)
        Me.sitio = sitio
    End Sub

    ''' <summary>A browser's session: keeps the cookies the site sets.</summary>
    Private Class ClienteConSesion
        Inherits WebClient
        ''' <summary>
        ''' Each client keeps one container, so cookies the site sets when answering the upload are
        ''' sent back with the later actualizarfoto call. That link is how the page method finds the
        ''' pending photo.
        ''' </summary>
        Private ReadOnly galletas As New CookieContainer()

        Protected Overrides Function GetWebRequest(ByVal direccion As Uri) As WebRequest
            Dim peticion = CType(MyBase.GetWebRequest(direccion), HttpWebRequest)
            peticion.CookieContainer = galletas
            Return peticion
        End Function
    End Class

    Private Function Ficha(ByVal id As Integer) As String
        Return sitio.Obtener("/privado/" & sitio.Llamar("/WSConsultamedica.asmx/fichaPaciente", "{'idPaciente':" & id & "}"))
    End Function

    <Fact>
    Public Sub Foto_LaSubidaDeLaCamaraQuedaEnLaFicha()
        Dim id As Integer = PacienteTests.Guardar(sitio, "Fotografiada", "Camara")("idpaciente")
        Dim jpeg As Byte() = {&HFF, &HD8, &HFF, &HE0, 1, 2, 3, &HFF, &HD9}
        Using cliente As New ClienteConSesion()
            cliente.Headers(HttpRequestHeader.ContentType) = "image/jpeg"
            ' The webcam's raw bytes are sent as the body. Nothing is recorded for the patient
            ' until actualizarfoto is called on the same client.
            cliente.UploadData(sitio.Url("/privado/subirfoto.aspx"), jpeg)
            Assert.Equal("Foto actualizada correctamente", sitio.Llamar("/privado/paciente.aspx/actualizarfoto", "{idpaciente: " & id & "}", cliente))
        End Using
        ' The card refers to the photo by a src starting "../". The captured rest is then
        ' requested under /privado/.
        Dim foto = Text.RegularExpressions.Regex.Match(Ficha(id), "<img src=""\.\./([^""]+)""").Groups(1).Value
        Using cliente As New WebClient()
            ' The server must serve back exactly the uploaded bytes.
            Assert.Equal(jpeg, cliente.DownloadData(sitio.Url("/privado/" & foto)))
        End Using
    End Sub

    <Fact>
    Public Sub Foto_SinSubidaPendienteEsErrorYNoSeRegistra()
        Dim id As Integer = PacienteTests.Guardar(sitio, "Sinfoto", "Camara")("idpaciente")
        Using cliente As New ClienteConSesion()
            ' With no upload in this session, the page method answers with an HTTP error status.
            ' WebClient turns that into a WebException whose response body still carries the
            ' message.
            Dim fallo = Assert.Throws(Of WebException)(Function() sitio.Llamar("/privado/paciente.aspx/actualizarfoto", "{idpaciente: " & id & "}", cliente))
            Using lector As New IO.StreamReader(fallo.Response.GetResponseStream())
                Assert.Contains("No se ha cargado ninguna foto", lector.ReadToEnd())
            End Using
        End Using
        ' The failed call leaves the card without any image.
        Assert.DoesNotContain("<img", Ficha(id))
    End Sub
End Class
