' Shows a waiting requisition in a form and lets the user sign it or reject it. On Load the form
' resets its labels and builds the detail grid columns. It then fills the header, the detail lines
' and the authorizer's name from SQL queries on the shared connection, keeping the requester id in
' usuarioRequi for the department lookup. Signing reassigns the requisition to the current user
' when that user is allowed, then emails the user's authorizers an HTML list of the requested
' products. Rejecting opens an observation dialog and closes this form with OK once it is
' confirmed.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Net.Mail

Public Class frmRequiEspera

    ''' <summary>
    ''' Defines the six grid columns in the same order cargar_dgvDetalle adds values, and Clear
    ''' first keeps a second call from doubling them. Index 0 (detail id) and index 5 (image path)
    ''' are hidden. dgv_Detalle_CellClick reads the path from index 5, so moving columns breaks the
    ''' picture preview.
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

    ''' <summary>
    ''' Adds one grid row per detail line of idRequi. For each line a second query looks up the
    ''' product by the id in column 2, and a line whose product is not found gets no row. The image
    ''' path is the FilePath app setting followed by prod_foto, so a folder setting plus a file name
    ''' gives the full path the preview loads.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Dim cmd As New SqlCommand("select id_detalle, cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim read As SqlDataReader = cmd.ExecuteReader
        While read.Read
            ' This reader is opened while the outer reader is still open on the same connection,
            ' so the connection must allow multiple active result sets.
            Dim CMD2 As New SqlCommand("Select prod_nombre, prod_foto, prod_descripcion from productos where id_producto=@idProducto", conexion)
            CMD2.Parameters.AddWithValue("@idProducto", read.Item(2))
            Dim read2 As SqlDataReader = CMD2.ExecuteReader
            If read2.Read Then
                ' Values go in column order: detail id, quantity, product name, product
                ' description, motive, image path.
                dgv_Detalle.Rows.Add(read.Item(0), read.Item(1), read2.Item(0), read2.Item(2), read.Item(3), ConfigurationManager.AppSettings("FilePath") & read2.Item(1))
            End If
            read2.Close()
        End While
        read.Close()
    End Sub

    ''' <summary>
    ''' Fills the header from three queries: first the requisition date, observation and business
    ''' unit; then the requester, coordinator and creator names; then the requester's department and
    ''' signature. The first query stores the requester id in usuarioRequi, which the third query
    ''' needs, so the first must run before it.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()
        Dim CMD As New SqlCommand("select fecha_emision, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, fecha_revision, UN.nombre_unidadNegocio
        FROM REQUISICION
        INNER JOIN fechas_requisicion on requisicion.id_requi= fechas_requisicion.id_requi 
        INNER JOIN UnidadNegocio UN on requisicion.id_unidadNegocio = UN.id_unidadNegocio
        WHERE requisicion.id_requi=@idRequi ", conexion)
        CMD.Parameters.AddWithValue("@idRequi", idRequi)
        Dim READ As SqlDataReader = CMD.ExecuteReader
        ' The inner joins yield a row only when the requisition has both a dates row and a
        ' business unit. Without that row nothing below is read.
        If Not READ.Read() Then
            READ.Close()
            Return
        End If
        If Not (READ.Item(0) Is DBNull.Value) Then
            lblFechaSolic.Text = Format(READ.Item(0), "dd/MM/yyyy HH:mm:ss")
        End If
        If Not (READ.Item(3) Is DBNull.Value) Then
        End If
        ' The business-unit name (column 7) is shown when it has a value. Otherwise the label
        ' keeps the "-" set in Load.
        If Not (READ.Item(7) Is DBNull.Value) Then
            lblUnidadNegocio.Text = READ.Item(7)
        End If
        txtObservacionesS.Text = READ.Item(1).ToString()
        ' usuarioRequi becomes the parameter of the department query further down.
        usuarioRequi = READ.Item(2)
        READ.Close()

        ' SEGUNDA CONSULTA
        'aqui vamos a optener al solictante y el coordinador autorizante
        Dim nombreCoordinador As String
        Dim coordinadorSolicito As String
        ' Left joins keep the row even when the requester, coordinator or creator id has no
        ' matching user, giving null in that name column.
        Dim SQLCommand3 As New SqlCommand("SELECT UC.id_usuario, UC.nombre_completo, UCO.nombre_completo, UCR.nombre_completo
                                         FROM Requisicion R
                                         LEFT JOIN Usuarios UC ON UC.id_usuario = R.id_usuario 
                                         LEFT JOIN Usuarios UCO ON UCO.id_usuario = R.UserCordinador 
                                         LEFT JOIN Usuarios UCR ON UCR.id_usuario = R.IDUserCreated
                                         WHERE id_requi = @idRequi", conexion)
        SQLCommand3.Parameters.AddWithValue("@idRequi", idRequi)

        Dim SQLRead3 As SqlDataReader = SQLCommand3.ExecuteReader()

        SQLRead3.Read()

        If Not (SQLRead3.Item(0) Is DBNull.Value) Then
            Dim IDUsuarioSolicito As Integer = SQLRead3.Item(0)
        End If

        If Not (SQLRead3.Item(2) Is DBNull.Value) Then
            nombreCoordinador = SQLRead3.Item(2)
        End If

        If Not (SQLRead3.Item(3) Is DBNull.Value) Then
            coordinadorSolicito = SQLRead3.Item(3)
        End If

        ' SQLRead3 is still open at this point because it is read again for the coordinator
        ' fallback below.
        Dim CMD2 As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@usuarioRequi", conexion)
        CMD2.Parameters.AddWithValue("@usuarioRequi", usuarioRequi)

        Dim READ2 As SqlDataReader = CMD2.ExecuteReader
        If READ2.Read() Then
            lblDepartamento.Text = READ2.Item(0)
            ' The signature image is set only when the stored file name is neither null nor blank,
            ' so a missing signature leaves the picture box as it was.
            If READ2.IsDBNull(1) = False AndAlso Not String.IsNullOrWhiteSpace(READ2.Item(1)) Then
                pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & READ2.Item(1)
            End If
            txtSolicitante.Text = READ2.Item(2).ToString.ToUpper()
        End If
        ' The creator's name (IDUserCreated), uppercased, replaces the "-" only when a creator was
        ' found.
        If coordinadorSolicito IsNot Nothing Then
            lblSolicita.Text = coordinadorSolicito.ToUpper()
        End If

        ' Without a coordinator name, the label shows the requester's name from column 1 instead.
        If Not String.IsNullOrEmpty(nombreCoordinador) Then
            lblCoordinador.Text = nombreCoordinador
        Else
            lblCoordinador.Text = SQLRead3.Item(1)
        End If

        SQLRead3.Close()
        READ2.Close()
    End Sub


    ''' <summary>
    ''' Shows the name of the user in id_autorizante. The inner join returns no row when the
    ''' requisition has no matching authorizer, and the text box then keeps its designer value.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Dim cmd As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim read As SqlDataReader = cmd.ExecuteReader
        If read.Read Then
            txtAutorizante.Text = read.Item(1)
        End If
        read.Close()
    End Sub


    ''' <summary>
    ''' Signs the requisition. It reads the creator's primary and secondary coordinators, and a null
    ''' becomes 0. The update runs when the creator has no primary coordinator or the current user
    ''' is one of the two. For example, with coordinators 12 and 15, usuarioID 15 updates and sends
    ''' mail, while usuarioID 7 only gets the warning.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' This is set before any check. If the form was shown with ShowDialog, it returns Abort
        ' once this handler ends, whether or not the signature was accepted.
        Me.DialogResult = DialogResult.Abort
        Dim nombreCoordinador As Integer = 0
        Dim nombreCoordinador2 As Integer = 0
        Dim SQLCommand3 As New SqlCommand("SELECT R.IdUserCreated, UC.CoordinadorAutorizante, UC.CoordinadorAutorizante2  FROM Requisicion R LEFT JOIN Usuarios UC ON UC.id_usuario = R.IdUserCreated WHERE id_requi = @idRequi", conexion)
        SQLCommand3.Parameters.AddWithValue("@idRequi", idRequi)
        Dim SQLRead3 As SqlDataReader = SQLCommand3.ExecuteReader()
        SQLRead3.Read()
        If Not (SQLRead3.Item(0) Is DBNull.Value) Then
            Dim IDUsuario As Integer = SQLRead3.Item(0)
        End If
        If Not (SQLRead3.Item(1) Is DBNull.Value) Then
            nombreCoordinador = SQLRead3.Item(1)
        End If
        If Not (SQLRead3.Item(2) Is DBNull.Value) Then
            nombreCoordinador2 = SQLRead3.Item(2)
        End If
        SQLRead3.Close()

        If nombreCoordinador = 0 Or usuarioID = nombreCoordinador Or usuarioID = nombreCoordinador2 Then
            ' Makes the current user the requisition's id_usuario, which CARGAR_REQUISICION reads
            ' as the requester.
            Dim cmd As New SqlCommand("UPDATE Requisicion  SET id_usuario = @usuarioID  WHERE id_requi =@idRequi ", conexion)
            cmd.Parameters.AddWithValue("@usuarioID", usuarioID)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            cmd.ExecuteNonQuery()

            ' Runs after the update, and the mail goes to the authorizers of usuarioID, the user
            ' who just signed.
            enviarCorreo()

        Else
            MessageBox.Show("Solo el cordinador puede firmar", "Advertencia", MessageBoxButtons.OK)
        End If

    End Sub

    ''' <summary>
    ''' Emails the current user's first and second authorizers about this requisition. The header
    ''' comes from the form labels, so Load must have filled them, and the product table is built
    ''' from the detail lines. Send errors are caught and shown, and the message and client are
    ''' disposed either way.
    ''' </summary>
    Private Sub enviarCorreo()
        Dim correoUsuario As String
        Dim nombre As String
        Dim departamento As String
        Dim correo2 As String
        Dim nombre2 As String
        Dim nombreUsuario As String
        Dim Negocio As String = lblUnidadNegocio.Text ' Segmento de negocio donde van las requis
        Dim folio As String = lblFolio.Text

        ' Primera consulta: Obtener el correo electrónico de los autorizantes del usuario
        Dim cmd As New SqlCommand("SELECT U2.correo, U2.nombre_completo, nombre_departamento, correo2 = U3.correo, nombre2 = U3.nombre_completo, NombreUsuario = U.nombre_completo FROM Usuarios U INNER JOIN Usuarios U2 ON U2.id_usuario = U.id_autorizante1 LEFT JOIN Usuarios U3 ON U3.id_usuario = u.id_autorizante2 LEFT JOIN departamento ON U.id_departamento = departamento.id_departamento WHERE U.id_usuario = @usuarioID", conexion)

        ' The inner join on id_autorizante1 means a user without a first authorizer returns no
        ' row. Every variable then stays Nothing, so the mail has no recipients and a blank
        ' requester name.
        Using cmd
            ' Aquí agregamos el parámetro con el valor del usuarioID
            cmd.Parameters.AddWithValue("@usuarioID", usuarioID)

            Using read As SqlDataReader = cmd.ExecuteReader()
                If read.Read() Then
                    nombreUsuario = read("NombreUsuario").ToString()
                    correoUsuario = read("correo").ToString()
                    nombre = read("nombre_completo").ToString()
                    departamento = read("nombre_departamento").ToString()
                    Dim indexCorreo2 As Integer = read.GetOrdinal("correo2")
                    ' A null second authorizer gives Nothing, which later skips adding that
                    ' recipient.
                    correo2 = If(read.IsDBNull(indexCorreo2) = False, read.GetString(indexCorreo2), Nothing)
                    Dim indexnombre2 As Integer = read.GetOrdinal("nombre2")
                    nombre2 = If(read.IsDBNull(indexnombre2) = False, read.GetString(indexnombre2), Nothing)


                End If
            End Using
        End Using

        ' Segunda consulta: Obtener información de la requisición y sus productos
        Dim body As String

        ' Configuración del correo electrónico
        Dim smtp As New SmtpClient("mail.empresa.example")
        smtp.Port = 587
        ' The password comes from the app settings entry whose key is the sender address. Timeout
        ' is in milliseconds, so a send waits at most 10 seconds.
        smtp.Credentials = New System.Net.NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example"))
        smtp.EnableSsl = True
        smtp.Timeout = 10000

        body = $"Se ha creado una requisición con Folio: #{folio}" &
                      "<h1><font color=""#FDA856"">Saludos</font></h1>" &
                      "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">emitido</font> una requisición de materiales, con los siguientes datos</h3>" &
                      $"<font color=""#666666""><b>Unidad de Negocio</b> {Negocio}</font><br>" &
                      $"<font color=""#666666""><b>Folio</b> {folio}</font><br>" &
                      $"<font color=""#666666""><b>Solicita</b> {nombreUsuario}</font><br>" &
                      $"<font color=""#666666""><b>Segmento de Negocio</b> {departamento}</font><br><br>" &
                      "<h3><b>Lista de productos que han sido solicitados</b></h3>" &
                      "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
                      "<tr style='background-color: #eee;'>" &
                      "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
                      "<th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th>" &
                      "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" &
                      "</tr>"

        Using cmd2 As New SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            ' folio is lblFolio.Text, which Load sets to idRequi, so this selects the same detail
            ' lines as the grid.
            cmd2.Parameters.AddWithValue("@idRequi", folio)

            Using reader2 As SqlDataReader = cmd2.ExecuteReader
                While reader2.Read()
                    Dim cantidad As Integer = reader2("cantidad")
                    Dim productoID As Integer = reader2("producto")
                    Dim motivo As String = reader2("motivo")

                    ' Obtener detalles del producto
                    Using cmd3 As New SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos INNER JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)
                        ' The inner join with unidades drops a product whose unit is missing, so
                        ' that detail line gets no table row.
                        cmd3.Parameters.AddWithValue("@idProducto", productoID)

                        Using reader3 As SqlDataReader = cmd3.ExecuteReader
                            If reader3.Read() Then
                                Dim nombreProducto As String = reader3("prod_nombre").ToString()
                                Dim unidadProducto As String = reader3("UNIDAD_TIPO").ToString()
                                Dim descripcionProducto As String = If(IsDBNull(reader3("prod_descripcion")), "NA", reader3("prod_descripcion").ToString())

                                ' Each row shows the quantity, the name with its unit in brackets,
                                ' and the motive. For example, quantity 4, name Tornillo and unit
                                ' Caja become cells 4, Tornillo (Caja) and the motive.
                                body = body & "<tr style='border: 1px solid #ccc;'>" &
                                           $"<td style='border: 1px solid #ccc; padding: 5px;'>{cantidad}</td>" &
                                           $"<td style='border: 1px solid #ccc; padding: 5px;'>{nombreProducto} ({unidadProducto})</td>" &
                                           $"<td style='border: 1px solid #ccc; padding: 5px;'>{motivo}</td>" &
                                           "</tr>"
                            End If
                        End Using
                    End Using
                End While
            End Using
        End Using

        body = body & "</table>"

        ' Configuración del mensaje de correo
        Dim message As New MailMessage()
        message.From = New MailAddress("notificaciones@empresa.example")
        message.Subject = $"REQUISICION COMPRA - {nombreUsuario}: #{folio}"
        message.Body = body
        message.IsBodyHtml = True
        message.Priority = MailPriority.Normal
        With message
            ' Each authorizer address is added only when present. With neither, Send throws and
            ' the catch below reports it.
            If Not String.IsNullOrEmpty(correoUsuario) Then
                .To.Add(correoUsuario)
            End If

            If Not String.IsNullOrEmpty(correo2) Then
                .To.Add(correo2)
            End If
        End With

        ' Enviar correo electrónico
        Try
            smtp.Send(message)
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
        Catch ex As Exception
            MessageBox.Show($"Error al enviar el correo: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            message.Dispose()
            smtp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Labels start at "-" so any value CARGAR_REQUISICION cannot find stays as a dash. lblFolio
    ''' must be set before enviarCorreo reads it, and the grid columns must exist before
    ''' cargar_dgvDetalle adds rows.
    ''' </summary>
    Private Sub frmRequiEspera_Load(sender As Object, e As EventArgs) Handles Me.Load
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

    ''' <summary>
    ''' Previews the product image of the current row from hidden column 5, and an empty path clears
    ''' the picture. The row comes from CurrentRow, not from the clicked cell's index.
    ''' </summary>
    Private Sub dgv_Detalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellClick
        If dgv_Detalle.RowCount > 0 Then
            Dim RutaImagen As String = dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(5).Value
            If Not String.IsNullOrEmpty(RutaImagen) Then
                PictureBox5.ImageLocation = RutaImagen

            Else
                PictureBox5.Image = Nothing
            End If
        End If
    End Sub

    Private Sub dgv_Detalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellContentClick

    End Sub

    ''' <summary>
    ''' Rejects the requisition. Status and creator are read only when status is not null; otherwise
    ''' both stay 0. The creator cannot reject their own requisition, and anyone else may while
    ''' status is below 3. For example, status 2 opens the observation dialog and status 3 shows the
    ''' refusal.
    ''' </summary>
    Private Sub btnRejectRequi_Click(sender As Object, e As EventArgs) Handles btnRejectRequi.Click
        Dim id_requisicion As Integer = idRequi
        Dim cmd As New SqlCommand("SELECT status_requi, IdUserCreated FROM Requisicion WHERE id_requi = @idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", id_requisicion)
        Dim reader As SqlDataReader = cmd.ExecuteReader()
        Dim status As Integer
        Dim IdCreador As Integer
        reader.Read()
        If Not (reader.Item(0) Is DBNull.Value) Then
            status = reader.Item(0)
            IdCreador = reader.Item(1)
        End If
        reader.Close()

        If IdCreador = usuarioID Then
            MessageBox.Show("Solo tu jefe superior puede rechazar tus requisiciones.")
        Else
            If status < 3 Then
                Dim frm As New frmCapturaObservacion(1, IdCreador)
                If frm.ShowDialog() = DialogResult.OK Then
                    ' Confirming the observation closes this form with OK so its caller can react,
                    ' and cancelling leaves it open.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            Else
                MessageBox.Show("Ya no puedes rechazar una requisición autorizada por tu gerente")
            End If
        End If
    End Sub


End Class
