''' <summary>
''' Code file of ~/privado/paciente.aspx. The compiled page ASP.privado_paciente_aspx inherits this
''' class and assigns the two fields below while it builds its control tree.
''' </summary>
Partial Public Class privado_paciente
    Inherits System.Web.UI.Page
    ' Session state, as a page has by default: the actualizarfoto page method reads this session's
    ' pending photo.
    Implements IRequiresSessionState

    ''' <summary>
    ''' Label in the header bar, after "Usuario Conectado: ". The script sends its text as the user.
    ''' </summary>
    Protected WithEvents usuario As Label

    ''' <summary>
    ''' Hidden field with the chosen patient's id; the script reads and writes it by id.
    ''' </summary>
    Protected WithEvents hidpaciente As HtmlInputHidden

    ''' <summary>
    ''' Attached with Handles, because the page reports SupportAutoEvents = False: shows the
    ''' signed-in user's name in the header bar.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        usuario.Text = User.Identity.Name
    End Sub

    ''' <summary>
    ''' Page method "paciente.aspx/actualizarfoto": the photo this session uploaded through
    ''' subirfoto.aspx becomes the patient's photo, ~/privado/fotos/paciente-{id}.jpg. With no photo
    ''' pending, or an unknown patient, it fails and nothing is recorded.
    ''' </summary>
    <WebMethod(EnableSession:=True)>
    Public Shared Function actualizarfoto(ByVal idpaciente As Integer) As String
        Dim sesion = HttpContext.Current.Session
        Dim pendiente As String = sesion(privado_subirfoto.FotoPendiente)
        If pendiente Is Nothing OrElse Not IO.File.Exists(pendiente) Then Throw New InvalidOperationException("No se ha cargado ninguna foto")
        Dim foto = "fotos/paciente-" & idpaciente & ".jpg"
        Using bd As New BaseDatos()
            If bd.Ejecutar("UPDATE paciente SET foto = @p1 WHERE idpaciente = @p0", idpaciente, foto) = 0 Then
                Throw New InvalidOperationException("No existe el paciente " & idpaciente)
            End If
        End Using
        Dim destino = HostingEnvironment.MapPath("~/privado/" & foto)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(destino))
        IO.File.Copy(pendiente, destino, True)
        IO.File.Delete(pendiente)
        sesion.Remove(privado_subirfoto.FotoPendiente)
        Return "Foto actualizada correctamente"
    End Function

End Class
