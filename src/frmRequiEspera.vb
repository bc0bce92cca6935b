Imports System.Configuration
Imports System.Net.Mail

''' <summary>
''' Shows one requisition, selected by idRequi, in read-only controls. The coordinator can sign it,
''' which writes their id into Requisicion.id_usuario and emails their approvers, or reject it
''' through frmCapturaObservacion. Every query runs on the shared conexion, which must already be
''' open. Several methods keep an outer reader open while running a second query on that connection,
''' so the connection must allow multiple active result sets.
''' </summary>
Public Class frmRequiEspera
    ''' <summary>
    ''' Rebuilds the grid's six columns. Their order must match the six values that
    ''' cargar_dgvDetalle passes to Rows.Add, and the image path must stay at index 5 because
    ''' dgv_Detalle_CellClick reads that index. Columns 0 (id_detalle) and 5 (path) are hidden.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("descripcionp", "DESCRIPCION")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("ruta", "ruta imagen")

        dgv_Detalle.Columns(0).Visible = False
        dgv_Detalle.Columns(5).Visible = False
    End Sub
    'Carga los datos en dgv_detalle de acuerdo a la requi consultada
    Private Sub cargar_dgvDetalle()
        'Query para obtener los datos del detalle de la requi
        Dim instruccion As SqlClient.SqlCommand
        Dim datos2 As SqlClient.SqlDataReader
        ' Gets every detail line of the requisition. Column 2, producto, is a product id that is
        ' resolved below with one extra query per line.
        instruccion = New SqlClient.SqlCommand("select id_detalle, cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        instruccion.Parameters.AddWithValue("@idRequi", idRequi)
        datos2 = instruccion.ExecuteReader
        While datos2.Read()
            Dim instruccion2 As SqlClient.SqlCommand
            Dim datos3 As SqlClient.SqlDataReader
            instruccion2 = New SqlClient.SqlCommand("Select prod_nombre, prod_foto, prod_descripcion from productos where id_producto=@idProducto", conexion)
            ' datos2 stays open while this inner reader runs on the same connection. A detail line
            ' whose product id has no match in productos is skipped and never shown.
            instruccion2.Parameters.AddWithValue("@idProducto", datos2(2))
            datos3 = instruccion2.ExecuteReader
            If datos3.Read Then
                ' The hidden path is the FilePath app setting with prod_foto appended directly,
                ' with no separator added. For example, a setting of C:\img\ and a photo a.jpg
                ' give C:\img\a.jpg, so the setting needs its own trailing separator.
                dgv_Detalle.Rows.Add(datos2(0), datos2(1), datos3(0), datos3(2), datos2(3), ConfigurationManager.AppSettings("FilePath") & datos3(1))
            End If
            datos3.Close()
        End While
        datos2.Close()
    End Sub

    'Con esto obtenemos los datos obligatorios para la requi            
    Private Sub CARGAR_REQUISICION()
        'Datos obtenidos y relacionados con el id_requi
        Dim instruccion As SqlClient.SqlCommand
        Dim datos As SqlClient.SqlDataReader
        ' Joins the requisition to its dates and business unit with INNER JOINs, so no row comes
        ' back if either related record is missing. Columns are read by position: 0 is the
        ' emission date, 1 the observation, 2 id_usuario and 7 the unit name.
        instruccion = New SqlClient.SqlCommand("select fecha_emision, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, fecha_revision, UN.nombre_unidadNegocio
        FROM REQUISICION
        INNER JOIN fechas_requisicion on requisicion.id_requi= fechas_requisicion.id_requi 
        INNER JOIN UnidadNegocio UN on requisicion.id_unidadNegocio = UN.id_unidadNegocio
        WHERE requisicion.id_requi=@idRequi ", conexion)
        instruccion.Parameters.AddWithValue("@idRequi", idRequi)
        datos = instruccion.ExecuteReader
        'Datos Procesados
        If Not datos.Read() Then
            datos.Close()
            Return
        End If

        If datos(0) IsNot DBNull.Value Then
            lblFechaSolic.Text = Format(datos(0), "dd/MM/yyyy HH:mm:ss")
        End If

        ' The business unit name (column 7) is shown when it is non-null; otherwise the label
        ' keeps the "-" set in Load.
        If datos(7) IsNot DBNull.Value Then

            lblUnidadNegocio.Text = datos(7)
        End If

        txtObservacionesS.Text = datos(1).ToString
        ' usuarioRequi keeps the requisition's id_usuario. The department and signature query
        ' below uses it after this reader is closed.
        usuarioRequi = datos(2)

        datos.Close()

        'Convierte el usuarioID en el nombre de quien lo creó
        Dim idUsuario As Integer
        Dim cordinador As String
        Dim solicitante As String
        Dim instruccion1 As SqlClient.SqlCommand
        Dim usuarios As SqlClient.SqlDataReader
        ' Reads three user names for one requisition. UC is the user in R.id_usuario, UCO the
        ' UserCordinador and UCR the IDUserCreated user. The LEFT JOINs keep the row when any of
        ' these is unset, leaving that column null.
        instruccion1 = New SqlClient.SqlCommand("SELECT UC.id_usuario, UC.nombre_completo, UCO.nombre_completo, UCR.nombre_completo
                                         FROM Requisicion R
                                         LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario 
                                         LEFT JOIN Usuarios UCO ON UCO.id_usuario = R.UserCordinador 
                                         LEFT JOIN Usuarios UCR ON UCR.id_usuario = R.IDUserCreated
                                         WHERE id_requi = @idRequi", conexion)
        instruccion1.Parameters.AddWithValue("@idRequi", idRequi)
        usuarios = instruccion1.ExecuteReader
        usuarios.Read()
        If usuarios(0) IsNot DBNull.Value Then
            idUsuario = usuarios(0)
        End If
        ' Null columns leave cordinador and solicitante as Nothing.
        If usuarios(2) IsNot DBNull.Value Then
            cordinador = usuarios(2)
        End If
        If usuarios(3) IsNot DBNull.Value Then
            solicitante = usuarios(3)
        End If


        Dim instruccionImagen As SqlClient.SqlCommand
        Dim usuario As SqlClient.SqlDataReader
        ' The INNER JOIN with Departamento returns nothing for a user without a department.
        instruccionImagen = New SqlClient.SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario", conexion)
        instruccionImagen.Parameters.AddWithValue("@idUsuario", usuarioRequi)
        usuario = instruccionImagen.ExecuteReader

        If usuario.Read() Then
            lblDepartamento.Text = usuario(0).ToString
            ' AndAlso stops at the DBNull test, so the whitespace check never receives a null
            ' signature path. With no signature the picture box stays empty.
            If usuario.IsDBNull(1) = False AndAlso Not String.IsNullOrWhiteSpace(usuario(1)) Then
                pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & usuario(1)
            End If
            txtSolicitante.Text = usuario(2).ToString.ToUpper
        End If
        ' "Creada por" shows the IDUserCreated name, while the signature caption above shows the
        ' id_usuario user. Signing replaces id_usuario, so after signing the caption names the
        ' signer.
        If solicitante IsNot Nothing Then lblSolicita.Text = solicitante.ToUpper
        ' With no UserCordinador set, the coordinator label falls back to the id_usuario user's
        ' name. That name is read from usuarios, which is why that reader is closed only after
        ' this point.
        If Not String.IsNullOrEmpty(cordinador) Then
            lblCoordinador.Text = cordinador
        Else
            lblCoordinador.Text = usuarios(1)
        End If
        usuarios.Close()
        usuario.Close()
    End Sub

    Private Sub obtener_FirmaAutorizante()

        Dim instruccionAutoriza As SqlClient.SqlCommand
        Dim autorizante As SqlClient.SqlDataReader
        ' The INNER JOIN returns a row only when id_autorizante is set. Only the name in column 1
        ' is displayed, and the label keeps its designer "-" when there is no row.
        instruccionAutoriza = New SqlClient.SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
        instruccionAutoriza.Parameters.AddWithValue("@idRequi", idRequi)
        autorizante = instruccionAutoriza.ExecuteReader
        If autorizante.Read() Then
            txtAutorizante.Text = autorizante(1)
        End If
        autorizante.Close()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' On a form shown with ShowDialog, setting DialogResult closes the form after this handler
        ' returns. The caller therefore gets Abort whether or not the signature is recorded.
        DialogResult = DialogResult.Abort
        'Aqui validamos si ya cuenta con autorizante, en caso contrario, le cargamos este dato de aqui


        Dim autorizante As SqlClient.SqlDataReader
        Dim idAutorizante As Integer = 0
        Dim idAutorizante2 As Integer = 0
        Dim idSolicitante As Integer

        Dim instUsuarioAutoriza As SqlClient.SqlCommand
        ' The allowed signers come from the creator's own user row (CoordinadorAutorizante and
        ' CoordinadorAutorizante2), not from the current user's row.
        instUsuarioAutoriza = New SqlClient.SqlCommand("SELECT R.IdUserCreated, UC.CoordinadorAutorizante, UC.CoordinadorAutorizante2  FROM Requisicion R LEFT JOIN Usuarios UC ON UC.id_usuario = R.IdUserCreated WHERE id_requi = @idRequi", conexion)
        instUsuarioAutoriza.Parameters.AddWithValue("@idRequi", idRequi)
        autorizante = instUsuarioAutoriza.ExecuteReader
        autorizante.Read()

        ' Null columns leave the ids at 0, and 0 is what the check below tests for "no
        ' coordinator".
        If autorizante(0) IsNot DBNull.Value Then
            idSolicitante = autorizante(0)
        End If


        If autorizante(1) IsNot DBNull.Value Then
            idAutorizante = autorizante(1)
        End If

        If autorizante(2) IsNot DBNull.Value Then
            idAutorizante2 = autorizante(2)
        End If
        autorizante.Close()

        ' Anyone may sign when the creator has no first coordinator. Otherwise usuarioID must
        ' equal one of the two. For example, with coordinators 12 and 0, user 12 signs and user 7
        ' gets the warning.
        If idAutorizante = 0 Or usuarioID = idAutorizante Or usuarioID = idAutorizante2 Then
            'Colocar el id de usuario en la requisición
            Dim insertCordi As SqlClient.SqlCommand
            ' The signer's id replaces id_usuario. On the next load, the signature caption and the
            ' coordinator fallback therefore show the signer.
            insertCordi = New SqlClient.SqlCommand("UPDATE Requisicion  SET id_usuario = @usuarioID  WHERE id_requi =@idRequi ", conexion)
            insertCordi.Parameters.AddWithValue("@usuarioID", usuarioID)
            insertCordi.Parameters.AddWithValue("@idRequi", idRequi)
            insertCordi.ExecuteNonQuery()
            ' The email goes out only after the UPDATE has run. A failed send does not undo the
            ' signature.
            enviarCorreo()
        Else
            MessageBox.Show("Solo el cordinador puede firmar", "Advertencia", MessageBoxButtons.OK)
        End If


    End Sub
    Private Sub enviarCorreo()
        Dim solicitante As String
        Dim emailJefe As String
        Dim nombreJefe As String
        Dim nombreDepartamento As String
        Dim correo2 As String
        Dim nombre2 As String
        Dim unidadNegocio As String = lblUnidadNegocio.Text
        Dim folio As String = lblFolio.Text

        ' Obtener el nombre del usuario y correo del jefe
        Using command As New SqlClient.SqlCommand("SELECT U2.correo, U2.nombre_completo, nombre_departamento, correo2 = U3.correo, nombre2 = U3.nombre_completo, NombreUsuario = U.nombre_completo FROM Usuarios U INNER JOIN Usuarios U2 ON U2.id_usuario = U.id_autorizante1 LEFT JOIN Usuarios U3 ON U3.id_usuario = u.id_autorizante2 LEFT JOIN departamento ON U.id_departamento = departamento.id_departamento WHERE U.id_usuario = @usuarioID", conexion)
            command.Parameters.AddWithValue("@usuarioID", usuarioID)

            Using reader As SqlClient.SqlDataReader = command.ExecuteReader()
                If reader.Read() Then
                    solicitante = reader("NombreUsuario").ToString()
                    emailJefe = reader("correo").ToString()
                    nombreJefe = reader("nombre_completo").ToString()
                    nombreDepartamento = reader("nombre_departamento").ToString()
                    ' The null tests use the column aliases correo2 and nombre2, looked up through
                    ' GetOrdinal, and leave Nothing when that approver has no value.
                    correo2 = If(Not reader.IsDBNull(reader.GetOrdinal("correo2")), reader.GetString(reader.GetOrdinal("correo2")), Nothing)
                    nombre2 = If(Not reader.IsDBNull(reader.GetOrdinal("nombre2")), reader.GetString(reader.GetOrdinal("nombre2")), Nothing)
                End If
            End Using
        End Using

        ' Crear el cliente de correo
        Dim clienteSmtp As New SmtpClient("mail.empresa.example")
        clienteSmtp.Port = 587 ' El puerto varía según la configuración
        clienteSmtp.Credentials = New System.Net.NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example"))
        clienteSmtp.EnableSsl = True
        ' Timeout is in milliseconds, so a send may block the UI thread for up to ten seconds.
        clienteSmtp.Timeout = 10000


        ' The HTML body starts with a summary built from the form's labels and the signer's
        ' department, then opens a three-column table. The loop below adds the rows.
        Dim mensaje As String = $"Se ha creado una requisición con Folio: #{folio}" +
        "<h1><font color=""#FDA856"">Saludos</font></h1>" +
        "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">emitido</font> " +
        "una requisición de materiales, con los siguientes datos</h3>" +
        $"<font color=""#666666""><b>Unidad de Negocio</b> {unidadNegocio}</font><br>" +
        $"<font color=""#666666""><b>Folio</b> {folio}</font><br>" +
        $"<font color=""#666666""><b>Solicita</b> {solicitante}</font><br>" +
        $"<font color=""#666666""><b>Segmento de Negocio</b> {nombreDepartamento}</font><br><br>" +
            "<h3><b>Lista de productos que han sido solicitados</b></h3>" +
            "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" +
            "<tr style='background-color: #eee;'>" +
                "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" +
                "<th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th>" +
                "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" +
            "</tr>"

        Using command As New SqlClient.SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            ' folio is lblFolio.Text, which Load set from idRequi. This lists the same detail
            ' lines as the grid.
            command.Parameters.AddWithValue("@idRequi", folio)

            Using reader As SqlClient.SqlDataReader = command.ExecuteReader()
                While reader.Read()
                    ' CInt and CStr throw on a null cantidad, producto or motivo, and the
                    ' exception ends the whole send.
                    Dim cantidad As Integer = CInt(reader("cantidad"))
                    Dim producto As Integer = CInt(reader("producto"))
                    Dim motivo As String = CStr(reader("motivo"))

                    ' The INNER JOIN with unidades drops any product without a unit, so that line
                    ' is missing from the email.
                    Using command2 As New SqlClient.SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos INNER JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)
                        command2.Parameters.AddWithValue("@idProducto", producto)

                        Using reader2 As SqlClient.SqlDataReader = command2.ExecuteReader()
                            If reader2.Read() Then
                                Dim productoNombre As String = reader2("prod_nombre").ToString()
                                Dim productoUnidad As String = reader2("UNIDAD_TIPO").ToString()
                                Dim productoDescripcion As String = If(IsDBNull(reader2("prod_descripcion")), "NA", reader2("prod_descripcion").ToString())

                                ' Each row shows quantity, name with unit, and reason. For
                                ' example, 3 units of a product named Guantes with unit PZA give 3
                                ' | Guantes (PZA) | reason.
                                mensaje += "<tr style='border: 1px solid #ccc;'>" +
                                           $"<td style='border: 1px solid #ccc; padding: 5px;'>{cantidad}</td>" +
                                           $"<td style='border: 1px solid #ccc; padding: 5px;'>{productoNombre} ({productoUnidad})</td>" +
                                           $"<td style='border: 1px solid #ccc; padding: 5px;'>{motivo}</td>" +
                                           "</tr>"
                            End If
                        End Using
                    End Using
                End While
            End Using
        End Using

        mensaje += "</table>" ' Cerrar la tabla
        ' The subject joins the requester's name and the folio. For folio 57 it reads "REQUISICION
        ' COMPRA - " followed by the name and ": #57".
        Dim mensajeCorreo As New MailMessage With {
            .From = New MailAddress("notificaciones@empresa.example"),
            .Subject = $"REQUISICION COMPRA - {solicitante}: #" & folio,
            .Body = mensaje,
            .IsBodyHtml = True,
            .Priority = MailPriority.Normal
        }
        If Not String.IsNullOrEmpty(emailJefe) Then
            mensajeCorreo.To.Add(emailJefe)
        End If
        ' Each approver is added only when an address exists.
        If Not String.IsNullOrEmpty(correo2) Then
            mensajeCorreo.To.Add(correo2)
        End If
        ' Send failures are caught and reported here, so the exception never reaches
        ' Button2_Click.
        Try
            ' Enviar el mensaje
            clienteSmtp.Send(mensajeCorreo)
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
        Catch ex As Exception
            MessageBox.Show($"Error al enviar el correo: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            mensajeCorreo.Dispose()
            clienteSmtp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Labels are reset first so values from a previous requisition never
    ''' remain. lblFolio is filled before enviarCorreo reads it. The columns are built before
    ''' cargar_dgvDetalle adds rows to them.
    ''' </summary>
    Private Sub frmRequiEspera_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblSolicita.Text = "-"
        lblAutoriza.Text = "-"
        lblDepartamento.Text = "-"
        lblFechaSolic.Text = "-"
        lblFechaAutoriza.Text = "-"
        lblUnidadNegocio.Text = "-"
        idProveedor = 0
        lblFolio.Text = idRequi
        PictureBox5.Image = Nothing
        formato_DgvDetalle()

        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        obtener_FirmaAutorizante()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        If frmConsultaProveedor.ShowDialog() = DialogResult.OK Then

        End If
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
    End Sub


    Private Sub txtObservacionesS_TextChanged(sender As Object, e As EventArgs) Handles txtObservacionesS.TextChanged
    End Sub

    Private Sub dgv_Detalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellClick

        If dgv_Detalle.RowCount > 0 Then
            ' Uses CurrentRow rather than the clicked cell's index. The value is the hidden path
            ' from column 5, and the picture box loads it from disk through ImageLocation.
            Dim path As String = dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(5).Value
            If Not String.IsNullOrEmpty(path) Then
                PictureBox5.ImageLocation = path
            Else
                PictureBox5.Image = Nothing
            End If
        End If
    End Sub


    Private Sub dgv_Detalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellContentClick

    End Sub

    Private Sub btnRejectRequi_Click(sender As Object, e As EventArgs) Handles btnRejectRequi.Click
        Dim id_requi = idRequi
        Dim statusRequi As Integer
        Dim idUserRequi As Integer
        Dim instruccion As SqlClient.SqlCommand
        Dim datos As SqlClient.SqlDataReader
        ' When status_requi is null, both values stay 0, so the creator check compares 0 with
        ' usuarioID and the status check passes.
        instruccion = New SqlClient.SqlCommand("SELECT status_requi, IdUserCreated FROM Requisicion WHERE id_requi = @idRequi", conexion)
        instruccion.Parameters.AddWithValue("@idRequi", id_requi)
        datos = instruccion.ExecuteReader
        datos.Read()
        If datos(0) IsNot DBNull.Value Then
            statusRequi = datos(0)
            idUserRequi = datos(1)
        End If
        datos.Close()

        ' The creator can never reject their own requisition, whatever its status.
        If idUserRequi = usuarioID Then
            MessageBox.Show("Solo tu jefe superior puede rechazar tus requisiciones.")
        Else
            ' A status of 3 or more stops the rejection before any observation is captured.
            If statusRequi >= 3 Then
                MessageBox.Show("Ya no puedes rechazar una requisición autorizada por tu gerente")
            Else
                Dim captura As New frmCapturaObservacion(1, idUserRequi)
                ' The form closes with OK only when the observation dialog returns OK; cancelling
                ' it leaves this form open.
                If captura.ShowDialog = Windows.Forms.DialogResult.OK Then
                    DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        End If

    End Sub
End Class
