' Shows one requisition, chosen by the shared idRequi, for review and lets the reviewer authorize
' it, return it with an observation or abort. On Load the two grids get their columns first, and
' then five loaders fill the detail lines, header, attached files, authorizer name and dates, all
' on the shared connection conexion. CARGAR_REQUISICION stores the requester in usuarioRequi,
' which autorizar_requisicion later reads. Authorizing gathers names and product rows and builds
' an HTML summary. It then commits the status change in one transaction and hands the summary to
' DbManager.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Net.Mail
Public Class frmRequiRevision
    ''' <summary>
    ''' Columns ID (0) and IDPRODUCTO (4) are hidden, so code reading rows must use those indices.
    ''' Clearing first lets the method run again without duplicating columns.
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
    ''' <summary>
    ''' The column order matches the first three fields read in cargar_dgvArchivos; index 2, the
    ''' path, is what the double-click handler opens.
    ''' </summary>
    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")
        dgv_Archivos.Columns(0).Visible = False
    End Sub

    ''' <summary>
    ''' Adds one grid row per requisition line, showing the product's name in place of the product
    ''' id held in the producto column.
    ''' </summary>
    Private Sub cargar_dgvDetalle()

        Dim cmd As New SqlCommand("select id_detalle, cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim leer As SqlDataReader = cmd.ExecuteReader

        While leer.Read()

            ' This reader opens while leer is still open on the same connection, which SqlClient
            ' allows only when the connection enables multiple active result sets.
            Dim cmd2 As New SqlCommand("Select prod_nombre from productos P LEFT JOIN Unidades U ON U.id_unidad = P.id_unidad where id_producto=@idProducto", conexion)
            cmd2.Parameters.AddWithValue("@idProducto", leer(2))
            Dim leer2 As SqlDataReader
            leer2 = cmd2.ExecuteReader
            ' If no product matches, the name is left blank.
            leer2.Read()

            ' Only four values are given, so the hidden IDPRODUCTO column stays empty. A product
            ' with no match shows as a blank cell through DBNull.Value.
            dgv_Detalle.Rows.Add(leer(0), leer(1), If(leer2.HasRows, leer2(0), DBNull.Value), leer(3))
            leer2.Close()

        End While

        leer.Close()
    End Sub

    ''' <summary>
    ''' Resets the three date labels to "-" so that cargar_fechas, which runs later in Load,
    ''' overwrites only those whose date is not NULL.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()
        lblFechaSolic.Text = "-"
        lblFechaRevi.Text = "-"
        lblFechaAutoriza.Text = "-"

        ' Only one row is expected per id_requi. A NULL observacion_solicita or monto_aprobado
        ' is shown as empty text.
        Dim cmd1 As New SqlCommand("select observacion_solicita, id_usuario, observacion_autoriza, monto_aprobado FROM REQUISICION WHERE ID_REQUI=@idRequi ", conexion)
        cmd1.Parameters.AddWithValue("@idRequi", idRequi)
        Dim leer1 As SqlDataReader = cmd1.ExecuteReader

        ' The result of Read is not checked; with no row, reading leer1(0) throws.
        leer1.Read()
        txtObservacionesS.Text = leer1(0).ToString()
        ' usuarioRequi is shared with autorizar_requisicion, which looks up the requester's name
        ' by it.
        usuarioRequi = leer1(1)
        lblMontoEstimado.Text = leer1(3).ToString()

        leer1.Close()

        Dim cmd As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@usuarioRequi ", conexion)
        cmd.Parameters.AddWithValue("@usuarioRequi", usuarioRequi)
        Dim leer As SqlDataReader = cmd.ExecuteReader

        ' If the requester has no matching user and department row, the department, signature and
        ' name controls keep their previous content.
        If leer.Read() Then
        lblDepartamento.Text = leer(0)

        If Not leer.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(leer(1)) Then
            ' The setting and the file name are joined as plain text, so FilePath must end with a
            ' path separator for the image to load.
            pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & leer(1).ToString()
        End If


        txtSolicitante.Text = leer(2)
        lblSolicita.Text = leer(2)
        End If

        leer.Close()



    End Sub

    ''' <summary>
    ''' Every read runs before the transaction begins, so none of them is part of it.
    ''' </summary>
    Private Sub autorizar_requisicion()
        Dim nomClass As String = String.Empty
        Dim nomAutor As String = String.Empty
        Dim emailClass As String = String.Empty
        Dim emailAutor As String = String.Empty
        Dim emailValida As String = String.Empty
        Dim nomValida As String = String.Empty
        Dim sAmbiente As String = String.Empty
        Dim sDepartamento As String = String.Empty
        Dim fechaAutoriza As String = Date.Now.ToString("dd/MM/yyyy HH:mm:ss")

        Dim id_usuarioRequi As Integer = 0
        Dim id_unidadNegocio As Integer = 0
        Using updateFechasRequi As New SqlCommand("SELECT id_usuario, id_unidadNegocio FROM requisicion WHERE id_requi = @idRequi", conexion)
            updateFechasRequi.Parameters.AddWithValue("@idRequi", idRequi)
            Using reader As SqlDataReader = updateFechasRequi.ExecuteReader()
                If reader.Read() Then
                    ' The text is converted back to Integer implicitly, e.g. "17" becomes 17. A
                    ' NULL column reads as empty text, and that conversion throws.
                    id_usuarioRequi = reader("id_usuario").ToString()
                    id_unidadNegocio = reader("id_unidadNegocio").ToString()
                End If
            End Using
        End Using

        Using updateFechasRequi As New SqlCommand("SELECT nombre_completo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            updateFechasRequi.Parameters.AddWithValue("@usuarioRequi", usuarioRequi)
            Using reader As SqlDataReader = updateFechasRequi.ExecuteReader()
                If reader.Read() Then
                    nomClass = reader("nombre_completo").ToString()
                End If
            End Using
        End Using

        Using updateFechasRequi As New SqlCommand("SELECT nombre_unidadNegocio FROM UnidadNegocio WHERE id_unidadNegocio = @id_unidadNegocio", conexion)
            updateFechasRequi.Parameters.AddWithValue("@id_unidadNegocio", id_unidadNegocio)
            Using reader As SqlDataReader = updateFechasRequi.ExecuteReader()
                If reader.Read() Then
                    sAmbiente = reader("nombre_unidadNegocio").ToString()
                End If
            End Using
        End Using

        Using updateFechasRequi As New SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios INNER JOIN departamento ON usuarios.id_departamento = departamento.id_departamento WHERE id_usuario = @usuarioID", conexion)
            ' usuarioID is the user now authorizing; their email, name and department fill the
            ' Autoriza and Segmento lines.
            updateFechasRequi.Parameters.AddWithValue("@usuarioID", usuarioID)
            Using reader As SqlDataReader = updateFechasRequi.ExecuteReader()
                If reader.Read() Then
                    emailAutor = reader("correo").ToString()
                    nomAutor = reader("nombre_completo").ToString()
                    sDepartamento = reader("nombre_departamento").ToString()

                End If
            End Using
        End Using

        ' Looks up the name again by the id stored on the requisition itself. When a row is found,
        ' it replaces the name found by usuarioRequi above.
        Using updateFechasRequi As New SqlCommand("SELECT nombre_completo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            updateFechasRequi.Parameters.AddWithValue("@usuarioRequi", id_usuarioRequi)
            Using reader As SqlDataReader = updateFechasRequi.ExecuteReader()
                If reader.Read() Then
                    nomClass = reader("nombre_completo").ToString()
                End If
            End Using
        End Using

        ' Each entry is a two-element array: the email, then the username of a user whose
        ' idTipoUsuario is 3.
        Dim correosDestino As New List(Of String())
        Using updateFechasRequi As New SqlCommand("SELECT correo, nombre_usuario FROM Usuarios WHERE idTipoUsuario = 3", conexion)

            Using reader As SqlDataReader = updateFechasRequi.ExecuteReader()
                While reader.Read()
                    Dim id As String = reader("correo").ToString()
                    Dim nombre As String = reader("nombre_usuario").ToString()

                    correosDestino.Add({id, nombre})
                End While
            End Using
        End Using

        Dim smtp As New SmtpClient("mail.notificaciones.example")
        smtp.Port = 587
        ' The password is read from AppSettings under a key equal to the account name.
        smtp.Credentials = New Net.NetworkCredential("notificaciones@notificaciones.example", ConfigurationManager.AppSettings("notificaciones@notificaciones.example"))
        smtp.EnableSsl = True
        smtp.Timeout = 10000

        Dim sCuerpoDetalle As String = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'><tr style='background-color: #eee;'><th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th><th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th><th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th></tr>"
        Using updateFechasRequi As New SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            updateFechasRequi.Parameters.AddWithValue("@idRequi", idRequi)

            Using reader As SqlDataReader = updateFechasRequi.ExecuteReader()
                While reader.Read()
                    ' CInt throws on a NULL quantity or product id. That stops authorization
                    ' before anything is written.
                    Dim cantidad As Integer = CInt(reader("cantidad"))
                    ' producto holds a product id, not text; the name and unit come from productos
                    ' below.
                    Dim idProd As Integer = CInt(reader("producto"))
                    ' A NULL motivo is read as an empty string.
                    Dim motivo As String = reader("motivo").ToString()

                    Dim nomProd As String = ""
                    Dim tipoProd As String = ""
                    Dim descProd As String = ""

                    Using productCommand As New SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos LEFT JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)
                        productCommand.Parameters.AddWithValue("@idProducto", idProd)
                        ' Nested inside reader on the same connection, so like the grid loader it
                        ' needs multiple active result sets.
                        Using productReader As SqlDataReader = productCommand.ExecuteReader()
                            ' Products with no matching unit row stay in the mail table, because
                            ' this uses a LEFT JOIN as the grid does.
                            If productReader.Read() Then

                                nomProd = productReader("prod_nombre").ToString()
                                tipoProd = productReader("UNIDAD_TIPO").ToString()
                                ' A NULL description becomes "NA".
                                descProd = If(IsDBNull(productReader("prod_descripcion")), "NA", productReader("prod_descripcion").ToString())

                                ' Each database text is HTML-encoded. For example, cantidad 4,
                                ' nomProd "Tornillo" and tipoProd "PZA" give the cells "4" and
                                ' "Tornillo (PZA)".
                                sCuerpoDetalle += "<tr style='border: 1px solid #ccc;'>" &
                                                  String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0}</td>", cantidad) &
                                                  String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0} ({1})</td>", System.Net.WebUtility.HtmlEncode(nomProd), System.Net.WebUtility.HtmlEncode(tipoProd)) &
                                                  String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0}</td>", System.Net.WebUtility.HtmlEncode(motivo)) &
                                                  "</tr>"

                            End If
                        End Using
                    End Using
                End While
            End Using
        End Using
        ' Closes the table opened in the header string; with no detail rows the mail still carries
        ' a table holding only its header.
        sCuerpoDetalle &= "</table>"
        Dim emailRequi As New MailMessage()
        emailRequi.From = New MailAddress("notificaciones@notificaciones.example")
        emailRequi.Subject = $"Se ha autorizado una requisición con Folio: #{idRequi}"
        emailRequi.Body = "<h1><font color=""#FDA856"">Saludos</font></h1><h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">emitido</font> una requisición de materiales, con los siguientes datos:</h3>" &
                     $"<font color=""#666666""><b>Unidad de Negocio:</b> {System.Net.WebUtility.HtmlEncode(sAmbiente)}</font><br>" &
                     $"<font color=""#666666""><b>Folio:</b> {idRequi}</font><br>" &
                     $"<font color=""#666666""><b>Solicita:</b> {System.Net.WebUtility.HtmlEncode(nomClass)}</font><br>" &
                     $"<font color=""#666666""><b>Autoriza:</b> {System.Net.WebUtility.HtmlEncode(nomAutor)}</font><br>" &
                     $"<font color=""#666666""><b>Segmento de Negocio:</b> {System.Net.WebUtility.HtmlEncode(sDepartamento)}</font><br><br>" &
                     $"<h3><b>Lista de productos que han sido solicitados:</b></h3>{sCuerpoDetalle}" &
                     "<br><font color=""#1C658C"">Es necesario completar la requisición, favor de revisar en el software de <b>REQUISICIONES</b></font>"

        emailRequi.IsBodyHtml = True
        emailRequi.Priority = MailPriority.Normal

        ' The only recipient is the EmailShopping setting. MailAddressCollection.Add throws if it
        ' is missing or empty, and that happens before the transaction, so nothing is written.
        Dim correoCompras As String = ConfigurationManager.AppSettings("EmailShopping")
        emailRequi.To.Add(correoCompras)

        ' Status 3 is written to the header and to every detail line in one transaction, after the
        ' mail has been built, so the three updates apply together or not at all.
        Dim tranRequi As SqlTransaction = conexion.BeginTransaction()
        ' Any failing update rolls back all three and is rethrown, so Button2_Click never reaches
        ' its Close call.
        Try
            Using updateRequi As New SqlCommand("UPDATE REQUISICION SET OBSERVACION_AUTORIZA='NA', status_requi=3, check_autoriza='1', check_valida='0' WHERE id_requi = @idRequi", conexion, tranRequi)
                updateRequi.Parameters.AddWithValue("@idRequi", idRequi)
                updateRequi.ExecuteNonQuery()
            End Using

            Using updateFechasRequi As New SqlCommand("UPDATE fechas_requisicion SET fecha_autorizacion=@fechaAutorizacion, fecha_revision=@fechaAutorizacion WHERE id_requi = @idRequi", conexion, tranRequi)
                ' The timestamp is sent as text in day/month/year order from the local clock. The
                ' same value is written to both the authorization date and the revision date.
                updateFechasRequi.Parameters.AddWithValue("@fechaAutorizacion", fechaAutoriza)
                updateFechasRequi.Parameters.AddWithValue("@idRequi", idRequi)
                updateFechasRequi.ExecuteNonQuery()
            End Using

            Using updatedDetalle As New SqlCommand("UPDATE requisicion_detalle SET status_partida=3 WHERE id_requi = @idRequi", conexion, tranRequi)
                updatedDetalle.Parameters.AddWithValue("@idRequi", idRequi)
                updatedDetalle.ExecuteNonQuery()
            End Using

            tranRequi.Commit()
        Catch
            tranRequi.Rollback()
            Throw
        End Try

        ' Runs only after the commit, so a failure here cannot undo the authorization.
        ' DbManager.InsertEmailFailed receives the recipient, subject, HTML body and the status
        ' "Attempt".
        Try
            Dim db As New DbManager()
            db.InsertEmailFailed(correoCompras, $"Se ha autorizado una requisición con Folio: #{idRequi}", emailRequi.Body, "Attempt")
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
        Catch ex As Exception
            ' On failure the user sees the error and the same call is made once more outside any
            ' handler, so a second failure escapes to the caller.
            MessageBox.Show("No se pudo registrar el correo: " & ex.Message, "Correo no enviado", MessageBoxButtons.OK)
            Dim db As New DbManager()
            db.InsertEmailFailed(correoCompras, $"Se ha autorizado una requisición con Folio: #{idRequi}", emailRequi.Body, "Attempt")
        End Try


    End Sub

    ''' <summary>
    ''' Uses select *, so the table's first three columns must be id, file name and path, in that
    ''' order.
    ''' </summary>
    Private Sub cargar_dgvArchivos()

        Dim cmd As New SqlCommand("select * from archivos where id_requi=@idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim leer As SqlDataReader = cmd.ExecuteReader

        While leer.Read()
            dgv_Archivos.Rows.Add(leer(0), leer(1), leer(2))
        End While

        leer.Close()

    End Sub

    ''' <summary>
    ''' Only the authorizer's name, the second selected column, is used. With no matching row,
    ''' leer(1) throws, and the message box shows the error instead of stopping Load.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Try
            Dim cmd As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            Using leer As SqlDataReader = cmd.ExecuteReader
                leer.Read()

                txtAutoriza.Text = leer(1)
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Each date label is filled only when its column is not NULL, formatted as day/month/year with
    ''' 24-hour time.
    ''' </summary>
    Private Sub cargar_fechas()

        Dim cmd As New SqlCommand("select fecha_emision, fecha_revision, fecha_autorizacion, fecha_validacion FROM fechas_requisicion WHERE ID_REQUI=@idRequi ", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim leer As SqlDataReader = cmd.ExecuteReader

        ' The Read result is ignored; with no fechas_requisicion row, leer(0) throws, and nothing
        ' here catches it.
        leer.Read()

        If leer(0) IsNot System.DBNull.Value Then
            lblFechaSolic.Text = Format(leer(0), "dd/MM/yyyy HH:mm:ss")
        End If

        If leer(1) IsNot System.DBNull.Value Then
            lblFechaRevi.Text = Format(leer(1), "dd/MM/yyyy HH:mm:ss")
        End If

        If leer(2) IsNot System.DBNull.Value Then
            lblFechaAutoriza.Text = Format(leer(2), "dd/MM/yyyy HH:mm:ss")
        End If
        ' lblFechaCompras is not reset by CARGAR_REQUISICION, so it keeps its current text when
        ' the validation date is NULL.
        If leer(3) IsNot System.DBNull.Value Then
            lblFechaCompras.Text = Format(leer(3), "dd/MM/yyyy HH:mm:ss")
        End If

        leer.Close()

    End Sub

    ''' <summary>
    ''' Needs idRequi set and conexion open before the form loads. Column setup must come before the
    ''' loaders, because Rows.Add needs the columns to exist.
    ''' </summary>
    Private Sub frmRequiRevision_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' idRequi is shown through implicit conversion to text.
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
    ''' Cancel leaves the form untouched. OK authorizes and then closes with DialogResult OK, unless
    ''' autorizar_requisicion throws first.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        If MsgBox("¿Desea autorizar requisición?", MsgBoxStyle.OkCancel, "Requisiciones") = vbOK Then
            autorizar_requisicion()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim auxfrm2 As New frmCapturaObservacion
        Dim frm2 As New frmCapturaObservacion

        ' Only OK from the observation dialog closes this form with OK; any other result leaves it
        ' open.
        If frm2.ShowDialog() = DialogResult.OK Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' On a form shown with ShowDialog, setting DialogResult to a value other than None closes
        ' it.
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort

    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblProveedor.LinkClicked
        ' Shows the default instance of frmConsultaProveedor as a modal dialog.
        If frmConsultaProveedor.ShowDialog = DialogResult.OK Then

        End If


    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick
        ' The guard skips header clicks, where RowIndex is -1. The path is then read from
        ' CurrentRow rather than e.RowIndex.
        If e.RowIndex >= 0 AndAlso dgv_Archivos.RowCount <> 0 Then
            ' Column 2 holds the path stored in archivos, passed to Process.Start as it stands.
            Process.Start(dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(2).Value)
        End If
    End Sub
End Class
