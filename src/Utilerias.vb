''' <summary>
''' Shared helpers that read per-site recipient settings from appSettings and build HTML mail bodies
''' from form values. Settings are keyed by the site number, so site 1 reads DESTINATARIO_1, CC_1
''' and CCO_1.
''' </summary>
Public Class Utilerias

    'Destinatarios por sitio (appSettings DESTINATARIO_n, CC_n y CCO_n); el sitio sin destinatario propio usa DESTINATARIO
    Public Shared Function GetDestinatario(ByVal sitio As Integer) As String
        ' AppSettings returns Nothing for an absent key, so If falls back to the general
        ' DESTINATARIO. A key that is present but empty is returned as "" and is not replaced.
        Return If(ConfigurationManager.AppSettings("DESTINATARIO_" & sitio), ConfigurationManager.AppSettings("DESTINATARIO"))
    End Function

    Public Shared Function GetAllCC(ByVal sitio As Integer) As String
        ' A missing CC_n gives "", which Correo.envia treats as no Cc.
        Return If(ConfigurationManager.AppSettings("CC_" & sitio), "")
    End Function

    Public Shared Function GetAllCCo(ByVal sitio As Integer) As String
        Return If(ConfigurationManager.AppSettings("CCO_" & sitio), "")
    End Function

    'Cuerpo HTML del correo de contacto: solo los campos llenos, cada uno con su etiqueta
    Public Shared Function GeneraMensaje(ByVal nombre As String, ByVal email As String, ByVal comentarios As String, ByVal direccion As String, ByVal ciudad As String, ByVal telefono As String, ByVal edad As String, ByVal grado As String, ByVal sexo As String, ByVal ocupacion As String, ByVal medio As String, ByVal tpoDonativo As String, ByVal ninoNina As String, ByVal cantDonar As String, ByVal dias As String, ByVal hras As String, ByVal act As String, ByVal enteroPor As String, ByVal puesto As String, ByVal sueldo As String, ByVal tiempoDispone As String, ByVal rolarTurnosRazon As String, ByVal edoCivil As String, ByVal fechaNacimiento As String, ByVal solicitoAntes As String, ByVal amigosFamiliares As String, ByVal fileNombre As String, ByVal acepto As String, ByVal casahogar As String) As String
        ' etiquetas and valores are parallel arrays of 29 entries, where etiquetas(i) labels
        ' valores(i). A new field needs the same index in both arrays and a matching parameter.
        Dim etiquetas() As String = {"Nombre", "Email", "Comentarios", "Direccion", "Ciudad", "Telefono", "Edad", "Grado", "Sexo", "Ocupacion", "Medio", "Tipo Donativo", "Apadrinar a", "Cantidad a Donar", "Dias", "Horas", "Actividades", "Se entero atravès de", "Puesto Solicitado", "Sueldo Deseado", "Dispone de Tiepo completo", "Razones de rolar", "Estado Civil", "Fecha de Nacimiento", "Tiene Resolicitudes", "Tiene Familiares o Amigos con nosotros", "NOmbre de archivo adjunto", "Acepto", "Casa hogar"}
        Dim valores() As String = {nombre, email, comentarios, direccion, ciudad, telefono, edad, grado, sexo, ocupacion, medio, tpoDonativo, ninoNina, cantDonar, dias, hras, act, enteroPor, puesto, sueldo, tiempoDispone, rolarTurnosRazon, edoCivil, fechaNacimiento, solicitoAntes, amigosFamiliares, fileNombre, acepto, casahogar}
        Dim sbMensaje As New System.Text.StringBuilder("<html><body><table>")

        For i As Integer = 0 To valores.Length - 1
            ' Empty and Nothing values produce no row. If only nombre "Ana" and ciudad "Puebla"
            ' are filled, the table gets two rows, Nombre then Ciudad, and no Direccion row.
            If valores(i) <> "" Then sbMensaje.Append("<tr><td><b>" & etiquetas(i) & ":</b></td><td>" & valores(i) & "</td></tr>")
        Next

        Return sbMensaje.Append("</table></body></html>").ToString
    End Function

    'Cuerpo HTML del correo que recomienda una nota (grado trae su direccion) a un amigo
    Public Shared Function GeneraMensajeRecomiendaNota(ByVal nombre As String, ByVal comentarios As String, ByVal grado As String) As String
        ' grado serves both as the link target and as the link's visible text. nombre and
        ' comentarios are placed in the HTML exactly as received.
        Return "<html><body><p>" & nombre & " te recomienda la siguiente nota:</p><p><a href=""" & grado & """>" & grado & "</a></p><p>Comentarios: " & comentarios & "</p></body></html>"
    End Function

End Class
