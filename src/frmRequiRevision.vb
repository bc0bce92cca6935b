' Shows one requisition, selected by idRequi, for review and lets the reviewer authorize it,
' reject it through an observation form, or abort. On load it sets up the two grids, then fills
' the lines, header, attachments, authorizer and dates through the shared connection conexion.
' Each reader is closed before the next query, except where a second reader is opened inside a
' read loop. CARGAR_REQUISICION stores the requester in usuarioRequi, which autorizar_requisicion
' reads later. Authorizing collects names, builds an HTML summary, moves the requisition and its
' lines to status 3 and records the message through DbManager.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Mail

Public Class frmRequiRevision
#Region "Métodos privados"
    ''' <summary>
    ''' Columns are later shown or hidden by index, so the order of the Add calls is part of the
    ''' layout: ID is index 0, and IDPRODUCTO is index 4.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("IDPRODUCTO", "IDPRODUCTO")
        dgv_Detalle.Columns(0).Visible = False
        dgv_Detalle.Columns(4).Visible = False
    End Sub

    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")
        dgv_Archivos.Columns(0).Visible = False
    End Sub

    ''' <summary>
    ''' Rows.Add fills the first four columns (id, cantidad, product name, motivo) and leaves
    ''' IDPRODUCTO empty. formato_DgvDetalle must run first so the columns exist.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Dim cmd As New SqlCommand("select id_detalle, cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dataR As SqlDataReader = cmd.ExecuteReader
        Do While dataR.Read
            ' This second reader is opened on the same connection while dataR is still open, which
            ' SqlClient allows only when Multiple Active Result Sets is enabled on the connection.
            Dim CMD2 As New SqlCommand("Select prod_nombre from productos P LEFT JOIN Unidades U ON U.id_unidad = P.id_unidad where id_producto=@idProducto", conexion)
            CMD2.Parameters.AddWithValue("@idProducto", dataR(2))
            Dim dataR2 As SqlDataReader = CMD2.ExecuteReader
            ' The producto column holds a product id. If no product matches, Read returns False
            ' and the name is left blank.
            dataR2.Read()
            dgv_Detalle.Rows.Add(dataR(0), dataR(1), If(dataR2.HasRows, dataR2(0), DBNull.Value), dataR(3))
            dataR2.Close()
        Loop
        dataR.Close()
    End Sub

    ''' <summary>
    ''' Sets the three date labels to "-" before cargar_fechas runs, so a date stored as NULL keeps
    ''' the placeholder instead of the text left from the designer.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()
        lblFechaSolic.Text = "-"
        lblFechaRevi.Text = "-"
        lblFechaAutoriza.Text = "-"
        Dim comando As New SqlCommand("select observacion_solicita, id_usuario, observacion_autoriza, monto_aprobado FROM REQUISICION WHERE ID_REQUI=@idRequi ", conexion)
        comando.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dataR As SqlDataReader = comando.ExecuteReader
        ' Read is not checked, so the requisition row must exist; otherwise indexing dataR throws.
        dataR.Read()
        txtObservacionesS.Text = dataR(0).ToString()
        ' usuarioRequi is a shared field; the next query and the requester lookup in
        ' autorizar_requisicion both depend on it.
        usuarioRequi = dataR(1)
        lblMontoEstimado.Text = dataR(3).ToString()
        dataR.Close()

        Dim cmd As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@usuarioRequi ", conexion)
        cmd.Parameters.AddWithValue("@usuarioRequi", usuarioRequi)
        Dim dataR2 As SqlDataReader = cmd.ExecuteReader
        If dataR2.Read() Then
        lblDepartamento.Text = dataR2(0)
        ' The image path is the FilePath setting with the stored file name appended and no
        ' separator added, so FilePath must end with one. For example, a setting ending in a
        ' backslash plus "f.png" gives that folder's f.png. A NULL or blank signature leaves the
        ' picture unset.
        If Not dataR2.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(dataR2(1)) Then pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & dataR2(1).ToString()
        txtSolicitante.Text = dataR2(2)
        lblSolicita.Text = dataR2(2)
        End If
        dataR2.Close()
    End Sub

    ''' <summary>
    ''' Runs only after Button2 is confirmed. It reads names for the summary, builds the HTML body,
    ''' then runs three UPDATEs and finally records the message. A failure in any query before the
    ''' UPDATEs leaves the requisition unchanged.
    ''' </summary>
    Private Sub autorizar_requisicion()
        'Se establecen los valores que se verán reflejados en el correo
        Dim nombreAutoriza = String.Empty
        Dim nombreValida = String.Empty
        Dim supervisorEmail = String.Empty
        Dim supervisorName = String.Empty
        Dim supervisorDep = String.Empty
        Dim unidadNegocio = String.Empty
        Dim userName = String.Empty
        Dim fechaAutorizacion = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
        '
        'Se obtiene el ID del solicitante de la requisición y el ID de la unidad de negocio
        Dim idUsuarioRequi = 0
        Dim unidadNegocioID = 0

        Using cmd As New SqlClient.SqlCommand("SELECT id_usuario, id_unidadNegocio FROM requisicion WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)

            Using reader = cmd.ExecuteReader()
                If reader.Read Then
                    ' The strings are converted back to Integer on assignment, so both columns
                    ' must be non-NULL. The empty string produced by a NULL would not convert.
                    idUsuarioRequi = reader("id_usuario").ToString
                    unidadNegocioID = reader("id_unidadNegocio").ToString
                End If
            End Using
        End Using
        '
        'Se obtiene el nombre del usuario que solicita la requisición
        Using cmd As New SqlClient.SqlCommand("SELECT nombre_completo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            cmd.Parameters.AddWithValue("@usuarioRequi", usuarioRequi)

            Using reader = cmd.ExecuteReader()
                If reader.Read Then
                    userName = reader("nombre_completo").ToString
                End If
            End Using
        End Using
        '
        'Se obtiene la unidad de negocio de la requisición
        Using cmd As New SqlClient.SqlCommand("SELECT nombre_unidadNegocio FROM UnidadNegocio WHERE id_unidadNegocio = @id_unidadNegocio", conexion)
            cmd.Parameters.AddWithValue("@id_unidadNegocio", unidadNegocioID)

            Using reader = cmd.ExecuteReader()
                If reader.Read Then
                    unidadNegocio = reader("nombre_unidadNegocio").ToString
                End If
            End Using
        End Using
        '
        'Se obtiene la información del usuario que autoriza
        Using cmd As New SqlClient.SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios INNER JOIN departamento ON usuarios.id_departamento = departamento.id_departamento WHERE id_usuario = @usuarioID", conexion)
            cmd.Parameters.AddWithValue("@usuarioID", usuarioID)

            Using reader = cmd.ExecuteReader()
                If reader.Read Then
                    supervisorEmail = reader("correo").ToString
                    nombreAutoriza = reader("nombre_completo").ToString
                    supervisorDep = reader("nombre_departamento").ToString
                End If
            End Using
        End Using
        '
        'Se obtiene el nombre del usuario al cual se le autorizó la requisición
        Using cmd As New SqlClient.SqlCommand("SELECT nombre_completo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            cmd.Parameters.AddWithValue("@usuarioRequi", idUsuarioRequi)

            Using reader = cmd.ExecuteReader()
                If reader.Read Then
                    userName = reader("nombre_completo").ToString
                End If
            End Using
        End Using
        '
        'Se obtienen los correos y nombres de los usuarios de tipo 3
        Dim recipientList As New List(Of String())
        Using cmd As New SqlClient.SqlCommand("SELECT correo, nombre_usuario FROM Usuarios WHERE idTipoUsuario = 3", conexion)
            Using reader = cmd.ExecuteReader()
                While reader.Read
                    recipientList.Add(New String() {reader("correo").ToString, reader("nombre_usuario").ToString})
                End While
            End Using
        End Using
        '
        'Configuración del servidor de correo
        Dim SmtpServer As New SmtpClient("mail.empresa.example")
        ' Port 587 with EnableSsl uses STARTTLS, and Timeout is in milliseconds, so 10000 is 10
        ' seconds. The password is read from the AppSettings entry keyed by the sender address.
        SmtpServer.Port = 587
        SmtpServer.Credentials = New NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example"))
        SmtpServer.EnableSsl = True
        SmtpServer.Timeout = 10000
        '
        'Se genera el HTML de la tabla que contiene la lista de productos que se solicitaron para el envío del correo
        Dim html As String = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
                             "<tr style='background-color: #eee;'>" &
                             "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
                             "<th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th>" &
                             "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" &
                             "</tr>"

        Using cmd As New SqlClient.SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)

            Using reader = cmd.ExecuteReader()
                While reader.Read
                    ' The direct casts from the reader require cantidad and producto to be
                    ' non-NULL. A NULL would throw here and stop building the table.
                    Dim cantidad As Integer = reader("cantidad")
                    Dim productoId As Integer = reader("producto")
                    ' A NULL motivo is read as an empty string.
                    Dim motivo As String = reader("motivo").ToString

                    ' This nested reader again needs Multiple Active Result Sets, because reader
                    ' is still open. A product id with no row in productos adds no table row, so
                    ' the email can list fewer lines than the grid.
                    Using productCmd As New SqlClient.SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos LEFT JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)
                        productCmd.Parameters.AddWithValue("@idProducto", productoId)

                        Using productReader = productCmd.ExecuteReader()
                            ' The LEFT JOIN to unidades keeps any product without a unit in the
                            ' email table, as the grid query does.
                            If productReader.Read Then
                                Dim producto = productReader("prod_nombre").ToString
                                Dim unidad = productReader("UNIDAD_TIPO").ToString
                                Dim descripcion = If(IsDBNull(productReader("prod_descripcion")), "NA", productReader("prod_descripcion").ToString)

                                ' Text values are HTML-encoded so characters such as & or < don't
                                ' break the markup, while cantidad is an Integer and goes in as
                                ' is. For example, 4 of "Tornillo" in unit "PZA" becomes cells
                                ' "4", "Tornillo (PZA)" and the motivo.
                                html &= "<tr style='border: 1px solid #ccc;'>" +
                                           $"<td style='border: 1px solid #ccc; padding: 5px;'>{cantidad}</td>" +
                                           $"<td style='border: 1px solid #ccc; padding: 5px;'>{WebUtility.HtmlEncode(producto)} ({WebUtility.HtmlEncode(unidad)})</td>" +
                                           $"<td style='border: 1px solid #ccc; padding: 5px;'>{WebUtility.HtmlEncode(motivo)}</td>" +
                                        "</tr>"
                            End If
                        End Using
                    End Using
                End While
            End Using
        End Using

        ' The table is closed only after the loop, so a requisition with no lines still produces a
        ' valid table with just the header row.
        html &= "</table>"
        '
        'Se crea el correo con los destinatarios
        Dim mail = New Net.Mail.MailMessage()
        mail.From = New Net.Mail.MailAddress("notificaciones@empresa.example")
        mail.Subject = $"Se ha autorizado una requisición con Folio: #{idRequi}"
        ' userName holds the value from the last lookup that found a row, so here it is the name
        ' for the id_usuario stored on the requisition.
        mail.Body = "<h1><font color=""#FDA856"">Saludos</font></h1>" +
            "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">emitido</font> una requisición de materiales, con los siguientes datos:</h3>" +
            $"<font color=""#666666""><b>Unidad de Negocio:</b> {WebUtility.HtmlEncode(unidadNegocio)}</font><br>" +
            $"<font color=""#666666""><b>Folio:</b> {idRequi}</font><br>" +
            $"<font color=""#666666""><b>Solicita:</b> {WebUtility.HtmlEncode(userName)}</font><br>" +
            $"<font color=""#666666""><b>Autoriza:</b> {WebUtility.HtmlEncode(nombreAutoriza)}</font><br>" +
            $"<font color=""#666666""><b>Segmento de Negocio:</b> {WebUtility.HtmlEncode(supervisorDep)}</font><br><br>" +
            $"<h3><b>Lista de productos que han sido solicitados:</b></h3>{html}" +
            "<br><font color=""#1C658C"">Es necesario completar la requisición, favor de revisar en el software de <b>REQUISICIONES</b></font>"
        mail.IsBodyHtml = True
        mail.Priority = MailPriority.Normal
        '
        'Se optiene el email de la persona que validó (compras)
        Dim buyerMail As String = ConfigurationManager.AppSettings("EmailShopping")
        mail.To.Add(buyerMail)
        '
        'Se actualiza el status de la requisición
        Using cmd As New SqlClient.SqlCommand("UPDATE REQUISICION SET OBSERVACION_AUTORIZA='NA', status_requi=3, check_autoriza='1', check_valida='0' WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            cmd.ExecuteNonQuery()
        End Using
        '
        'Se actualisan las fechas de autorización y revisión
        Using cmd As New SqlClient.SqlCommand("UPDATE fechas_requisicion SET fecha_autorizacion=@fechaAutorizacion, fecha_revision=@fechaAutorizacion WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.AddWithValue("@fechaAutorizacion", fechaAutorizacion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            cmd.ExecuteNonQuery()
        End Using
        '
        'Se actualisa el status de las partidas de la requisición
        Using cmd As New SqlClient.SqlCommand("UPDATE requisicion_detalle SET status_partida=3 WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            cmd.ExecuteNonQuery()
        End Using

        ' The message is stored through DbManager with the state "Attempt". If that call throws,
        ' the error is shown and the same insert is tried once more, and an exception there is not
        ' caught.
        Try
            Dim db As New DbManager()
            db.InsertEmailFailed(buyerMail, $"Se ha autorizado una requisición con Folio: #{idRequi}", mail.Body, "Attempt")
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
        Catch ex As Exception
            MessageBox.Show("No se pudo registrar el correo: " & ex.Message, "Correo no enviado", MessageBoxButtons.OK)
            Dim db As New DbManager()
            db.InsertEmailFailed(buyerMail, $"Se ha autorizado una requisición con Folio: #{idRequi}", mail.Body, "Attempt")
        End Try
    End Sub

    ''' <summary>
    ''' The grid takes the first three columns of archivos by position, so its column order must
    ''' stay ID, name, path to match formato_DgvArchivos.
    ''' </summary>
    Private Sub cargar_dgvArchivos()
        Dim cmd As New SqlCommand("select * from archivos where id_requi=@idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dataR As SqlDataReader = cmd.ExecuteReader
        Do While dataR.Read
            dgv_Archivos.Rows.Add(dataR(0), dataR(1), dataR(2))
        Loop
        dataR.Close()
    End Sub

    ''' <summary>
    ''' Only nombre_completo is used, although FIRMA_USUARIO is also selected. With no authorizer
    ''' joined, Read returns False and reading the column throws; the catch shows that message
    ''' instead of stopping the load.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Try
            Dim comando As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            comando.Parameters.AddWithValue("@idRequi", idRequi)
            Using dataR As SqlDataReader = comando.ExecuteReader()
            dataR.Read()
            txtAutoriza.Text = dataR(1)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each date is formatted only when present. A NULL leaves the "-" placeholder, set earlier for
    ''' three of the labels; lblFechaCompras keeps its designer text.
    ''' </summary>
    Private Sub cargar_fechas()
        Dim comando As New SqlCommand("select fecha_emision, fecha_revision, fecha_autorizacion, fecha_validacion FROM fechas_requisicion WHERE ID_REQUI=@idRequi ", conexion)
        comando.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dataR As SqlDataReader = comando.ExecuteReader
        dataR.Read()

        If Not dataR(0) Is DBNull.Value Then lblFechaSolic.Text = Format(dataR(0), "dd/MM/yyyy HH:mm:ss")
        If Not dataR(1) Is DBNull.Value Then lblFechaRevi.Text = Format(dataR(1), "dd/MM/yyyy HH:mm:ss")
        If Not dataR(2) Is DBNull.Value Then lblFechaAutoriza.Text = Format(dataR(2), "dd/MM/yyyy HH:mm:ss")
        If Not dataR(3) Is DBNull.Value Then lblFechaCompras.Text = Format(dataR(3), "dd/MM/yyyy HH:mm:ss")
        dataR.Close()
    End Sub
#End Region

#Region "Eventos"
    ''' <summary>
    ''' Both grids are formatted before they are filled, because Rows.Add needs existing columns.
    ''' CARGAR_REQUISICION runs before cargar_fechas so the placeholders are set first.
    ''' </summary>
    Private Sub frmRequiRevision_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblFolio.Text = idRequi
        formato_DgvDetalle()
        formato_DgvArchivos()
        cargar_dgvDetalle()
        CARGAR_REQUISICION()
        cargar_dgvArchivos()
        obtener_FirmaAutorizante()
        cargar_fechas()
    End Sub

    Private Sub dgv_Detalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    ''' <summary>
    ''' The requisition is authorized only after OK in the confirmation box. The form then closes
    ''' with OK so the caller can refresh.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If MsgBox("¿Desea autorizar requisición?", MsgBoxStyle.OkCancel, "Requisiciones") = MsgBoxResult.Ok Then
            autorizar_requisicion()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If


    End Sub

    ''' <summary>
    ''' The form closes with OK only if the observation form returns OK; cancelling it leaves this
    ''' form open.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim verObservacion As New frmCapturaObservacion
        Dim verObservacion1 As New frmCapturaObservacion
        If verObservacion1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' On a form shown with ShowDialog, setting DialogResult hides it and returns Abort to the
    ''' caller.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.DialogResult = Windows.Forms.DialogResult.Abort

    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblProveedor.LinkClicked
        If My.Forms.frmConsultaProveedor.ShowDialog = Windows.Forms.DialogResult.OK Then


        End If
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick

        ' RowIndex is -1 for the header row, so header clicks are ignored. The path is taken from
        ' the current row's third cell (Ruta), and Process.Start opens it with the program
        ' associated with its file type.
        If e.RowIndex >= 0 AndAlso dgv_Archivos.RowCount <> 0 Then
            Process.Start(dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(2).Value)
        End If
    End Sub
#End Region
End Class
