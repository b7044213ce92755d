''' <summary>
''' One connection to the clinic's SQLite database (Mono.Data.Sqlite). The file is the
''' "baseDatos" setting of web.config; on first use it is made from App_Data/esquema.sql.
''' Values always go in as parameters: @p0, @p1, ... in the order they are given.
''' </summary>
Public Class BaseDatos
    Implements IDisposable

    Private Shared ReadOnly creando As New Object()
    Private ReadOnly conexion As SqliteConnection

    Public Sub New()
        Dim archivo = HostingEnvironment.MapPath(WebConfigurationManager.AppSettings("baseDatos"))
        SyncLock creando
            If Not IO.File.Exists(archivo) Then
                ' Built aside and then moved, so a failed first run leaves no half-made database.
                Dim nuevo = archivo & ".nuevo"
                IO.File.Delete(nuevo)
                Using inicial As New SqliteConnection("Data Source=" & nuevo)
                    inicial.Open()
                    Using comando As New SqliteCommand(IO.File.ReadAllText(HostingEnvironment.MapPath("~/App_Data/esquema.sql")), inicial)
                        comando.ExecuteNonQuery()
                    End Using
                End Using
                IO.File.Move(nuevo, archivo)
            End If
        End SyncLock
        conexion = New SqliteConnection("Data Source=" & archivo & ";Default Timeout=30")
        conexion.Open()
        Ejecutar("PRAGMA foreign_keys = ON")
    End Sub

    Private Function Comando(ByVal sql As String, ByVal valores() As Object) As SqliteCommand
        Dim resultado As New SqliteCommand(sql, conexion)
        For i = 0 To valores.Length - 1
            resultado.Parameters.AddWithValue("@p" & i, valores(i))
        Next
        Return resultado
    End Function

    ''' <summary>The rows of a query, each a column-name-to-value map (ready to be sent as JSON).</summary>
    Public Function Consultar(ByVal sql As String, ByVal ParamArray valores() As Object) As List(Of Dictionary(Of String, Object))
        Dim filas As New List(Of Dictionary(Of String, Object))
        Using c = Comando(sql, valores), lector = c.ExecuteReader()
            While lector.Read()
                Dim fila As New Dictionary(Of String, Object)
                For i = 0 To lector.FieldCount - 1
                    fila(lector.GetName(i)) = If(lector.IsDBNull(i), Nothing, lector.GetValue(i))
                Next
                filas.Add(fila)
            End While
        End Using
        Return filas
    End Function

    ''' <summary>Runs a statement; gives the number of rows it changed.</summary>
    Public Function Ejecutar(ByVal sql As String, ByVal ParamArray valores() As Object) As Integer
        Using c = Comando(sql, valores)
            Return c.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Id of the row the last INSERT on this connection added.</summary>
    Public Function UltimoId() As Long
        Using c = Comando("SELECT last_insert_rowid()", New Object() {})
            Return CLng(c.ExecuteScalar())
        End Using
    End Function

    Public Function IniciarTransaccion() As SqliteTransaction
        Return conexion.BeginTransaction()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        conexion.Dispose()
    End Sub

End Class
