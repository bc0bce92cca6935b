' Shows one requisition, identified by idRequi, so it can be signed. On load it fills the header
' labels, the requester and authorizer signatures, and a grid of line items from SQL Server over
' the connection conexion. Selecting a line shows the product photo and the files attached to that
' line, which can be previewed or opened. Authorizing sets the requisition and its lines to status
' 3, stamps the authorization and review dates, and composes an HTML notice for purchasing;
' rejection is offered only while the status is 3 or lower. The value usuarioRequi is shared
' between methods: CARGAR_REQUISICION and obtener_FirmaAutorizante set it from the requisition
' row, and later lookups find the requester by it.
Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Mail
Imports System.Configuration


''' <summary>
''' The dialog reports its outcome through DialogResult: OK after an authorization or a confirmed
''' rejection, and Cancel from Button3.
''' </summary>
Public Class frmFirmarRequisicion
    ''' <summary>
    ''' Puts placeholder text in the header labels. The load handler runs this before the queries,
    ''' so any field a query leaves unset keeps its placeholder.
    ''' </summary>
    Private Sub Limpiar_panel()
        lblFolio.Text = "0000"
        lblSolicita.Text = "-"
        lblAutoriza.Text = "-"
        lblFechaSolic.Text = "-"
        lblFechaAutoriza.Text = "-"

    End Sub

    ''' <summary>
    ''' Rebuilds the detail grid columns. cargar_dgvDetalle adds rows by position, so this order is
    ''' the contract: 0 detail id, 1 quantity, 2 product name, 3 description, 4 reason, 5 product
    ''' id, 6 unit. Columns.Add with a name and a header creates text box columns, and
    ''' dgv_Detalle_EditingControlShowing relies on that.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("descripcionp", "DESCRIPCION")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("IDPRODUCTO", "IDPRODUCTO")
        dgv_Detalle.Columns.Add("unidad_tipo", "UNIDAD MEDIDA")
        ' The product id stays hidden, but it is read back from index 5 to look up the photo when
        ' a row is selected.
        dgv_Detalle.Columns(5).Visible = False
    End Sub

    Private Sub formato_DgvArchivos()
    End Sub
    ''' <summary>
    ''' Loads the authorizer's name and signature, the purchasing validator's signature and name,
    ''' and the requester id for idRequi. Because of the INNER JOIN on id_autorizante, a requisition
    ''' without an authorizer yields no row. The reads below expect a row, and any reader error ends
    ''' in the Catch message box.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Dim registro As SqlDataReader = Nothing
        Try
            Dim comando As New SqlCommand("SELECT  U.FIRMA_USUARIO,
                                           U.nombre_completo,
                                           R.IdUserAuthCompras,
                                           UC.FIRMA_USUARIO As ComprasFirma,                                           
                                           UC.nombre_completo ComprasNombre,
                                           R.id_usuario
                                           FROM Requisicion R LEFT JOIN Usuarios UC ON R.IdUserAuthCompras = UC.id_usuario 
                                           INNER JOIN Usuarios U ON R.id_autorizante = U.id_usuario
                                           WHERE id_REQUI=@idRequi ", conexion)
            comando.Parameters.AddWithValue("@idRequi", idRequi)

            registro = comando.ExecuteReader
            ' Read is called once, and columns are taken by ordinal in SELECT order: 0 authorizer
            ' signature file, 1 authorizer name, 3 purchasing signature, 4 purchasing name, 5
            ' requester id.
            registro.Read()
            If Not IsDBNull(registro(1)) Then
                If registro(1) IsNot Nothing Then
                    txtAutoriza.Text = registro(1).ToString
                    lblAutoriza.Text = registro(1).ToString
                End If
            End If
            If Not IsDBNull(registro(0)) Then
                If registro(0) IsNot Nothing Then
                    If Not String.IsNullOrEmpty(registro(0).ToString) Then
                        ' Signature columns hold a file name that is relative to the FilePath
                        ' setting. No separator is inserted between the two, so either FilePath
                        ' ends with one or the stored name starts with one.
                        pctFirmaAutori.ImageLocation = ConfigurationManager.AppSettings("FilePath") & registro(0).ToString
                    End If
                End If
            End If
            ' IdUserAuthCompras is LEFT JOINed, so a requisition nobody in purchasing has
            ' validated gives DBNull here. The Else branches then blank both the purchasing
            ' signature and txtValida.
            If Not IsDBNull(registro(3)) AndAlso registro(3) IsNot Nothing AndAlso Not String.IsNullOrEmpty(registro(3).ToString) Then
                pctFirmaCompra.ImageLocation = ConfigurationManager.AppSettings("FilePath") & registro(3).ToString
            Else
                pctFirmaCompra.ImageLocation = ""
            End If
            If Not IsDBNull(registro(4)) AndAlso registro(4) IsNot Nothing AndAlso Not String.IsNullOrEmpty(registro(4).ToString) Then
                txtValida.Text = registro(4).ToString
            Else
                txtValida.Text = ""
            End If
            If Not IsDBNull(registro(5)) Then
                If registro(5) IsNot Nothing Then
                    If Not String.IsNullOrEmpty(registro(5).ToString) Then
                        ' Overwrites usuarioRequi, which CARGAR_REQUISICION set earlier from the
                        ' same R.id_usuario column. Integer.Parse receives the value through its
                        ' string form.
                        usuarioRequi = Integer.Parse(registro(5))
                    End If
                End If
            End If

            ' Closing here and again in Finally does no harm, because Close on an already closed
            ' SqlDataReader does nothing.
            registro.Close()
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        Finally
            If registro IsNot Nothing Then registro.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Fills dgv_Detalle with one row per requisicion_detalle line. A nested query per line looks
    ''' up the product's name, description and unit. Afterwards it selects the first row and shows
    ''' that row's product photo. A line whose product id matches no productos row is skipped, so
    ''' the grid can hold fewer rows than the requisition.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Dim registro As SqlDataReader = Nothing
        Try
            ' The previous photo is cleared first, so if the lookup below finds no photo, the box
            ' stays empty instead of showing another requisition's product.
            pctFotoProducto.Image = Nothing

            Dim comando As New SqlCommand("SELECT id_detalle, cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            comando.Parameters.AddWithValue("@idRequi", idRequi)
            registro = comando.ExecuteReader

            While registro.Read()
                ' The producto column holds the product id, not its name. CInt throws on DBNull;
                ' the Catch then shows the message, and the rows added before that point remain in
                ' the grid.
                Dim productoId As Integer = CInt(registro(2))
                Dim comandoProducto As New SqlCommand("SELECT prod_nombre, prod_foto, prod_descripcion, U.unidad_tipo FROM productos P LEFT JOIN Unidades U ON U.id_unidad = P.id_unidad WHERE id_producto = @productoId", conexion)
                comandoProducto.Parameters.AddWithValue("@productoId", productoId)
                ' A second reader is opened while registro is still open on the same connection.
                ' SqlClient allows that only when the connection has MultipleActiveResultSets
                ' enabled.
                Dim registroProducto As SqlDataReader = comandoProducto.ExecuteReader

                If registroProducto.Read() Then
                    ' Values are passed in the column order set by formato_DgvDetalle: detail id,
                    ' quantity, product name, description, reason, product id, unit.
                    dgv_Detalle.Rows.Add(registro(0), registro(1), registroProducto(0), registroProducto(2), registro(3), productoId, registroProducto(3))
                End If
                registroProducto.Close()
            End While

            registro.Close()

            ' Setting Selected highlights the first row but does not move the current cell. The
            ' photo lookup below therefore checks CurrentRow for Nothing before using it. It tests
            ' the reason cell at index 4, then reads the product id from index 5.
            If dgv_Detalle.RowCount > 0 Then
                dgv_Detalle.Rows(0).Selected = True
                If dgv_Detalle.CurrentRow IsNot Nothing AndAlso dgv_Detalle.CurrentRow.Cells.Count > 4 AndAlso dgv_Detalle.CurrentRow.Cells(4).Value IsNot Nothing Then
                    Dim idProductoSeleccionado As Integer = CInt(dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(5).Value)


                    Dim rutaFotoSeleccionada As String = ""
                    ' This is the same photo lookup as in dgv_Detalle_CellClick. A missing product
                    ' row or a DBNull prod_foto leaves the path empty, and pctFotoProducto stays
                    ' cleared.
                    Dim comandoFoto As New SqlCommand("SELECT prod_foto FROM productos WHERE id_producto = @productoIdSeleccionado", conexion)
                    comandoFoto.Parameters.AddWithValue("@productoIdSeleccionado", idProductoSeleccionado)
                    Dim registroFoto As SqlDataReader = comandoFoto.ExecuteReader
                    If registroFoto.Read() Then
                        If Not IsDBNull(registroFoto(0)) Then
                            rutaFotoSeleccionada = ConfigurationManager.AppSettings("FilePath") & registroFoto(0)
                        End If
                    End If
                    registroFoto.Close()
                    If Not String.IsNullOrEmpty(rutaFotoSeleccionada) Then
                        pctFotoProducto.ImageLocation = rutaFotoSeleccionada
                    End If
                End If
            End If

        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        Finally
            ' If an exception is thrown inside the loop, the outer reader would otherwise stay
            ' open on conexion; this closes it.
            If registro IsNot Nothing Then registro.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the header: emission and authorization dates, the requester's notes, the business
    ''' unit, the creator and usuarioRequi. It then reads the requester's name and signature by
    ''' usuarioRequi. Because of the INNER JOINs on UnidadNegocio and fechas_requisicion, a
    ''' requisition missing either has no row. In that case the labels keep their placeholders, and
    ''' usuarioRequi keeps its earlier value, which the second query then uses.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()

        Dim comprador As String = ""
        Dim autorizante As String = ""
        Dim comprasUser As Integer = 0

        Try
            lblFechaSolic.Text = "-"
            lblFechaAutoriza.Text = "-"
            Dim sql As String = "SELECT fecha_emision,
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
            Dim cmd As New SqlCommand(sql, conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            Dim registro As SqlDataReader
            registro = cmd.ExecuteReader

            ' Ordinals follow the SELECT: 0 emission date, 2 authorization date, 4 requester
            ' notes, 8 name of the R.id_usuario user, 9 business unit, 10 creator name, 11
            ' R.id_usuario again.
            While registro.Read
                If Not registro.IsDBNull(0) Then
                    ' This pattern gives a two-digit day and month, a four-digit year, and a
                    ' 24-hour time with seconds.
                    lblFechaSolic.Text = Format(registro(0), "dd/MM/yyyy HH:mm:ss")
                End If
                If Not registro.IsDBNull(2) Then
                    lblFechaAutoriza.Text = Format(registro(2), "dd/MM/yyyy HH:mm:ss")
                End If
                If Not registro.IsDBNull(4) Then
                    txtObservacionesS.Text = registro(4).ToString
                End If
                If Not registro.IsDBNull(9) Then
                    lblUnidadNegocio.Text = registro(9).ToString
                End If
                If Not registro.IsDBNull(10) Then
                    lblCreadaPor.Text = registro(10).ToString
                End If
                If Not registro.IsDBNull(8) Then
                    lblSolicita.Text = registro(8).ToString
                End If
                If Not registro.IsDBNull(11) Then
                    usuarioRequi = Integer.Parse(registro(11))
                End If
            End While
            registro.Close()

            ' This runs only after the first reader is closed. Because of the INNER JOIN on
            ' Departamento, a user without a department gives no row here, and the requester
            ' fields keep what was set above.
            Dim siguienteSql As String = "SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento WHERE id_usuario = @usuarioRequi"
            Dim siguienteCmd As New SqlCommand(siguienteSql, conexion)
            siguienteCmd.Parameters.AddWithValue("@usuarioRequi", usuarioRequi)
            Dim siguienteRegistro As SqlDataReader = siguienteCmd.ExecuteReader

            If siguienteRegistro.Read() Then
                txtSolicitante.Text = siguienteRegistro(2).ToString
                ' Columns 8 and 11 above both come from R.id_usuario, so this name is the same
                ' user's name read again, now together with the signature.
                lblSolicita.Text = siguienteRegistro(2).ToString
                If Not siguienteRegistro(1) Is Nothing And Not IsDBNull(siguienteRegistro(1)) Then
                    pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & siguienteRegistro(1).ToString
                End If
            End If
            siguienteRegistro.Close()

        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the requisition as authorized and composes the notice for purchasing. Status 3 on the
    ''' header and on every line is also the limit Button1_Click checks: above 3, rejection is
    ''' refused. The header, date and line updates run as separate commands in that order, before
    ''' any lookup for the mail.
    ''' </summary>
    Private Sub autorizar_requisicion()
        Dim solicitante As String = String.Empty
        Dim autorizante As String = String.Empty
        Dim correo As String = String.Empty
        Dim correoComprador As String = String.Empty
        Dim correoAutorizante As String = String.Empty
        Dim departamentoSolicita As String = String.Empty
        Dim nombreSolicita As String = String.Empty
        Dim unidadNegocio As String = String.Empty
        ' Captured once so that the authorization date and the review date get the identical
        ' value. It is sent as text in this pattern, not as a DateTime parameter.
        Dim fechaAutorizado As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")

        ' Besides the status, check_autoriza becomes '1', check_valida becomes '0', and the
        ' authorizer's observation is set to the literal NA.
        Using cmd As New SqlCommand("UPDATE REQUISICION SET OBSERVACION_AUTORIZA='NA', status_requi=3, check_autoriza='1', check_valida='0' WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlCommand("UPDATE fechas_requisicion SET fecha_autorizacion=@fechaAutorizacion, fecha_revision=@fechaAutorizacion WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.AddWithValue("@fechaAutorizacion", fechaAutorizado)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlCommand("UPDATE requisicion_detalle SET status_partida=3 WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            cmd.ExecuteNonQuery()
        End Using

        Dim idUsuarioSolicita As Integer = 0
        Dim idUnidadNegocio As Integer = 0

        ' The requester and business unit come from the stored row, not from the form. The values
        ' are turned into strings and converted back to Integer implicitly, which compiles only
        ' with Option Strict Off.
        Using cmd As New SqlCommand("SELECT id_usuario, id_unidadNegocio FROM requisicion WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    idUsuarioSolicita = reader("id_usuario").ToString
                    idUnidadNegocio = reader("id_unidadNegocio").ToString
                End If
            End Using
        End Using

        Using cmd As New SqlCommand("SELECT nombre_completo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            cmd.Parameters.AddWithValue("@usuarioRequi", usuarioRequi)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    nombreSolicita = reader("nombre_completo").ToString
                End If
            End Using
        End Using

        ' If no requisition row was read above, idUnidadNegocio is still 0, and unidadNegocio
        ' takes the name of a business unit with id 0 if such a row exists.
        Using cmd As New SqlCommand("SELECT nombre_unidadNegocio FROM UnidadNegocio WHERE id_unidadNegocio = @id_unidadNegocio", conexion)
            cmd.Parameters.AddWithValue("@id_unidadNegocio", idUnidadNegocio)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    unidadNegocio = reader("nombre_unidadNegocio").ToString
                End If
            End Using
        End Using

        ' This looks up usuarioID, not the requester. Both the mail's Autoriza name and its
        ' Segmento de Negocio come from this user, so departamentoSolicita holds this user's
        ' department.
        Using cmd As New SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios INNER JOIN departamento ON usuarios.id_departamento = departamento.id_departamento WHERE id_usuario = @usuarioID", conexion)
            cmd.Parameters.AddWithValue("@usuarioID", usuarioID)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    correoAutorizante = reader("correo").ToString
                    autorizante = reader("nombre_completo").ToString
                    departamentoSolicita = reader("nombre_departamento").ToString
                End If
            End Using
        End Using
        ' This overwrites the nombreSolicita read above from usuarioRequi. The requester taken
        ' from the requisicion row above is the name that reaches the mail.
        Using cmd As New SqlCommand("SELECT nombre_completo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            cmd.Parameters.AddWithValue("@usuarioRequi", idUsuarioSolicita)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    nombreSolicita = reader("nombre_completo").ToString
                End If
            End Using
        End Using

        Dim correosCompradores As New List(Of String())()
        Using cmd As New SqlCommand("SELECT correo, nombre_usuario FROM Usuarios WHERE idTipoUsuario = 3", conexion)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                While reader.Read()
                    correosCompradores.Add(New String() {
                    reader("correo").ToString,
                    reader("nombre_usuario").ToString
                })
                End While
            End Using
        End Using

        Dim emailsender As New SmtpClient("mail.empresa.example")
        emailsender.Port = 587
        emailsender.Credentials = New NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example"))
        emailsender.EnableSsl = True
        emailsender.Timeout = 10000

        ' The table starts with a three-column header. Each detail line adds one row, and the
        ' closing tag is appended after the loop, so a requisition with no lines still yields a
        ' header-only table.
        Dim tablaHtml As String = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'><tr style='background-color: #eee;'><th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th><th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th><th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th></tr>"
        Using cmd As New SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                While reader.Read()
                    Dim cantidad As Integer = reader("cantidad")
                    Dim idProducto As Integer = reader("producto")
                    Dim motivo As String = reader("motivo")
                    ' This uses an INNER JOIN to unidades, while the grid query in cargar_dgvDetalle
                    ' uses a LEFT JOIN. A product with no unit appears in the grid but is left out of the mail
                    ' table.
                    Using cmdProducto As New SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos INNER JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)
                        cmdProducto.Parameters.AddWithValue("@idProducto", idProducto)
                        Using readerProducto As SqlDataReader = cmdProducto.ExecuteReader()
                            If readerProducto.Read() Then
                                Dim productoNombre As String = readerProducto("prod_nombre").ToString
                                Dim unidadTipo As String = readerProducto("UNIDAD_TIPO").ToString
                                Dim productoDescripcion As String = If(IsDBNull(readerProducto("prod_descripcion")), "NA", readerProducto("prod_descripcion").ToString)
                                ' Example: cantidad 4, prod_nombre Tornillo, unit PZA and motivo
                                ' Reparación give the row 4 | Tornillo (PZA) | Reparación.
                                ' Database text is HTML-encoded so that characters such as < or &
                                ' show as text instead of changing the table markup.
                                tablaHtml &= "<tr style='border: 1px solid #ccc;'>" &
                        $"<td style='border: 1px solid #ccc; padding: 5px;'>{cantidad}</td>" &
                        $"<td style='border: 1px solid #ccc; padding: 5px;'>{WebUtility.HtmlEncode(productoNombre)} ({WebUtility.HtmlEncode(unidadTipo)})</td>" &
                        $"<td style='border: 1px solid #ccc; padding: 5px;'>{WebUtility.HtmlEncode(motivo)}</td>" &
                        "</tr>"
                            End If
                        End Using
                    End Using
                End While
            End Using
        End Using
        tablaHtml &= "</table>"

        Dim message As New MailMessage()
        message.From = New MailAddress("notificaciones@empresa.example")
        ' The folio is the raw idRequi, so requisition 125 gives a subject ending in Folio: #125.
        message.Subject = $"Se ha autorizado una requisición con Folio: #{idRequi}"
        ' The business unit, requester, authorizer and department are HTML-encoded here. idRequi
        ' and tablaHtml go in as they are, since the table was already encoded cell by cell.
        message.Body = "<h1><font color=""#FDA856"">Saludos</font></h1>" &
               "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">emitido</font> una requisición de materiales, con los siguientes datos:</h3>" &
               $"<font color=""#666666""><b>Unidad de Negocio:</b> {WebUtility.HtmlEncode(unidadNegocio)}</font><br>" &
               $"<font color=""#666666""><b>Folio:</b> {idRequi}</font><br>" &
               $"<font color=""#666666""><b>Solicita:</b> {WebUtility.HtmlEncode(nombreSolicita)}</font><br>" &
               $"<font color=""#666666""><b>Autoriza:</b> {WebUtility.HtmlEncode(autorizante)}</font><br>" &
               $"<font color=""#666666""><b>Segmento de Negocio:</b> {WebUtility.HtmlEncode(departamentoSolicita)}</font><br><br>" &
               $"<h3><b>Lista de productos que han sido solicitados:</b></h3>{tablaHtml}" &
               "<br><font color=""#1C658C"">Es necesario completar la requisición, favor de revisar en el software de <b>REQUISICIONES</b></font>"
        message.IsBodyHtml = True
        message.Priority = MailPriority.Normal
        ' The only recipient is the address in the EmailShopping setting.
        ' MailAddressCollection.Add throws on a missing, empty or malformed value, and that
        ' happens before the Try.
        Dim buyerMail As String = System.Configuration.ConfigurationManager.AppSettings("EmailShopping")
        message.To.Add(buyerMail)
        ' The message is passed to DbManager.InsertEmailFailed with the recipient, subject, HTML
        ' body and the status Attempt. The success box appears once that call returns, and the
        ' Catch repeats the same call with the same arguments.
        Try
            Dim db As New DbManager
            db.InsertEmailFailed(buyerMail, $"Se ha autorizado una requisición con Folio: #{idRequi}", message.Body, "Attempt")
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
        Catch ex As System.Exception
            Dim db As New DbManager
            db.InsertEmailFailed(buyerMail, $"Se ha autorizado una requisición con Folio: #{idRequi}", message.Body, "Attempt")

        End Try
    End Sub

    ''' <summary>
    ''' Setting DialogResult on a modal form is enough to close it, so no Close call is needed here.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cargar_fechas()

    End Sub

    ''' <summary>
    ''' Load order matters. The labels are reset before the header query so that unset fields show
    ''' placeholders. The grid columns exist before cargar_dgvDetalle adds rows by position.
    ''' obtener_FirmaAutorizante runs last, so its requester id is the one left in usuarioRequi.
    ''' </summary>
    Private Sub frmFirmarRequisicion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If isShopping Then
            ' With isShopping set, the authorize button is disabled, so Button2_Click cannot be
            ' reached from this form.
            Button2.Enabled = False
        End If
        Limpiar_panel()
        lblFolio.Text = idRequi
        formato_DgvDetalle()
        formato_DgvArchivos()
        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        obtener_FirmaAutorizante()
    End Sub
    Private Sub LoadArchivosPartida(ByVal idPartidaSeleccionada As Integer)

        Dim sqlQuery As String = "SELECT [nombre_archivo], [ruta_archivo] FROM Archivos_RequisicionDetalle WHERE id_detalle = @IdPartida"
        Dim dt As New DataTable

        Using cmd As New SqlCommand(sqlQuery, conexion)
            cmd.Parameters.AddWithValue("@IdPartida", idPartidaSeleccionada)
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
        End Using
        ' DataSource is cleared first so the grid drops the old binding and its columns before the
        ' new table is bound.
        dgvMainArchivosPartida.DataSource = Nothing
        dgvMainArchivosPartida.DataSource = dt
    End Sub
    ''' <summary>
    ''' On OK the requisition is authorized and the dialog closes with OK. Cancel leaves the form
    ''' open and changes nothing.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim letrero As MsgBoxResult
        letrero = MsgBox("¿Desea autorizar requisición?", MsgBoxStyle.OkCancel, "Requisiciones")
        If letrero = MsgBoxResult.Ok Then
            autorizar_requisicion()

            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Rejection is allowed only while status_requi is 3 or lower; 3 is the value
    ''' autorizar_requisicion writes, and the message calls later statuses quotation. A DBNull
    ''' status leaves fase at 0, so rejection goes ahead.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim idRequisicion As Integer = idRequi
        Dim command_fase As New SqlCommand("SELECT status_requi FROM Requisicion WHERE id_requi = @idRequi", conexion)
        command_fase.Parameters.AddWithValue("@idRequi", idRequisicion)
        Dim reader As SqlDataReader = command_fase.ExecuteReader
        Dim fase As Integer
        reader.Read()
        If Not reader(0) Is DBNull.Value Then
            fase = reader(0)
        End If
        reader.Close()

        If fase > 3 Then
            MessageBox.Show("Ya no puedes rechazar una requisición en cotización")
        Else
            Dim observacion As New frmCapturaObservacion
            Dim formCaptura As New frmCapturaObservacion
            ' Only an OK from the capture dialog closes this form with OK; any other result leaves
            ' it open.
            Dim resultadoCaptura As DialogResult = formCaptura.ShowDialog()
            formCaptura.Dispose()
            observacion.Dispose()
            If resultadoCaptura = DialogResult.OK Then
                DialogResult = DialogResult.OK
                Close()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Selecting a detail row shows its product photo and loads that line's attachments. The guard
    ''' on CurrentRow and on the reason cell keeps an empty grid or empty row from being used. The
    ''' product id comes from hidden column 5, and the detail id from column 0.
    ''' </summary>
    Private Sub dgv_Detalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellClick
        pctFotoProducto.Image = Nothing
        If dgv_Detalle.RowCount > 0 Then
            If dgv_Detalle.CurrentRow IsNot Nothing AndAlso dgv_Detalle.CurrentRow.Cells.Count > 4 AndAlso dgv_Detalle.CurrentRow.Cells(4).Value IsNot Nothing Then
                Dim idProductoSeleccionado As Integer = CInt(dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(5).Value)
                ' Cells(0) holds id_detalle, the key used to find Archivos_RequisicionDetalle
                ' rows. The cell's Object value is converted to Integer implicitly.
                Dim partidaId As Integer = dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(0).Value

                Dim rutaFotoSeleccionada As String = ""
                Dim comandoFoto As New SqlCommand("SELECT prod_foto FROM productos WHERE id_producto = @productoIdSeleccionado", conexion)
                comandoFoto.Parameters.AddWithValue("@productoIdSeleccionado", idProductoSeleccionado)
                Dim registroFoto As SqlDataReader = comandoFoto.ExecuteReader
                If registroFoto.Read() Then
                    If Not IsDBNull(registroFoto(0)) Then
                        rutaFotoSeleccionada = ConfigurationManager.AppSettings("FilePath") & registroFoto(0)
                    End If
                End If
                registroFoto.Close()
                If Not String.IsNullOrEmpty(rutaFotoSeleccionada) Then
                    pctFotoProducto.ImageLocation = rutaFotoSeleccionada
                End If
                ' This runs outside the photo checks, so the attachments load even when the
                ' product has no photo.
                LoadArchivosPartida(partidaId)
            End If
        End If
    End Sub

    Private Sub dgv_Detalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellContentClick

    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        If frmConsultaProveedor.ShowDialog() = DialogResult.OK Then
        End If
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    ''' <summary>
    ''' Builds a bulleted notice and sends it over SMTP to every user with idTipoUsuario 3, from the
    ''' mail address of usuarioID. Each bullet holds a quantity, a product name and a reason. Port
    ''' 25 with EnableSsl makes SmtpClient upgrade the connection with STARTTLS before
    ''' authenticating.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs)
        Dim nombre, destino, miremail, remitente, remitenteombre, departamento As String

        Dim comando_firma As New SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios inner join departamento on usuarios.id_departamento=departamento.id_departamento where id_usuario=@usuarioID ", conexion)
        comando_firma.Parameters.AddWithValue("@usuarioID", usuarioID)
        Dim registro As SqlDataReader
        registro = comando_firma.ExecuteReader
        nombre = ""
        destino = ""
        miremail = ""
        remitente = ""
        remitenteombre = ""
        departamento = ""
        ' If usuarioID matches no user with a department, miremail stays empty, and the
        ' MailAddress constructor below throws on an empty sender.
        If registro.Read Then
            miremail = registro(0)
            nombre = registro(1)
            departamento = registro(2)
        End If
        registro.Close()


        Dim lst As New List(Of String())
        Dim cmdd55 As New SqlCommand("SELECT correo, nombre_usuario FROM Usuarios where idTipoUsuario='3' ", conexion)
        Dim readd55 As SqlDataReader = cmdd55.ExecuteReader
        While readd55.Read
            Dim proves(1) As String
            proves(0) = readd55.GetString(0)
            proves(1) = readd55.GetString(1)
            lst.Add(proves)
        End While
        readd55.Close()

        Dim emailsender As New SmtpClient
        Dim message As New MailMessage

        With emailsender
            .Port = 25
            .Host = "mail.empresa.example"
            .Credentials = New NetworkCredential("requisiciones@empresa.example", ConfigurationManager.AppSettings("requisiciones@empresa.example"))
            .EnableSsl = True
        End With

        Dim material As String = ""
        Dim cmd11 As New SqlCommand("select cantidad, producto, motivo from requisicion_detalle where id_requi=@idRequi", conexion)
        cmd11.Parameters.AddWithValue("@idRequi", idRequi)
        Dim reader11 As SqlDataReader = cmd11.ExecuteReader
        While reader11.Read
            Dim cmdmateriales As New SqlCommand("Select prod_nombre from productos where id_producto=@idProducto", conexion)
            cmdmateriales.Parameters.AddWithValue("@idProducto", reader11(1))
            Dim regmateriales As SqlDataReader = cmdmateriales.ExecuteReader
            regmateriales.Read()
            ' The HasRows test gives an empty name for a product id with no productos row.
            ' Example: quantity 2, product Cable and reason Taller produce the bullet 2 Cable,
            ' para / motivo: Taller.
            material = material & "<b> <font color= ""#FDA856""> ●  " & reader11(0) & " " & WebUtility.HtmlEncode(If(regmateriales.HasRows, regmateriales(0), "").ToString()) & " <font color= ""#666666"">" & ", para / motivo: " & "</b>" & WebUtility.HtmlEncode(reader11(2).ToString()) & "</font>" & "<br>"
        End While
        reader11.Close()

        message.From = New MailAddress(miremail)
        ' Every buyer address goes into the To list of a single message, so all buyers receive one
        ' mail and see each other's addresses.
        For Each datos In lst
            Dim correo As String
            correo = datos(0)
            If correo Is Nothing Then
                correo = ""
            End If
            If correo Is Nothing Then
                correo = ""
            End If
            destino = correo
            message.To.Add(destino)
        Next

        message.Subject = "Se ha Autorizado una requisición con Folio: #" & idRequi
        message.Body = "<h1>  <font color= ""#FDA856""> Saludos""</font> </h1>" & "<h3> <font color= ""#1C658C""> " & "Se ha <font color= ""#357C3C""> emitido </font> una requisición de materiales, con los siguientes datos: " & "</h3>" & "<font color= ""#666666""> <b>  " & "Folio: " & "</b>" & idRequi & "</font>" &
       "<br>" & "<font color= ""#666666""> <b>  " & "Solicita: " & "</b>" & WebUtility.HtmlEncode(nombre) & "</font>" & "<br>" & "<font color= ""#666666""> <b> " & "Departamento: " & "</b>" & WebUtility.HtmlEncode(departamento) & "</font>" &
       " <br> " & "<br>" & "<h3>" & "<b> " & "Lista de productos que han sido solicitados" & "</b>" & "</h3>" & material & "<br>" & " <font color= ""#1C658C""> " & "Es necesario completar la requisición, favor de revisar en el software de <b> " & "REQUISICIONES" & " </b>"

        message.IsBodyHtml = True
        message.Priority = MailPriority.Normal

        Try
            emailsender.Send(message)

            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)

        Catch ex As System.Exception
            MsgBox("Fin del catch")
        End Try
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs)
        Dim nombre, destino, miremail, remitente, remitenteombre, departamento As String

        Dim comando_firma As New SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios inner join departamento on usuarios.id_departamento=departamento.id_departamento where id_usuario=@usuarioID ", conexion)
        comando_firma.Parameters.AddWithValue("@usuarioID", usuarioID)
        Dim registro As SqlDataReader
        registro = comando_firma.ExecuteReader
        nombre = ""
        destino = ""
        miremail = ""
        remitente = ""
        remitenteombre = ""
        departamento = ""
        If registro.Read Then
            miremail = registro(0)
            nombre = registro(1)
            departamento = registro(2)
        End If
        registro.Close()


        Dim lst As New List(Of String())
        Dim cmdd55 As New SqlCommand("SELECT correo, nombre_usuario FROM Usuarios where idTipoUsuario='3' ", conexion)
        Dim readd55 As SqlDataReader = cmdd55.ExecuteReader
        While readd55.Read
            Dim proves(1) As String
            proves(0) = readd55.GetString(0)
            proves(1) = readd55.GetString(1)
            lst.Add(proves)
        End While
        readd55.Close()

        Dim emailsender As New SmtpClient

        For Each datos In lst
            Dim correo As String
            correo = datos(0)
            If correo Is Nothing Then
                correo = ""
            End If
            If correo Is Nothing Then
                correo = ""
            End If
            destino = correo
        Next

        Try
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
        Catch ex As System.Exception
            MsgBox("Fin del catch")
        End Try
    End Sub
    ''' <summary>
    ''' A WithEvents field: each assignment moves the TextChanged handler onto the newly assigned
    ''' editing control.
    ''' </summary>
    Private WithEvents editingTextBox As TextBox

    ''' <summary>
    ''' Every dgv_Detalle column is a text box column, so the editing control is a
    ''' DataGridViewTextBoxEditingControl. That class derives from TextBox, which is why the
    ''' DirectCast succeeds.
    ''' </summary>
    Private Sub dgv_Detalle_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Detalle.EditingControlShowing
        editingTextBox = DirectCast(e.Control, TextBox)
    End Sub

    Private Sub dgv_Detalle_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellEndEdit

    End Sub

    Private Sub editingTextBox_TextChanged(sender As Object, e As EventArgs) Handles editingTextBox.TextChanged

    End Sub

    ''' <summary>
    ''' Row index -1 is the header row and is ignored. Process.Start on FilePath plus the stored
    ''' relative path uses shell execution on .NET Framework, so the file opens in the program
    ''' associated with its type.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellDoubleClick
        If e.RowIndex >= 0 Then
            Dim archivoCellValue As Object = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            Dim path = ConfigurationManager.AppSettings("FilePath")
            If Not String.IsNullOrEmpty(archivoCellValue) Then
                Process.Start(path & archivoCellValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A single click previews the attachment in pbPartidaImagen from FilePath plus the stored
    ''' path. StretchImage fits the image to the box without keeping its aspect ratio.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellClick
        If e.RowIndex >= 0 Then
            Dim archivoCellValue As Object = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            Dim path = ConfigurationManager.AppSettings("FilePath")
            pbPartidaImagen.ImageLocation = path & archivoCellValue
            pbPartidaImagen.SizeMode = PictureBoxSizeMode.StretchImage
        End If
    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click

    End Sub
End Class
