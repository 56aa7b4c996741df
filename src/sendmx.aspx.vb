Imports System.Configuration

Public Class sendmx
    Inherits System.Web.UI.Page

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Dim _strStyleEncabezado As String = "font-family:Arial, Helvetica, sans-serif; font-size:12px; font-style:normal; line-height:normal; font-weight:bold; font-variant:normal; text-transform:none; color:#51604B"
    Dim _strStyleContenido As String = "font-family:Arial, Helvetica, sans-serif; font-size:12px; font-style:normal; line-height:normal; font-weight:normal; font-variant:normal; text-transform:none; color: #7e7d7d"

    ''' <summary>
    ''' One logger instance per page object, shared by every method below: request values and
    ''' sequence markers go to debug, and failures go to errors.
    ''' </summary>
    Private log As Logger = New Logger("Servicio_de_envio_de_correo")

    'STD => datos a enviar
    Dim _stnombre As String
    ''' <summary>
    ''' These fields are filled from the incoming request by RecuperaInformacion on each load and
    ''' then read by EnviaMail and AgregaDatos. A value missing from the request becomes an empty
    ''' string, never Nothing.
    ''' </summary>
    Dim _strcomentarios As String
    Dim _stremail As String
    Dim _intSitio As Short
    Dim _strAsunto As String
    Dim _strAcepto As String

    Dim _strDireccion As String
    Dim _strCiudad As String
    Dim _strTelefono As String
    Dim _strEdad As String

    Dim _strGrado As String
    Dim _strSexo As String
    Dim _strOcupacion As String
    Dim _strMedio As String

    Dim _strTpoDonativo As String
    Dim _strNinoNina As String
    Dim _strCantDonar As String
    Dim _casahogar As String

    Dim _strDias As String
    Dim _strhras As String
    Dim _strAct As String

    ''' <summary>
    ''' The fields ending in _RM are passed only to RegistraComunidadMedica, in the database-only
    ''' branch of AgregaDatos; no other code in this page reads them.
    ''' </summary>
    Dim _Nombre_RM As String
    Dim _Apellido_Paterno_RM As String
    Dim _Apellido_Materno_RM As String
    Dim _Especialidad_RM As String
    Dim _Cedula_RM As String

    Dim _Cedula_esp_RM As String
    Dim _Cedula_subesp_RM As String
    Dim _Domicilio_Tipo_RM As String
    Dim _Direccion_RM As String
    Dim _Colonia_RM As String

    Dim _CPostal_RM As String
    Dim _Ciudad_RM As String
    Dim _Estado_RM As String
    Dim _Pais_RM As String
    Dim _Telefono_RM As String

    Dim _Fax_RM As String
    Dim _Email_RM As String
    Dim _Recibir_Informacion_RM As String

    Dim _StrenteroPor As String
    Dim _Strpuesto As String
    Dim _Strsueldo As String
    Dim _StrTiempo_Dispone As String
    Dim _StrrolarTurnosRazon As String
    Dim _StredoCivil As String
    Dim _StrfechaNacimiento As String

    Dim _StrSolicitoAntes As String
    Dim _StrAmigosFamiliares As String
    ''' <summary>
    ''' RecuperaInformacion always sets this to empty, so EnviaMail passes an empty attachment name
    ''' and the log line for it never fires.
    ''' </summary>
    Dim _Strfile_nombre As String

    ''' <summary>
    ''' Redirect target computed at the end of Page_Load. It stays empty if anything throws before
    ''' it is assigned, and an empty value suppresses the redirect.
    ''' </summary>
    Dim _strAction As String

    ''' <summary>
    ''' Result reported to the log and to the site 1 redirect. EnviaMail sets it, and AgregaDatos
    ''' forces it to True in the database-only branch even though no mail went out.
    ''' </summary>
    Dim _boolEnviado As Boolean

    ''' <summary>
    ''' Origin label stored with the submission. AgregaDatos sets it from the site code just before
    ''' the call to RegistraDatos.
    ''' </summary>
    Dim _strPaginaOrigen As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Sets the page locale ID, which governs culture-sensitive formatting for the rest of this
        ' request.
        Me.LCID = 2058

        ' The whole send-and-store flow runs only when this request is not a postback of this
        ' page, so a form posted here from another page triggers it once and then redirects away.
        If Not IsPostBack Then
            _boolEnviado = False
            _strAction = ""

            log.debug("------------------------------")
            log.debug("INICIA SECUENCIA DE ENVIO")
            log.debug("------------------------------")

            Try

                ' Must run first: EnviaMail, AgregaDatos and the redirect choice all read the
                ' fields it fills.
                RecuperaInformacion()
                ' The database-only case needs three things at once: site code 3, hdn_asunto
                ' posted as exactly SOLOPARABASEDEDATOS (it then carries the ".:: CONTACTANOS ::."
                ' prefix), and txt_edad equal to "500". With all three, no mail is sent and
                ' _boolEnviado stays False until AgregaDatos sets it.
                If Not (_intSitio = 3 And _strAsunto = ".:: CONTACTANOS ::.SOLOPARABASEDEDATOS" And _strEdad = "500") Then
                    _boolEnviado = EnviaMail()
                End If
                ' Runs whether or not the mail went out, because EnviaMail catches its own errors
                ' and returns False, so the submission is still stored when sending fails.
                AgregaDatos()

                ' Default target for any site code not matched below. A code such as 0
                ' (unparseable hdn_sitio) or 8 ends on this configured page.
                _strAction = ConfigurationManager.AppSettings("TERMINA")

                If _intSitio = 1 Then
                    ' Concatenating a Boolean gives "True" or "False", so the thank-you page for
                    ' site 1 learns whether the mail was actually sent.
                    _strAction = "http://www.noticias-salud.example/gracias.aspx?strmsg=" & _boolEnviado
                ElseIf _intSitio = 2 Then
                    _strAction = "http://www.asociacion-civil.example/gracias-contacto.html"
                ElseIf _intSitio = 3 Or _intSitio = 33 Or _intSitio = 31 Or _intSitio = 35 Or _intSitio = 6 Then
                    _strAction = "http://www.estudios-medicos.example/gracias.html"
                ElseIf _intSitio = 4 Then
                    _strAction = "http://www.sitio-salud.example/confirmmx.aspx?strmsg=true"
                ElseIf _intSitio = 5 Then
                    _strAction = "http://www.noticias-salud.example/confirmrecomiendamx.aspx?strmsg=true"
                ElseIf _intSitio = 7 Then
                    _strAction = "http://www.cadena-boticas.example/confirmmx.aspx?strmsg=true"
                ElseIf _intSitio = 8 Then
                    _strAction = ConfigurationManager.AppSettings("TERMINA")
                ElseIf _intSitio = 2 Then
                    _strAction = "http://www.asistencia-social.example/confirmmx.aspx?strmsg=true"
                ElseIf _intSitio = 9 Then
                    _strAction = "http://www.prevencion.example/confirmacion.html"
                ElseIf _intSitio = 10 Then
                    _strAction = "http://www.iniciativa-ciudadana.example/gracias.html"
                ElseIf _intSitio = 70 Or _intSitio = 71 Or _intSitio = 72 Or _intSitio = 73 Or _intSitio = 74 Or _intSitio = 75 Then
                    _strAction = "http://www.cadena-boticas.example/graciascontacto.html"
                ElseIf _intSitio = 11 Then
                    _strAction = "http://www.obra-benefica.example/contacto-gracias.html"
                ElseIf _intSitio = 101 Then
                    _strAction = "http://www.boticas-chile.example/contacto-gracias.html"
                ElseIf _intSitio = 105 Then
                    _strAction = "http://www.movimiento-civico.example/propuesta/gracias.html"
                ElseIf _intSitio = 200 Then
                    _strAction = "http://www.planta-genericos.example/gracias.html"
                ElseIf _intSitio = 600 Then
                    _strAction = "http://www.boticas-guatemala.example/gracias.html"
                ElseIf _intSitio = 400 Then
                    _strAction = "http://www.maraton-anual.example/gracias.html"
                ElseIf _intSitio = 500 Then
                    _strAction = "http://www.servicios-sociales.example/propuesta/gracias.html"
                End If

            Catch ex As Exception
                ' The exceptions that reach this handler come mainly from AgregaDatos, since the
                ' request reads and the mail send catch their own. Because _strAction is assigned
                ' only after AgregaDatos returns, it is still empty here.
                log.errors("ERROR: " & ex.Message & "==:==STACKTRACE==" & ex.StackTrace)
                ' The error text is written to the response instead of redirecting, because the
                ' empty _strAction skips the redirect below.
                Response.Write("HA OCURRIDO UN ERROR AL ENVIAR LOS DATOS, POR FAVOR INTENTA NUEVAMENTE!!!")
            End Try
            log.debug("--------------------------------------------------------------")
            log.debug("FINALIZA SECUENCIA DE ENVIO - ENVIADO ( " & _boolEnviado & " )")
            log.debug("--------------------------------------------------------------")
            ' Response.Redirect is placed outside the Try, so its end-of-response handling is not
            ' caught and logged as a send failure.
            If _strAction <> "" Then Response.Redirect(_strAction)
        End If
    End Sub

    ''' <summary>
    ''' Builds one message from the request fields and site configuration and sends it through
    ''' Correo. It returns True only if envia completes without throwing; any failure, including a
    ''' bad address or missing setting, is logged and gives False.
    ''' </summary>
    Private Function EnviaMail() As Boolean
        Dim ObjCorreo As Correo = New Correo()
        Dim boolResp As Boolean = False

        Try
            With ObjCorreo

                ' IIf evaluates both branches before choosing, so the configured sender settings
                ' are read for every site, not just site 5. Site 5 sends from the configured name
                ' and address; the others send as "name <email>" taken from the form.
                .Remitente = IIf(_intSitio = 5, (ConfigurationManager.AppSettings("RN_NOM_SIMIINFORMA").ToString + " <" + ConfigurationManager.AppSettings("RN_MAIL_SIMIINFORMA").ToString + "> "), _stnombre + " <" + _stremail + ">").ToString
                .bodyHTML = True
                .Asunto = _strAsunto
                ' If() evaluates only the chosen branch. The submitter's email is parsed as a
                ' MailAddress only for site 5, where it becomes the recipient; a value that cannot
                ' be parsed throws and is caught below as a failed send.
                .Destinatario = If(_intSitio = 5, New MailAddress(_stremail).Address, Utilerias.GetDestinatario(_intSitio))
                ' Copy and blind-copy lists, like the non-site-5 recipient, are looked up by site
                ' code in Utilerias.
                .CC = Utilerias.GetAllCC(_intSitio)
                .CCO = Utilerias.GetAllCCo(_intSitio)
                .STMPServer = ConfigurationManager.AppSettings("STMPServer")
                .ARCHadjunto = _Strfile_nombre
                .UserName = ConfigurationManager.AppSettings("STMPUSR")
                .PassWord = ConfigurationManager.AppSettings("STMPUSRPASS")
                ' As with the sender, IIf builds both message bodies and then keeps one. Site 5
                ' gets the short recommend-note body from name, comments and grade, and every
                ' other site gets the full body built from all the form fields.
                .Mensaje = IIf(_intSitio = 5, Utilerias.GeneraMensajeRecomiendaNota(_stnombre, _strcomentarios, _strGrado), Utilerias.GeneraMensaje(_stnombre, _stremail, _strcomentarios, _strDireccion, _strCiudad, _strTelefono, _strEdad, _strGrado, _strSexo, _strOcupacion, _strMedio, _strTpoDonativo, _strNinoNina, _strCantDonar, _strDias, _strhras, _strAct, _StrenteroPor, _Strpuesto, _Strsueldo, _StrTiempo_Dispone, _StrrolarTurnosRazon, _StredoCivil, _StrfechaNacimiento, _StrSolicitoAntes, _StrAmigosFamiliares, _Strfile_nombre, _strAcepto, _casahogar)).ToString
                .envia()
                ' Set only after envia returns, so an exception thrown during the send leaves the
                ' result False.
                boolResp = True

            End With
        Catch ex As Exception
            ' Only the message is logged here, without the stack trace, and the exception does not
            ' propagate to Page_Load.
            log.errors(ex.Message)
        End Try

        Return boolResp

    End Function

    ''' <summary>
    ''' Stores the submission through CorreoDAO. It picks an origin label from the site code, then
    ''' writes either the medical-registration record or the general contact record.
    ''' </summary>
    Private Sub AgregaDatos()
        Dim ObjCorreoDAO As CorreoDAO = New CorreoDAO()

        ' Site codes with a redirect in Page_Load but no case here, such as 10, 31, 70 or 600,
        ' fall to Case Else and are stored as "NO DEFINIDO".
        Select Case _intSitio
            Case 300
                _strPaginaOrigen = "www.encuentro-anual.example"
            Case 200
                _strPaginaOrigen = "www.planta-genericos.example"
            Case 1
                _strPaginaOrigen = "www.noticias-salud.example"
            Case 2
                _strPaginaOrigen = "www.asociacion-civil.example"
            Case 3
                _strPaginaOrigen = "www.estudios-medicos.example"
            Case 35
                _strPaginaOrigen = "www.estudios-medicos.example"
            Case 4
                _strPaginaOrigen = "www.sitio-salud.example"
            Case 5
                _strPaginaOrigen = "www.noticias-salud.example"
            Case 6
                _strPaginaOrigen = "www.estudios-medicos.example"
            Case 7
                _strPaginaOrigen = "www.cadena-boticas.example"
            Case 8
                _strPaginaOrigen = "www.asistencia-social.example"
            Case 9
                _strPaginaOrigen = "www.prevencion-mx.example"
            Case 11
                _strPaginaOrigen = "www.obra-benefica-mx.example"
            Case 101
                _strPaginaOrigen = "www.boticas-chile.example"
            Case 400
                _strPaginaOrigen = "www.maraton-anual.example"
            Case 500
                _strPaginaOrigen = "http://www.servicios-sociales.example"
            Case Else
                _strPaginaOrigen = "NO DEFINIDO"
        End Select

        ' Same three-part test as in Page_Load. For example, site 3 with hdn_asunto
        ' "SOLOPARABASEDEDATOS" and edad "500" takes this branch, while site 3 with any other
        ' subject stores a contact record.
        If _intSitio = 3 And _strAsunto = ".:: CONTACTANOS ::.SOLOPARABASEDEDATOS" And _strEdad = "500" Then
            ObjCorreoDAO.RegistraComunidadMedica(_Nombre_RM, _Apellido_Paterno_RM, _Apellido_Materno_RM, _Especialidad_RM, _Cedula_RM, _Cedula_esp_RM, _Cedula_subesp_RM, _Domicilio_Tipo_RM, _Direccion_RM, _Colonia_RM, _CPostal_RM, _Ciudad_RM, _Estado_RM, _Pais_RM, _Telefono_RM, _Fax_RM, _Email_RM, _Recibir_Informacion_RM)
            ' Marks the request as successful so the log reports it as sent, even though no mail
            ' is sent for this case.
            _boolEnviado = True
        Else
            ' Only six values are persisted for general contacts; the remaining form fields reach
            ' only the mail body and the debug log.
            ObjCorreoDAO.RegistraDatos(_stnombre, _stremail, _strAsunto, _strPaginaOrigen, _strcomentarios, _strAcepto)
        End If

    End Sub

    ''' <summary>
    ''' Reads every expected form value into the page fields, trimmed. A missing key makes Request
    ''' return Nothing, so ToString throws and the Catch sets the field empty. Request(key) searches
    ''' query string, form, cookies and server variables, so a value can come from any of them.
    ''' </summary>
    Private Sub RecuperaInformacion()
        Try
            _strAcepto = Request("txt_Acepto").ToString.Trim
        Catch ex As Exception
            _strAcepto = ""
        End Try

        Try
            ' CType to Short throws for non-numeric text or values beyond the Short range, and the
            ' Catch maps both to 0. For example, "70" gives 70, while "abc" or "40000" give 0,
            ' which then uses the default redirect and the "NO DEFINIDO" origin.
            _intSitio = CType(Request("hdn_sitio").ToString.Trim, Short)
        Catch ex As Exception
            _intSitio = 0
        End Try

        Try
            ' The prefix is added only when hdn_asunto is present. A missing key yields an empty
            ' subject, not the bare prefix.
            _strAsunto = ".:: CONTACTANOS ::." & Request("hdn_asunto").ToString.Trim
        Catch ex As Exception
            _strAsunto = ""
        End Try

        Try
            _strEdad = Request("txt_edad").ToString.Trim
        Catch ex As Exception
            _strEdad = ""
        End Try

        Try
            _stnombre = Request("txt_nombre").ToString.Trim
        Catch ex As Exception
            _stnombre = ""
        End Try

        Try
            _stremail = Request("txt_email").ToString.Trim
        Catch ex As Exception
            _stremail = ""
        End Try

        Try
            _strcomentarios = Request("txt_comentarios").ToString.Trim
        Catch ex As Exception
            _strcomentarios = ""
        End Try

        Try
            _strDireccion = Request("txt_direccion").ToString.Trim
        Catch ex As Exception
            _strDireccion = ""
        End Try

        Try
            _strCiudad = Request("txt_ciudad").ToString.Trim
        Catch ex As Exception
            _strCiudad = ""
        End Try

        Try
            _strTelefono = Request("txt_tel").ToString.Trim
        Catch ex As Exception
            _strTelefono = ""
        End Try

        Try
            _strGrado = Request("txt_grado").ToString.Trim
        Catch ex As Exception
            _strGrado = ""
        End Try

        Try
            _strSexo = Request("txt_sexo").ToString.Trim
        Catch ex As Exception
            _strSexo = ""
        End Try

        Try
            _strOcupacion = Request("txt_Ocupacion").ToString.Trim
        Catch ex As Exception
            _strOcupacion = ""
        End Try

        Try
            _strMedio = Request("txt_medio").ToString.Trim
        Catch ex As Exception
            _strMedio = ""
        End Try


        Try
            _strTpoDonativo = Request("txt_donativo").ToString.Trim
        Catch ex As Exception
            _strTpoDonativo = ""
        End Try

        Try
            _strNinoNina = Request("txt_nino").ToString.Trim
        Catch ex As Exception
            _strNinoNina = ""
        End Try

        Try
            _strCantDonar = Request("txt_cantidad").ToString.Trim
        Catch ex As Exception
            _strCantDonar = ""
        End Try

        Try
            _strDias = Request("txt_dias").ToString.Trim
        Catch ex As Exception
            _strDias = ""
        End Try

        Try
            _strhras = Request("txt_horario").ToString.Trim
        Catch ex As Exception
            _strhras = ""
        End Try

        Try
            _strAct = Request("txt_quetegustaria").ToString.Trim
        Catch ex As Exception
            _strAct = ""
        End Try

        Try
            _casahogar = Request("txt_casa").ToString.Trim
        Catch ex As Exception
            _casahogar = ""
        End Try

        Try
            _StrenteroPor = Request("txt_enteroPor").ToString.Trim
        Catch ex As Exception
            _StrenteroPor = ""
        End Try
        Try
            _Strpuesto = Request("txt_puesto").ToString.Trim
        Catch ex As Exception
            _Strpuesto = ""
        End Try
        Try
            _Strsueldo = Request("txt_sueldo").ToString.Trim
        Catch ex As Exception
            _Strsueldo = ""
        End Try
        Try
            _StrTiempo_Dispone = Request("txt_Tiempo_Dispone").ToString.Trim
        Catch ex As Exception
            _StrTiempo_Dispone = ""
        End Try
        Try
            _StrrolarTurnosRazon = Request("txt_rolarTurnosRazon").ToString.Trim
        Catch ex As Exception
            _StrrolarTurnosRazon = ""
        End Try
        Try
            _StredoCivil = Request("txt_edoCivil").ToString.Trim
        Catch ex As Exception
            _StredoCivil = ""
        End Try

        Try
            _StrfechaNacimiento = Request("txt_fechaNacimiento").ToString.Trim
        Catch ex As Exception
            _StrfechaNacimiento = ""
        End Try

        Try
            _StrSolicitoAntes = Request("txt_SolicitoAntes").ToString.Trim
        Catch ex As Exception
            _StrSolicitoAntes = ""
        End Try
        Try
            _StrAmigosFamiliares = Request("txt_AmigosFamiliares").ToString.Trim
        Catch ex As Exception
            _StrAmigosFamiliares = ""
        End Try
        Try
            ' Nothing is read from the request for the attachment, so this field is always empty.
            _Strfile_nombre = ""
        Catch ex As Exception
            _Strfile_nombre = ""
        End Try

        Try
            _Nombre_RM = Request("Txt_Nombre_RM").ToString.Trim
        Catch ex As Exception
            _Nombre_RM = ""
        End Try
        Try
            _Apellido_Paterno_RM = Request("Txt_Apellido_Paterno_RM").ToString.Trim
        Catch ex As Exception
            _Apellido_Paterno_RM = ""
        End Try
        Try
            _Apellido_Materno_RM = Request("Txt_Apellido_Materno_RM").ToString.Trim
        Catch ex As Exception
            _Apellido_Materno_RM = ""
        End Try
        Try
            _Especialidad_RM = Request("Txt_Especialidad_RM").ToString.Trim
        Catch ex As Exception
            _Especialidad_RM = ""
        End Try
        Try
            _Cedula_RM = Request("Txt_Cedula_RM").ToString.Trim
        Catch ex As Exception
            _Cedula_RM = ""
        End Try

        Try
            ' These two keys use hyphens ("Cedula-esp", "Cedula-subesp"), unlike their field
            ' names, so the posting form must use the hyphenated names or the values end up empty.
            _Cedula_esp_RM = Request("Txt_Cedula-esp_RM").ToString.Trim
        Catch ex As Exception
            _Cedula_esp_RM = ""
        End Try
        Try
            _Cedula_subesp_RM = Request("Txt_Cedula-subesp_RM").ToString.Trim
        Catch ex As Exception
            _Cedula_subesp_RM = ""
        End Try
        Try
            _Domicilio_Tipo_RM = Request("Txt_Domicilio_Tipo_RM").ToString.Trim
        Catch ex As Exception
            _Domicilio_Tipo_RM = ""
        End Try
        Try
            _Direccion_RM = Request("Txt_Direccion_RM").ToString.Trim
        Catch ex As Exception
            _Direccion_RM = ""
        End Try
        Try
            _Colonia_RM = Request("Txt_Colonia_RM").ToString.Trim
        Catch ex As Exception
            _Colonia_RM = ""
        End Try

        Try
            _CPostal_RM = Request("Txt_CPostal_RM").ToString.Trim
        Catch ex As Exception
            _CPostal_RM = ""
        End Try
        Try
            _Ciudad_RM = Request("Txt_Ciudad_RM").ToString.Trim
        Catch ex As Exception
            _Ciudad_RM = ""
        End Try
        Try
            _Estado_RM = Request("Txt_Estado_RM").ToString.Trim
        Catch ex As Exception
            _Estado_RM = ""
        End Try
        Try
            _Pais_RM = Request("Txt_Pais_RM").ToString.Trim
        Catch ex As Exception
            _Pais_RM = ""
        End Try
        Try
            _Telefono_RM = Request("Txt_Telefono_RM").ToString.Trim
        Catch ex As Exception
            _Telefono_RM = ""
        End Try

        Try
            _Fax_RM = Request("Txt_Fax_RM").ToString.Trim
        Catch ex As Exception
            _Fax_RM = ""
        End Try
        Try
            _Email_RM = Request("Txt_Email_RM").ToString.Trim
        Catch ex As Exception
            _Email_RM = ""
        End Try
        Try
            _Recibir_Informacion_RM = Request("Txt_Recibir_Informacion_RM").ToString.Trim
        Catch ex As Exception
            _Recibir_Informacion_RM = ""
        End Try

        ' Only non-empty values are logged, so an absent field leaves no trace. Site is the
        ' exception below and is always logged, which shows when it fell back to 0.
        If _stnombre <> "" Then log.debug("Nombre: " + _stnombre)
        If _stremail <> "" Then log.debug("Email: " + _stremail)
        If _strcomentarios <> "" Then log.debug("Comentarios: " + _strcomentarios)
        log.debug("Sitio: " & _intSitio)
        If _strAsunto <> "" Then log.debug("Asunto: " + _strAsunto)
        If _strDireccion <> "" Then log.debug("Direccion: " + _strDireccion)
        If _strCiudad <> "" Then log.debug("Ciudad: " + _strCiudad)
        If _strTelefono <> "" Then log.debug("Telefono: " + _strTelefono)
        If _strEdad <> "" Then log.debug("Edad: " + _strEdad)
        If _strGrado <> "" Then log.debug("Grado: " + _strGrado)
        If _strSexo <> "" Then log.debug("Sexo: " + _strSexo)
        If _strOcupacion <> "" Then log.debug("Ocupacion: " + _strOcupacion)
        If _strMedio <> "" Then log.debug("Medio: " + _strMedio)
        If _strTpoDonativo <> "" Then log.debug("Tipo Donativo: " + _strTpoDonativo)
        If _strNinoNina <> "" Then log.debug("Apadrinar a: " + _strNinoNina)
        If _strCantDonar <> "" Then log.debug("Cantidad a Donar: " + _strCantDonar)
        If _strDias <> "" Then log.debug("Dias: " + _strDias)
        If _strhras <> "" Then log.debug("Horas: " + _strhras)
        If _strAct <> "" Then log.debug("Actividades: " + _strAct)

        If _StrenteroPor <> "" Then log.debug("Se entero atravès de: " + _StrenteroPor)
        If _Strpuesto <> "" Then log.debug("Puesto Solicitado: " + _Strpuesto)
        If _Strsueldo <> "" Then log.debug("Sueldo Deseado: " + _Strsueldo)
        If _StrTiempo_Dispone <> "" Then log.debug("Dispone de Tiepo completo: " + _StrTiempo_Dispone)
        If _StrrolarTurnosRazon <> "" Then log.debug("Razones de rolar: " + _StrrolarTurnosRazon)
        If _StredoCivil <> "" Then log.debug("Estado Civil: " + _StredoCivil)
        If _StrfechaNacimiento <> "" Then log.debug("Fecha de Nacimiento: " + _StrfechaNacimiento)

        If _StrSolicitoAntes <> "" Then log.debug("Tiene Resolicitudes: " + _StrSolicitoAntes)
        If _StrAmigosFamiliares <> "" Then log.debug("Tiene Familiares o Amigos con nosotros: " + _StrAmigosFamiliares)
        If _Strfile_nombre <> "" Then log.debug("NOmbre de archivo adjunto: " + _Strfile_nombre)

    End Sub

End Class
