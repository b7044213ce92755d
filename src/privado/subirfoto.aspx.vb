''' <summary>
''' ~/privado/subirfoto.aspx, where the webcam POSTs the picture it took: a JPEG as the raw request
''' body. It is kept under App_Data/fotos as this session's pending photo, until the patient page's
''' actualizarfoto gives it to a patient.
''' </summary>
Public Class privado_subirfoto
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    ''' <summary>Session key of the pending photo's file.</summary>
    Friend Const FotoPendiente As String = "fotoPendiente"

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Dim archivo = HostingEnvironment.MapPath("~/App_Data/fotos/" & Guid.NewGuid().ToString("N") & ".jpg")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(archivo))
        Using destino = IO.File.Create(archivo)
            Request.InputStream.CopyTo(destino)
        End Using
        If Session(FotoPendiente) IsNot Nothing Then IO.File.Delete(Session(FotoPendiente))
        Session(FotoPendiente) = archivo
    End Sub

End Class
