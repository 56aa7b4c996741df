''' <summary>
''' Stores web form submissions in PostgreSQL. Each public method passes a fixed column list and its
''' arguments, in the same order, to Inserta, which builds one parameterized INSERT. The connection
''' string is read once, in the constructor, from the SENDMX entry of connectionStrings, and each
''' insert opens and closes its own connection.
''' </summary>
Public Class CorreoDAO

    Dim _strConexion As String

    Public Sub New()
        _strConexion = ConfigurationManager.ConnectionStrings("SENDMX").ConnectionString
    End Sub

    Public Sub RegistraDatos(ByVal nombre As String, ByVal email As String, ByVal asunto As String, ByVal paginaOrigen As String, ByVal comentarios As String, ByVal acepto As String)
        ' Inserta pairs values with columns by position, so paginaOrigen lands in pagina_origen
        ' because both are fourth.
        Inserta("contacto", "nombre, email, asunto, pagina_origen, comentarios, acepto", nombre, email, asunto, paginaOrigen, comentarios, acepto)
    End Sub

    Public Sub RegistraComunidadMedica(ByVal nombre As String, ByVal apellidoPaterno As String, ByVal apellidoMaterno As String, ByVal especialidad As String, ByVal cedula As String, ByVal cedulaEsp As String, ByVal cedulaSubesp As String, ByVal domicilioTipo As String, ByVal direccion As String, ByVal colonia As String, ByVal cPostal As String, ByVal ciudad As String, ByVal estado As String, ByVal pais As String, ByVal telefono As String, ByVal fax As String, ByVal email As String, ByVal recibirInformacion As String)
        ' Eighteen columns and eighteen values. A new field must go at the same position in both
        ' lists.
        Inserta("comunidad_medica", "nombre, apellido_paterno, apellido_materno, especialidad, cedula, cedula_esp, cedula_subesp, domicilio_tipo, direccion, colonia, cpostal, ciudad, estado, pais, telefono, fax, email, recibir_informacion", nombre, apellidoPaterno, apellidoMaterno, especialidad, cedula, cedulaEsp, cedulaSubesp, domicilioTipo, direccion, colonia, cPostal, ciudad, estado, pais, telefono, fax, email, recibirInformacion)
    End Sub

    'Guarda un renglon con los valores como parametros; la fecha la pone la base de datos
    Private Sub Inserta(ByVal tabla As String, ByVal columnas As String, ByVal ParamArray valores() As String)
        Using ObjConexion As NpgsqlConnection = New NpgsqlConnection(_strConexion), ObjComando As NpgsqlCommand = New NpgsqlCommand()
            ' Parameter names are generated as @p0, @p1 and so on. With three values the VALUES
            ' clause becomes (@p0, @p1, @p2).
            Dim parametros(valores.Length - 1) As String

            For i As Integer = 0 To valores.Length - 1
                parametros(i) = "@p" & i
                ObjComando.Parameters.AddWithValue(parametros(i), valores(i))
            Next

            ' Only the values travel as parameters. The table and column names are concatenated
            ' into the SQL text, and here they come from the fixed strings in this class.
            ObjComando.CommandText = "INSERT INTO " & tabla & " (" & columnas & ") VALUES (" & String.Join(", ", parametros) & ")"
            ObjComando.Connection = ObjConexion
            ' The connection opens only after the command is fully built. Any database error
            ' propagates to the caller after the Using block disposes both objects.
            ObjConexion.Open()
            ObjComando.ExecuteNonQuery()
        End Using
    End Sub

End Class
