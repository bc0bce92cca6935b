' Shows one requisition, chosen by idRequi, so it can be signed off. On load it clears the header
' labels and builds the detail grid columns. It then fills the dates, business unit and requester
' from the database, adds one grid row per detail line with its product data, and shows the
' authorizer and purchasing signatures. Every query runs on the shared conexion.
' CARGAR_REQUISICION sets usuarioRequi before the other routines read it, so the call order in the
' Load handler matters. Authorizing moves the requisition, its dates and all its lines to status
' 3, builds an HTML notice and records it through DbManager; rejecting is allowed only while the
' status is 3 or lower. Clicking a detail row shows the product photo and the files attached to
' that line, which can be previewed or opened after a path check against the FilePath setting.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Mail

Public Class frmFirmarRequisicion
    ''' <summary>
    ''' Puts placeholder text in the header labels. The loaders below only overwrite a label when
    ''' the column is not NULL, so a missing value keeps its dash instead of showing nothing.
    ''' </summary>
    Private Sub Limpiar_panel()
        lblFolio.Text = "0000"

        lblSolicita.Text = "-"
        lblAutoriza.Text = "-"

        lblFechaSolic.Text = "-"
        lblFechaAutoriza.Text = "-"


    End Sub

    ''' <summary>
    ''' The columns are positional. cargar_dgvDetalle adds row values in exactly this order, and the
    ''' click handlers read Cells(0) as the detail id and Cells(5) as the product id. Reordering or
    ''' inserting a column here breaks both.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        ' Clearing first means a second call rebuilds the columns instead of appending a duplicate
        ' set.
        dgv_Detalle.Columns.Clear()

        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("descripcionp", "DESCRIPCION")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("IDPRODUCTO", "IDPRODUCTO")
        dgv_Detalle.Columns.Add("unidad_tipo", "UNIDAD MEDIDA")

        ' Index 5 is IDPRODUCTO. It is hidden from the user but still read by the photo lookups in
        ' cargar_dgvDetalle and dgv_Detalle_CellClick.
        dgv_Detalle.Columns(5).Visible = False

    End Sub
    ''' <summary>
    ''' Has an empty body; it is still called from the Load handler.
    ''' </summary>
    Private Sub formato_DgvArchivos()

    End Sub
    ''' <summary>
    ''' Reads the single Requisicion row for idRequi joined twice to Usuarios. The join to the
    ''' authorizer (id_autorizante) is INNER, so a requisition without an authorizer returns no row.
    ''' The join to the purchasing authorizer (IdUserAuthCompras) is LEFT, so its columns are simply
    ''' NULL until purchasing signs.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Dim drd_solic As SqlClient.SqlDataReader = Nothing
        Try
            Dim cmd_solic As SqlClient.SqlCommand
            cmd_solic = New SqlClient.SqlCommand("SELECT  U.FIRMA_USUARIO,
                                           U.nombre_completo,
                                           R.IdUserAuthCompras,
                                           UC.FIRMA_USUARIO As ComprasFirma,                                           
                                           UC.nombre_completo ComprasNombre,
                                           R.id_usuario
                                           FROM Requisicion R LEFT JOIN Usuarios UC ON R.IdUserAuthCompras = UC.id_usuario 
                                           INNER JOIN Usuarios U ON R.id_autorizante = U.id_usuario
                                           WHERE id_REQUI=@idRequi ", conexion)
            cmd_solic.Parameters.AddWithValue("@idRequi", idRequi)
            drd_solic = cmd_solic.ExecuteReader()
            ' The result of Read is not checked. When no row matches, the first column access
            ' throws, and the Catch shows the exception text with no field changed.
            drd_solic.Read()

            ' Column 1 is the authorizer's full name. It goes both to the text box and to the
            ' header label.
            If IsDBNull(drd_solic(1)) = False AndAlso drd_solic(1) IsNot Nothing Then
                txtAutoriza.Text = drd_solic(1).ToString
                lblAutoriza.Text = drd_solic(1).ToString
            End If
            ' The stored signature file name is appended to FilePath with no separator added, so
            ' the setting has to end with one. For example, a FilePath of D:\files\ plus sig.png
            ' loads D:\files\sig.png.
            If IsDBNull(drd_solic(0)) = False AndAlso drd_solic(0) IsNot Nothing Then
                If Not String.IsNullOrEmpty(drd_solic(0).ToString) Then
                    pctFirmaAutori.ImageLocation = ConfigurationManager.AppSettings.Item("FilePath") & drd_solic(0).ToString()
                End If
            End If
            ' Column 3 is the purchasing signature from the LEFT join. When it is NULL or empty,
            ' ImageLocation is reset to an empty string so the picture box shows nothing.
            If IsDBNull(drd_solic(3)) = False AndAlso drd_solic(3) IsNot Nothing AndAlso Not String.IsNullOrEmpty(drd_solic(3).ToString) Then
                pctFirmaCompra.ImageLocation = ConfigurationManager.AppSettings.Item("FilePath") & drd_solic(3).ToString()
            Else
                pctFirmaCompra.ImageLocation = ""
            End If
            ' Column 4 is the purchasing authorizer's name. The validation box is cleared when
            ' there is none yet.
            If IsDBNull(drd_solic(4)) = False AndAlso drd_solic(4) IsNot Nothing AndAlso Not String.IsNullOrEmpty(drd_solic(4).ToString) Then
                txtValida.Text = drd_solic(4).ToString
            Else
                txtValida.Text = ""
            End If
            ' Column 5 is the requisition's id_usuario. It overwrites usuarioRequi with the same
            ' column CARGAR_REQUISICION already stored, so either routine leaves it consistent.
            If IsDBNull(drd_solic(5)) = False AndAlso drd_solic(5) IsNot Nothing Then
                If Not String.IsNullOrEmpty(drd_solic(5).ToString) Then
                    usuarioRequi = Integer.Parse(drd_solic(5))
                End If
            End If
            drd_solic.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message())

        Finally
            ' Runs on both paths. Closing a reader that was already closed after success has no
            ' effect, and on failure it releases the connection for the next query.
            If drd_solic IsNot Nothing Then drd_solic.Close()
        End Try

    End Sub

    ''' <summary>
    ''' For each detail line of idRequi, runs a second query for product name, description and unit,
    ''' then adds one grid row. The product query runs while the outer reader is still open on the
    ''' same connection, so that connection must allow multiple active result sets.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            pctFotoProducto.Image = Nothing
            Dim cmd As New SqlClient.SqlCommand("SELECT id_detalle, cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi",
                                                conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi) ' Aquí pasas el valor del id_requi
            dr = cmd.ExecuteReader()

            While dr.Read()
                ' Column 2 (producto) holds the product id. CInt throws on NULL, which ends the
                ' loop and shows the message with only the earlier lines loaded.
                Dim idProducto = CInt(dr(2))
                Dim cmd2 As New SqlClient.SqlCommand("SELECT prod_nombre, prod_foto, prod_descripcion, U.unidad_tipo FROM productos P LEFT JOIN Unidades U ON U.id_unidad = P.id_unidad WHERE id_producto = @productoId",
                                                     conexion)
                ' A line is added only when its product exists; the LEFT JOIN keeps products that
                ' have no unit, leaving the unit cell empty.
                cmd2.Parameters.AddWithValue("@productoId", idProducto) ' Aquí pasas el valor del id_producto

                Dim dr2 As SqlClient.SqlDataReader = cmd2.ExecuteReader

                If dr2.Read() Then
                    ' Values follow the column order from formato_DgvDetalle: detail id, quantity,
                    ' product name, product description, motive, product id, unit.
                    dgv_Detalle.Rows.Add(dr(0), dr(1), dr2(0), dr2(2), dr(3), idProducto, dr2(3))
                End If

                ' Closed on each iteration before the outer reader advances, so only two readers
                ' are ever open at once.
                dr2.Close()

            End While
            dr.Close()
            ' After loading, selects the first row and shows its product photo, much as a click
            ' would, but without loading that line's attached files.
            If dgv_Detalle.RowCount > 0 Then
                ' Selecciona la primera fila
                dgv_Detalle.Rows(0).Selected = True


                ' The guard needs a current row with more than four cells and a non-Nothing motive
                ' (cell 4) before it reads the hidden product id from cell 5.
                If dgv_Detalle.CurrentRow IsNot Nothing AndAlso dgv_Detalle.CurrentRow.Cells.Count > 4 AndAlso dgv_Detalle.CurrentRow.Cells(4).Value IsNot Nothing Then
                    ' Obtén el id del producto de la fila actual
                    Dim idProductoActual As Integer = CInt(dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(5).Value)

                    ' Inicializa una cadena vacía para el nombre del archivo de la imagen
                    Dim nombreArchivoImagen As String = ""

                    ' Consulta SQL para obtener el nombre del archivo de la imagen
                    Dim cmd3 As New SqlClient.SqlCommand("SELECT prod_foto FROM productos WHERE id_producto = @productoIdSeleccionado",
                                                         conexion)
                    cmd3.Parameters.AddWithValue("@productoIdSeleccionado", idProductoActual) ' Aquí pasas el valor del id_producto
                    ' Opened only after the outer reader has closed, so no nesting happens here.
                    Dim dr3 As SqlClient.SqlDataReader = cmd3.ExecuteReader
                    If dr3.Read() Then
                        If Not IsDBNull(dr3(0)) Then
                            ' Same plain concatenation with FilePath as the signatures; a NULL
                            ' prod_foto leaves the name empty and the picture untouched.
                            nombreArchivoImagen = ConfigurationManager.AppSettings.Item("FilePath") & dr3(0) ' Guarda el nombre del archivo de la imagen
                        End If
                    End If
                    dr3.Close()
                    If Not String.IsNullOrEmpty(nombreArchivoImagen) Then

                        pctFotoProducto.ImageLocation = nombreArchivoImagen
                        ' Establece la imagen en el PictureBox
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message())
        Finally
            ' Closes the outer reader if an exception left the loop midway.
            If dr IsNot Nothing Then dr.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Loads the header with INNER joins to UnidadNegocio and fechas_requisicion. A requisition
    ''' missing either related row returns nothing, and the labels keep their dashes. A second query
    ''' then loads the requester's name and signature through usuarioRequi.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()
        Dim vecMail As String = ""
        Dim vecNomObser As String = ""
        Dim vecSolitada As Integer = 0
        Try
            ' Resets only the two date labels; the other fields keep whatever they held if the
            ' query returns no row.
            lblFechaSolic.Text = "-"
            lblFechaAutoriza.Text = "-"


            Dim consultaSQL As String = "SELECT fecha_emision,
                                fecha_revision,
                                fecha_autorizacion,
                                fecha_compras,
                                observacion_solicita, 
                                observacion_autoriza,
                                monto_aprobado,
                                r.id_usuario,
                                UserC.nombre_completo,
                                UN.nombre_unidadNegocio,
                                UserO.nombre_completo,
                                R.id_usuario
                                FROM REQUISICION R
                                INNER JOIN UnidadNegocio UN on R.id_unidadNegocio = UN.id_unidadNegocio
                                INNER JOIN fechas_requisicion FR ON R.id_requi = FR.id_requi
                                LEFT JOIN Usuarios UserC ON UserC.id_usuario = R.id_usuario
                                LEFT JOIN Usuarios UserO ON UserO.id_usuario = R.IdUserCreated
                                WHERE R.ID_REQUI = @idRequi"
            Dim comando As New SqlClient.SqlCommand(consultaSQL, conexion)
            comando.Parameters.AddWithValue("@idRequi", idRequi)
            Dim dataReader As SqlClient.SqlDataReader = comando.ExecuteReader()

            ' Loops rather than reading once. If the dates join yields several rows, the values
            ' from the last row are the ones shown.
            While dataReader.Read()
                ' Column 0 is the emission date and column 2 the authorization date, both shown as
                ' day/month/year with a 24-hour time. Columns 1, 3, 5, 6 and 7 are not displayed.
                If Not dataReader.IsDBNull(0) Then lblFechaSolic.Text = Format(dataReader(0), "dd/MM/yyyy HH:mm:ss")
                If Not dataReader.IsDBNull(2) Then lblFechaAutoriza.Text = Format(dataReader(2), "dd/MM/yyyy HH:mm:ss")
                If Not dataReader.IsDBNull(4) Then txtObservacionesS.Text = dataReader(4).ToString()
                ' Column 9 is the business unit name, column 10 the creator (joined on
                ' IdUserCreated), and column 8 the requester (joined on id_usuario). The two names
                ' can differ.
                If Not dataReader.IsDBNull(9) Then lblUnidadNegocio.Text = dataReader(9).ToString()
                If Not dataReader.IsDBNull(10) Then lblCreadaPor.Text = dataReader(10).ToString()
                If Not dataReader.IsDBNull(8) Then lblSolicita.Text = dataReader(8).ToString()

                ' Column 11 repeats R.id_usuario. Storing it here is what lets the next query,
                ' obtener_FirmaAutorizante and autorizar_requisicion find the requester.
                If Not dataReader.IsDBNull(11) Then
                    usuarioRequi = Integer.Parse(dataReader(11))
                End If
            End While
            dataReader.Close()

            ' The INNER join to Departamento means a requester without a department returns no
            ' row. In that case txtSolicitante stays unchanged and lblSolicita keeps the name from
            ' column 8.
            Dim consultaSQLSoli As String = "SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento WHERE id_usuario = @usuarioRequi"
            Dim comandoSQLSoli As New SqlClient.SqlCommand(consultaSQLSoli, conexion)
            comandoSQLSoli.Parameters.AddWithValue("@usuarioRequi", usuarioRequi)
            Dim dataReaderSoli As SqlClient.SqlDataReader = comandoSQLSoli.ExecuteReader()

            If dataReaderSoli.Read() Then
                ' Cargar la información en el label
                txtSolicitante.Text = dataReaderSoli(2).ToString()
                ' Rewrites the label with the name read from Usuarios for the same id, matching
                ' column 8 whenever both rows exist.
                lblSolicita.Text = dataReaderSoli(2).ToString()

                ' Cargar la ubicación de la imagen en el PictureBox
                If dataReaderSoli(1) IsNot Nothing And Not IsDBNull(dataReaderSoli(1)) Then
                    pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings.Item("FilePath") & dataReaderSoli(1).ToString()
                End If
            End If
            dataReaderSoli.Close()

        Catch ex As Exception
            ' A failure only shows its message. Fields set before the exception keep their new
            ' values.
            MessageBox.Show(ex.Message())
        End Try
    End Sub


    ''' <summary>
    ''' Applies the authorization in three separate UPDATE statements with no transaction, so if a
    ''' later one throws, the earlier ones stay committed. It then gathers the names used in the
    ''' notice, builds an HTML table of the lines, and records the message. Nothing here catches
    ''' database errors; they reach Button2_Click.
    ''' </summary>
    Private Sub autorizar_requisicion()
        Dim nombre_persona As String = String.Empty
        Dim correo_persona As String = String.Empty
        Dim correo_autoriza As String = String.Empty
        Dim segmento_persona As String = String.Empty
        Dim unidad_negocio As String = String.Empty
        Dim segmento_negocio As String = String.Empty
        Dim usuarioSolicitaNombre As String = String.Empty
        Dim unidadNegocioTexto As String = String.Empty
        ' The timestamp is a dd/MM/yyyy HH:mm:ss string, and it is passed as a text parameter
        ' rather than as a DateTime.
        Dim fechaAsignacionCompras = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")

        ' Actualizar tabla REQUISICION
        Using comando As New SqlClient.SqlCommand("UPDATE REQUISICION SET OBSERVACION_AUTORIZA='NA', status_requi=3, check_autoriza='1', check_valida='0' WHERE id_requi = @idRequi", conexion)
            ' Sets status_requi to 3, marks check_autoriza, clears check_valida and writes NA as
            ' the authorization observation.
            comando.Parameters.AddWithValue("@idRequi", idRequi)
            comando.ExecuteNonQuery()
        End Using

        ' Authorization and revision receive the same moment, so both dates always match after an
        ' authorization.
        Using comando As New SqlClient.SqlCommand("UPDATE fechas_requisicion SET fecha_autorizacion=@fechaAutorizacion, fecha_revision=@fechaAutorizacion WHERE id_requi = @idRequi", conexion)
            comando.Parameters.AddWithValue("@fechaAutorizacion", fechaAsignacionCompras)
            comando.Parameters.AddWithValue("@idRequi", idRequi)
            comando.ExecuteNonQuery()
        End Using


        ' Actualizar tabla requisicion_detalle
        Using comando As New SqlClient.SqlCommand("UPDATE requisicion_detalle SET status_partida=3 WHERE id_requi = @idRequi", conexion)
            ' Every line of the requisition is moved to status_partida 3 together with the header.
            comando.Parameters.AddWithValue("@idRequi", idRequi)
            comando.ExecuteNonQuery()
        End Using

        Dim usuarioSolicita As Integer = 0
        Dim unidadNegocioSolicita As Integer = 0

        ' If no row is found, both ids stay 0. The later lookups then find nothing and the notice
        ' shows empty names.
        Using comando As New SqlClient.SqlCommand("SELECT id_usuario, id_unidadNegocio FROM requisicion WHERE id_requi = @idRequi", conexion)
            comando.Parameters.AddWithValue("@idRequi", idRequi)
            Using dataReader As SqlClient.SqlDataReader = comando.ExecuteReader()
                If dataReader.Read() Then
                    ' ToString turns a NULL into an empty string, and CInt of an empty string
                    ' throws.
                    usuarioSolicita = CInt(dataReader("id_usuario").ToString())
                    unidadNegocioSolicita = CInt(dataReader("id_unidadNegocio").ToString())
                End If
            End Using
        End Using

        ' This name is looked up by usuarioRequi. The lookup further down by usuarioSolicita
        ' overwrites it whenever that row exists, and both ids come from requisicion.id_usuario.
        Using comando As New SqlClient.SqlCommand("SELECT nombre_completo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            comando.Parameters.AddWithValue("@usuarioRequi", usuarioRequi)
            Using dataReaSolicita As SqlClient.SqlDataReader = comando.ExecuteReader()
                If dataReaSolicita.Read() Then
                    usuarioSolicitaNombre = dataReaSolicita("nombre_completo").ToString()
                End If
            End Using
        End Using

        Using comando As New SqlClient.SqlCommand("SELECT nombre_unidadNegocio FROM UnidadNegocio WHERE id_unidadNegocio = @id_unidadNegocio", conexion)
            comando.Parameters.AddWithValue("@id_unidadNegocio", unidadNegocioSolicita)
            Using dataReaUnidadNegocio As SqlClient.SqlDataReader = comando.ExecuteReader()
                If dataReaUnidadNegocio.Read() Then
                    unidadNegocioTexto = dataReaUnidadNegocio("nombre_unidadNegocio").ToString()
                End If
            End Using
        End Using

        ' usuarioID is the signed-in user. Their name and department appear in the notice as the
        ' authorizer and business segment.
        Using comando As New SqlClient.SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios INNER JOIN departamento ON usuarios.id_departamento = departamento.id_departamento WHERE id_usuario = @usuarioID", conexion)
            comando.Parameters.AddWithValue("@usuarioID", usuarioID)
            Using dataReader As SqlClient.SqlDataReader = comando.ExecuteReader()
                If dataReader.Read() Then
                    correo_autoriza = dataReader("correo").ToString()
                    nombre_persona = dataReader("nombre_completo").ToString()
                    segmento_negocio = dataReader("nombre_departamento").ToString()
                End If
            End Using
        End Using

        Using comando As New SqlClient.SqlCommand("SELECT nombre_completo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            comando.Parameters.AddWithValue("@usuarioRequi", usuarioSolicita)
            Using dataReaSolicita As SqlClient.SqlDataReader = comando.ExecuteReader()
                If dataReaSolicita.Read() Then
                    usuarioSolicitaNombre = dataReaSolicita("nombre_completo").ToString()
                End If
            End Using
        End Using
        ' Obtener las personas con idTipoUsuario igual a 3
        Dim listaUsuariosEnviar As New List(Of String())

        ' Gathers the address and user name of every user with idTipoUsuario 3.
        Using comando As New SqlClient.SqlCommand("SELECT correo, nombre_usuario FROM Usuarios WHERE idTipoUsuario = 3", conexion)
            Using dataReader As SqlClient.SqlDataReader = comando.ExecuteReader()
                While dataReader.Read()
                    listaUsuariosEnviar.Add({dataReader("correo").ToString(), dataReader("nombre_usuario").ToString()})
                End While
            End Using
        End Using

        ' SMTP client settings: port 587 with SSL and a 10-second timeout. The password is read
        ' from an app setting keyed by the account name.
        Dim objetoSMTP As New SmtpClient("mail.empresa.example")
        objetoSMTP.Port = 587
        objetoSMTP.Credentials = New System.Net.NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example"))
        objetoSMTP.EnableSsl = True
        objetoSMTP.Timeout = 10000


        'Obtener los detalles de la requisición y construir la tabla HTML para el correo
        Dim tablaDetalles As String = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'><tr style='background-color: #eee;'><th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th><th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th><th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th></tr>"

        ' Adds one HTML row per detail line: quantity, product name with its unit in parentheses,
        ' and motive. The INNER JOIN to unidades means a product without a unit produces no row.
        Using comando As New SqlClient.SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            comando.Parameters.AddWithValue("@idRequi", idRequi)
            Using dataReader As SqlClient.SqlDataReader = comando.ExecuteReader()
                While dataReader.Read()
                    ' CInt on a NULL quantity or product and CStr on a NULL motive both throw,
                    ' which aborts the whole authorization after the UPDATEs have run.
                    Dim cantidad As Integer = CInt(dataReader("cantidad"))
                    Dim productoId As Integer = CInt(dataReader("producto"))
                    Dim descripcion As String = CStr(dataReader("motivo"))

                    Dim nombre_producto As String
                    Dim unidadTipo As String
                    Dim detalleProducto As String
                    ' Opened while the detail reader is still open on the same connection, so this
                    ' again depends on multiple active result sets.
                    Using producto As New SqlClient.SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos INNER JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)
                        producto.Parameters.AddWithValue("@idProducto", productoId)
                        Using dataReaProducto As SqlClient.SqlDataReader = producto.ExecuteReader()
                            If dataReaProducto.Read() Then
                                nombre_producto = dataReaProducto("prod_nombre").ToString()
                                unidadTipo = dataReaProducto("UNIDAD_TIPO").ToString()
                                detalleProducto = If(IsDBNull(dataReaProducto("prod_descripcion")), "NA", dataReaProducto("prod_descripcion").ToString())

                                ' Names and motives are inserted into the HTML exactly as stored,
                                ' with no encoding.
                                tablaDetalles &= "<tr style='border: 1px solid #ccc;'>" &
                                                 $"<td style='border: 1px solid #ccc; padding: 5px;'>{cantidad}</td>" &
                                                 $"<td style='border: 1px solid #ccc; padding: 5px;'>{nombre_producto} ({unidadTipo})</td>" &
                                                 $"<td style='border: 1px solid #ccc; padding: 5px;'>{descripcion}</td>" &
                                                 "</tr>"
                            End If
                        End Using
                    End Using
                End While
            End Using
        End Using

        tablaDetalles &= "</table>"

        ' Crear mensaje de notificación por correo electrónico
        Dim Mensaje As New MailMessage()

        Mensaje.From = New MailAddress("notificaciones@empresa.example")
        ' The subject carries the folio, for example Folio: #125 for idRequi 125.
        Mensaje.Subject = $"Se ha autorizado una requisición con Folio: #{idRequi}"
        Mensaje.Body = $"<h1><font color=""#FDA856"">Saludos</font></h1>" &
                       "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">emitido</font> una requisición de materiales, con los siguientes datos:</h3>" &
                       $"<font color=""#666666""><b>Unidad de Negocio:</b> {unidadNegocioTexto}</font><br>" &
                       $"<font color=""#666666""><b>Folio:</b> {idRequi}</font><br>" &
                       $"<font color=""#666666""><b>Solicita:</b> {usuarioSolicitaNombre}</font><br>" &
                       $"<font color=""#666666""><b>Autoriza:</b> {nombre_persona}</font><br>" &
                       $"<font color=""#666666""><b>Segmento de Negocio:</b> {segmento_negocio}</font><br><br>" &
                       $"<h3><b>Lista de productos que han sido solicitados:</b></h3>{tablaDetalles}" &
                       "<br>" &
                       "<font color=""#1C658C"">Es necesario completar la requisición, favor de revisar en el software de <b>REQUISICIONES</b></font>"

        Mensaje.IsBodyHtml = True
        Mensaje.Priority = System.Net.Mail.MailPriority.Normal
        ' The recipient comes from the EmailShopping setting. A missing or empty setting makes
        ' To.Add throw before anything is recorded.
        Dim correoCompras As String = ConfigurationManager.AppSettings.Item("EmailShopping")
        Mensaje.To.Add(correoCompras)

        Try
            Dim dbManager As New DbManager
            ' Hands the recipient, subject and body to DbManager.InsertEmailFailed with status
            ' Attempt; the confirmation box appears once that call returns.
            dbManager.InsertEmailFailed(correoCompras, $"Se ha autorizado una requisición con Folio: #{idRequi}", Mensaje.Body, "Attempt")

            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
        Catch ex As Exception
            Dim dbManager As New DbManager
            ' If the first insert throws, the same insert is tried once more. A second failure
            ' propagates to the caller.
            dbManager.InsertEmailFailed(correoCompras, $"Se ha autorizado una requisición con Folio: #{idRequi}", Mensaje.Body, "Attempt")

        End Try
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Setting DialogResult on a form shown with ShowDialog closes it and returns Cancel to the
        ' caller.
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Has an empty body and is not called from this form's code.
    ''' </summary>
    Private Sub cargar_fechas()

    End Sub


    ''' <summary>
    ''' The order is required. CARGAR_REQUISICION stores usuarioRequi before
    ''' obtener_FirmaAutorizante runs, and the grid columns must exist before cargar_dgvDetalle adds
    ''' rows.
    ''' </summary>
    Private Sub frmFirmarRequisicion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' When isShopping is True, the authorize button is disabled while the rest of the view
        ' still loads.
        If isShopping = True Then
            Button2.Enabled = False
        End If

        Limpiar_panel()
        ' Replaces the 0000 placeholder with the requisition id.
        lblFolio.Text = idRequi

        formato_DgvDetalle()

        formato_DgvArchivos()
        CARGAR_REQUISICION()



        cargar_dgvDetalle()
        obtener_FirmaAutorizante()

    End Sub
    ''' <summary>
    ''' Loads the file name and relative path of every file attached to one detail line. Both click
    ''' handlers of the files grid read the column named ruta_archivo from this result.
    ''' </summary>
    Private Sub LoadArchivosPartida(idPartidaSeleccionada As Integer)
        Dim consulta As String = "SELECT [nombre_archivo], [ruta_archivo] FROM Archivos_RequisicionDetalle WHERE id_detalle = @IdPartida"
        Dim dataTableArchivosDetalle As New DataTable()

        Using comando As New SqlCommand(consulta, conexion)
            comando.Parameters.AddWithValue("@IdPartida", idPartidaSeleccionada)
            Dim adaptador As New SqlDataAdapter(comando)
            ' Fill opens and closes the connection itself only if it was closed. An already open
            ' conexion is left open.
            adaptador.Fill(dataTableArchivosDetalle)
        End Using

        ' Clearing the source first makes the grid drop the previous binding before the new table
        ' is attached.
        dgvMainArchivosPartida.DataSource = Nothing
        dgvMainArchivosPartida.DataSource = dataTableArchivosDetalle

    End Sub

    ''' <summary>
    ''' Confirms first, then authorizes and closes with OK. An exception from autorizar_requisicion
    ''' is not handled here, so the form does not close in that case.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If MsgBox("¿Desea autorizar requisición?", MsgBoxStyle.OkCancel, "Requisiciones") = MsgBoxResult.Ok Then
            autorizar_requisicion()
            DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rejection is allowed only while status_requi is 3 or lower. For example, 3 (just authorized)
    ''' can still be rejected, while 4 (in quotation) is refused with a message.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim estatus_Requi As Integer
        Dim consulta_estatus As String
        Dim Requisicion As Integer = idRequi

        consulta_estatus = "SELECT status_requi FROM Requisicion WHERE id_requi = @idRequi"

        Dim cmd_StatusRequi As New SqlCommand(consulta_estatus, conexion)
        cmd_StatusRequi.Parameters.AddWithValue("@idRequi", Requisicion)
        Dim drd_StatusRequi As SqlDataReader
        drd_StatusRequi = cmd_StatusRequi.ExecuteReader()

        ' The result of Read is not checked. With no matching row, the column access that follows
        ' throws.
        drd_StatusRequi.Read()
        ' A NULL status leaves estatus_Requi at 0, which permits rejection.
        If Not drd_StatusRequi(0) Is DBNull.Value Then
            estatus_Requi = drd_StatusRequi(0)
        End If
        drd_StatusRequi.Close()

        If estatus_Requi > 3 Then
            Dim messageError = "Ya no puedes rechazar una requisición en cotización"
            MessageBox.Show(messageError)
        Else
            ' Two observation forms are created, but only the second is shown; both are disposed
            ' afterwards.
            Dim dialog As New frmCapturaObservacion

            Dim rechazado As New frmCapturaObservacion

            Dim resultadoRechazo As DialogResult = rechazado.ShowDialog()
            rechazado.Dispose()
            dialog.Dispose()
            ' Only an OK from the observation form closes this form, also with OK. Any other
            ' result leaves it open.
            If (resultadoRechazo = DialogResult.OK) Then
                DialogResult = DialogResult.OK
                Me.Close()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Clears the photo, then looks up the current row's product photo and loads the files attached
    ''' to that detail line. The click's row index is not used; everything comes from CurrentRow.
    ''' </summary>
    Private Sub dgv_Detalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellClick
        pctFotoProducto.Image = Nothing
        If dgv_Detalle.RowCount > 0 Then

            ' Obtén el id del producto de la fila actual
            If dgv_Detalle.CurrentRow IsNot Nothing AndAlso dgv_Detalle.CurrentRow.Cells.Count > 4 AndAlso dgv_Detalle.CurrentRow.Cells(4).Value IsNot Nothing Then
                ' Cell 5 is the hidden product id and cell 0 the detail id, both placed there by
                ' cargar_dgvDetalle.
                Dim idProductoActual As Integer = CInt(dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(5).Value)
                Dim idDetalleSeleccionado As Integer = CInt(dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(0).Value)
                ' Inicializa una cadena vacía para el nombre del archivo de la imagen
                Dim nombreArchivoImagen As String = ""

                ' Consulta SQL para obtener el nombre del archivo de la imagen
                Dim cmd3 As New SqlClient.SqlCommand("SELECT prod_foto FROM productos WHERE id_producto = @productoIdSeleccionado",
                    conexion)
                cmd3.Parameters.AddWithValue("@productoIdSeleccionado", idProductoActual) ' Aquí pasas el valor del id_producto
                Dim dr3 As SqlClient.SqlDataReader = cmd3.ExecuteReader

                If dr3.Read() Then
                    If IsDBNull(dr3(0)) = False Then
                        nombreArchivoImagen = ConfigurationManager.AppSettings.Item("FilePath") & dr3(0) ' Guarda el nombre del archivo de la imagen
                    End If
                End If
                dr3.Close()
                ' With no photo name, the picture box stays cleared.
                If Not String.IsNullOrEmpty(nombreArchivoImagen) Then

                    pctFotoProducto.ImageLocation = nombreArchivoImagen
                    ' Establece la imagen en el PictureBox
                End If

                ' The files grid is refreshed even when the product has no photo.
                LoadArchivosPartida(idDetalleSeleccionado)
            End If

        End If

    End Sub


    Private Sub dgv_Detalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellContentClick
    End Sub

    ''' <summary>
    ''' Opens the supplier lookup as a modal dialog through its default form instance. The result is
    ''' compared with OK but does nothing either way.
    ''' </summary>
    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        If frmConsultaProveedor.ShowDialog() = DialogResult.OK Then
        End If
    End Sub


    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
    End Sub


    ''' <summary>
    ''' Builds an HTML notice of the requisition's lines and sends it over SMTP on port 25 with SSL.
    ''' The sender is the signed-in user's address, and every type-3 user is a recipient. It has no
    ''' Handles clause.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs)

        ' Obtener información del usuario que creó la requisición
        Dim nombre_persona As String = ""
        Dim correo_persona As String = ""
        Dim correo_autoriza As String = ""
        Dim segmento_persona As String = ""
        Dim unidad_negocio As String = ""
        Dim segmento_negocio As String = ""
        Dim comando As New SqlClient.SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios inner join departamento on usuarios.id_departamento=departamento.id_departamento where id_usuario=@usuarioID ", conexion)
        comando.Parameters.AddWithValue("@usuarioID", usuarioID)
        Dim dataReader As SqlClient.SqlDataReader = comando.ExecuteReader()
        If dataReader.Read() Then
            ' Assigning reader values straight to String throws InvalidCastException when a column
            ' is NULL.
            correo_autoriza = dataReader(0)
            nombre_persona = dataReader(1)
            segmento_negocio = dataReader(2)

        End If
        dataReader.Close()


        ' Obtener las personas con idTipoUsuario igual a 3
        Dim listaUsuariosEnviar As New List(Of String())
        ' GetString further down throws if any type-3 user has a NULL address or name.
        Dim comando2 As New SqlClient.SqlCommand("SELECT correo, nombre_usuario FROM Usuarios where idTipoUsuario='3' ", conexion)
        Dim dataReader2 As SqlClient.SqlDataReader = comando2.ExecuteReader()

        While dataReader2.Read()
            Dim usuario(1) As String
            usuario(0) = dataReader2.GetString(0)
            usuario(1) = dataReader2.GetString(1)
            listaUsuariosEnviar.Add(usuario)
        End While
        dataReader2.Close()
        Dim objetoSMTP As New SmtpClient()
        Dim Mensaje As New MailMessage()

        With objetoSMTP
            .Port = 25
            .Host = "mail.empresa.example"
            .Credentials = New System.Net.NetworkCredential("requisiciones@empresa.example", ConfigurationManager.AppSettings("requisiciones@empresa.example"))
            .EnableSsl = True
        End With

        'ingresar el motivo, cantidad y producto utilizando el folio
        Dim vecCont As String = ""
        Dim comando3 As New SqlClient.SqlCommand("select cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        comando3.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dataReader3 As SqlClient.SqlDataReader = comando3.ExecuteReader()

        'buscar el nombre del producto en productos usando el id del producto que se obtiene en el select anterior

        While dataReader3.Read()

            Dim comandoNombre As New SqlClient.SqlCommand("Select prod_nombre from productos where id_producto=@idProducto", conexion)
            ' Looks up each product name while the detail reader is still open on the same
            ' connection.
            comandoNombre.Parameters.AddWithValue("@idProducto", dataReader3(1))
            Dim dataReader5 As SqlClient.SqlDataReader = comandoNombre.ExecuteReader()
            dataReader5.Read()


            ' HasRows decides the name part. A missing product leaves the name blank but still
            ' prints quantity and motive, for example a bullet with 2 and the motive text.
            vecCont = vecCont & "<b> <font color= ""#FDA856""> ●  " & dataReader3(0) & " " & If(dataReader5.HasRows, dataReader5(0), "") & " <font color= ""#666666"">" & ", para / motivo: " & "</b>" & dataReader3(2) & "</font>" & "<br>"

        End While

        dataReader3.Close()

        'ingresar nuevo msje de corro
        Mensaje.From = New MailAddress(correo_autoriza)
        ' Every collected address is added as a recipient; an empty or malformed address makes
        ' To.Add throw before sending.
        For Each usuario As String() In listaUsuariosEnviar
            correo_persona = If(usuario(0), "")
            correo_persona = If(usuario(0), "")
            Mensaje.To.Add(correo_persona)

        Next
        Mensaje.Subject = "Se ha Autorizado una requisición con Folio: #" & idRequi
        Mensaje.Body = "<h1>  <font color= ""#FDA856""> Saludos""</font> </h1>" & "<h3> <font color= ""#1C658C""> " & "Se ha <font color= ""#357C3C""> emitido </font> una requisición de materiales, con los siguientes datos: </h3>" & "<font color= ""#666666""> <b>  Folio: </b>" & idRequi & "</font>" & "<br>" &
                       "<font color= ""#666666""> <b>  Solicita: </b>" & nombre_persona & "</font>" & "<br>" &
                       "<font color= ""#666666""> <b> Departamento: </b>" & segmento_negocio & "</font> " & "<br>" &
                       " <br>" &
                       "<h3><b> Lista de productos que han sido solicitados</b></h3>" & vecCont & "<br>" & " <font color= ""#1C658C""> " & "Es necesario completar la requisición, favor de revisar en el software de <b> REQUISICIONES </b>"


        Mensaje.IsBodyHtml = True
        Mensaje.Priority = System.Net.Mail.MailPriority.Normal
        Try
            ' Any send failure shows only a fixed message box. The exception details are not
            ' shown.
            objetoSMTP.Send(Mensaje)


            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado",
                            MessageBoxButtons.OK)
        Catch ex As Exception

            MsgBox("Fin del catch")
        End Try


    End Sub

    ''' <summary>
    ''' Declared WithEvents so that editingTextBox_TextChanged follows whichever editing control the
    ''' grid currently assigns here.
    ''' </summary>
    Private WithEvents editingTextBox As TextBox

    ''' <summary>
    ''' Runs the same sender and recipient lookups as Button4_Click and then shows the confirmation
    ''' box; no message is built in this method. It has no Handles clause.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs)

        ' Obtener información del usuario que creó la requisición
        Dim nombre_persona As String = ""
        Dim correo_persona As String = ""
        Dim correo_autoriza As String = ""
        Dim segmento_persona As String = ""
        Dim unidad_negocio As String = ""
        Dim segmento_negocio As String = ""
        Dim comando As New SqlClient.SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios inner join departamento on usuarios.id_departamento=departamento.id_departamento where id_usuario=@usuarioID ", conexion)
        comando.Parameters.AddWithValue("@usuarioID", usuarioID)
        Dim dataReader As SqlClient.SqlDataReader = comando.ExecuteReader()
        If dataReader.Read() Then
            correo_autoriza = dataReader(0)
            nombre_persona = dataReader(1)
            segmento_negocio = dataReader(2)

        End If
        dataReader.Close()


        ' Obtener las personas con idTipoUsuario igual a 3
        Dim listaUsuariosEnviar As New List(Of String())
        Dim comando2 As New SqlClient.SqlCommand("SELECT correo, nombre_usuario FROM Usuarios where idTipoUsuario='3' ", conexion)
        Dim dataReader2 As SqlClient.SqlDataReader = comando2.ExecuteReader()

        While dataReader2.Read()
            Dim usuario(1) As String
            usuario(0) = dataReader2.GetString(0)
            usuario(1) = dataReader2.GetString(1)
            listaUsuariosEnviar.Add(usuario)
        End While
        dataReader2.Close()
        Dim objetoSMTP As New SmtpClient()


        For Each usuario As String() In listaUsuariosEnviar
            correo_persona = If(usuario(0), "")
            correo_persona = If(usuario(0), "")
        Next

        Try
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado",
                            MessageBoxButtons.OK)
        Catch ex As Exception
            MsgBox("Fin del catch")
        End Try


    End Sub

    Private Sub dgv_Detalle_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Detalle.EditingControlShowing
        ' Obtiene una referencia al TextBox en la celda que se está editando
        editingTextBox = DirectCast(e.Control, TextBox)
    End Sub

    Private Sub dgv_Detalle_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellEndEdit

    End Sub

    Private Sub editingTextBox_TextChanged(sender As Object, e As EventArgs) Handles editingTextBox.TextChanged
        ' Esta función se invocará cada vez que se cambie el valor del TextBox
    End Sub

    ''' <summary>
    ''' Opens an attached file with the program associated with its type, but only when the resolved
    ''' path stays inside the FilePath folder.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellDoubleClick
        If e.RowIndex >= 0 Then
            ' Accede al valor de la celda en la columna "ruta_archivo" para la fila actual
            Dim archivoPath As Object = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            Dim baseFilePath As String = ConfigurationManager.AppSettings.Item("FilePath")
            If Not String.IsNullOrEmpty(archivoPath) Then
                ' ObtenerRutaDentroDeBase returns Nothing for a path that leaves the base folder,
                ' and then nothing is started.
                Dim rutaCompleta As String = ObtenerRutaDentroDeBase(baseFilePath, archivoPath.ToString())
                If rutaCompleta IsNot Nothing Then
                    Process.Start(rutaCompleta)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Joins base and relative path by plain concatenation, resolves the result to a full path, and
    ''' returns it only if it begins with the resolved base. For example, base D:\files\ with
    ''' docs\a.pdf gives D:\files\docs\a.pdf and is returned, while ..\x.txt resolves to D:\x.txt
    ''' and yields Nothing. Because no separator is added, FilePath is expected to end with one.
    ''' </summary>
    Private Function ObtenerRutaDentroDeBase(baseFilePath As String, rutaRelativa As String) As String
        Dim raiz As String
        If String.IsNullOrEmpty(baseFilePath) Then
            ' With no configured base, the current directory with one trailing separator becomes
            ' the root, and the relative part resolves against that same directory.
            raiz = Environment.CurrentDirectory.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Else
            raiz = Path.GetFullPath(baseFilePath)
        End If
        Dim completa As String = Path.GetFullPath(baseFilePath & rutaRelativa)
        ' The prefix test ignores case, matching how Windows compares paths.
        If completa.StartsWith(raiz, StringComparison.OrdinalIgnoreCase) Then
            Return completa
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' A single click previews the file in the picture box. The path is FilePath plus ruta_archivo
    ''' joined directly, and a file that is not an image shows the picture box's error image.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellClick
        If e.RowIndex >= 0 Then
            ' Accede al valor de la celda en la columna "ruta_archivo" para la fila actual
            Dim archivoPath As Object = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            Dim baseFilePath As String = ConfigurationManager.AppSettings.Item("FilePath")

            Dim rutaCompleta As String = baseFilePath & archivoPath

            ' Carga y muestra la imagen en el PictureBox
            pbPartidaImagen.ImageLocation = rutaCompleta
            pbPartidaImagen.SizeMode = PictureBoxSizeMode.StretchImage ' Ajusta la imagen al tamaño del contro
        End If
    End Sub


    ''' <summary>
    ''' Has an empty body.
    ''' </summary>
    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click

    End Sub

End Class
