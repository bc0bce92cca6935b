' Builds a material requisition under the folio shown in lblFolio: it adds lines with their
' photos, lists them in dgv_Detalle, deletes lines and their date rows, attaches a PDF, and
' finally saves the requisition and mails a notice. Most commands run on the shared connection
' conexion, and several lookups open a second reader while another reader on that connection is
' still open. Photos and the PDF are uploaded with FTP_Helper to the FTPHost setting plus a
' relative path, and that relative path is what the database stores. Saving writes the header
' update, the line update and the date rows in one transaction on its own connection, and only
' after the commit does it send the mail and close the form with OK.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Configuration
Imports System.Net.Mail
Imports System.Windows

Partial Public Class frmNuevaRequisicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Segment of the first line added: insertar_detalle sets it only while dgv_Detalle has no
    ''' rows, so adding more lines does not change it.
    ''' </summary>
    Private idSegmentoNegocioSelected As Integer

    Friend WithEvents dgv_Detalle As DataGridView
    Friend WithEvents txtCantidad As TextBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents lblFolio As Label
    Friend WithEvents txtObservaciones As TextBox
    Friend WithEvents cmbDescripcionProducto As ComboBox
    Friend WithEvents cbUnidadNegocio As ComboBox
    Friend WithEvents cbPrioridad As ComboBox
    Friend WithEvents cbSegmentoNegocio As ComboBox
    Friend WithEvents txtMotivo As RichTextBox
    Friend WithEvents dgvFilesPartida As DataGridView
    Friend WithEvents dtpEntregaEstimada As DateTimePicker

    ''' <summary>
    ''' Inserts one line from the current inputs, takes its new identity, records one
    ''' Archivos_RequisicionDetalle row per photo in selectedFiles, then uploads the photos. Any
    ''' failure in the insert or the file rows is shown as a message and not thrown.
    ''' </summary>
    Private Sub insertar_detalle()
        If dgv_Detalle.Rows.Count = 0 Then
            ' The grid still being empty marks this as the first line, so its segment becomes the
            ' one kept for the form.
            idSegmentoNegocioSelected = cbSegmentoNegocio.SelectedValue
        End If
        Dim idRequiDetalle As Integer
        Try
            ' SCOPE_IDENTITY returns the id generated by this INSERT in this scope, and
            ' ExecuteScalar hands back that first column as the new line id.
            Using command1 As New SqlCommand("INSERT INTO REQUISICION_DETALLE (cantidad, precio_unitario, importe, producto, motivo, id_requi, terminado_detalle, recibido, id_listaCompra, cantidad_recibida, precio_unitario_almacen, porcentaje, id_segmentoNegocio, status_partida, CantidadOriginal, FechaEntregaSolicitada) VALUES (@cantidad, @precio_unitario, @importe, @producto, @motivo, @id_requi, @terminado_detalle, @recibido, @id_listaCompra, @cantidad_recibida, @precio_unitario_almacen, @porcentaje, @id_segmentoNegocio, @status_partida, @CantidadOriginal, @fechaEntregaSolicitada); SELECT SCOPE_IDENTITY();", conexion)
                ' The quantity text goes to both columns, so a new line always starts with
                ' cantidad equal to CantidadOriginal.
                command1.Parameters.AddWithValue("@cantidad", txtCantidad.Text)
                command1.Parameters.AddWithValue("@CantidadOriginal", txtCantidad.Text)
                ' Prices, amounts, received counts and the percentage all start at zero, and
                ' status_partida starts at 1.
                command1.Parameters.AddWithValue("@precio_unitario", 0)
                command1.Parameters.AddWithValue("@importe", 0)
                command1.Parameters.AddWithValue("@producto", cmbDescripcionProducto.SelectedValue)
                ' The folio label text is the requisition id that the line is attached to.
                command1.Parameters.AddWithValue("@id_requi", lblFolio.Text)
                command1.Parameters.AddWithValue("@terminado_detalle", 0)
                command1.Parameters.AddWithValue("@recibido", 0)
                command1.Parameters.AddWithValue("@id_listaCompra", 0)
                command1.Parameters.AddWithValue("@cantidad_recibida", 0)
                command1.Parameters.AddWithValue("@precio_unitario_almacen", 0)
                command1.Parameters.AddWithValue("@porcentaje", 0)
                command1.Parameters.AddWithValue("@id_segmentoNegocio", cbSegmentoNegocio.SelectedValue)
                command1.Parameters.AddWithValue("@status_partida", 1)

                ' A requested delivery date is stored only for departamentoUsuario 8, or for
                ' tipoUsuario 4 in unidadNegocioUsuario 3. It is sent as a short date string in
                ' the current culture. Every other user gets NULL.
                If departamentoUsuario = 8 Then
                    command1.Parameters.AddWithValue("@fechaEntregaSolicitada", dtpEntregaEstimada.Value.ToShortDateString)
                ElseIf tipoUsuario = 4 And unidadNegocioUsuario = 3 Then
                    command1.Parameters.AddWithValue("@fechaEntregaSolicitada", dtpEntregaEstimada.Value.ToShortDateString)
                Else
                    command1.Parameters.AddWithValue("@fechaEntregaSolicitada", DBNull.Value)
                End If

                ' With isMaterialEmpaque = 1, a motivo of "cajas" is stored as "MATERIAL
                ' EMPAQUE:cajas".
                If isMaterialEmpaque = 1 Then
                    command1.Parameters.AddWithValue("@motivo", "MATERIAL EMPAQUE:" & txtMotivo.Text)
                Else

                    command1.Parameters.AddWithValue("@motivo", txtMotivo.Text)
                End If

                ' The identity arrives as a decimal and is converted to Integer on assignment.
                idRequiDetalle = command1.ExecuteScalar()
            End Using


            'Subir archivos
            Dim insertQuery2 As String = "INSERT INTO Archivos_RequisicionDetalle (id_detalle, nombre_archivo, ruta_archivo) VALUES (@IdDetalle, @NombreArchivo, @RutaArchivo)"
            Dim RutaArchivo2 As String = ""

            ' If the new line id is 57 and the file is "foto.jpg", the row stores
            ' "/Requisiciones/FOTOS PRODUCTOS/57_foto.jpg" as its path.
            For Each file In selectedFiles
                ' The server path prefixes the file name with the line id, so photos of different
                ' lines do not share a path.
                RutaArchivo2 = "/Requisiciones/FOTOS PRODUCTOS/" & $"{idRequiDetalle}_{file.FileName}"
                Using command2 As New SqlCommand(insertQuery2, conexion)
                    command2.Parameters.AddWithValue("@IdDetalle", idRequiDetalle)
                    command2.Parameters.AddWithValue("@NombreArchivo", file.FileName)
                    command2.Parameters.AddWithValue("@RutaArchivo", RutaArchivo2)
                    command2.ExecuteNonQuery()
                End Using
            Next

            ' Uploads run only after every Archivos_RequisicionDetalle row is written. A failed
            ' upload is reported, the loop moves to the next file, and that file's row is removed
            ' from the table.
            For Each file In selectedFiles
                ' This path must build the same string as the one in the insert loop, or the
                ' DELETE in the Catch would match no row.
                RutaArchivo2 = "/Requisiciones/FOTOS PRODUCTOS/" & idRequiDetalle & "_" & file.FileName
                Try
                    Dim ftp As New FTP_Helper
                    ' The upload target is the FTPHost setting followed by the relative path
                    ' stored in the table.
                    ftp.SaveFile(file.FilePath, ConfigurationManager.AppSettings("FTPHost") & RutaArchivo2)
                Catch ex As Exception
                    ' Only the row of the failed file is removed. Rows of files that uploaded, or
                    ' that are still to come, stay in place.
                    Using command3 As New SqlCommand("DELETE FROM Archivos_RequisicionDetalle WHERE id_detalle = @IdDetalle AND ruta_archivo = @RutaArchivo", conexion)
                        command3.Parameters.AddWithValue("@IdDetalle", idRequiDetalle)
                        command3.Parameters.AddWithValue("@RutaArchivo", RutaArchivo2)
                        command3.ExecuteNonQuery()
                    End Using
                    MessageBox.Show("Ocurrió un error al guardar el archivo, favor de intentarlo mas tarde.")
                End Try
            Next
            ' The pending photo list and its grid are emptied, so the next line starts with no
            ' photos attached.
            selectedFiles.Clear()
            dgvFilesPartida.DataSource = Nothing
        Catch ex As Exception
            ' They are emptied on failure as well, so photos picked for a failed line are not
            ' carried over to the next one.
            selectedFiles.Clear()
            dgvFilesPartida.DataSource = Nothing
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one fecha_requisicion row in which both dates are the current time. The row carries
    ''' no requisition or line id.
    ''' </summary>
    Private Sub insertar_fechaRequisicion()
        Try
            ' The time is sent as text in day/month/year 24-hour form, for example "31/01/2024
            ' 14:05:09" as a format example, so the server has to read it in that order.
            Dim fechaEmision = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")

            Dim insertQuery As String = "INSERT INTO fecha_requisicion (fecha_emision, fecha_revision) VALUES (@fecha_emision, @fecha_revision)"

            Using command As New SqlCommand(insertQuery, conexion)
                command.Parameters.AddWithValue("@fecha_emision", fechaEmision)
                command.Parameters.AddWithValue("@fecha_revision", fechaEmision)
                command.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one grid row per line of the folio, looking up each line's segment name and product
    ''' data. Rows are added, not replaced, so the grid must be cleared before a reload or lines
    ''' appear twice.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Try
            Dim segmentoNegocio As String = ""


            Dim selectQueryRequiDetalle As String = "SELECT id_detalle, cantidad, producto, motivo, id_segmentoNegocio FROM requisicion_detalle WHERE id_requi = @id_requi"
            Using command1 As New SqlCommand(selectQueryRequiDetalle, conexion)
                command1.Parameters.AddWithValue("@id_requi", lblFolio.Text)

                ' Both lookups below open readers on conexion while reader1 is still open, which
                ' relies on that connection allowing multiple active result sets.
                Using reader1 As SqlDataReader = command1.ExecuteReader()

                    ' Llenado de DataGridView con los datos obtenidos
                    While reader1.Read() ' Salir si no hay más registros


                        ' Consulta SQL para obtener el nombre del segmento de negocio por su ID
                        Dim selectSegmentoQuery As String = "SELECT segmentoNegocio FROM Segmento_Negocio WHERE id_SegmentoNegocio = @idSegmento"
                        Using command2 As SqlCommand = New SqlCommand(selectSegmentoQuery, conexion)
                            ' The segment id comes from the line itself, not from
                            ' idSegmentoNegocioSelected.
                            command2.Parameters.AddWithValue("@idSegmento", reader1("id_segmentoNegocio"))
                            Using reader2 As SqlDataReader = command2.ExecuteReader()

                                ' Verificar si se encontró un registro de segmento de negocio
                                If reader2.Read() Then
                                    ' Obtener el nombre del segmento de negocio
                                    segmentoNegocio = reader2("segmentoNegocio")
                                End If
                            End Using
                        End Using


                        Dim selectQueryProductos As String = "SELECT prod_nombre, PROD_FOTO, prod_descripcion, U.unidad_tipo FROM productos P LEFT JOIN Unidades U ON U.id_unidad = P.id_unidad  WHERE id_producto = @id_producto"

                        Using command5 As New SqlCommand(selectQueryProductos, conexion)
                            ' The LEFT JOIN keeps products that have no unit, and their unit
                            ' column comes back as NULL.
                            command5.Parameters.AddWithValue("@id_producto", reader1("producto"))

                            Using reader5 As SqlDataReader = command5.ExecuteReader()

                                ' Verificar si se encontró el producto
                                If reader5.Read() Then
                                    ' Column order is ID, quantity, name, description, motivo,
                                    ' photo URL (the FilePath setting plus PROD_FOTO), segment and
                                    ' unit. A line whose product is not found adds no row.
                                    dgv_Detalle.Rows.Add(reader1("id_detalle"), reader1("cantidad"), reader5("prod_nombre"), reader5("prod_descripcion"), reader1("motivo"), ConfigurationManager.AppSettings("FilePath") & reader5("PROD_FOTO"), segmentoNegocio, reader5("unidad_tipo"))

                                End If
                            End Using

                        End Using
                    End While

                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the database line of the selected grid row. The grid row itself is not removed here.
    ''' </summary>
    Private Sub eliminar_detalle()
        Try
            ' CurrentRow is Nothing when no row is selected. That exception, like any database
            ' error here, is shown as a message, and the grid row is not removed.
            Dim index = dgv_Detalle.CurrentRow.Cells("ID").Value
            Dim eliminar_partida As New SqlCommand("DELETE from requisicion_detalle where id_detalle = @IdDetalle", conexion)
            eliminar_partida.Parameters.AddWithValue("@IdDetalle", index)
            ' The DELETE runs through ExecuteReader, and the reader is closed at once so conexion
            ' is free for the next command.
            Dim ExecuteEliminar As SqlDataReader = eliminar_partida.ExecuteReader
            ExecuteEliminar.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the date rows of the selected line from fechas_requisicion, using the same
    ''' selected-row ID as eliminar_detalle.
    ''' </summary>
    Private Sub eliminar_fechas()
        Try
            ' Same handling as eliminar_detalle: a missing selection or failed delete is shown.
            ' The line's dates row is keyed by id_requiDetalle, as guardar writes it.
            Dim index = dgv_Detalle.CurrentRow.Cells("ID").Value
            Dim eliminar_partida As New SqlCommand("DELETE from fechas_requisicion where id_requiDetalle = @IdDetalle", conexion)
            eliminar_partida.Parameters.AddWithValue("@IdDetalle", index)
            Dim ExecuteEliminar As SqlDataReader = eliminar_partida.ExecuteReader
            ExecuteEliminar.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick one PDF, uploads it, and only then records it in Archivos under the
    ''' requisition idRequi.
    ''' </summary>
    Private Sub insertar_Archivo()
        Dim larutilla As String
        Dim ruta_archivo As String = ""
        OpenFileDialog1.Title = "Seleccione archivo PDF"
        ' The filter only narrows what the dialog lists, so the extension is checked again after
        ' the choice.
        OpenFileDialog1.Filter = "Archivo Log (*.PDF)|*.pdf"

        Dim SeleccionarArchivo As DialogResult = OpenFileDialog1.ShowDialog

        If SeleccionarArchivo = Windows.Forms.DialogResult.OK Then
            ' Today's date as ddMMyy, which becomes the first part of the stored file name.
            Dim HoraFecha As String = Strings.Format(Date.Today, "ddMMyy")
            Dim ExtensionArchivo As String = Path.GetExtension(OpenFileDialog1.FileName)

            ' The lower-cased compare accepts ".PDF" as well as ".pdf".
            If ExtensionArchivo.ToLower() = ".pdf" Then
                ' Millisecond is 0 to 999, so the And leaves it unchanged. Two files picked by the
                ' same user for the same requisition on the same day at the same millisecond get
                ' the same name.
                Dim random As Integer = DateTime.Now.Millisecond And Integer.MaxValue

                Dim nombreArchivo As String
                ' For idRequi 12, usuarioID 7 and millisecond 431 the name is
                ' "<ddMMyy>_12_7_431.pdf", stored under "/Requisiciones/".
                nombreArchivo = HoraFecha & "_" & idRequi & "_" & usuarioID & "_" & random & ".pdf"
                larutilla = "/Requisiciones/" & nombreArchivo


                ' Ruta de la carpeta de carga de archivos
                Dim uploadFilesFolder As String = ConfigurationManager.AppSettings("FilePath")


                'FILE TRANSFER PROTOCOL SUBIDA AL SERVIDOR
                Try
                    Dim ftp As New FTP_Helper
                    ftp.SaveFile(OpenFileDialog1.FileName, ConfigurationManager.AppSettings("FTPHost") & larutilla)
                Catch ex As Exception
                    MessageBox.Show("Ocurrio un error al guardar el archivo, favor de intentarlo mas tarde.")
                    ' A failed upload returns before the INSERT, so no Archivos row is written for
                    ' it.
                    Exit Sub
                End Try

                'INSERTAR ARCHIVO EN BASE DE DATOS
                Dim insertarArchivo As New SqlCommand("INSERT INTO Archivos (nombre_archivo, ruta_archivo, id_requi) VALUES (@NombreArchivo, @RutaArchivo, @IdRequi)", conexion)
                insertarArchivo.Parameters.AddWithValue("@NombreArchivo", nombreArchivo)
                insertarArchivo.Parameters.AddWithValue("@RutaArchivo", larutilla)
                insertarArchivo.Parameters.AddWithValue("@IdRequi", idRequi)
                ' Runs only when the upload above succeeded, so the Archivos row points to a stored
                ' file.
                insertarArchivo.ExecuteNonQuery()
                ' Shows the public location of the file, built from the FilePath setting plus the
                ' relative path.
                MsgBox(ConfigurationManager.AppSettings("FilePath") & larutilla)
            Else
                ' The extension check failed, so nothing is uploaded or stored.
                MsgBox("Formato de archivo incorrecto")
            End If
        Else
            ' The dialog was closed without OK.
            MsgBox("No seleccionaste nada")
        End If
    End Sub


    ''' <summary>
    ''' The header, line and date writes run in one transaction. If a step throws, the writes
    ''' already run are rolled back.
    ''' </summary>
    Private Sub guardar_requisicionDirectaCompras()

        ' One timestamp string is used for the header date row and for every line's date row, so
        ' all of them match.
        Dim fecha1 = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
        Dim idAutorizante = Modulo.idAutorizante1(usuarioID)

        ' An empty observation is replaced with "NA" in the textbox itself, so with the packing
        ' flag the stored value becomes "MATERIAL EMPAQUE:NA".
        If txtObservaciones.Text = "" Then
            txtObservaciones.Text = "NA"
        End If

        'ACTUALIZAR REQUISICION
        Dim actualizarRequi As New SqlCommand("UPDATE REQUISICION
        SET UserCordinador = @UsuarioID,
        status_requi=3, 
        IdUserCreated= @UsuarioID,
        observacion_solicita= @Observacion,
        terminado ='1',
        monto_aprobado='0',
        requi_leida='0' ,
        id_autorizante = @IdAutorizante,
        id_proveedor= @IdProveedor,
        llena_full=0,
        calificada_solicita='0',
        calificada_valida='0',
        id_origen= @Folio,
        consecutivo='0', 
        check_autoriza='1', 
        check_valida='0',
        id_almacen='4',
        id_unidadNegocio= @IdUnidadNegocio,
        id_prioridad = @IdPrioridad
        WHERE id_requi = @Folio ", conexion)
        actualizarRequi.Parameters.AddWithValue("@UsuarioID", usuarioID)
        actualizarRequi.Parameters.AddWithValue("@IdAutorizante", idAutorizante)
        actualizarRequi.Parameters.AddWithValue("@IdProveedor", idProveedor)
        ' @Folio sets both id_origen and the WHERE key, so the requisition records itself as its
        ' own origin.
        actualizarRequi.Parameters.AddWithValue("@Folio", lblFolio.Text)
        ' When no business unit is selected, SelectedValue is Nothing and an empty string is sent
        ' in its place.
        actualizarRequi.Parameters.AddWithValue("@IdUnidadNegocio", If(cbUnidadNegocio.SelectedValue, ""))
        actualizarRequi.Parameters.AddWithValue("@IdPrioridad", cbPrioridad.SelectedValue)
        If isMaterialEmpaque = 1 Then
            actualizarRequi.Parameters.AddWithValue("@Observacion", "MATERIAL EMPAQUE:" & txtObservaciones.Text)
        Else
            actualizarRequi.Parameters.AddWithValue("@Observacion", txtObservaciones.Text)

        End If
        ' Its own connection: with MARS, SQL Server refuses a transaction while any reader is still open
        ' on the shared conexion.
        Using conexionGuardar As New SqlConnection(ConfigurationManager.ConnectionStrings("REQUISDb").ConnectionString)
        ' The connection string is read from the REQUISDb entry, and the Using block disposes the
        ' connection after the commit or the rethrow.
        conexionGuardar.Open()
        Dim transaccion As SqlTransaction = conexionGuardar.BeginTransaction()
        Try
        ' Every command here is built on conexion and must be moved to conexionGuardar and given
        ' the transaction before it executes, or it would run outside the transaction.
        actualizarRequi.Connection = conexionGuardar
        actualizarRequi.Transaction = transaccion
        actualizarRequi.ExecuteNonQuery()

        'ACTUALIZAR REQUISICION DETALLE
        Dim actualizarRequiDetalle As New SqlCommand("UPDATE requisicion_detalle 
        SET status_partida=3, 
        terminado_detalle = '1',
        recibido='0' , 
        id_prioridad = @IdPrioridad
        WHERE id_requi = @Folio ", conexion)
        ' This update touches every line of the folio in the database, not only the lines shown in
        ' the grid.
        actualizarRequiDetalle.Parameters.AddWithValue("@IdPrioridad", cbPrioridad.SelectedValue)
        actualizarRequiDetalle.Parameters.AddWithValue("@Folio", lblFolio.Text)
        actualizarRequiDetalle.Connection = conexionGuardar
        actualizarRequiDetalle.Transaction = transaccion
        actualizarRequiDetalle.ExecuteNonQuery()

        'INSERTAR EN FECHA REQUISICION
        Dim InsertarFechaRequi As New SqlCommand("INSERT INTO fechas_requisicion (id_requi, fecha_emision, fecha_revision, fecha_autorizacion ) 
        VALUES (@Folio, @Fecha, @Fecha, @Fecha)", conexion)
        ' This date row is keyed by id_requi. The rows written in the loop below are keyed by
        ' id_requiDetalle instead.
        InsertarFechaRequi.Parameters.AddWithValue("@Folio", lblFolio.Text)
        InsertarFechaRequi.Parameters.AddWithValue("@Fecha", fecha1)
        InsertarFechaRequi.Connection = conexionGuardar
        InsertarFechaRequi.Transaction = transaccion
        InsertarFechaRequi.ExecuteNonQuery()


        ' One date row per grid row, so the grid must hold exactly the saved lines. An ID cell
        ' that cannot be converted throws, and the transaction is rolled back.
        For Each row As DataGridViewRow In dgv_Detalle.Rows
            ' Obtener el valor de la columna "ID" de la fila actual
            Dim idDetalle As Integer = Convert.ToInt32(row.Cells("ID").Value)

            Dim InsertarFechaRequiDetalle As New SqlCommand("INSERT INTO fechas_requisicion (id_requiDetalle, fecha_emision, fecha_revision ) VALUES (@IdDetalle, @Fecha, @Fecha)", conexion)
            InsertarFechaRequiDetalle.Parameters.AddWithValue("@IdDetalle", idDetalle)
            InsertarFechaRequiDetalle.Parameters.AddWithValue("@Fecha", fecha1)
            InsertarFechaRequiDetalle.Connection = conexionGuardar
            InsertarFechaRequiDetalle.Transaction = transaccion
            InsertarFechaRequiDetalle.ExecuteNonQuery()
        Next
        ' The commit is reached only after all the writes above have succeeded.
        transaccion.Commit()
        Catch
            ' After the rollback the exception goes to the caller, so the mail is not sent and
            ' DialogResult is not set.
            transaccion.Rollback()
            Throw
        End Try
        End Using

        ' Runs only after the commit. Mail errors are caught inside that method, so they never
        ' undo the save.
        enviarCorreo_autorizacion()


        isGerencia = False
        ' Setting DialogResult on a form shown with ShowDialog closes it and returns OK to the
        ' caller.
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Collects names for the requisition's creator, its business unit and the current user, builds
    ''' an HTML table of the lines, and sends a single notice to the EmailShopping address.
    ''' </summary>
    Private Sub enviarCorreo_autorizacion()

        Dim autorizoNombre As String = String.Empty
        Dim solicitaNombre As String = String.Empty
        Dim autorizoEmail As String = String.Empty
        Dim autorizoDepartamento As String = String.Empty
        Dim usuarioRequi As String = String.Empty
        Dim usuarioRequiNombre As String = String.Empty
        Dim unidadNegocio As String = String.Empty
        Dim solicitaUnidadNegocio As String = String.Empty

        'FECHA
        Dim fecha1 = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")

        Dim idCreador As Integer = 0
        Dim idNegocio As Integer = 0
        'OBTENER EL ID DEL SOLICITANTE
        Using commandGetIdSolicita As New SqlCommand("SELECT id_usuario, id_unidadNegocio FROM requisicion WHERE id_requi = @idRequi", conexion)
            ' Reads the header as saved, so it reflects what guardar_requisicionDirectaCompras has
            ' just committed.
            commandGetIdSolicita.Parameters.AddWithValue("@idRequi", lblFolio.Text)
            Using readerGetIdSolicita As SqlDataReader = commandGetIdSolicita.ExecuteReader()
                If readerGetIdSolicita.Read() Then
                    ' The values are read as text and converted to Integer on assignment. If the
                    ' folio is not found, both stay 0.
                    idCreador = readerGetIdSolicita("id_usuario").ToString
                    idNegocio = readerGetIdSolicita("id_unidadNegocio").ToString
                End If
            End Using
        End Using
        ' This first fills the requester name with the current user's name. The lookup of the
        ' creator below overwrites it only when the creator is found.
        Using commandAutorizo As New SqlCommand("SELECT nombre_completo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            commandAutorizo.Parameters.AddWithValue("@usuarioRequi", usuarioID)
            Using readerAutorizoNombre As SqlDataReader = commandAutorizo.ExecuteReader()
                If readerAutorizoNombre.Read() Then
                    usuarioRequiNombre = readerAutorizoNombre("nombre_completo").ToString
                End If
            End Using
        End Using

        Using commandGerenciaNegocio As New SqlCommand("SELECT nombre_unidadNegocio FROM UnidadNegocio WHERE id_unidadNegocio = @id_unidadNegocio", conexion)
            ' With idNegocio 0, meaning the header was not found, no unit row matches and the unit
            ' name stays empty.
            commandGerenciaNegocio.Parameters.AddWithValue("@id_unidadNegocio", idNegocio)
            Using readerGerenciaNegocio As SqlDataReader = commandGerenciaNegocio.ExecuteReader()
                If readerGerenciaNegocio.Read() Then
                    solicitaUnidadNegocio = readerGerenciaNegocio("nombre_unidadNegocio").ToString
                End If
            End Using
        End Using

        ' The current user is named as the approver, and their department name fills the segment
        ' line of the mail.
        Using commandComplete As New SqlCommand("SELECT correo, nombre_completo, nombre_departamento FROM Usuarios INNER JOIN departamento ON usuarios.id_departamento = departamento.id_departamento WHERE id_usuario = @usuarioID", conexion)
            commandComplete.Parameters.AddWithValue("@usuarioID", usuarioID)
            Using readerComplete As SqlDataReader = commandComplete.ExecuteReader()
                If readerComplete.Read() Then
                    autorizoEmail = readerComplete("correo").ToString
                    autorizoNombre = readerComplete("nombre_completo").ToString
                    autorizoDepartamento = readerComplete("nombre_departamento").ToString
                End If
            End Using
        End Using


        Using commandSolicita As New SqlCommand("SELECT nombre_completo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            commandSolicita.Parameters.AddWithValue("@usuarioRequi", idCreador)
            Using readerSolicita As SqlDataReader = commandSolicita.ExecuteReader()
                If readerSolicita.Read() Then
                    ' Requester 5 found with the name "Ana" shows "Ana". If not found, the current
                    ' user's name from the earlier query remains.
                    usuarioRequiNombre = readerSolicita("nombre_completo").ToString
                End If
            End Using
        End Using


        'CORREO DE DIRECCION PARA CC
        Dim emailsDireccion As New List(Of String())
        ' Gathers mail and user name pairs for every user with idTipoUsuario 3.
        Using command3 As New SqlCommand("SELECT correo, nombre_usuario FROM Usuarios WHERE idTipoUsuario = 3", conexion)
            Using reader3 As SqlDataReader = command3.ExecuteReader()
                While reader3.Read()
                    emailsDireccion.Add({reader3("correo").ToString, reader3("nombre_usuario").ToString})
                End While
            End Using
        End Using

        'CORREO PARA NOTIFICAR A COMPRAS
        Dim smtpClient = New SmtpClient("mail.empresa.example")
        ' Port 587 with EnableSsl set connects in plain text first and then switches to TLS.
        smtpClient.Port = 587
        ' The password is read from appSettings under a key equal to the sender account.
        smtpClient.Credentials = New System.Net.NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example"))
        smtpClient.EnableSsl = True
        ' The timeout is 10000 ms, so a send that hangs fails after 10 seconds and is reported
        ' through the Catch below.
        smtpClient.Timeout = 10000

        'Tabla Lista de Productos

        Dim tablaLista As String = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'><tr style='background-color: #eee;'><th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th><th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th><th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th></tr>"

        ' Lines are read from the database, so the table lists every line of the folio, whatever
        ' the grid shows.
        Using commandDetalle As New SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            commandDetalle.Parameters.AddWithValue("@idRequi", lblFolio.Text)

            Using readerDetalle As SqlDataReader = commandDetalle.ExecuteReader()
                While readerDetalle.Read()
                    Dim cantidad As Integer = CInt(readerDetalle("cantidad"))
                    ' CInt throws on a NULL product, and that exception leaves this method without
                    ' being caught.
                    Dim idProducto As Integer = CInt(readerDetalle("producto"))
                    Dim motivo As String = readerDetalle("motivo")

                    ' Ejecutar la consulta para obtener el nombre del producto y su tipo
                    Using commandProducto As New SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos LEFT JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)
                        commandProducto.Parameters.AddWithValue("@idProducto", idProducto)

                        Using readerProducto As SqlDataReader = commandProducto.ExecuteReader()
                            ' A line whose product is not found adds no row to the table.
                            If readerProducto.Read() Then
                                Dim nombreProducto As String = readerProducto("prod_nombre").ToString
                                Dim tipoProducto As String = readerProducto("UNIDAD_TIPO").ToString
                                Dim descripcionProducto As String

                                If IsDBNull(readerProducto("prod_descripcion")) Then
                                    descripcionProducto = "NA"
                                Else
                                    descripcionProducto = readerProducto("prod_descripcion").ToString
                                End If


                                ' Agregar los valores a la tabla
                                tablaLista &= "<tr style='border: 1px solid #ccc;'>"
                                tablaLista &= String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0}</td>", cantidad)
                                ' A product "Tornillo" with unit "PZA" appears as "Tornillo
                                ' (PZA)".
                                tablaLista &= String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0} ({1})</td>", nombreProducto, tipoProducto)
                                tablaLista &= String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0}</td>", motivo)
                                tablaLista &= "</tr>"
                            End If
                        End Using
                    End Using
                End While
            End Using
        End Using

        ' Cerrar la tabla
        tablaLista &= "</table>"

        ' Crear un objeto MailMessage
        Dim correoAutorizo As New MailMessage()
        correoAutorizo.From = New MailAddress("notificaciones@empresa.example")
        ' The folio text goes into the subject after a "#".
        correoAutorizo.Subject = $"Se ha autorizado una requisición con Folio: #{lblFolio.Text}"
        ' Names and motivo text are placed in the HTML body exactly as read from the database.
        correoAutorizo.Body = "<h1><font color=""#FDA856"">Saludos</font></h1>" &
            "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">emitido</font> una requisición de materiales, con los siguientes datos:</h3>" &
            $"<font color=""#666666""><b>Unidad de Negocio:</b> {solicitaUnidadNegocio}</font><br>" &
            $"<font color=""#666666""><b>Folio:</b> {lblFolio.Text}</font><br>" &
            $"<font color=""#666666""><b>Solicita:</b> {usuarioRequiNombre}</font><br>" &
            $"<font color=""#666666""><b>Autoriza:</b> {autorizoNombre}</font><br>" &
            $"<font color=""#666666""><b>Segmento de Negocio:</b> {autorizoDepartamento}</font><br><br>" &
            $"<h3><b>Lista de productos que han sido solicitados:</b></h3>{tablaLista}" &
            "<br><font color=""#1C658C"">Es necesario completar la requisición, favor de revisar en el software de <b>REQUISICIONES</b></font>"

        correoAutorizo.IsBodyHtml = True
        correoAutorizo.Priority = MailPriority.Normal

        'AGREGAR CORREOS
        correoAutorizo.To.Add(ConfigurationManager.AppSettings("EmailShopping"))

        ' A failed send is only shown to the user and is not thrown, so the save in the caller
        ' still finishes.
        Try
            smtpClient.Send(correoAutorizo)
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButton.OK)
        Catch ex As Exception
            MessageBox.Show($"Error al enviar el correo: {ex.Message}", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
        Finally
            ' The message and the client are both disposed whether or not the send succeeded.
            correoAutorizo.Dispose()
            smtpClient.Dispose()
        End Try

    End Sub
End Class
