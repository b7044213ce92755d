''' <summary>
''' Catalogues for the patient form, called by the page's script as JSON (ASP.NET AJAX).
''' Both answer [{idpuesto, nombre}].
''' </summary>
<WebService(Namespace:="http://tempuri.org/")>
<ScriptService()>
Public Class WSPuesto
    Inherits WebService

    ''' <summary>Every nationality; the page then selects id 2.</summary>
    <WebMethod()>
    Public Function NacionalidadDatos() As List(Of Dictionary(Of String, Object))
        Using bd As New BaseDatos()
            Return bd.Consultar("SELECT idnacionalidad AS idpuesto, nombre FROM nacionalidad ORDER BY idnacionalidad")
        End Using
    End Function

    ''' <summary>Occupations whose name contains what was typed (the autocomplete).</summary>
    <WebMethod()>
    Public Function ProfesionDatosFiltrado(ByVal nombre As String) As List(Of Dictionary(Of String, Object))
        Using bd As New BaseDatos()
            Return bd.Consultar("SELECT idprofesion AS idpuesto, nombre FROM profesion WHERE nombre LIKE '%' || @p0 || '%' ORDER BY nombre", nombre)
        End Using
    End Function

End Class
