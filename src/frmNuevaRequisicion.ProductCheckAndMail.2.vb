' Checks product categories, validates and saves the requisition, builds the HTML notification
' e-mails, and keeps the product picker and stock label current. checar_Productos sets the form's
' isMaterialEmpaque and isNotMaterialEmpaque flags from each chosen product's category and rejects
' a product whose kind conflicts with what is already recorded; Button6_Click clears both flags
' when it deletes the detail rows. Button2_Click validates the observations unless
' isMaterialEmpaque is 1, picks one of two save routines from Modulo's user fields, and then
' resets Modulo.idRequi and Modulo.idProveedor. enviarCorreoCordinador and enviarCorreo read the
' requester and the authorizers, render the folio's requisicion_detalle rows as an HTML table, and
' record one queue row per recipient through DbManager. Every query runs on Modulo.conexion or,
' for a lookup made while a reader is still open on it, on Modulo.conexion1.
Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Mail
Imports Microsoft.VisualBasic.ApplicationServices
Imports Color = System.Drawing.Color
Imports System.Drawing.Printing

Partial Public Class frmNuevaRequisicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the category of the product in cmbDescripcionProducto and returns False when its
    ''' kind differs from what the flags already record. Trace: with both flags at 0, adding a
    ''' category-28 product sets isMaterialEmpaque to 1 and returns True. Adding a category-5
    ''' product next sets isNotMaterialEmpaque to 1, matches the first conflict test, resets that
    ''' flag to 0 and returns False, so the flags again show only category 28.
    ''' </summary>
    Private Function checar_Productos()

        Dim idCategoria As Integer
        Using comExistencia2 As New SqlCommand("SELECT id_categoriaProducto FROM Productos WHERE id_Producto = @idProducto", Modulo.conexion)
            comExistencia2.Parameters.AddWithValue("@idProducto", Me.cmbDescripcionProducto.SelectedValue)
            ' ExecuteScalar returns Nothing when no product matches, and Convert.ToInt32 turns
            ' Nothing into 0, so an unknown product counts as a non-28 category; a NULL category
            ' value would throw instead.
            idCategoria = Convert.ToInt32(comExistencia2.ExecuteScalar())
        End Using

        ' The flag is set before the conflict test, which is why each conflicting branch below
        ' clears the flag that was just set.
        If idCategoria = 28 Then
            isMaterialEmpaque = 1

        Else
            isNotMaterialEmpaque = 1

        End If

        ' Verificación de conflicto de categorías
        If isMaterialEmpaque = 1 And idCategoria <> 28 Then
            isNotMaterialEmpaque = 0
            Return False

        ElseIf isNotMaterialEmpaque = 1 And idCategoria = 28 Then
            isMaterialEmpaque = 0
            Return False

        End If

        Return True

    End Function
    ''' <summary>
    ''' Does nothing but show a prompt when the detail grid has no rows. Otherwise, unless
    ''' isMaterialEmpaque is 1, the observations must be 10 to 255 characters long and must not make
    ''' TextValidationHelper.SimpleValidation return True.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If dgv_Detalle.RowCount > 0 Then
            Dim descripcionUpper As String = txtObservaciones.Text
            If isMaterialEmpaque <> 1 Then
                If String.IsNullOrEmpty(descripcionUpper) Then
                    System.Windows.MessageBox.Show("El campo observaciones no puede estar vacio.", "Error de validación")
                    Return
                End If

                If descripcionUpper.Length < 10 Then
                    System.Windows.MessageBox.Show("El campo observaciones debe incluir una breve descripción general de la requisición.", "Error de validación")
                    Return
                End If

                ' Or evaluates both sides, so SimpleValidation runs even when the length test has
                ' already failed; a True result from it counts as invalid text.
                If descripcionUpper.Length > 255 Or TextValidationHelper.SimpleValidation(descripcionUpper) Then
                    System.Windows.MessageBox.Show("El campo observaciones es invalido, no debe exceder los 255 caracteres y no contener caracteres especiales!", "Error de validación")
                    Return
                End If
            End If


            ' Gerencia users, and users with tipoUsuario 4 whose unidadNegocioUsuario is not 5, go
            ' to guardar_requisicionDirectaCompras. Everyone else goes to guardar_requisicion; for
            ' example, tipoUsuario 4 with unit 5 falls through to guardar_requisicion.
            If Modulo.isGerencia Then
                guardar_requisicionDirectaCompras()
            ElseIf Modulo.tipoUsuario = 4 And Modulo.unidadNegocioUsuario <> 5 Then
                guardar_requisicionDirectaCompras()
            Else
                guardar_requisicion()

            End If

            formato_DgvDetalle()
            ' Modulo.idRequi and Modulo.idProveedor are module-wide, so they are reset to 0 after
            ' the save. Setting DialogResult closes a form shown with ShowDialog and returns OK to
            ' its caller.
            Modulo.idRequi = 0
            Modulo.idProveedor = 0
            Me.DialogResult = DialogResult.OK

        Else
            MsgBox("Agregar productos")

        End If

    End Sub

    ''' <summary>
    ''' Sends the notification to the requester's coordinators. CoordinadorAutorizante is required
    ''' by the INNER JOIN and becomes the To address. CoordinadorAutorizante2 comes from a LEFT JOIN
    ''' and becomes the CC address. The body lists the requisicion_detalle rows whose id_requi
    ''' equals the folio shown in lblFolio.
    ''' </summary>
    Private Sub enviarCorreoCordinador()
        Dim CorreoCoordinador, CorreoCoordinador2 As String
        Dim NombreCoordinador As String = cbSegmentoNegocio.Text
        Dim NombreCoordinador2 As String = cbSegmentoNegocio.Text
        Dim nombre_usuario, Departamento As String
        Dim UnidadNegocio As String = cbUnidadNegocio.Text
        Dim folio As String = lblFolio.Text

        ' Obtener la información
        Using comInfo As New SqlCommand("SELECT U2.correo, U2.nombre_completo,  UC2.correo as correo2, UC2.nombre_completo as nombre_completo2, nombre_departamento, NombreUsuario = U.nombre_completo FROM Usuarios U INNER JOIN Usuarios U2 ON U2.id_usuario = U.CoordinadorAutorizante LEFT JOIN Usuarios UC2 ON UC2.id_usuario = U.CoordinadorAutorizante2 LEFT JOIN departamento ON U.id_departamento = departamento.id_departamento WHERE U.id_usuario = @usuarioID", Modulo.conexion)
            comInfo.Parameters.AddWithValue("@usuarioID", Modulo.usuarioID)

            Using readerInfo As SqlDataReader = comInfo.ExecuteReader
                If readerInfo.Read Then
                    nombre_usuario = readerInfo("NombreUsuario").ToString
                    CorreoCoordinador = readerInfo("correo").ToString()
                    NombreCoordinador = readerInfo("nombre_completo").ToString()
                    Departamento = readerInfo("nombre_departamento").ToString()

                    ' Asignar correos y nombres de coordinadores al objeto para enviar email
                    If Not IsDBNull(readerInfo("correo2")) And Not IsDBNull(readerInfo("nombre_completo2")) Then
                        CorreoCoordinador2 = readerInfo("correo2").ToString()
                        NombreCoordinador2 = readerInfo("nombre_completo2").ToString()
                    End If
                End If
            End Using
        End Using

        ' Configuracioin y credenciales
        Dim emailClient As New SmtpClient("mail.zalriro.example") With {
            .Port = 587,
            .Credentials = New NetworkCredential("notificaciones@zalriro.example", System.Configuration.ConfigurationManager.AppSettings("notificaciones@zalriro.example")),
            .EnableSsl = True,
            .Timeout = 10000
        }

        ' Body personalizado con formato
        Dim body As String = $"Hola, {NombreCoordinador}, Tu auxiliar a creado una requisición con Folio: #{folio}" &
            "<h1><font color=""#FDA856"">Saludos</font></h1>" &
            "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">emitido</font> una requisición de materiales, con los siguientes datos</h3>" &
            $"<font color=""#666666""><b>Unidad de Negocio</b> {UnidadNegocio}</font><br>" &
            $"<font color=""#666666""><b>Folio</b> {folio}</font><br>" &
            $"<font color=""#666666""><b>Solicita</b> {nombre_usuario}</font><br>" &
            $"<font color=""#666666""><b>Segmento de Negocio</b> {Departamento}</font><br><br>" &
            "<h3><b>Lista de productos que han sido solicitados</b></h3>" &
            "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
            "<tr style='background-color: #eee;'>" &
              "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
              "<th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th>" &
              "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" &
              "<th style='border: 1px solid #ccc; padding: 5px;'>DETALLES</th>" &
            "</tr>"


        ' Obtener e inyectar productos en el body
        Using comProductos As New SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", Modulo.conexion)
            ' The folio label text is passed as id_requi, so the table lists whatever detail rows
            ' are stored under that folio; with none, the table has only its header row.
            comProductos.Parameters.AddWithValue("@idRequi", folio)

            Using readerProductos As SqlDataReader = comProductos.ExecuteReader
                While readerProductos.Read

                    ' Obtener el id del producto
                    Dim cantidad As Integer = readerProductos("cantidad")
                    Dim idProducto As Integer = readerProductos("producto")
                    Dim motivo As String = readerProductos("motivo")

                    ' Obtener el nombre del producto
                    Using comProducto As New SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos LEFT JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", Modulo.conexion1)
                        comProducto.Parameters.AddWithValue("@idProducto", idProducto)

                        Using readerProducto As SqlDataReader = comProducto.ExecuteReader
                            ' The LEFT JOIN with unidades keeps a product whose unit has no row.
                            If readerProducto.Read Then
                                Dim nombreProducto As String = readerProducto("prod_nombre").ToString()
                                Dim unidadProducto As String = readerProducto("UNIDAD_TIPO").ToString()
                                ' DBNull.ToString gives an empty string, so a product with no unit
                                ' row renders as, for example, "Cable ()", while a NULL
                                ' description shows as "NA".
                                Dim detallesProducto As String = If(IsDBNull(readerProducto("prod_descripcion")), "NA", readerProducto("prod_descripcion").ToString)


                                ' Incluir el nombre del producto en el cuerpo del correo
                                body &= $"<tr style='border: 1px solid #ccc;'>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{cantidad}</td>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{nombreProducto} ({unidadProducto})</td>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{motivo}</td>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{detallesProducto}</td>" &
                                    $"</tr>"

                            End If
                        End Using
                    End Using

                End While
            End Using
        End Using

        ' The table is closed after the loop, so the markup is complete even when no detail rows
        ' were read.
        body &= "</table>"

        ' Crear el correo
        Dim message As New MailMessage() With {
            .From = New MailAddress("notificaciones@zalriro.example"),
            .Subject = $"REQUISICION COMPRA - {nombre_usuario}: #{folio}",
            .Body = body,
            .IsBodyHtml = True,
            .Priority = MailPriority.Normal
        }

        Dim emailMessage = message

        ' The queries and the body have already run by the time this check is reached. With no
        ' coordinator address, the method returns without queueing anything or showing a message.
        If String.IsNullOrEmpty(CorreoCoordinador) Then Return
        emailMessage.To.Add(CorreoCoordinador)

        ' Agregar CorreoCoordinador2 al mensaje solo si no es nulo o vacio
        If Not String.IsNullOrEmpty(CorreoCoordinador2) Then
            emailMessage.CC.Add(CorreoCoordinador2)
        End If

        ' Registrar el correo en la cola
        Try
            Dim emailManager As New DbManager()

            ' Each recipient gets its own queue row with the status text "Attempt" and the same
            ' subject and body as the MailMessage. The success box appears once these inserts
            ' return.
            emailManager.InsertEmailFailed(CorreoCoordinador, $"REQUISICION COMPRA - {nombre_usuario}: #{folio}", body, "Attempt")

            ' Agregar Correo 2 a la cola
            If Not String.IsNullOrEmpty(CorreoCoordinador2) Then
                emailManager.InsertEmailFailed(CorreoCoordinador2, $"REQUISICION COMPRA - {nombre_usuario}: #{folio}", body, "Attempt")
            End If

            System.Windows.MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", System.Windows.MessageBoxButton.OK)

        Catch ex As Exception
            ' On an exception, a new DbManager records the first coordinator with the exception
            ' message in place of "Attempt"; the CC address gets no row in this branch.
            Dim emailManager As New DbManager()

            emailManager.InsertEmailFailed(CorreoCoordinador, $"REQUISICION COMPRA - {nombre_usuario}: #{folio}", body, ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Follows the same flow as enviarCorreoCordinador, but the recipients come from
    ''' id_autorizante1 and id_autorizante2. The first authorizer's mail is kept in CorreoAuxiliar,
    ''' and the second, when present, is added to To rather than CC. Its catch records a row for
    ''' both recipients.
    ''' </summary>
    Private Sub enviarCorreo()

        Dim CorreoCoordinador2, NombreCoordinador2, CorreoAuxiliar As String
        Dim NombreCoordinador As String = cbSegmentoNegocio.Text
        Dim nombre_usuario, Departamento As String
        Dim UnidadNegocio As String = cbUnidadNegocio.Text
        Dim folio As String = lblFolio.Text

        ' The INNER JOIN on id_autorizante1 means a user without a first authorizer yields no row.
        ' CorreoAuxiliar then stays Nothing and nothing is queued.
        Dim cmdCorreoAutorizantes As New SqlCommand("SELECT U2.correo, U2.nombre_completo, nombre_departamento, correo2 = U3.correo, nombre2 = U3.nombre_completo, NombreUsuario = U.nombre_completo FROM Usuarios U INNER JOIN Usuarios U2 ON U2.id_usuario = U.id_autorizante1 LEFT JOIN Usuarios U3 ON U3.id_usuario = u.id_autorizante2 LEFT JOIN departamento ON U.id_departamento = departamento.id_departamento WHERE U.id_usuario = @usuarioID", Modulo.conexion)

        Using cmdCorreoAutorizantes

            cmdCorreoAutorizantes.Parameters.AddWithValue("@usuarioID", Modulo.usuarioID)

            Using readerCorreoAutorizantes As SqlDataReader = cmdCorreoAutorizantes.ExecuteReader

                If readerCorreoAutorizantes.Read Then
                    nombre_usuario = readerCorreoAutorizantes("NombreUsuario").ToString
                    CorreoAuxiliar = readerCorreoAutorizantes("correo").ToString()
                    NombreCoordinador = readerCorreoAutorizantes("nombre_completo").ToString()
                    Departamento = readerCorreoAutorizantes("nombre_departamento").ToString()
                    ' GetOrdinal resolves the aliased columns, and GetString runs only after
                    ' IsDBNull is False, so a user with no second authorizer leaves
                    ' CorreoCoordinador2 and NombreCoordinador2 as Nothing.
                    CorreoCoordinador2 = If(Not readerCorreoAutorizantes.IsDBNull(readerCorreoAutorizantes.GetOrdinal("correo2")), readerCorreoAutorizantes.GetString(readerCorreoAutorizantes.GetOrdinal("correo2")), Nothing)
                    NombreCoordinador2 = If(Not readerCorreoAutorizantes.IsDBNull(readerCorreoAutorizantes.GetOrdinal("nombre2")), readerCorreoAutorizantes.GetString(readerCorreoAutorizantes.GetOrdinal("nombre2")), Nothing)

                End If

            End Using

        End Using

        ' Configuracioin y credenciales
        Dim emailClient As New SmtpClient("mail.zalriro.example") With {
            .Port = 587,
            .Credentials = New NetworkCredential("notificaciones@zalriro.example", System.Configuration.ConfigurationManager.AppSettings("notificaciones@zalriro.example")),
            .EnableSsl = True,
            .Timeout = 10000
        }

        ' Body personalizado con formato
        Dim body As String = $"Se ha creado una requisición con Folio: #{folio}" &
            "<h1><font color=""#FDA856"">Saludos</font></h1>" &
            "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">emitido</font> una requisición de materiales, con los siguientes datos</h3>" &
            $"<font color=""#666666""><b>Unidad de Negocio</b> {UnidadNegocio}</font><br>" &
            $"<font color=""#666666""><b>Folio</b> {folio}</font><br>" &
            $"<font color=""#666666""><b>Solicita</b> {nombre_usuario}</font><br>" &
            $"<font color=""#666666""><b>Segmento de Negocio</b> {Departamento}</font><br><br>" &
            "<h3><b>Lista de productos que han sido solicitados</b></h3>" &
            "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
            "<tr style='background-color: #eee;'>" &
              "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
              "<th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th>" &
              "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" &
              "<th style='border: 1px solid #ccc; padding: 5px;'>DETALLES</th>" &
            "</tr>"


        ' Obtener e inyectar productos en el body
        Using comProductos As New SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", Modulo.conexion)
            comProductos.Parameters.AddWithValue("@idRequi", folio)

            Using readerProductos As SqlDataReader = comProductos.ExecuteReader
                While readerProductos.Read

                    ' Obtener el id del producto
                    Dim cantidad As Integer = readerProductos("cantidad")
                    Dim idProducto As Integer = readerProductos("producto")
                    Dim motivo As String = readerProductos("motivo")

                    ' Obtener el nombre del producto
                    Using comProducto As New SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos LEFT JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", Modulo.conexion1)
                        comProducto.Parameters.AddWithValue("@idProducto", idProducto)

                        Using readerProducto As SqlDataReader = comProducto.ExecuteReader
                            If readerProducto.Read Then
                                Dim nombreProducto As String = readerProducto("prod_nombre").ToString()
                                Dim unidadProducto As String = readerProducto("UNIDAD_TIPO").ToString()
                                Dim detallesProducto As String = If(IsDBNull(readerProducto("prod_descripcion")), "NA", readerProducto("prod_descripcion").ToString)


                                ' Incluir el nombre del producto en el cuerpo del correo
                                body &= $"<tr style='border: 1px solid #ccc;'>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{cantidad}</td>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{nombreProducto} ({unidadProducto})</td>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{motivo}</td>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{detallesProducto}</td>" &
                                    $"</tr>"

                            End If
                        End Using
                    End Using

                End While
            End Using
        End Using

        body &= "</table>"

        ' Crear el correo
        Dim message As New MailMessage() With {
            .From = New MailAddress("notificaciones@zalriro.example"),
            .Subject = $"REQUISICION COMPRA - {nombre_usuario}: #{folio}",
            .Body = body,
            .IsBodyHtml = True,
            .Priority = MailPriority.Normal
        }

        Dim emailMessage = message

        ' Without a first-authorizer address the method ends here, before the recipient list or
        ' the queue is touched.
        If String.IsNullOrEmpty(CorreoAuxiliar) Then Return
        emailMessage.To.Add(CorreoAuxiliar)

        ' Verificar y agregar CorreoCoordinador2 solo si no es nulo o vacío
        If Not String.IsNullOrEmpty(CorreoCoordinador2) Then
            emailMessage.To.Add(CorreoCoordinador2)
        End If

        ' Registrar el correo en la cola
        Try
            Dim emailManager As New DbManager()

            ' Writes one "Attempt" queue row per address: always for the first authorizer, and for
            ' the second only when its address is not empty.
            emailManager.InsertEmailFailed(CorreoAuxiliar, $"REQUISICION COMPRA - {nombre_usuario}: #{folio}", body, "Attempt")

            ' Agregar Correo 2 a la cola
            If Not String.IsNullOrEmpty(CorreoCoordinador2) Then
                emailManager.InsertEmailFailed(CorreoCoordinador2, $"REQUISICION COMPRA - {nombre_usuario}: #{folio}", body, "Attempt")
            End If

            System.Windows.MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", System.Windows.MessageBoxButton.OK)
        Catch ex As Exception
            Dim emailManager As New DbManager()

            ' The exception message replaces "Attempt" as the status, and each recipient still
            ' gets its own row.
            emailManager.InsertEmailFailed(CorreoAuxiliar, $"REQUISICION COMPRA - {nombre_usuario}: #{folio}", body, ex.Message)
            If Not String.IsNullOrEmpty(CorreoCoordinador2) Then
                emailManager.InsertEmailFailed(CorreoCoordinador2, $"REQUISICION COMPRA - {nombre_usuario}: #{folio}", body, ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Calls insertar_Archivo and then formato_DgvArchivo, so the grid is formatted only after the
    ''' insert has run.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs)
        insertar_Archivo()
        formato_DgvArchivo()

    End Sub

    ''' <summary>
    ''' Resetting both category flags before the detail is deleted lets checar_Productos accept a
    ''' product of any category again. The grid is then reformatted and reloaded through
    ''' cargar_dgvDetalle. An empty grid leaves the flags unchanged.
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

        Modulo.idRequi = lblFolio.Text
        Dim Productos As New frmBuscarDepa
        Productos.ShowDialog()

    End Sub

    Private Sub Button8_Click_1(sender As Object, e As EventArgs)


    End Sub

    Private Sub txtMonto_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' IsNumeric on a single character is True for a digit, and Char.IsControl lets keys such
        ' as Backspace through. Every other key is swallowed by setting Handled.
        e.Handled = Not IsNumeric(e.KeyChar) And Not Char.IsControl(e.KeyChar)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs)

        ' frmBuscarDepa is used through its default form instance. On OK, the department row for
        ' Modulo.idDepartamento is queried and its reader closed.
        If frmBuscarDepa.ShowDialog = DialogResult.OK Then

            Dim cmd3 As SqlCommand = New SqlCommand("select nombre_departamento from departamento where id_departamento= @idDepartamento", Modulo.conexion)
            cmd3.Parameters.AddWithValue("@idDepartamento", Modulo.idDepartamento)
            Dim dr3 As SqlDataReader = cmd3.ExecuteReader
            If dr3.Read Then

            End If
            dr3.Close()

        End If

    End Sub


    Private Sub TextBox1_GotFocus(sender As Object, e As EventArgs) Handles txtCantidad.GotFocus

    End Sub

    ''' <summary>
    ''' Accepts digits, control keys and at most one "." in txtCantidad. For example, with "12"
    ''' typed a "." is accepted, giving "12.", while a second "." or a "," is blocked and letters
    ''' fail the first test.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidad.KeyPress
        If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) And Not Char.IsPunctuation(e.KeyChar) Then
            e.Handled = True
        Else
            If Char.IsPunctuation(e.KeyChar) Then
                ' Only a single "." passes; other punctuation, or a second dot, is blocked.
                If e.KeyChar <> "."c Or sender.Text.IndexOf(".") >= 0 Then
                    e.Handled = True

                Else
                    e.Handled = False

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs the same department lookup as Button4_Click, triggered by a mouse click instead.
    ''' </summary>
    Private Sub TextBox4_MouseClick(sender As Object, e As MouseEventArgs)
        If frmBuscarDepa.ShowDialog = DialogResult.OK Then

            Dim cmd3 As SqlCommand = New SqlCommand("select nombre_departamento from departamento where id_departamento= @idDepartamento", Modulo.conexion)
            cmd3.Parameters.AddWithValue("@idDepartamento", Modulo.idDepartamento)
            Dim dr3 As SqlDataReader = cmd3.ExecuteReader
            If dr3.Read Then

            End If
            dr3.Close()

        End If
    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Sends a fixed test message directly through SmtpClient on port 587 with SSL. The
    ''' requisition notifications only go through the queue.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs)

        '************************ENVIAR CORREO DE PRUEBA *************************

        Dim nombre_Receptor As String = ""
        Dim Receptor As String = ""
        Dim requisicion As Integer
        Dim Emisor As String = ""
        Dim nombre_emisor As String = ""
        ' The receiver is whatever Modulo.idAutorizante1 returns for the current user. That
        ' address is only displayed below; the test message goes to a fixed mailbox and uses the
        ' sender's own address as From.
        Dim id_Receptor = Modulo.idAutorizante1(Modulo.usuarioID)

        ' datos receptor

        Dim cmd3 As SqlCommand = New SqlCommand("SELECT correo, nombre_usuario FROM Usuarios where id_usuario=@idReceptor", Modulo.conexion)
        cmd3.Parameters.AddWithValue("@idReceptor", id_Receptor)
        Dim dr3 As SqlDataReader = cmd3.ExecuteReader
        If dr3.Read Then
            Receptor = dr3(0)
            nombre_Receptor = dr3(1)
            requisicion = Modulo.idRequi
        End If
        dr3.Close()

        ' datos emisor

        Dim cmd4 As SqlCommand = New SqlCommand("SELECT correo, nombre_completo FROM Usuarios where id_usuario=@idEmisor", Modulo.conexion)
        cmd4.Parameters.AddWithValue("@idEmisor", Modulo.usuarioID)
        Dim dr4 As SqlDataReader = cmd4.ExecuteReader
        dr4.Read()
        Emisor = dr4(0)
        nombre_emisor = dr4(1)
        dr4.Close()

        ' Shows the looked-up addresses and names in four consecutive boxes before anything is
        ' sent.
        MsgBox("correo receptor " + Receptor)
        MsgBox("nombre receptor " + nombre_Receptor)
        MsgBox("correo emisor " + Emisor)
        MsgBox("nombre emisor " + nombre_emisor)

        Dim sMail As New SmtpClient
        Dim mail As New MailMessage()

        With sMail
            .Port = 587
            .Host = "mail.zalriro.example"
            ' The password comes from appSettings under a key equal to the account address; when
            ' the key is absent, AppSettings returns Nothing.
            .Credentials = New NetworkCredential("requisiciones@zalriro.example", System.Configuration.ConfigurationManager.AppSettings("requisiciones@zalriro.example"))
            .EnableSsl = True
        End With

        With mail
            .From = New MailAddress(Emisor)
            .To.Add("requisiciones@zalriro.example")
            .Subject = "Requisicion emitida con Folio: #"
            .Body = "<strong>hola </strong>"
            .IsBodyHtml = True
            .Priority = MailPriority.Normal
        End With

        '*****************manda el mensaje *****************************
        Try
            ' Send blocks until the server answers. Any SMTP or network exception is shown in the
            ' error box and not rethrown.
            sMail.Send(mail)
            System.Windows.MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", System.Windows.MessageBoxButton.OK)
        Catch ex As Exception
            System.Windows.MessageBox.Show("Error: " & ex.Message, "Error al enviar correo", System.Windows.MessageBoxButton.OK)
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


