' Captures a rejection note for a requisition and applies it. The two buttons run
' rechazar_requisicion either as a full rejection, which changes the requisition, its detail lines
' and its review date, or as a partial one, which only marks it editable and stores the note.
' After the update the same routine finds the requester and their first authorizer, builds an HTML
' table of the requested products, and records the message for each address through DbManager.
' _UserType and _UsuarioAuxiliar, set by the constructor, decide whose user record is read as
' requester. Every query runs on conexion and is keyed by idRequi, so the connection must be open
' before the form loads or a button is pressed.
Imports System.Data.SqlClient
Imports System.Net.Mail
Public Class frmCapturaObservacion
    ''' <summary>
    ''' rechazar_requisicion treats only 1 as choosing the auxiliary user, while enviar_correo and
    ''' the load handler treat any value other than 0 that way; with 2, the label names
    ''' _UsuarioAuxiliar but the rejection mail goes to the requisition owner.
    ''' </summary>
    Public Property _UserType As Integer
    ''' <summary>
    ''' User read as requester when _UserType selects it; the parameterless constructor leaves it at
    ''' 0.
    ''' </summary>
    Public Property _UsuarioAuxiliar As Integer

    ''' <summary>
    ''' With _UserType 0, the requester is the requisition owner in rechazar_requisicion and
    ''' usuarioRequi in the other two routines.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        _UserType = 0
    End Sub

    Public Sub New(ByVal userType As Integer, ByVal usuarioAuxiliar As Integer)
        InitializeComponent()
        _UserType = userType
        _UsuarioAuxiliar = usuarioAuxiliar
    End Sub

    ''' <summary>
    ''' False gives a full rejection and true a partial one; both overwrite observacion_autoriza
    ''' with TextBox1.Text, then the same lookup and mail steps follow.
    ''' </summary>
    Private Sub rechazar_requisicion(Optional IsEditable As Boolean = False)
        Dim usuarioNombreCorreo As String = String.Empty
        Dim usuarioNombreRequi As String = String.Empty
        Dim usuarioNombreAutoriza As String = String.Empty
        Dim correoAuxAutoriza As String = String.Empty
        ' Stored as text with the day before the month, so fecha_revision receives exactly this
        ' string rather than a DateTime value.
        Dim fecha As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")

        ' Verificar si la requisición es editable

        If IsEditable Then
            ' Actualización para cuando la requisición es editable
            Dim cmdUpdateEditable As New SqlClient.SqlCommand(
        "UPDATE REQUISICION SET IsEditable = 1, observacion_autoriza=@observacion WHERE id_requi = @idRequi ",
        conexion
    )
            ' The partial path only sets IsEditable and the note, leaving the status, the detail
            ' lines and fecha_revision as they were.
            cmdUpdateEditable.Parameters.AddWithValue("@observacion", TextBox1.Text)
            cmdUpdateEditable.Parameters.AddWithValue("@idRequi", idRequi)
            cmdUpdateEditable.ExecuteNonQuery()
        Else
            ' Actualización para rechazar la requisición
            Dim cmdUpdate As New SqlClient.SqlCommand(
        "UPDATE REQUISICION SET status_requi=2, observacion_autoriza=@observacion, requi_leida='1', check_autoriza='0', IdUserAuthCompras = NULL, IsVerified = 0 WHERE id_requi = @idRequi ",
        conexion
    )
            ' Sets status 2 and marks the requisition read, and clears check_autoriza,
            ' IdUserAuthCompras and IsVerified so the earlier authorisation marks are removed.
            cmdUpdate.Parameters.AddWithValue("@observacion", TextBox1.Text)
            cmdUpdate.Parameters.AddWithValue("@idRequi", idRequi)
            cmdUpdate.ExecuteNonQuery()

            ' Every detail line of the requisition also gets status_partida 2.
            Dim cmdUpdatePartida As New SqlClient.SqlCommand("UPDATE requisicion_detalle SET status_partida=2 WHERE id_requi = @idRequi ", conexion)
            cmdUpdatePartida.Parameters.AddWithValue("@idRequi", idRequi)
            cmdUpdatePartida.ExecuteNonQuery()
            Dim cmdUpdatefecha As New SqlClient.SqlCommand("UPDATE fechas_requisicion SET fecha_revision=@fecha WHERE id_requi = @idRequi ", conexion)
            cmdUpdatefecha.Parameters.AddWithValue("@fecha", fecha)
            cmdUpdatefecha.Parameters.AddWithValue("@idRequi", idRequi)
            cmdUpdatefecha.ExecuteNonQuery()
        End If


        ' Obtener datos del usuario y autorizante
        Dim usuarioID As Integer = 0
        Dim usuarioNombreCorreoID As Integer = 0
        Dim usuarioNombreAutorizaID As Integer = 0
        Dim usuarioNegocioID As Integer = 0


        ' The text from ToString is turned into an Integer by implicit conversion. If no row
        ' matches idRequi, usuarioID stays 0, the user lookup below finds nothing, and the name
        ' and address stay empty.
        Using cmd As New SqlClient.SqlCommand("SELECT id_usuario, id_unidadNegocio, observacion_autoriza FROM requisicion WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    ' Usuario ID y unidad de negocio
                    usuarioID = reader("id_usuario").ToString()
                    usuarioNegocioID = reader("id_unidadNegocio").ToString()
                End If
            End Using
        End Using

        ' Both branches run the same query; they differ only in the id used. Example: _UserType 1
        ' with _UsuarioAuxiliar 7 reads the name and address of user 7, and the CC goes to user
        ' 7's id_autorizante1.
        If _UserType = 1 Then
            usuarioID = _UsuarioAuxiliar
            ' Obtener correo y nombre del usuario en la tabla Usuarios

            Using cmd As New SqlClient.SqlCommand("SELECT nombre_completo, correo, id_autorizante1 FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
                cmd.Parameters.AddWithValue("@usuarioRequi", usuarioID)
                Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        ' Usuario ID, Correo y Nombre
                        usuarioNombreRequi = reader("nombre_completo").ToString()
                        usuarioNombreCorreo = reader("correo").ToString()
                        usuarioNombreCorreoID = reader("id_autorizante1").ToString()
                    End If
                End Using
            End Using
        Else
            ' Obtener correo y nombre del usuario en la tabla Usuarios
            Using cmd As New SqlClient.SqlCommand("SELECT nombre_completo, correo, id_autorizante1 FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
                cmd.Parameters.AddWithValue("@usuarioRequi", usuarioID)
                Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        ' Usuario ID, Correo y Nombre
                        usuarioNombreRequi = reader("nombre_completo").ToString()
                        usuarioNombreCorreo = reader("correo").ToString()
                        usuarioNombreCorreoID = reader("id_autorizante1").ToString()
                    End If
                End Using
            End Using
        End If

        ' Looks up the requester's first authorizer; if nothing matches, correoAuxAutoriza stays
        ' empty and that address gets neither a CC nor a record.
        Using cmd As New SqlClient.SqlCommand("SELECT nombre_completo, correo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            cmd.Parameters.AddWithValue("@usuarioRequi", usuarioNombreCorreoID)
            Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    usuarioNombreAutoriza = reader("nombre_completo").ToString()
                    correoAuxAutoriza = reader("correo").ToString()
                End If
            End Using
        End Using

        ' Construir el cuerpo del mensaje
        Dim producto As Integer
        Dim cantidad As Integer
        Dim motivo As String
        Dim productoNombre As String
        Dim productoUnidad As String
        Dim productoDescripcion As String

        ' Construir el cuerpo del mensaje
        Dim tablaProductosRequisitados As String = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'><tr style='background-color: #eee;'><th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th><th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th><th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th></tr>"

        ' For each detail line, a nested command fetches the product name and unit. A line whose
        ' producto has no match in productos joined with unidades is left out of the table. A line
        ' with cantidad 3, name X and unit Y renders as "3", "X (Y)" and its motivo.
        Using cmd As New SqlClient.SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                While reader.Read()
                    cantidad = reader("cantidad")
                    producto = reader("producto")
                    motivo = reader("motivo")

                    Using productCmd As New SqlClient.SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos INNER JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)
                        productCmd.Parameters.AddWithValue("@idProducto", producto)
                        Using productReader As SqlClient.SqlDataReader = productCmd.ExecuteReader()
                            If productReader.Read() Then
                                productoNombre = productReader("prod_nombre").ToString()
                                productoUnidad = productReader("UNIDAD_TIPO").ToString()
                                productoDescripcion = If(IsDBNull(productReader("prod_descripcion")), "NA", productReader("prod_descripcion").ToString())

                                ' Name, unit and motivo are HTML-encoded, so stored text is shown
                                ' as text and cannot add markup to the mail.
                                tablaProductosRequisitados += "<tr style='border: 1px solid #ccc;'>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{cantidad}</td>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{System.Net.WebUtility.HtmlEncode(productoNombre)} ({System.Net.WebUtility.HtmlEncode(productoUnidad)})</td>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{System.Net.WebUtility.HtmlEncode(motivo)}</td>" &
                                    "</tr>"
                            End If
                        End Using
                    End Using
                End While
            End Using
        End Using

        ' With no detail lines, the table holds only its header row.
        tablaProductosRequisitados += "</table>"

        ' Configuración del cliente SMTP
        ' Configuración del cliente SMTP
        Dim SmtpClient As New Net.Mail.SmtpClient("mail.empresa.example")
        SmtpClient.Port = 587
        SmtpClient.Credentials = New System.Net.NetworkCredential("notificaciones@empresa.example", System.Configuration.ConfigurationManager.AppSettings("notificaciones@empresa.example"))
        SmtpClient.EnableSsl = True
        SmtpClient.Timeout = 10000


        ' The subject names a full rejection unless the partial path was taken.
        Dim Subject_mail As String = $"Rechazada, requisición con Folio: #{idRequi}"

        If IsEditable Then
            Subject_mail = $"Rechazo parcial, requisición con Folio: #{idRequi}"
        End If

        ' Crear el correo
        Dim MailObj As New Net.Mail.MailMessage
        MailObj.From = New Net.Mail.MailAddress("notificaciones@empresa.example")
        MailObj.Subject = Subject_mail
        ' The body says "rechazado" in both paths; only the subject tells a partial rejection
        ' apart.
        MailObj.Body = "<h1><font color=""#FDA856"">Saludos</font></h1><h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">rechazado</font> tu petición de requisición de materiales, con los siguientes datos:</h3>" &
                       $"<font color=""#666666""><b>Observación rechazo:</b> {System.Net.WebUtility.HtmlEncode(TextBox1.Text)}</font><br>" &
                       $"<font color=""#666666""><b>Solicita:</b> {System.Net.WebUtility.HtmlEncode(usuarioNombreRequi)}</font><br>" &
                       $"<h3><b>Lista de productos que han sido solicitados:</b></h3>{tablaProductosRequisitados}" &
                       "<br><font color=""#1C658C"">Para mas información revisar el software de <b>REQUISICIONES</b></font>"

        MailObj.IsBodyHtml = True
        MailObj.Priority = System.Net.Mail.MailPriority.Normal
        ' An empty or malformed requester address cannot take the mail: the requester is left out
        ' and nothing is queued for that address, since the updates above are already committed.
        Try
            MailObj.To.Add(usuarioNombreCorreo)
        Catch ex As Exception
            usuarioNombreCorreo = String.Empty
        End Try
        ' The authorizer is copied only when an address was found.
        If Not String.IsNullOrEmpty(correoAuxAutoriza) Then MailObj.CC.Add(correoAuxAutoriza)

        ' For each non-empty address, the message is recorded through DbManager.InsertEmailFailed
        ' with status "Attempt", and then the confirmation box is shown.
        Try
            ' Registrar el correo
            Dim dbManager = New DbManager()
            If Not String.IsNullOrEmpty(usuarioNombreCorreo) Then dbManager.InsertEmailFailed(usuarioNombreCorreo, Subject_mail, MailObj.Body, "Attempt")
            If Not String.IsNullOrEmpty(correoAuxAutoriza) Then dbManager.InsertEmailFailed(correoAuxAutoriza, Subject_mail, MailObj.Body, "Attempt")

            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
        Catch ex As Exception
            ' Manejo de errores al registrar el correo
            Dim dbManager = New DbManager()
            ' If recording fails, the exception text replaces "Attempt" as the status, and each
            ' non-empty address is recorded again.
            If Not String.IsNullOrEmpty(usuarioNombreCorreo) Then dbManager.InsertEmailFailed(usuarioNombreCorreo, Subject_mail, MailObj.Body, ex.Message)
            If Not String.IsNullOrEmpty(correoAuxAutoriza) Then dbManager.InsertEmailFailed(correoAuxAutoriza, Subject_mail, MailObj.Body, ex.Message)

        End Try
    End Sub


    ''' <summary>
    ''' Notifies the requester directly over SMTP, sending from the session user's own address, with
    ''' a bullet list of the detail lines.
    ''' </summary>
    Private Sub enviar_correo()
        Dim nombreUsuario As String
        Dim nombreUsuarioRequi As String
        Dim correoUsuario As String
        Dim correoUsuarioRequi As String

        Dim usuario_session_requi As Integer

        ' Any _UserType other than 0 selects _UsuarioAuxiliar here, unlike the check for 1 in
        ' rechazar_requisicion.
        If _UserType = 0 Then
            usuario_session_requi = usuarioRequi
        Else
            usuario_session_requi = _UsuarioAuxiliar
        End If


        'USUARIO REQUISICION
        Dim cmdUsuarioRequi As New SqlClient.SqlCommand("SELECT correo, nombre_usuario FROM Usuarios where id_usuario=@idUsuario ", conexion)
        cmdUsuarioRequi.Parameters.AddWithValue("@idUsuario", usuario_session_requi)
        Dim dataUsuarioRequi As SqlClient.SqlDataReader = cmdUsuarioRequi.ExecuteReader
        ' The result of Read is not checked, so Item(0) needs the user row to exist.
        dataUsuarioRequi.Read()
        correoUsuarioRequi = dataUsuarioRequi.Item(0)
        nombreUsuarioRequi = dataUsuarioRequi.Item(1)
        dataUsuarioRequi.Close()

        'USUARIO SESSION
        Dim cmdUsuario As New SqlClient.SqlCommand("SELECT correo, nombre_completo FROM Usuarios where id_usuario=@idUsuario ", conexion)
        ' usuarioID gives the session user, whose address becomes the From of the message.
        cmdUsuario.Parameters.AddWithValue("@idUsuario", usuarioID)
        Dim dataUsuario As SqlClient.SqlDataReader = cmdUsuario.ExecuteReader
        dataUsuario.Read()
        correoUsuario = dataUsuario.Item(0)
        nombreUsuario = dataUsuario.Item(1)
        dataUsuario.Close()

        Dim SmtpClient As New Net.Mail.SmtpClient()
        Dim MailObj As New Net.Mail.MailMessage()

        With SmtpClient
            ' Port 25 is used with EnableSsl, unlike port 587 in rechazar_requisicion.
            .Port = 25
            .Host = "mail.empresa.example"
            .Credentials = New System.Net.NetworkCredential("notificaciones@empresa.example", System.Configuration.ConfigurationManager.AppSettings("notificaciones@empresa.example"))
            .EnableSsl = True
            .Timeout = 10000
        End With

        Dim strLista As String = ""

        Dim query As New SqlClient.SqlCommand("select cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        query.Parameters.AddWithValue("@idRequi", idRequi)
        Dim data_lista As SqlClient.SqlDataReader = query.ExecuteReader
        While data_lista.Read
            ' Each line shows cantidad, the producto column as stored, and the motivo, with the
            ' text HTML-encoded.
            strLista += "<b> <font color= ""#FDA856""> ●  " & data_lista.Item(0) & " " & System.Net.WebUtility.HtmlEncode(data_lista.Item(1).ToString()) & " <font color= ""#666666"">" & ", para / motivo: " & "</b>" & System.Net.WebUtility.HtmlEncode(data_lista.Item(2).ToString()) & "</font>" & "<br>"
        End While
        data_lista.Close()

        With MailObj
            .From = New Net.Mail.MailAddress(correoUsuario)
            .To.Add(correoUsuarioRequi)
            .Subject = "Se ha  rechazado una requisición con Folio: #" & idRequi
            .Body = "<h1>  <font color= ""#FDA856"">HOLA, " & System.Net.WebUtility.HtmlEncode(nombreUsuarioRequi) & "</font> </h1><h3> <font color= ""#1C658C""> Han <font color= ""#B33030"">rechazado</font> la solicitud de requisición de materiales, con los siguientes datos: </h3><font color= ""#666666""> <b>  Folio: </b>" & idRequi & "</font><br><h3><b> Lista de productos que han sido solicitados</b></h3>" & strLista & "<br> <font color= ""#1C658C""> Favor de revisar en el software de <b> REQUISICIONES </b>"
            .IsBodyHtml = True
            .Priority = System.Net.Mail.MailPriority.Normal
        End With

        ' A send failure shows a message instead of raising, so the caller cannot tell whether the
        ' mail went out.
        Try
            SmtpClient.Send(MailObj)
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
        Catch ex As System.Exception
            MessageBox.Show("Requisicion creada con exito, sin ambargo no fue posible enviar a correo", "Correo no enviado", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Abort tells the caller that nothing was written.
        DialogResult = System.Windows.Forms.DialogResult.Abort
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The full rejection runs first; if it throws, DialogResult is never set and the form
        ' stays open.
        rechazar_requisicion(IsEditable:=False)
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmCapturaObservacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Dim usuarioAutoriza As String = 0

            ' The partial-rejection button is offered only when isShopping is set.
            If Not isShopping Then
                btnAllowEdit.Visible = False
            End If

            Dim usuario_session_requi As Integer

            ' Chooses the requester the same way as enviar_correo.
            If _UserType = 0 Then
                usuario_session_requi = usuarioRequi
            Else
                usuario_session_requi = _UsuarioAuxiliar
            End If
            Dim cmdAutoriza As New SqlClient.SqlCommand("SELECT nombre_completo FROM Usuarios where id_usuario=@idUsuario ", conexion)
            cmdAutoriza.Parameters.AddWithValue("@idUsuario", usuario_session_requi)
            Dim dataAutoriza As SqlClient.SqlDataReader = cmdAutoriza.ExecuteReader
            dataAutoriza.Read()
            ' With no matching user, Item throws, the catch shows the message, and Label1 keeps
            ' its design-time text.
            usuarioAutoriza = dataAutoriza.Item(0)
            dataAutoriza.Close()

            ' Tells the user whose name will receive the note.
            Label1.Text = "El  motivo de rechazo que escribas será enviado a " & usuarioAutoriza & ". Para dar seguimiento, consulta esta requisición filtrando Estatus [En revision]"
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles btnAllowEdit.Click
        ' Partial rejection: the requisition is only flagged editable, and the mail subject says
        ' "Rechazo parcial".
        rechazar_requisicion(IsEditable:=True)
        DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub
End Class
