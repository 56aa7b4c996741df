'Pruebas del sitio iniciado con start.sh: envian formularios a sendmx.aspx y revisan la redireccion, el correo recibido y el renglon guardado
Public Class SendmxTests

    ''' <summary>
    ''' Four levels above the test binaries' folder is taken as the repository root. The mail drop
    ''' folder and the site's log file are located relative to it.
    ''' </summary>
    Shared ReadOnly Raiz As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", ".."))
    Shared ReadOnly Buzon As String = Path.Combine(Raiz, "var", "correo", "new")
    Shared ReadOnly Bitacora As String = Path.Combine(Raiz, "src", "App_Data", "Servicio_de_envio_de_correo.log")
    ''' <summary>
    ''' Redirects are not followed, so each post returns the 302 itself and its Location header can
    ''' be checked.
    ''' </summary>
    Shared ReadOnly Cliente As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False})

    'Envia los campos (nombre, valor, ...) y regresa la redireccion y los correos que llegaron, con su cuerpo decodificado
    Private Shared Function Envia(ParamArray campos() As String) As (Destino As String, Correos As List(Of String))
        ' The mailbox contents are recorded before posting, so only files added during this post
        ' count as its mail.
        Dim antes = Directory.GetFiles(Buzon)
        Dim pares As New List(Of KeyValuePair(Of String, String))
        ' campos must hold name and value pairs. For example, ("a", "1", "b", "2") posts two form
        ' fields.
        For i = 0 To campos.Length - 1 Step 2
            pares.Add(New KeyValuePair(Of String, String)(campos(i), campos(i + 1)))
        Next
        Dim respuesta = Cliente.PostAsync("http://127.0.0.1:8080/sendmx.aspx", New FormUrlEncodedContent(pares)).Result
        ' Any status other than 302 Found fails the test before any mail is read.
        Assert.Equal(HttpStatusCode.Found, respuesta.StatusCode)

        Dim correos As New List(Of String)
        For Each archivo In Directory.GetFiles(Buzon).Except(antes)
            ' Each mail file is split at its first blank line. The headers are kept as text, and
            ' the body is Base64-decoded as UTF-8, so assertions can match both.
            Dim partes = File.ReadAllText(archivo).Split(vbLf & vbLf, 2)
            correos.Add(partes(0) & vbLf & Text.Encoding.UTF8.GetString(Convert.FromBase64String(partes(1))))
        Next
        Return (respuesta.Headers.Location.ToString(), correos)
    End Function

    Private Shared Function Fila(consulta As String, valor As String) As String()
        Using conexion As New NpgsqlConnection("Host=127.0.0.1;Database=sendmx;Username=sendmx;Password=sendmx"), comando As New NpgsqlCommand(consulta, conexion)
            conexion.Open()
            comando.Parameters.AddWithValue("v", valor)
            Using lector = comando.ExecuteReader()
                Assert.True(lector.Read(), "no row for " & valor)
                Dim valores(lector.FieldCount - 1) As String
                For i = 0 To valores.Length - 1
                    valores(i) = lector.GetString(i)
                Next
                Assert.False(lector.Read(), "more than one row for " & valor)
                Return valores
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Rows are found by asunto, and each caller makes the subject unique by appending a fresh
    ''' GUID.
    ''' </summary>
    Private Shared Function Contacto(asunto As String) As String()
        Return Fila("SELECT nombre, email, asunto, pagina_origen, comentarios, acepto FROM contacto WHERE asunto = @v", asunto)
    End Function

    <Fact>
    Public Sub Contact_form_mails_the_sites_people_and_stores_the_row()
        ' A GUID without hyphens marks this submission, so its mail subject and stored row can be
        ' told apart from other runs.
        Dim marca = Guid.NewGuid().ToString("N")
        Dim r = Envia("hdn_sitio", "1", "hdn_asunto", marca, "txt_nombre", "Ana Ruiz", "txt_email", "ana@correo.example", "txt_comentarios", "Quiero informes", "txt_ciudad", "Puebla", "txt_tel", "5551234", "txt_Acepto", "SI")

        Assert.Equal("http://www.noticias-salud.example/gracias.aspx?strmsg=True", r.Destino)
        Dim correo = Assert.Single(r.Correos)
        Assert.Contains("From: ""Ana Ruiz"" <ana@correo.example>", correo)
        ' To and Cc come from site 1's settings. The fourth X-RcptTo address appears in no visible
        ' header, so it arrives as a blind copy.
        Assert.Contains("To: redaccion@noticias-salud.example" & vbLf & "Cc: editor@noticias-salud.example, web@noticias-salud.example", correo)
        Assert.Contains("X-RcptTo: redaccion@noticias-salud.example, editor@noticias-salud.example, web@noticias-salud.example, archivo@noticias-salud.example", correo)
        ' The site prefixes the posted hdn_asunto with ".:: CONTACTANOS ::.", and the stored
        ' asunto holds the same string.
        Assert.Contains("Subject: .:: CONTACTANOS ::." & marca, correo)
        For Each campo In {"Nombre:</b></td><td>Ana Ruiz<", "Email:</b></td><td>ana@correo.example<", "Comentarios:</b></td><td>Quiero informes<", "Ciudad:</b></td><td>Puebla<", "Telefono:</b></td><td>5551234<", "Acepto:</b></td><td>SI<"}
            Assert.Contains(campo, correo)
        Next
        ' Direccion was not posted, so it must not appear as a labelled row.
        Assert.DoesNotContain("Direccion:", correo)
        ' pagina_origen is stored as the site's host name.
        Assert.Equal({"Ana Ruiz", "ana@correo.example", ".:: CONTACTANOS ::." & marca, "www.noticias-salud.example", "Quiero informes", "SI"}, Contacto(".:: CONTACTANOS ::." & marca))
    End Sub

    <Fact>
    Public Sub Recommended_note_is_mailed_to_the_friend_and_stored()
        Dim marca = Guid.NewGuid().ToString("N")
        Dim r = Envia("hdn_sitio", "5", "hdn_asunto", marca, "txt_nombre", "Luis", "txt_email", "amigo@correo.example", "txt_comentarios", "Te va a servir", "txt_grado", "http://www.noticias-salud.example/nota.aspx?id=12")

        ' Site 5 redirects with lowercase "true", unlike site 1's "True".
        Assert.Equal("http://www.noticias-salud.example/confirmrecomiendamx.aspx?strmsg=true", r.Destino)
        Dim correo = Assert.Single(r.Correos)
        ' The sender is a fixed site address rather than the visitor, and txt_email becomes the
        ' only To address.
        Assert.Contains("From: ""Noticias Salud"" <recomienda@noticias-salud.example>" & vbLf & "To: amigo@correo.example" & vbLf, correo)
        Assert.Contains("Luis te recomienda", correo)
        Assert.Contains("<a href=""http://www.noticias-salud.example/nota.aspx?id=12"">", correo)
        Assert.Contains("Te va a servir", correo)
        ' The recommendation is also stored as a contact row, with acepto empty because txt_Acepto
        ' was not sent.
        Assert.Equal({"Luis", "amigo@correo.example", ".:: CONTACTANOS ::." & marca, "www.noticias-salud.example", "Te va a servir", ""}, Contacto(".:: CONTACTANOS ::." & marca))

        'El amigo es una sola direccion: una lista en txt_email no lleva el correo a varios
        Dim lista = Envia("hdn_sitio", "5", "hdn_asunto", marca, "txt_nombre", "Luis", "txt_email", "uno@correo.example, dos@correo.example", "txt_comentarios", "Les va a servir", "txt_grado", "http://www.noticias-salud.example/nota.aspx?id=12")
        ' No message may carry a comma in X-RcptTo, which would mean several envelope recipients.
        ' If no mail arrives at all, the assertion still passes.
        Assert.All(lista.Correos, Sub(c) Assert.DoesNotMatch("X-RcptTo: [^\n]*,", c))
    End Sub

    <Fact>
    Public Sub Medical_registration_is_stored_whole_without_mail()
        Dim campos = {"Txt_Nombre_RM", "Txt_Apellido_Paterno_RM", "Txt_Apellido_Materno_RM", "Txt_Especialidad_RM", "Txt_Cedula_RM", "Txt_Cedula-esp_RM", "Txt_Cedula-subesp_RM", "Txt_Domicilio_Tipo_RM", "Txt_Direccion_RM", "Txt_Colonia_RM", "Txt_CPostal_RM", "Txt_Ciudad_RM", "Txt_Estado_RM", "Txt_Pais_RM", "Txt_Telefono_RM", "Txt_Fax_RM", "Txt_Email_RM", "Txt_Recibir_Informacion_RM"}
        ' Each value starts with its field name and ends with a GUID, so any column swap in the
        ' stored row shows up as a mismatch.
        Dim valores = campos.Select(Function(c) c & "-" & Guid.NewGuid().ToString("N")).ToArray()
        Dim datos As New List(Of String) From {"hdn_sitio", "3", "hdn_asunto", "SOLOPARABASEDEDATOS", "txt_edad", "500"}
        For i = 0 To campos.Length - 1
            datos.AddRange({campos(i), valores(i)})
        Next
        Dim r = Envia(datos.ToArray())

        Assert.Equal("http://www.estudios-medicos.example/gracias.html", r.Destino)
        Assert.Empty(r.Correos)
        ' The row is found by its unique nombre and must hold all eighteen values in column order.
        Assert.Equal(valores, Fila("SELECT nombre, apellido_paterno, apellido_materno, especialidad, cedula, cedula_esp, cedula_subesp, domicilio_tipo, direccion, colonia, cpostal, ciudad, estado, pais, telefono, fax, email, recibir_informacion FROM comunidad_medica WHERE nombre = @v", valores(0)))
    End Sub

    <Fact>
    Public Sub Mail_that_cannot_go_is_logged_and_the_row_still_stored()
        Dim marca = Guid.NewGuid().ToString("N")
        ' The log's current length is remembered so that only lines written by this request are
        ' read. The length is 0 when the file does not exist yet.
        Dim inicio = If(File.Exists(Bitacora), New FileInfo(Bitacora).Length, 0)
        ' The empty txt_email is the input this test relies on to make the send fail.
        Dim r = Envia("hdn_sitio", "1", "hdn_asunto", marca, "txt_nombre", "Sin correo", "txt_email", "", "txt_comentarios", "Hola")

        ' strmsg=False reports the failed send, while the redirect still happens.
        Assert.Equal("http://www.noticias-salud.example/gracias.aspx?strmsg=False", r.Destino)
        Assert.Empty(r.Correos)
        Using lector As New StreamReader(Bitacora)
            lector.BaseStream.Seek(inicio, SeekOrigin.Begin)
            Dim texto = lector.ReadToEnd()
            ' The new log text must contain the start line, an ERROR entry, and the closing line
            ' with "( False )", in that order.
            Assert.Matches("INICIA SECUENCIA DE ENVIO(.|\n)* ERROR (.|\n)*FINALIZA SECUENCIA DE ENVIO - ENVIADO \( False \)", texto)
        End Using
        ' The row is still stored after the failed send, with an empty email.
        Assert.Equal({"Sin correo", "", ".:: CONTACTANOS ::." & marca, "www.noticias-salud.example", "Hola", ""}, Contacto(".:: CONTACTANOS ::." & marca))
    End Sub

    <Fact>
    Public Sub Unknown_site_goes_to_the_general_recipient_and_TERMINA()
        Dim marca = Guid.NewGuid().ToString("N")
        Dim r = Envia("hdn_sitio", "99", "hdn_asunto", marca, "txt_nombre", "Eva", "txt_email", "eva@correo.example", "txt_comentarios", "Hola")

        ' For an unknown site the redirect goes to the home page.
        Assert.Equal("http://www.noticias-salud.example/", r.Destino)
        ' The general address is the only envelope recipient, so no Cc or Bcc was added.
        Assert.Contains("X-RcptTo: contacto@noticias-salud.example" & vbLf, Assert.Single(r.Correos))
        ' Column 3 is pagina_origen, which is stored as NO DEFINIDO for an unknown site.
        Assert.Equal("NO DEFINIDO", Contacto(".:: CONTACTANOS ::." & marca)(3))
    End Sub

End Class
