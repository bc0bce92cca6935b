' Captures a rejection note for the current requisition, stores the rejection in the database and
' prepares a notification to the requester and their primary approver. The load handler shows the
' requester's name in Label1 and hides the partial-rejection button when isShopping is False. Both
' accept buttons call rechazar_requisicion, one for a full rejection and one that only marks the
' requisition editable, and then close with OK, while Cancel closes with Abort and writes nothing.
' Every query runs on the shared conexion connection and reads idRequi, usuarioRequi, usuarioID
' and isShopping from outside the class, so these must be set and the connection open before the
' form is shown.
Imports System.Net.Mail
Imports System.Net
Imports System.Data.SqlClient

Public Class frmCapturaObservacion

    ''' <summary>
    ''' Selects whose user row is treated as the requester. In rechazar_requisicion only the value 1
    ''' switches to _UsuarioAuxiliar, while the load handler and enviar_correo switch on any value
    ''' other than 0. For example, with 2 the label shows the auxiliary user's name but the notice
    ''' goes to the requisition's own requester.
    ''' </summary>
    Public Property _UserType As Integer
    ''' <summary>
    ''' User id that replaces the requester when _UserType selects it; it stays 0 with the
    ''' parameterless constructor.
    ''' </summary>
    Public Property _UsuarioAuxiliar As Integer

    ''' <summary>
    ''' Leaves _UserType and _UsuarioAuxiliar at 0, so the requester comes from usuarioRequi and
    ''' from the requisition row.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        _UserType = 0 ' or any default value you want

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Used when acting for another user; usuarioAuxiliar becomes the requester when userType is 1.
    ''' </summary>
    Public Sub New(userType As Integer, usuarioAuxiliar As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        _UserType = userType
        _UsuarioAuxiliar = usuarioAuxiliar

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' With IsEditable False this is a full rejection that changes the status, the detail lines and
    ''' the revision date; with True it stores only the editable flag and the note. It then reads
    ''' the requester, the approver and the line items to build the HTML notice. Each UPDATE commits
    ''' on its own, so an exception in a later step leaves the earlier updates in place.
    ''' </summary>
    Private Sub rechazar_requisicion(Optional IsEditable As Boolean = False)
        ' Declaración de variables
        Dim correo As String = String.Empty
        Dim nombre_usuario As String = String.Empty
        Dim nombre_autorizante As String = String.Empty
        Dim correo_autorizante As String = String.Empty
        ' The revision timestamp is stored as text in day/month/year 24-hour form rather than as a
        ' DateTime parameter.
        Dim date_format As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")

        ' Actualiza el estado de la requisición si es editable
        If IsEditable Then
            ' Partial rejection: status_requi, the detail lines and fecha_revision keep their
            ' current values.
            Dim commandUpdate = New SqlCommand("UPDATE REQUISICION SET IsEditable = 1, observacion_autoriza=@observacion WHERE id_requi = @idRequi ", conexion)
            commandUpdate.Parameters.AddWithValue("@observacion", TextBox1.Text)
            commandUpdate.Parameters.AddWithValue("@idRequi", idRequi)
            commandUpdate.ExecuteNonQuery()

            ' Actualiza el estado de la requisición si no es editable
        Else
            ' A full rejection resets the approval state: status 2, marked read, authorization
            ' check cleared, purchasing authorizer removed and verification reset, so the
            ' requisition has to pass approval again.
            Dim commandUpdate = New SqlCommand("UPDATE REQUISICION SET status_requi=2, observacion_autoriza=@observacion, requi_leida='1', check_autoriza='0', IdUserAuthCompras = NULL, IsVerified = 0 WHERE id_requi = @idRequi ", conexion)
            commandUpdate.Parameters.AddWithValue("@observacion", TextBox1.Text)
            commandUpdate.Parameters.AddWithValue("@idRequi", idRequi)
            commandUpdate.ExecuteNonQuery()
            ' Every detail line of the requisition gets the same status 2 as the header.
            Dim commandUpdateDetail = New SqlCommand("UPDATE requisicion_detalle SET status_partida=2 WHERE id_requi = @idRequi ", conexion)
            commandUpdateDetail.Parameters.AddWithValue("@idRequi", idRequi)
            commandUpdateDetail.ExecuteNonQuery()

            'Actualiza fecha de revision
            Dim SqlUpdate As New SqlCommand("UPDATE fechas_requisicion SET fecha_revision=@fechaRevision WHERE id_requi = @idRequi ", conexion)
            SqlUpdate.Parameters.AddWithValue("@fechaRevision", date_format)
            SqlUpdate.Parameters.AddWithValue("@idRequi", idRequi)
            SqlUpdate.ExecuteNonQuery()
        End If

        ' Recuperar id_usuario e id_unidadNegocio de la requisicion
        Dim IdSolicita As Integer = 0
        Dim IdAuth1 As Integer = 0
        Dim IdAuth2 As Integer = 0
        Dim iUnidadNegocio As Integer = 0
        ' If no requisition row matches, IdSolicita stays 0 and the following lookups find no
        ' requester.
        Using cmd As New SqlCommand("SELECT id_usuario, id_unidadNegocio, observacion_autoriza FROM requisicion WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    ' The column value goes through ToString and is converted back to Integer on
                    ' assignment.
                    IdSolicita = reader("id_usuario").ToString()
                    iUnidadNegocio = reader("id_unidadNegocio").ToString()
                End If
            End Using
        End Using

        ' Recupera los datos del solicitante desde la tabla de usuarios
        If _UserType = 1 Then
            ' The auxiliary user replaces the requester, so the notice and the approver copy
            ' follow that user instead.
            IdSolicita = _UsuarioAuxiliar
            Using cmd As New SqlCommand("SELECT nombre_completo, correo, id_autorizante1 FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
                cmd.Parameters.AddWithValue("@usuarioRequi", IdSolicita)
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        nombre_usuario = reader("nombre_completo").ToString()
                        correo = reader("correo").ToString()
                        ' id_autorizante1 of the requester identifies the primary approver who is
                        ' copied below.
                        IdAuth1 = reader("id_autorizante1").ToString()
                    End If
                End Using
            End Using
        Else
            Using cmd As New SqlCommand("SELECT nombre_completo, correo, id_autorizante1 FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
                cmd.Parameters.AddWithValue("@usuarioRequi", IdSolicita)
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        nombre_usuario = reader("nombre_completo").ToString()
                        correo = reader("correo").ToString()
                        IdAuth1 = reader("id_autorizante1").ToString()
                    End If
                End Using
            End Using
        End If

        ' Recuperar datos del autorizante primario desde la fila asociada al afectado
        Using cmd As New SqlCommand("SELECT nombre_completo, correo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            ' If no user row has this id, correo_autorizante stays empty and no CC or record is
            ' made for the approver.
            cmd.Parameters.AddWithValue("@usuarioRequi", IdAuth1)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    nombre_autorizante = reader("nombre_completo").ToString()
                    correo_autorizante = reader("correo").ToString()
                End If
            End Using
        End Using

        ' Armado de tabla
        Dim productTable As String = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
                             "<tr style='background-color: #eee;'>" &
                             "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
                             "<th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th>" &
                             "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" &
                             "</tr>"

        ' Consulta para cargar datos de la requisicion
        Using cmd As New SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                While reader.Read()
                    Dim cantidad As Integer = reader("cantidad")
                    Dim idProducto As Integer = reader("producto")
                    Dim motivo As String = reader("motivo")

                    ' Consulta para cargar datos del producto
                    Using cmdProducto As New SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos INNER JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)
                        cmdProducto.Parameters.AddWithValue("@idProducto", idProducto)
                        Using readerProducto As SqlDataReader = cmdProducto.ExecuteReader()
                            If readerProducto.Read() Then
                                Dim prodNombre As String = readerProducto("prod_nombre").ToString()
                                Dim UnidadTipo As String = readerProducto("UNIDAD_TIPO").ToString()
                                Dim prodDescripcion As String = If(IsDBNull(readerProducto("prod_descripcion")), "NA", readerProducto("prod_descripcion").ToString())

                                ' Agregar fila a la tabla
                                productTable &= "<tr style='border: 1px solid #ccc;'>" &
                                String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0}</td>", cantidad) &
                                String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0} ({1})</td>", WebUtility.HtmlEncode(prodNombre), WebUtility.HtmlEncode(UnidadTipo)) &
                                String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0}</td>", WebUtility.HtmlEncode(motivo)) &
                                            "</tr>"
                            End If
                        End Using
                    End Using
                End While
            End Using
        End Using

        ' Cierre de la tabla
        productTable &= "</table>"

        'Inicio de configuracion de correo
        Dim smtp As New SmtpClient("mail.empresa.example")

        ' With EnableSsl on port 587 the client uses STARTTLS; the password comes from AppSettings
        ' under the sender address key. The timeout is 10000 ms.
        smtp.Port = 587
        smtp.Credentials = New NetworkCredential("notificaciones@empresa.example", System.Configuration.ConfigurationManager.AppSettings("notificaciones@empresa.example"))
        smtp.EnableSsl = True
        smtp.Timeout = 10000

        ' With idRequi 57 this gives "Rechazada, requisición con Folio: #57"; a partial rejection
        ' gives "Rechazo parcial, requisición con Folio: #57".
        Dim subject As String = String.Format("Rechazada, requisición con Folio: #{0}", idRequi)

        If IsEditable Then
            subject = String.Format("Rechazo parcial, requisición con Folio: #{0}", idRequi)
        End If

        Dim message As New MailMessage()
        message.From = New MailAddress("notificaciones@empresa.example")

        message.Subject = subject
        ' The note is encoded, so any markup typed in TextBox1 appears as text in the mail.
        message.Body =
            "<h1><font color=""#FDA856"">Saludos</font></h1>" &
            "<h3><font color=""#1C658C"">" &
            "Se ha <font color=""#357C3C"">rechazado</font> tu petición de requisición de materiales, con los siguientes datos:</h3>" &
            String.Format("<font color=""#666666""><b>Observación rechazo:</b> {0}</font><br>", WebUtility.HtmlEncode(TextBox1.Text)) &
            String.Format("<font color=""#666666""><b>Solicita:</b> {0}</font><br>", WebUtility.HtmlEncode(nombre_usuario)) &
            String.Format("<h3><b>Lista de productos que han sido solicitados:</b></h3>{0}", productTable) &
            "<br><font color=""#1C658C"">Para mas información revisar el software de <b>REQUISICIONES</b></font>"

        message.IsBodyHtml = True
        message.Priority = MailPriority.Normal

        'Direccionamiento a quien aprueba el metodo o area primaria
        ' An empty or malformed requester address cannot take the mail: the requester is left out
        ' and nothing is queued for that address, since the rejection above is already stored.
        Try
            message.To.Add(correo)
        Catch ex As Exception
            correo = String.Empty
        End Try
        ' The approver is copied only when an address was found; a malformed one throws here,
        ' outside the Try.
        If Not String.IsNullOrEmpty(correo_autorizante) Then
            message.CC.Add(correo_autorizante)
        End If

        ' Insert email obj to Database
        Try
            ' The message is not handed to smtp in this method. Instead each non-empty recipient
            ' gets its own database row with status "Attempt", holding the subject and the full
            ' HTML body.
            Dim dbManager As New DbManager()
            ' Insert email obj to Database
            If Not String.IsNullOrEmpty(correo) Then dbManager.InsertEmailFailed(correo, subject, message.Body, "Attempt")
            If Not String.IsNullOrEmpty(correo_autorizante) Then
                dbManager.InsertEmailFailed(correo_autorizante, subject, message.Body, "Attempt")
            End If


            ' This confirmation is shown once the records are stored.
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
        Catch ex As Exception
            ' If storing the records throws, the same rows are tried again with the exception text
            ' as their status. A second failure escapes the method.
            Dim dbManager As New DbManager()
            ' Insert email failed to Database
            If Not String.IsNullOrEmpty(correo) Then dbManager.InsertEmailFailed(correo, subject, message.Body, ex.Message)
            If Not String.IsNullOrEmpty(correo_autorizante) Then
                dbManager.InsertEmailFailed(correo_autorizante, subject, message.Body, ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a simpler rejection notice and sends it directly over SMTP, from the rejecting user
    ''' (usuarioID) to the requester chosen by _UserType. Each lookup reads its first row without
    ''' checking Read, so a missing user makes the column access throw.
    ''' </summary>
    Private Sub enviar_correo()
        Dim correo As String
        Dim correoSolicita As String
        Dim correoQueRecha As String
        Dim nombre_usuario As String
        Dim nombre_usuarioQueRecha As String

        Dim usuario_correo_get As Integer
        If _UserType = 0 Then
            usuario_correo_get = usuarioRequi
        Else
            usuario_correo_get = _UsuarioAuxiliar
        End If

        ' Obtiene el correo del solicitante de la requisicion
        Dim cmdSolicitante As New SqlCommand("SELECT correo, nombre_usuario FROM Usuarios where id_usuario=@idUsuario ", conexion)
        cmdSolicitante.Parameters.AddWithValue("@idUsuario", usuario_correo_get)
        Dim readerSolicitante As SqlDataReader = cmdSolicitante.ExecuteReader()
        readerSolicitante.Read()
        correoSolicita = readerSolicitante(0)
        nombre_usuario = readerSolicitante(1)
        readerSolicitante.Close()

        ' Obtiene el correo de quien aplico el rechazo
        Dim cmdQueRechaza As New SqlCommand("SELECT correo, nombre_completo FROM Usuarios where id_usuario=@idUsuario ", conexion)
        cmdQueRechaza.Parameters.AddWithValue("@idUsuario", usuarioID)
        Dim readerQueRechaza As SqlDataReader = cmdQueRechaza.ExecuteReader()
        readerQueRechaza.Read()
        correoQueRecha = readerQueRechaza(0)
        nombre_usuarioQueRecha = readerQueRechaza(1)
        readerQueRechaza.Close()

        'Configuro el servicio smtp
        Dim smtp As New SmtpClient()

        With smtp
            ' This client uses port 25 with EnableSsl, unlike rechazar_requisicion.
            .Port = 25
            .Host = "mail.empresa.example"
            .Credentials = New NetworkCredential("notificaciones@empresa.example", System.Configuration.ConfigurationManager.AppSettings("notificaciones@empresa.example"))
            .EnableSsl = True
            .Timeout = 10000
        End With

        Dim msj As String = ""
        Dim cmd As New SqlCommand("select cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim reader As SqlDataReader = cmd.ExecuteReader()

        While reader.Read()
            ' Each detail line becomes one encoded bullet made of the quantity, the raw product id
            ' and the reason. For example, 3, product 12 and reason "Taller" give "● 3 12 , para /
            ' motivo: Taller".
            msj = msj & "<b> <font color= ""#FDA856""> ●  " & WebUtility.HtmlEncode(reader(0).ToString()) & " " & WebUtility.HtmlEncode(reader(1).ToString()) & " <font color= ""#666666"">" & ", para / motivo: " & "</b>" & WebUtility.HtmlEncode(reader(2).ToString()) & "</font>" & "<br>"
        End While

        reader.Close()

        'Envio de correo
        With Me

            Dim mm As New System.Net.Mail.MailMessage()
            With mm

                ' The sender is the rejecting user's own address; an invalid one makes MailAddress
                ' throw before the Try.
                .From = New MailAddress(correoQueRecha)
                .To.Add(correoSolicita)
                .Subject = "Se ha  rechazado una requisición con Folio: #" & idRequi
                .Body = "<h1>  <font color= ""#FDA856"">HOLA, " & WebUtility.HtmlEncode(nombre_usuario) & "</font> </h1>" &
                        "<h3> <font color= ""#1C658C""> Han <font color= ""#B33030"">rechazado</font> la solicitud de requisición de materiales, con los siguientes datos: </h3>" &
                        "<font color= ""#666666""> <b>  Folio: </b>" & idRequi & "</font>" & "<br>" &
                        "<h3><b> Lista de productos que han sido solicitados</b></h3>" & msj &
                        "<br> <font color= ""#1C658C""> Favor de revisar en el software de <b> REQUISICIONES </b>"
                .IsBodyHtml = True
                .Priority = MailPriority.Normal

            End With
            Try
                ' A send failure is caught and only reported in a message box.
                smtp.Send(mm)
                MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
            Catch ex As Exception
                MessageBox.Show("Requisicion creada con exito, sin ambargo no fue posible enviar a correo", "Correo no enviado", MessageBoxButtons.OK)
            End Try
        End With

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Cancel returns Abort without touching the database.
        Me.DialogResult = DialogResult.Abort
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' DialogResult is set only after rechazar_requisicion returns.
        Call rechazar_requisicion()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmCapturaObservacion_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim correo As String = 0
            Dim nombre_usuario As String

            'media seguridad
            If isShopping = False Then
                ' The partial-rejection button stays visible only when isShopping is True.
                btnAllowEdit.Visible = False
            End If

            Dim usuario_correo_get As Integer
            ' Any value other than 0 selects _UsuarioAuxiliar.
            If _UserType = 0 Then
                usuario_correo_get = usuarioRequi
            Else
                usuario_correo_get = _UsuarioAuxiliar
            End If

            'Obtiene el nombre del solicitante de la requisicion
            Dim cmdSolicitante As New SqlCommand("SELECT nombre_completo FROM Usuarios where id_usuario=@idUsuario ", conexion)
            cmdSolicitante.Parameters.AddWithValue("@idUsuario", usuario_correo_get)
            Dim readerSolicitante As SqlDataReader = cmdSolicitante.ExecuteReader()
            ' If no user matches, reading column 0 throws; the Catch shows the error and Label1
            ' keeps its designer text.
            readerSolicitante.Read()
            nombre_usuario = readerSolicitante(0)
            readerSolicitante.Close()
            Label1.Text = "El  motivo de rechazo que escribas será enviado a " & nombre_usuario & ". Para dar seguimiento, consulta esta requisición filtrando Estatus [En revision]"
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles btnAllowEdit.Click
        ' The partial rejection marks the requisition editable and uses the "Rechazo parcial"
        ' subject.
        Call rechazar_requisicion(True)
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