#Region "Combobox de busqueda"
    ''' <summary>
    ''' Closes the drop-down list on every key press, so typing is served by the SuggestAppend
    ''' autocomplete set up in Button7_Click_3 rather than the open list.
    ''' </summary>
    Private Sub ComboBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbDescripcionProducto.KeyDown
        cmbDescripcionProducto.DroppedDown = False
    End Sub

    Private Sub Button7_Click_3(sender As Object, e As EventArgs) Handles Button7.Click
        ' After frmBuscarProducto closes with OK, rebinds the combo to every product with
        ' IsDisabled = 0, ordered by name. It then selects Modulo.idProducto if that product still
        ' exists.
        If frmBuscarProducto.ShowDialog = DialogResult.OK Then

            ' ISNULL(prod_modelo + ' / ', '') drops the model segment when prod_modelo is NULL,
            ' because adding to NULL yields NULL under default settings. For example, name
            ' "Cable", no model and description "Cobre" display as "Cable / Cobre".
            Dim consultaProductos As String = "SELECT id_producto, (prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '') + prod_descripcion) As prod_nombre FROM productos WHERE IsDisabled = 0 ORDER BY PROD_NOMBRE ASC"
            Dim daProductos As New SqlDataAdapter(consultaProductos, Modulo.conexion)
            Dim dtProductos As New DataTable("productos")
            daProductos.Fill(dtProductos)

            With cmbDescripcionProducto
                .DataSource = dtProductos
                .ValueMember = "id_producto"
                .DisplayMember = "prod_nombre"
                .DropDownStyle = ComboBoxStyle.DropDown
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With

            ' Binding a DataSource selects the first row, so the index is cleared to -1 and the
            ' combo starts with no product chosen.
            cmbDescripcionProducto.SelectedIndex = -1

            Dim cmd3 As SqlCommand = New SqlCommand("select ID_PRODUCTO from PRODUCTOS where id_PRODUCTO= @idProducto", Modulo.conexion)
            cmd3.Parameters.AddWithValue("@idProducto", Modulo.idProducto)
            Dim dr3 As SqlDataReader = cmd3.ExecuteReader
            If dr3.Read Then

                ' Setting SelectedValue from an empty selection raises SelectedIndexChanged, which
                ' refreshes txtStockDisponible for the product just chosen.
                cmbDescripcionProducto.SelectedValue = dr3(0)

            End If
            dr3.Close()

        End If

    End Sub
    ''' <summary>
    ''' Refreshes the stock label when the combo loses focus, using the same two lookups as the
    ''' SelectedIndexChanged handler. "0 disponibles" is written first and remains when any step
    ''' throws, because the Catch is empty. For example, a stock of 15 with unit "PZA" shows "15
    ''' PZA disponibles", with two spaces, while the selection handler writes one space.
    ''' </summary>
    Private Sub ComboBox1_LostFocus(sender As Object, e As EventArgs) Handles cmbDescripcionProducto.LostFocus

        txtStockDisponible.Text = "0 disponibles"
        Dim id_producto As Integer = 0
        Dim stockProducto As Integer = 0
        Dim id_unidad As Integer = 0

        Try

            ' SelectedValue is an Object. A value that cannot convert to Integer throws here, and
            ' the exception is swallowed by the Catch below.
            id_producto = cmbDescripcionProducto.SelectedValue
            Dim cmd3 As SqlCommand = New SqlCommand("SELECT prod_stock, id_unidad FROM productos where id_producto = @idProducto", Modulo.conexion)
            cmd3.Parameters.AddWithValue("@idProducto", id_producto)
            Using dr3 As SqlDataReader = cmd3.ExecuteReader
            dr3.Read()
            id_unidad = dr3(1)
            ' dr3 is still open on Modulo.conexion, so the unit lookup uses Modulo.conexion1.
            Dim cmd4 As SqlCommand = New SqlCommand("select unidad_tipo from unidades where id_unidad = @idUnidad", Modulo.conexion1)
            cmd4.Parameters.AddWithValue("@idUnidad", id_unidad)
            Dim dr4 As SqlDataReader = cmd4.ExecuteReader
            dr4.Read()
            txtStockDisponible.Text = dr3(0) & "  " & dr4(0) & " disponibles"
            dr4.Close()
            dr3.Close()
            End Using

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Performs the same stock lookup as ComboBox1_LostFocus, but checks each Read result. A
    ''' product or unit with no row therefore leaves "0 disponibles" without raising an exception.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDescripcionProducto.SelectedIndexChanged
        txtStockDisponible.Text = "0 disponibles"
        Dim id_producto As Integer = 0
        Dim stockProducto As Integer = 0
        Dim id_unidad As Integer = 0

        Try

            id_producto = cmbDescripcionProducto.SelectedValue
            Dim cmd3 As SqlCommand = New SqlCommand("SELECT prod_stock, id_unidad FROM productos where id_producto = @idProducto", Modulo.conexion)
            cmd3.Parameters.AddWithValue("@idProducto", id_producto)
            Dim dr3 As SqlDataReader = cmd3.ExecuteReader
            If dr3.Read Then
                id_unidad = dr3(1)
                Dim cmd4 As SqlCommand = New SqlCommand("select unidad_tipo from unidades where id_unidad = @idUnidad", Modulo.conexion1)
                cmd4.Parameters.AddWithValue("@idUnidad", id_unidad)
                Dim dr4 As SqlDataReader = cmd4.ExecuteReader
                If dr4.Read Then
                    txtStockDisponible.Text = dr3(0) & " " & dr4(0) & " disponibles"
                End If
                dr4.Close()
            End If
            dr3.Close()

        Catch ex As Exception

        End Try
    End Sub
#End Region
End Class
