''' <summary>
''' The patient register, called by the page's script as JSON (ASP.NET AJAX). A failure answers a
''' message that starts with "ERROR", which the script shows as a warning. Dates travel as
''' "dd/MM/yyyy" to the page and as "yyyyMMdd" from it.
''' </summary>
<WebService(Namespace:="http://tempuri.org/")>
<ScriptService()>
Public Class WSPaciente
    Inherits WebService

    ''' <summary>
    ''' Wraps a text as the single-row [{mensaje}] answer the script reads; callers may add keys to
    ''' that row, as PacienteGuardar does with idpaciente.
    ''' </summary>
    Private Shared Function Mensaje(ByVal texto As String) As List(Of Dictionary(Of String, Object))
        Return New List(Of Dictionary(Of String, Object)) From {New Dictionary(Of String, Object) From {{"mensaje", texto}}}
    End Function

    ''' <summary>A "yyyyMMdd" date from the page, as stored ("yyyy-MM-dd"); throws when unreadable.</summary>
    Friend Shared Function FechaDesdePagina(ByVal fecha As String) As String
        ' Only exactly eight digits forming a real date pass; anything else throws
        ' FormatException, so callers refuse the save. The stored "yyyy-MM-dd" form is what the
        ' strftime calls in the queries read back as "dd/MM/yyyy".
        Return Date.ParseExact(fecha, "yyyyMMdd", CultureInfo.InvariantCulture).ToString("yyyy-MM-dd")
    End Function

    ''' <summary>Today, "dd/MM/yyyy".</summary>
    <WebMethod()>
    Public Function FechaActual() As String
        ' InvariantCulture keeps "/" as the separator; without it, "/" in a format string becomes
        ' the current culture's date separator.
        Return Date.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The default return date: one month after today, "dd/MM/yyyy".</summary>
    <WebMethod()>
    Public Function proximaConsulta() As String
        ' AddMonths keeps the day when it exists, and otherwise falls back to the last day of the
        ' next month, so the 31st followed by a 30-day month gives the 30th.
        Return Date.Today.AddMonths(1).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The iddoctor values are what PacienteGuardarCita takes.
    ''' </summary>
    <WebMethod()>
    Public Function MedicoDatos() As List(Of Dictionary(Of String, Object))
        Using bd As New BaseDatos()
            Return bd.Consultar("SELECT iddoctor, nombre FROM doctor ORDER BY nombre")
        End Using
    End Function

    ''' <summary>Registers a patient; answers [{mensaje, idpaciente}].</summary>
    <WebMethod()>
    Public Function PacienteGuardar(ByVal nombre As String, ByVal apellido As String, ByVal estado As String, ByVal direccion As String,
                                    ByVal telefono As String, ByVal edad As String, ByVal fechanacimiento As String, ByVal ocupacion As String,
                                    ByVal nacionalidad As String, ByVal datosextras As String, ByVal correo As String, ByVal nhijos As String,
                                    ByVal operaciones As String, ByVal recomendado As String, ByVal genero As String, ByVal foto As String,
                                    ByVal idempresa As String, ByVal alergias As String) As List(Of Dictionary(Of String, Object))
        ' The success answer is made before the attempt, so the id can be added to it once the
        ' insert is done.
        Dim respuesta = Mensaje("Paciente creado correctamente")
        Try
            Using bd As New BaseDatos()
                ' Parameters follow the argument order, @p0 to @p17. nacionalidad goes into
                ' idnacionalidad, so it must be an id such as NacionalidadDatos' idpuesto. An
                ' unreadable birth date throws here, before anything is inserted, and
                ' fechacreacion comes from the database's local clock.
                bd.Ejecutar("INSERT INTO paciente (nombre, apellido, estado, direccion, telefono, edad, fechanacimiento, ocupacion, idnacionalidad, " &
                            "datosextras, correo, nhijos, operaciones, recomendado, genero, foto, idempresa, alergias, fechacreacion) " &
                            "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, datetime('now', 'localtime'))",
                            nombre, apellido, estado, direccion, telefono, edad, FechaDesdePagina(fechanacimiento), ocupacion, nacionalidad,
                            datosextras, correo, nhijos, operaciones, recomendado, genero, foto, idempresa, alergias)
                ' last_insert_rowid is kept per connection, and this is the same connection that
                ' just inserted, so it is this patient's id.
                respuesta(0)("idpaciente") = bd.UltimoId()
            End Using
        Catch ex As Exception
            respuesta = Mensaje("ERROR al guardar el paciente: " & ex.Message)
            ' The failure answer still carries an idpaciente key, empty, so the page finds the
            ' same fields either way.
            respuesta(0)("idpaciente") = ""
        End Try
        Return respuesta
    End Function

    ''' <summary>tipoBusqueda 1 finds by code, 2 by first names, 3 by surnames; answers [{idpaciente, nombre}].</summary>
    <WebMethod()>
    Public Function PacienteBuscarAutocomplete(ByVal busquedapaciente As String, ByVal tipoBusqueda As String) As List(Of Dictionary(Of String, Object))
        Dim condicion As String
        ' Only fixed condition texts are put into the SQL; the search text always goes as @p0.
        Select Case tipoBusqueda
            ' SQLite's CAST reads leading digits, so "12" finds patient 12, while text without
            ' digits casts to 0.
            Case "1" : condicion = "idpaciente = CAST(@p0 AS INTEGER)"
            Case "2" : condicion = "nombre LIKE '%' || @p0 || '%'"
            Case "3" : condicion = "apellido LIKE '%' || @p0 || '%'"
            ' An unknown search type answers an empty list without opening the database.
            Case Else : Return New List(Of Dictionary(Of String, Object))
        End Select
        Using bd As New BaseDatos()
            ' In ORDER BY, SQLite takes "nombre" as the output alias, so the results sort by the
            ' full name, then by surname. The input is trimmed first, so " 12 " searches for 12.
            Return bd.Consultar("SELECT idpaciente, nombre || ' ' || apellido AS nombre FROM paciente WHERE " & condicion &
                                " ORDER BY nombre, apellido LIMIT 20", busquedapaciente.Trim())
        End Using
    End Function

    ''' <summary>One patient's data for the form; an unknown patient gives no row.</summary>
    <WebMethod()>
    Public Function PacienteBuscar(ByVal idpaciente As String) As List(Of Dictionary(Of String, Object))
        Using bd As New BaseDatos()
            ' idnacionalidad is renamed nacionalidad to match the form's field. An unknown id
            ' answers an empty list rather than an error.
            Return bd.Consultar("SELECT nombre, apellido, strftime('%d/%m/%Y', fechanacimiento) AS fechanacimiento, idnacionalidad AS nacionalidad, " &
                                "ocupacion, direccion, telefono, correo, nhijos, operaciones, alergias, datosextras, genero, recomendado, estado " &
                                "FROM paciente WHERE idpaciente = @p0", idpaciente)
        End Using
    End Function

    ''' <summary>Saves the form over a patient (allergies are not sent, and stay); answers [{mensaje}].</summary>
    <WebMethod()>
    Public Function PacienteActualizar(ByVal idpaciente As String, ByVal nombre As String, ByVal apellido As String, ByVal estado As String,
                                       ByVal direccion As String, ByVal telefono As String, ByVal edad As String, ByVal fechanacimiento As String,
                                       ByVal ocupacion As String, ByVal nacionalidad As String, ByVal datosextras As String, ByVal correo As String,
                                       ByVal nhijos As String, ByVal operaciones As String, ByVal recomendado As String, ByVal genero As String,
                                       ByVal foto As String, ByVal idempresa As String) As List(Of Dictionary(Of String, Object))
        Try
            Using bd As New BaseDatos()
                ' foto and alergias are not in SET, so they keep their stored values. Because foto
                ' is not passed, idempresa is @p16. A changed count of 0 means no patient has this
                ' id.
                If bd.Ejecutar("UPDATE paciente SET nombre = @p1, apellido = @p2, estado = @p3, direccion = @p4, telefono = @p5, edad = @p6, " &
                               "fechanacimiento = @p7, ocupacion = @p8, idnacionalidad = @p9, datosextras = @p10, correo = @p11, nhijos = @p12, " &
                               "operaciones = @p13, recomendado = @p14, genero = @p15, idempresa = @p16 WHERE idpaciente = @p0",
                               idpaciente, nombre, apellido, estado, direccion, telefono, edad, FechaDesdePagina(fechanacimiento), ocupacion,
                               nacionalidad, datosextras, correo, nhijos, operaciones, recomendado, genero, idempresa) = 0 Then
                    ' Returning inside Using still disposes the connection.
                    Return Mensaje("ERROR: no existe el paciente " & idpaciente)
                End If
            End Using
            Return Mensaje("Paciente actualizado correctamente")
        Catch ex As Exception
            Return Mensaje("ERROR al actualizar el paciente: " & ex.Message)
        End Try
    End Function

    ''' <summary>Deletes a patient with its appointments and prescriptions.</summary>
    <WebMethod()>
    Public Function PacienteEliminar(ByVal idpaciente As String) As String
        Try
            Using bd As New BaseDatos()
                ' Rows that depend on the patient are handled by the schema's foreign keys, which
                ' BaseDatos turns on for each connection; a constraint that refuses the delete
                ' throws and is answered as ERROR.
                If bd.Ejecutar("DELETE FROM paciente WHERE idpaciente = @p0", idpaciente) = 0 Then Return "ERROR: no existe el paciente " & idpaciente
            End Using
            Return "Paciente eliminado correctamente"
        Catch ex As Exception
            Return "ERROR al eliminar el paciente: " & ex.Message
        End Try
    End Function

    ''' <summary>An appointment today with the chosen doctor; the patient then waits for a consultation.</summary>
    <WebMethod()>
    Public Function PacienteGuardarCita(ByVal idpaciente As String, ByVal iddoctor As String) As List(Of Dictionary(Of String, Object))
        Try
            Using bd As New BaseDatos()
                ' The appointment gets only today's date, and fechareceta stays NULL, which puts
                ' the patient on ConsultaCreaPacientesTodos' waiting list. Each call adds another
                ' appointment.
                bd.Ejecutar("INSERT INTO consulta (idpaciente, iddoctor, fecha) VALUES (@p0, @p1, date('now', 'localtime'))", idpaciente, iddoctor)
            End Using
            Return Mensaje("Cita creada correctamente")
        Catch ex As Exception
            Return Mensaje("ERROR al crear la cita: " & ex.Message)
        End Try
    End Function

    ''' <summary>The last patient registered and the last prescription saved, as one object.</summary>
    <WebMethod()>
    Public Function mostrarUltimosDatosActualizados() As Dictionary(Of String, Object)
        ' Every key starts as "", so the page gets all fields even when there are no patients or
        ' no prescriptions yet.
        Dim datos As New Dictionary(Of String, Object)
        For Each campo In {"codigopaciente", "nombrepaciente", "apellidopaciente", "direccionpaciente", "fechacreacionpaciente",
                           "codigopacientereceta", "nombrepacientereceta", "apellidopacientereceta", "direccionpacientereceta", "codigoreceta", "fechareceta"}
            datos(campo) = ""
        Next
        Using bd As New BaseDatos()
            ' Each query gives at most one row with its own set of keys, so concatenating them
            ' fills both halves of one object. The newest patient is the highest id; the newest
            ' prescription is the latest fechareceta, whose "yyyy-MM-dd HH:MM:SS" text sorts by
            ' time, with the higher idconsulta breaking ties.
            For Each fila In bd.Consultar("SELECT idpaciente AS codigopaciente, nombre AS nombrepaciente, apellido AS apellidopaciente, " &
                                          "direccion AS direccionpaciente, strftime('%d/%m/%Y %H:%M', fechacreacion) AS fechacreacionpaciente " &
                                          "FROM paciente ORDER BY idpaciente DESC LIMIT 1").Concat(
                                      bd.Consultar("SELECT p.idpaciente AS codigopacientereceta, p.nombre AS nombrepacientereceta, " &
                                          "p.apellido AS apellidopacientereceta, p.direccion AS direccionpacientereceta, c.idconsulta AS codigoreceta, " &
                                          "strftime('%d/%m/%Y %H:%M', c.fechareceta) AS fechareceta FROM consulta c JOIN paciente p ON p.idpaciente = c.idpaciente " &
                                          "WHERE c.fechareceta IS NOT NULL ORDER BY c.fechareceta DESC, c.idconsulta DESC LIMIT 1"))
                For Each campo In fila
                    datos(campo.Key) = campo.Value
                Next
            Next
        End Using
        ' A missing row leaves its keys as "".
        Return datos
    End Function

End Class
