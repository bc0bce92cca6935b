' Handles product selection, saving and notification for the new-requisition form. Picking a
' product in cmbDescripcionProducto looks up its stock on conexion and its unit on conexion1, then
' writes both to txtStockDisponible. checar_Productos returns False when a product would mix
' category 28 with other categories; it tracks this with two form-level flags that Button6_Click
' resets. Button2_Click validates the observations, picks one of two save routines by the user's
' role and sets DialogResult. The two notice builders read the approvers of usuarioID, build an
' HTML table from requisicion_detalle for the folio in lblFolio and pass the message to
' DbManager.InsertEmailFailed, while Button7_Click sends a fixed message through SmtpClient.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Windows

Partial Public Class frmNuevaRequisicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the selected product's stock and unit; both cmbDescripcionProducto handlers first
    ''' reset it to "0 disponibles" and overwrite it only after the product and unit lookups both
    ''' find a row.
    ''' </summary>
    Friend WithEvents txtStockDisponible As Label

    ''' <summary>
    ''' Returns True when the selected product keeps the requisition to one kind, all category 28 or
    ''' all other categories. isMaterialEmpaque and isNotMaterialEmpaque are form fields that
    ''' persist between calls, so the first product decides the kind. Example: a category-28 product
    ''' sets isMaterialEmpaque to 1 and passes; a following category-5 product sets
    ''' isNotMaterialEmpaque to 1, hits the first check, has that flag cleared again and returns
    ''' False.
    ''' </summary>
    Private Function checar_Productos()

        Dim categoria As Integer

        ' Reads the category of the product currently selected in the combo, not of any grid row.
        Using cmd = New SqlClient.SqlCommand("SELECT id_categoriaProducto FROM Productos WHERE id_Producto = @idProducto", conexion)

            cmd.Parameters.AddWithValue("@idProducto", cmbDescripcionProducto.SelectedValue)
            ' ExecuteScalar returns Nothing when no product row matches, and Convert.ToInt32 turns
            ' that into 0, so an unknown product counts as not category 28.
            categoria = Convert.ToInt32(cmd.ExecuteScalar())

        End Using

        'Material de empaque checador
        If categoria = 28 Then
            isMaterialEmpaque = 1
        Else
            isNotMaterialEmpaque = 1
        End If


        ' Clears the flag set just above so that the rejected product does not count toward the
        ' other kind.
        If isMaterialEmpaque = 1 And Not categoria = 28 Then
            isNotMaterialEmpaque = 0
            Return False
        End If

        ' Mirror case: the requisition already holds non-28 products and this one is 28, so the
        ' packaging flag set above is cleared before rejecting.
        If isNotMaterialEmpaque = 1 And categoria = 28 Then
            isMaterialEmpaque = 0
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Acts only when the detail grid has rows. The observation checks are skipped when
    ''' isMaterialEmpaque is 1; then a save routine is chosen by role. Afterwards idRequi and
    ''' idProveedor are cleared and DialogResult is set to OK, which closes the form when it was
    ''' shown with ShowDialog.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If dgv_Detalle.RowCount > 0 Then

            Dim observaciones = txtObservaciones.Text

            'FORMA DE VALIDAR NO CONCATENAR EL IS MATERIAL DE EMPAQUE PARA QUE PASE LA VALIDACION Y GUARDE
            If isMaterialEmpaque <> 1 Then


                ' The checks run in order and stop at the first failure; e.g. "Compra" (6
                ' characters) passes the empty test and fails the minimum of 10.
                If String.IsNullOrEmpty(observaciones) Then
                    MessageBox.Show("El campo observaciones no puede estar vacio.", "Error de validación")
                    Exit Sub
                ElseIf observaciones.Length < 10 Then
                    MessageBox.Show("El campo observaciones debe incluir una breve descripción general de la requisición.", "Error de validación")
                    Exit Sub
                ElseIf observaciones.Length > 255 Or
                       TextValidationHelper.SimpleValidation(observaciones) Then
                    ' Reached when the text exceeds 255 characters or
                    ' TextValidationHelper.SimpleValidation returns True for it; Or evaluates both
                    ' operands, so SimpleValidation runs even on overlong text.
                    MessageBox.Show("El campo observaciones es invalido, no debe exceder los 255 caracteres y no contener caracteres especiales!",
                                    "Error de validación")
                    Exit Sub
                End If
            End If

            ' When isGerencia is True, guardar_requisicionDirectaCompras is always used. Otherwise
            ' tipoUsuario 4 also uses it unless unidadNegocioUsuario is 5, and every other case
            ' takes guardar_requisicion.
            If isGerencia = True Then
                guardar_requisicionDirectaCompras()
            Else
                If tipoUsuario = 4 And Not unidadNegocioUsuario = 5 Then

                    guardar_requisicionDirectaCompras()

                Else
                    guardar_requisicion()

                End If

            End If

            formato_DgvDetalle()
            ' Cleared after saving so a later requisition on this form instance does not carry
            ' over the previous idRequi or idProveedor.
            idRequi = 0
            idProveedor = Nothing
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("Agregar productos")
        End If

    End Sub

    ''' <summary>
    ''' Builds an HTML notice for the coordinators of usuarioID. CoordinadorAutorizante is the
    ''' addressee, and CoordinadorAutorizante2 is copied when it has both an address and a name. The
    ''' product table is read from requisicion_detalle using the folio text in lblFolio, and the
    ''' finished message goes to DbManager.InsertEmailFailed with the status "Attempt" for each
    ''' address.
    ''' </summary>
    Private Sub enviarCorreoCordinador()

        Dim coordinadorCorreo2, coordinadorCorreo, dirigidoCoordinador,
       nombreCoordinador, NombreUsuario As String

        ' These combo texts are only starting values; a found coordinator row replaces
        ' dirigidoCoordinador, and nombreCoordinador is replaced only when a second coordinator is
        ' present.
        dirigidoCoordinador = cbSegmentoNegocio.Text
        nombreCoordinador = cbSegmentoNegocio.Text

        Dim nombreDepartamento, unidadNegocio As String

        unidadNegocio = cbUnidadNegocio.Text

        ' This local shadows the form's idRequi field, so the detail query, subject and body all
        ' use the folio label text rather than the field.
        Dim idRequi As String = lblFolio.Text

        ' The INNER JOIN returns no row when the user has no CoordinadorAutorizante.
        ' coordinadorCorreo then stays Nothing, and no mail is prepared.
        Using cmd As New SqlClient.SqlCommand("SELECT U2.correo, U2.nombre_completo,  " & _
                                            "UC2.correo as correo2, UC2.nombre_completo as nombre_completo2, " & _
                                            "nombre_departamento, NombreUsuario = U.nombre_completo " & _
"FROM Usuarios U " & _
"INNER JOIN Usuarios U2 ON U2.id_usuario = U.CoordinadorAutorizante " & _
"LEFT JOIN Usuarios UC2 ON UC2.id_usuario = U.CoordinadorAutorizante2 " & _
"LEFT JOIN departamento ON U.id_departamento = departamento.id_departamento " & _
"WHERE U.id_usuario = @usuarioID", conexion)

            cmd.Parameters.AddWithValue("@usuarioID", usuarioID)

            Using lector As SqlDataReader = cmd.ExecuteReader()

                If lector.Read() Then
                    NombreUsuario = lector("NombreUsuario").ToString()
                    coordinadorCorreo = lector("correo").ToString()
                    dirigidoCoordinador = lector("nombre_completo").ToString()
                    nombreDepartamento = lector("nombre_departamento").ToString()

                    ' And evaluates both IsDBNull tests; the second address is kept only when both
                    ' its address and its name are non-null, otherwise coordinadorCorreo2 stays
                    ' Nothing and no CC is added.
                    If Not IsDBNull(lector("correo2")) And Not IsDBNull(lector("nombre_completo2")) Then
                        coordinadorCorreo2 = lector("correo2").ToString()
                        nombreCoordinador = lector("nombre_completo2").ToString()
                    End If

                End If

            End Using
        End Using
        If String.IsNullOrEmpty(coordinadorCorreo) Then Exit Sub

        ' SMTP settings are port 587 with SSL and a 10-second timeout, since Timeout is in
        ' milliseconds; the credential password is read from application settings.
        Dim SmtpServer As New SmtpClient("mail.empresa.example")
        SmtpServer.Port = 587
        SmtpServer.Credentials = New System.Net.NetworkCredential("notificaciones@empresa.example", System.Configuration.ConfigurationManager.AppSettings("notificaciones@empresa.example"))
        SmtpServer.EnableSsl = True
        SmtpServer.Timeout = 10000

        Dim strHtml As String
        ' The body always names the queried coordinator rather than the combo text, because
        ' reaching this line requires a row with a non-empty address. The header row defines four
        ' columns that each detail row below fills in the same order.
        strHtml = $"Hola, {dirigidoCoordinador}, Tu auxiliar a creado una requisición con Folio: #{idRequi}" &
                "<h1><font color=""#FDA856"">Saludos</font></h1>" &
                "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">emitido</font> una requisición de materiales, con los siguientes datos</h3>" &
                $"<font color=""#666666""><b>Unidad de Negocio</b> {unidadNegocio}</font><br>" &
                $"<font color=""#666666""><b>Folio</b> {idRequi}</font><br>" &
                $"<font color=""#666666""><b>Solicita</b> {NombreUsuario}</font><br>" &
                $"<font color=""#666666""><b>Segmento de Negocio</b> {nombreDepartamento}</font><br><br>" &
                "<h3><b>Lista de productos que han sido solicitados</b></h3>" &
                "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
                "<tr style='background-color: #eee;'>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>DETALLES</th>" &
                "</tr>" ' Inicio de la tabla y encabezados de columna

        ' Obtener los datos y agregar filas a la tabla
        Using cmd As New SqlClient.SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)

            cmd.Parameters.AddWithValue("@idRequi", idRequi)

            Using lector As SqlDataReader = cmd.ExecuteReader()
                ' Adds one table row per detail line; the product id of each line drives a second
                ' lookup for name, unit and description, and a line whose product id has no
                ' productos row adds nothing.
                While lector.Read()

                    Dim cantidad As Integer = lector("cantidad")
                    Dim producto As Integer = lector("producto")
                    Dim motivo As String = lector("motivo")

                    Dim nombreProducto As String
                    Dim unidadTipo As String
                    Dim prodDescripcion As String

                    ' This second reader runs on conexion while lector is still open, which
                    ' SqlClient allows only when the connection has MultipleActiveResultSets
                    ' enabled. Products with no matching unidades row stay in the table.
                    Using cmdProductos As New SqlClient.SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos LEFT JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)

                        cmdProductos.Parameters.AddWithValue("@idProducto", producto)

                        Using lectorProductos As SqlDataReader = cmdProductos.ExecuteReader()
                            If lectorProductos.Read() Then

                                nombreProducto = lectorProductos("prod_nombre").ToString()
                                unidadTipo = lectorProductos("UNIDAD_TIPO").ToString()
                                ' A NULL description shows as "NA", while a NULL unit type from
                                ' the LEFT JOIN becomes an empty string through ToString, giving
                                ' e.g. "Caja ()".
                                prodDescripcion = If(IsDBNull(lectorProductos("prod_descripcion")), "NA", lectorProductos("prod_descripcion").ToString())

                                strHtml &= "<tr style='border: 1px solid #ccc;'>" &
                                                $"<td style='border: 1px solid #ccc; padding: 5px;'>{cantidad}</td>" &
                                                $"<td style='border: 1px solid #ccc; padding: 5px;'>{nombreProducto} ({unidadTipo})</td>" &
                                                $"<td style='border: 1px solid #ccc; padding: 5px;'>{motivo}</td>" &
                                                $"<td style='border: 1px solid #ccc; padding: 5px;'>{prodDescripcion}</td>" &
                                                "</tr>"

                            End If

                        End Using

                    End Using

                End While

            End Using

        End Using

        strHtml &= "</table>" ' Cerrar la tabla

        ' The primary coordinator goes in To and the second one, when present, in CC.
        Dim MessageCordinador As New MailMessage()
        With MessageCordinador
            .From = New MailAddress("notificaciones@empresa.example")
            .Subject = $"REQUISICION COMPRA - {NombreUsuario}: #{idRequi}"
            .Body = strHtml
            .IsBodyHtml = True
            .Priority = MailPriority.Normal
            .To.Add(coordinadorCorreo)
            If Not String.IsNullOrEmpty(coordinadorCorreo2) Then
                .CC.Add(coordinadorCorreo2) ' Agregar destinatario condicionalmente
            End If
        End With

        ' Each address gets its own InsertEmailFailed record with the status "Attempt"; the catch
        ' records only the primary address, with the exception message as the status.
        Try

            Dim dbReto As New DbManager
            dbReto.InsertEmailFailed(coordinadorCorreo, $"REQUISICION COMPRA - {NombreUsuario}: #{idRequi}", strHtml, "Attempt")
            If Not String.IsNullOrEmpty(coordinadorCorreo2) Then
                dbReto.InsertEmailFailed(coordinadorCorreo2, $"REQUISICION COMPRA - {NombreUsuario}: #{idRequi}", strHtml, "Attempt")
            End If
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButton.OK)
        Catch ex As Exception
            Dim dbReto As New DbManager
            dbReto.InsertEmailFailed(coordinadorCorreo, $"REQUISICION COMPRA - {NombreUsuario}: #{idRequi}", strHtml, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same message layout as enviarCorreoCordinador but addresses the authorizers
    ''' instead. id_autorizante1 supplies the first recipient, and id_autorizante2, when its address
    ''' is non-null, adds a second To recipient rather than a CC.
    ''' </summary>
    Private Sub enviarCorreo()
        Dim correoDestinatario1, correoDestinatario2, nombreDestinatario, correoAutorizante1, correoAutorizante2, nombreSolicitante As String

        nombreDestinatario = cbSegmentoNegocio.Text

        Dim nombreDepartamento, unidadNegocio As String

        unidadNegocio = cbUnidadNegocio.Text

        Dim idRequi As String = lblFolio.Text

        Using cmd As New SqlClient.SqlCommand("SELECT U2.correo, U2.nombre_completo, nombre_departamento, " & _
                                            "correo2 = U3.correo, nombre2 = U3.nombre_completo, NombreUsuario = U.nombre_completo " & _
"FROM Usuarios U " & _
"INNER JOIN Usuarios U2 ON U2.id_usuario = U.id_autorizante1 " & _
"LEFT JOIN Usuarios U3 ON U3.id_usuario = u.id_autorizante2 " & _
"LEFT JOIN departamento ON U.id_departamento = departamento.id_departamento " & _
"WHERE U.id_usuario = @usuarioID", conexion)

            cmd.Parameters.AddWithValue("@usuarioID", usuarioID)

            Using lector As SqlDataReader = cmd.ExecuteReader()

                If lector.Read() Then
                    nombreSolicitante = lector("NombreUsuario").ToString()
                    correoDestinatario1 = lector("correo").ToString()
                    nombreDestinatario = lector("nombre_completo").ToString()
                    nombreDepartamento = lector("nombre_departamento").ToString()
                    ' The value is read by ordinal with GetString, so correo2 must come back as a
                    ' string; a NULL address yields Nothing, which later skips the second
                    ' recipient.
                    correoDestinatario2 = If(Not lector.IsDBNull(lector.GetOrdinal("correo2")), lector.GetString(lector.GetOrdinal("correo2")), Nothing)
                    Dim nombre = If(Not lector.IsDBNull(lector.GetOrdinal("nombre2")), lector.GetString(lector.GetOrdinal("nombre2")), Nothing)
                End If

            End Using
        End Using
        ' If the user has no id_autorizante1, the INNER JOIN returns no row and no mail is prepared.
        If String.IsNullOrEmpty(correoDestinatario1) Then Exit Sub

        Dim SmtpServer As New SmtpClient("mail.empresa.example")
        SmtpServer.Port = 587
        SmtpServer.Credentials = New System.Net.NetworkCredential("notificaciones@empresa.example", System.Configuration.ConfigurationManager.AppSettings("notificaciones@empresa.example"))
        SmtpServer.EnableSsl = True
        SmtpServer.Timeout = 10000

        Dim strHtml As String
        ' Unlike the coordinator notice, the opening line names no recipient.
        strHtml = $"Se ha creado una requisición con Folio: #{idRequi}" &
                "<h1><font color=""#FDA856"">Saludos</font></h1>" &
                "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">emitido</font> una requisición de materiales, con los siguientes datos</h3>" &
                $"<font color=""#666666""><b>Unidad de Negocio</b> {unidadNegocio}</font><br>" &
                $"<font color=""#666666""><b>Folio</b> {idRequi}</font><br>" &
                $"<font color=""#666666""><b>Solicita</b> {nombreSolicitante}</font><br>" &
                $"<font color=""#666666""><b>Segmento de Negocio</b> {nombreDepartamento}</font><br><br>" &
                "<h3><b>Lista de productos que han sido solicitados</b></h3>" &
                "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
                "<tr style='background-color: #eee;'>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" &
                "<th style='border: 1px solid #ccc; padding: 5px;'>DETALLES</th>" &
                "</tr>" ' Inicio de la tabla y encabezados de columna

        ' Obtener los datos y agregar filas a la tabla
        Using cmd2 As New SqlClient.SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            cmd2.Parameters.AddWithValue("@idRequi", idRequi)

            Using reader As SqlDataReader = cmd2.ExecuteReader()
                While reader.Read()

                    Dim cantidad As Integer = reader("cantidad")
                    Dim producto As Integer = reader("producto")
                    Dim motivo As String = reader("motivo")

                    Dim nombreProducto As String
                    Dim unidadTipo As String
                    Dim prodDescripcion As String

                    ' As in the coordinator notice, this nested product reader runs on conexion
                    ' while reader is still open.
                    Using cmd3 As New SqlClient.SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos LEFT JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)

                        cmd3.Parameters.AddWithValue("@idProducto", producto)

                        Using reader3 As SqlDataReader = cmd3.ExecuteReader()
                            If reader3.Read() Then

                                nombreProducto = reader3("prod_nombre").ToString()
                                unidadTipo = reader3("UNIDAD_TIPO").ToString()
                                prodDescripcion = If(IsDBNull(reader3("prod_descripcion")), "NA", reader3("prod_descripcion").ToString())

                                strHtml &= "<tr style='border: 1px solid #ccc;'>" &
                                                $"<td style='border: 1px solid #ccc; padding: 5px;'>{cantidad}</td>" &
                                                $"<td style='border: 1px solid #ccc; padding: 5px;'>{nombreProducto} ({unidadTipo})</td>" &
                                                $"<td style='border: 1px solid #ccc; padding: 5px;'>{motivo}</td>" &
                                                $"<td style='border: 1px solid #ccc; padding: 5px;'>{prodDescripcion}</td>" &
                                                "</tr>"

                            End If

                        End Using

                    End Using

                End While
            End Using
        End Using

        strHtml &= "</table>" ' Cerrar la tabla

        Dim MessageX3 As New MailMessage()
        With MessageX3
            .From = New MailAddress("notificaciones@empresa.example")
            .Subject = $"REQUISICION COMPRA - {nombreSolicitante}: #{idRequi}"
            .Body = strHtml
            .IsBodyHtml = True
            .Priority = MailPriority.Normal
            ' Both authorizers go in To; the second is added only when its address is non-empty.
            .To.Add(correoDestinatario1)

            If Not String.IsNullOrEmpty(correoDestinatario2) Then
                .To.Add(correoDestinatario2) ' Agregar destinatario condicionalmente
            End If

        End With


        ' Unlike the coordinator routine, the catch here also records a failure row for the second
        ' address.
        Try

            Dim dbReto As New DbManager
            dbReto.InsertEmailFailed(correoDestinatario1, $"REQUISICION COMPRA - {nombreSolicitante}: #{idRequi}", strHtml, "Attempt")
            If Not String.IsNullOrEmpty(correoDestinatario2) Then
                dbReto.InsertEmailFailed(correoDestinatario2, $"REQUISICION COMPRA - {nombreSolicitante}: #{idRequi}", strHtml, "Attempt")
            End If

            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButton.OK)
        Catch ex As Exception
            Dim dbReto As New DbManager
            dbReto.InsertEmailFailed(correoDestinatario1, $"REQUISICION COMPRA - {nombreSolicitante}: #{idRequi}", strHtml, ex.Message)
            If Not String.IsNullOrEmpty(correoDestinatario2) Then
                dbReto.InsertEmailFailed(correoDestinatario2, $"REQUISICION COMPRA - {nombreSolicitante}: #{idRequi}", strHtml, ex.Message)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Stores the chosen file and then reformats the attachment grid; Button3_Click_1 performs the
    ''' same two steps.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs)
        insertar_Archivo()
        formato_DgvArchivo()
    End Sub

    ''' <summary>
    ''' Runs only when the grid has rows. Both kind flags are reset first so checar_Productos treats
    ''' the next product as the first of a fresh list. The detail lines and dates are then deleted,
    ''' and the grid is reformatted and reloaded.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        If dgv_Detalle.Rows.Count > 0 Then

            isMaterialEmpaque = 0
            isNotMaterialEmpaque = 0

            eliminar_detalle()
            eliminar_fechas()
            formato_DgvDetalle()
            cargar_dgvDetalle()
        End If


    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs)

        formato_DgvArchivo()


    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs)


        ' Copies the folio label into the form's idRequi before frmBuscarDepa is shown modally.
        idRequi = lblFolio.Text

        Dim frm As New frmBuscarDepa
        frm.ShowDialog()

    End Sub

    Private Sub Button8_Click_1(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Blocks a key only when it is neither numeric nor a control key: 'a' is blocked, while '7'
    ''' and Backspace pass. Not and = bind tighter than And, so this reads as (not numeric) And (not
    ''' control).
    ''' </summary>
    Private Sub txtMonto_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.Handled = Not IsNumeric(e.KeyChar) And Char.IsControl(e.KeyChar) = False

    End Sub


    Private Sub Button4_Click(sender As Object, e As EventArgs)
        ' Uses the default instance of frmBuscarDepa. After OK, the department row is read by
        ' idDepartamento, and the reader is closed so the shared connection is free for the next
        ' command.
        If frmBuscarDepa.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim cmd = New SqlClient.SqlCommand("select nombre_departamento from departamento where id_departamento= @idDepartamento", conexion)
            cmd.Parameters.AddWithValue("@idDepartamento", idDepartamento)
            Dim dr = cmd.ExecuteReader

            If dr.Read Then

            End If
            dr.Close()

        End If
    End Sub


    Private Sub TextBox1_GotFocus(sender As Object, e As EventArgs) Handles txtCantidad.GotFocus
    End Sub

    ''' <summary>
    ''' Lets digits, control keys and punctuation through. Punctuation is accepted only while the
    ''' text contains no period: typing ',' into "12" passes, and typing '.' into "1.5" is blocked.
    ''' Commas already in the text don't count toward the limit, and Text is read late-bound from
    ''' sender.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidad.KeyPress
        If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) And Not Char.IsPunctuation(e.KeyChar) Then
            e.Handled = True
        Else
            ' Verifica si el signo de puntuación es la coma o el punto
            If Char.IsPunctuation(e.KeyChar) Then
                ' Se permite sólo una coma o punto en el TextBox
                If sender.Text.IndexOf(".") >= 0 Then
                    e.Handled = True
                Else
                    e.Handled = False
                End If
            End If
        End If
    End Sub


    Private Sub TextBox4_MouseClick(sender As Object, e As MouseEventArgs)
        ' Repeats Button4_Click's department lookup on a mouse click, closing the reader
        ' afterwards for the same reason.
        If frmBuscarDepa.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim cmd = New SqlClient.SqlCommand("select nombre_departamento from departamento where id_departamento= @idDepartamento", conexion)
            cmd.Parameters.AddWithValue("@idDepartamento", idDepartamento)
            Dim dr = cmd.ExecuteReader

            If dr.Read Then

            End If
            dr.Close()
        End If
    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs)


    End Sub

    ''' <summary>
    ''' Reads the first authorizer of usuarioID and the current user's own address, shows the four
    ''' values in message boxes and then sends a fixed subject and body to the requisitions mailbox.
    ''' The authorizer's address and name appear only in the message boxes, not in the mail.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs)

        Dim nombreEmisor As String = ""
        Dim nombreReceptor As String = ""
        Dim idEnviado As Integer
        Dim correoEmisor As String = ""
        Dim correoReceptor As String = ""

        ' The id that idAutorizante1 returns for usuarioID selects the receiver row read next.
        Dim idReceptor As Integer = idAutorizante1(usuarioID)
        Dim cmd As New SqlClient.SqlCommand("SELECT correo, nombre_usuario FROM Usuarios where id_usuario=@idReceptor", conexion)
        cmd.Parameters.AddWithValue("@idReceptor", idReceptor)
        Dim reader As SqlClient.SqlDataReader = cmd.ExecuteReader()

        If reader.Read Then
            correoReceptor = reader.Item(0)
            nombreReceptor = reader.Item(1)
            idEnviado = idRequi
        End If

        reader.Close()

        Dim cmd1 As New SqlClient.SqlCommand("SELECT correo, nombre_completo FROM Usuarios where id_usuario=@usuarioID", conexion)
        cmd1.Parameters.AddWithValue("@usuarioID", usuarioID)
        Dim reader1 As SqlClient.SqlDataReader = cmd1.ExecuteReader()

        ' If the current user has no row or no address, the reader is closed and no mail is
        ' built.
        If Not reader1.Read() OrElse String.IsNullOrEmpty(reader1.Item(0).ToString()) Then
            reader1.Close()
            Exit Sub
        End If
        correoEmisor = reader1.Item(0)
        nombreEmisor = reader1.Item(1)
        reader1.Close()

        MsgBox("correo receptor " + correoReceptor)
        MsgBox("nombre receptor " + nombreReceptor)
        MsgBox("correo emisor " + correoEmisor)
        MsgBox("nombre emisor " + nombreEmisor)

        ' This message goes out on port 587 with SSL, and its sender is the user's own address.
        Dim sc As New System.Net.Mail.SmtpClient()
        Dim m As New System.Net.Mail.MailMessage()
        With sc
            .Port = 587
            .Host = "mail.empresa.example"
            .Credentials = New System.Net.NetworkCredential("requisiciones@empresa", System.Configuration.ConfigurationManager.AppSettings("requisiciones@empresa"))
            .EnableSsl = True

        End With

        With m
            .From = New System.Net.Mail.MailAddress(correoEmisor)
            .To.Add("requisiciones@empresa.example")
            .Subject = "Requisicion emitida con Folio: #"
            .Body = "<strong>hola </strong>"
            .IsBodyHtml = True
            .Priority = System.Net.Mail.MailPriority.Normal
        End With

        Try
            ' A failed Send is caught and shown with its message; nothing is recorded through
            ' DbManager on this path.
            sc.Send(m)
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButton.OK)
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message, "Error al enviar correo", MessageBoxButton.OK)
        End Try

    End Sub

    Private Sub Button7_Click_1(sender As Object, e As EventArgs)

        enviar_correo()

    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs)

        insertar_Archivo()
        formato_DgvArchivo()


    End Sub


    Private Sub Button5_Click_1(sender As Object, e As EventArgs)

        formato_DgvArchivo()
    End Sub

    ''' <summary>
    ''' Closes the dropdown on every key press, so typed text is matched by the SuggestAppend
    ''' autocomplete that Button7_Click_3 sets, not by the open list.
    ''' </summary>
    Private Sub ComboBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbDescripcionProducto.KeyDown
        cmbDescripcionProducto.DroppedDown = False
    End Sub

    ''' <summary>
    ''' After frmBuscarProducto closes with OK, reloads the enabled products into the combo and then
    ''' selects idProducto if that id exists in productos.
    ''' </summary>
    Private Sub Button7_Click_3(sender As Object, e As EventArgs) Handles Button7.Click
        If frmBuscarProducto.ShowDialog = DialogResult.OK Then

            ' The display text joins name, model and description with " / ". ISNULL drops the
            ' model and its separator together when prod_modelo is NULL, giving e.g. "Caja /
            ' Chica" instead of "Caja / A1 / Chica", and a NULL prod_descripcion makes the whole
            ' text NULL. IsDisabled = 0 keeps disabled products out of the list.
            Dim str2 = "SELECT id_producto, (prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '') + prod_descripcion) As prod_nombre FROM productos WHERE IsDisabled = 0 ORDER BY PROD_NOMBRE ASC"
            Dim cmd2 As New SqlClient.SqlDataAdapter(str2, conexion)
            Dim Dt2 As New DataTable("productos")
            cmd2.Fill(Dt2)

            With cmbDescripcionProducto
                .DataSource = Dt2
                .ValueMember = "id_producto"
                .DisplayMember = "prod_nombre"
                .DropDownStyle = ComboBoxStyle.DropDown
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With
            ' Clears the selection made by binding, so nothing stays selected if idProducto is not
            ' found below.
            cmbDescripcionProducto.SelectedIndex = -1


            '''''''''LLENAMOS EL CBPRODUCTO


            Dim cmd As New SqlClient.SqlCommand("select ID_PRODUCTO from PRODUCTOS where id_PRODUCTO= @idProducto", conexion)
            cmd.Parameters.AddWithValue("@idProducto", idProducto)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader


            If dr.Read Then
                cmbDescripcionProducto.SelectedValue = dr.Item(0)

            End If

            dr.Close()
        End If
    End Sub


    ''' <summary>
    ''' Refreshes the stock text when the combo loses focus. The product row is read on conexion and
    ''' the unit on conexion1, so both readers can be open at once. For example, prod_stock 12 with
    ''' unidad_tipo PZA gives "12  PZA disponibles" with two spaces, where the SelectedIndexChanged
    ''' handler writes one.
    ''' </summary>
    Private Sub ComboBox1_LostFocus(sender As Object, e As EventArgs) Handles cmbDescripcionProducto.LostFocus
        txtStockDisponible.Text = "0 disponibles"
        Dim dato As Integer = 0
        Dim cant As Integer = 0
        Dim uni As Integer = 0
        Try
            ' A SelectedValue that can't convert to Integer throws here, and the empty Catch
            ' leaves "0 disponibles"; a Nothing value converts to 0.
            dato = cmbDescripcionProducto.SelectedValue
            Dim cmd As New SqlClient.SqlCommand("SELECT prod_stock, id_unidad FROM productos where id_producto = @idProducto", conexion)
            cmd.Parameters.AddWithValue("@idProducto", dato)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            ' A missing product closes the reader and leaves "0 disponibles".
            If Not dr.Read() Then
                dr.Close()
                Return
            End If
            uni = dr.Item(1)

            Dim cmd1 As New SqlClient.SqlCommand("select unidad_tipo from unidades where id_unidad = @idUnidad", conexion1)
            cmd1.Parameters.AddWithValue("@idUnidad", uni)
            Dim dr1 As SqlClient.SqlDataReader = cmd1.ExecuteReader
            ' With no unit row, the default text stays; both readers are closed before returning,
            ' inner one first.
            If Not dr1.Read() Then
                dr1.Close()
                dr.Close()
                Return
            End If

            txtStockDisponible.Text = dr.Item(0) & "  " & dr1.Item(0) & " disponibles"

            dr1.Close()

            dr.Close()

            'del stock del producto (cant) se busca la unidad (uni) y se busa su tipo (unidad_tipo)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Performs the same lookup as the LostFocus handler, but with nested Ifs instead of early
    ''' returns. dr is closed whether or not the product row exists, and the text keeps its default
    ''' unless both rows are found.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDescripcionProducto.SelectedIndexChanged
        txtStockDisponible.Text = "0 disponibles"
        Dim dato As Integer = 0
        Dim cant As Integer = 0
        Dim uni As Integer = 0
        Try
            dato = cmbDescripcionProducto.SelectedValue
            Dim cmd As New SqlClient.SqlCommand("SELECT prod_stock, id_unidad FROM productos where id_producto = @idProducto", conexion)
            cmd.Parameters.AddWithValue("@idProducto", dato)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            If dr.Read Then
                uni = dr.Item(1)

                Dim cmd1 As New SqlClient.SqlCommand("select unidad_tipo from unidades where id_unidad = @idUnidad", conexion1)
                cmd1.Parameters.AddWithValue("@idUnidad", uni)
                Dim dr1 As SqlClient.SqlDataReader = cmd1.ExecuteReader

                If dr1.Read Then
                    txtStockDisponible.Text = dr.Item(0) & " " & dr1.Item(0) & " disponibles"
                End If
                dr1.Close()
            End If
            dr.Close()
            'del stock del producto (cant) se busca la unidad (uni) y se busa su tipo (unidad_tipo)
        Catch ex As Exception

        End Try
    End Sub

End Class
