''' <summary>
''' Code file of ~/privado/paciente.aspx. The compiled page ASP.privado_paciente_aspx inherits this
''' class and assigns the two fields below while it builds its control tree.
''' </summary>
Partial Public Class privado_paciente
    Inherits System.Web.UI.Page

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

End Class
