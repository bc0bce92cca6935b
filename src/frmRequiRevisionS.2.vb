' Drives a Windows Forms dialog for reviewing and editing one requisition, identified by the
' shared idRequi, whose folio is also shown in lblFolio. On load it fills the lookup combos, reads
' the header and requester, and lists the items in dgv_Detalle. Adding, deleting or editing an
' item writes straight to requisicion_detalle, and the grid is then rebuilt from the database.
' Images staged for a new item are uploaded through FTP_Helper and recorded in
' Archivos_RequisicionDetalle. Button2 finalizes the requisition according to the user's
' coordinator flag and the IsEditable flag, and some paths call enviarCorreo to build and record a
' notification. All queries use the shared conexion (conexion1 for unit lookups) and module-level
' state such as usuarioID.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Mail

''' <summary>
''' Modal dialog whose outcome the caller reads from DialogResult: OK after a successful save or
''' sign-off, Cancel from Button3 or Escape.
''' </summary>
Public Class frmRequiRevisionS

    ''' <summary>
    ''' The user's own department id, read by obtener_departamento during load and used to preselect
    ''' cbSegmentoNegocio whenever that combo is rebound. It stays 0 when the user has no matching
    ''' department row.
    ''' </summary>
    Dim IDDEPARTAMENTOSELECION As Integer
    ''' <summary>
    ''' The segment (an id_departamento value of cbSegmentoNegocio) that every item of this
    ''' requisition must share. llenar_segmentoNegocioAgro seeds it, cargar_dgvDetalle overwrites it
    ''' with the last loaded item's id_segmentoNegocio, and insertar_detalle takes the combo value
    ''' when the grid is empty. Button1 refuses a new item whose segment differs.
    ''' </summary>
    Dim idSegmentoNegocioSelected As Integer = 0
    ''' <summary>
    ''' Images picked in btnArchivosPartida_Click and shown in dgvFilesPartida. insertar_detalle
    ''' attaches them to the next inserted item and then empties the list, whether the insert
    ''' succeeds or fails.
    ''' </summary>
    Dim selectedFiles As New List(Of FileData)


    ''' <summary>
    ''' Rebuilds the item grid's columns. Clearing the columns of this unbound grid also drops its
    ''' rows, so callers run it before cargar_dgvDetalle to avoid duplicate rows. Only cantidad,
    ''' motivo and unidad_tipo stay editable, and their edits are saved by
    ''' dgv_Detalle_CellValueChanged.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()

        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("detalle", "DETALLE")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("segmento", "DEPARTAMENTO")
        dgv_Detalle.Columns.Add("unidad_tipo", "UNIDAD MEDIDA")
        ' The hidden ID column holds id_detalle. Deleting, editing and loading an item's files all
        ' read the id from this column.
        dgv_Detalle.Columns(0).Visible = False
        dgv_Detalle.Columns("cantidad").Width = 90
        dgv_Detalle.Columns("segmento").Width = 100
        dgv_Detalle.Columns("unidad_tipo").Width = 100
        dgv_Detalle.Columns("descripcion").Width = 200
        dgv_Detalle.Columns("ID").ReadOnly = True
        dgv_Detalle.Columns("descripcion").ReadOnly = True
        dgv_Detalle.Columns("detalle").ReadOnly = True
        dgv_Detalle.Columns("segmento").ReadOnly = True

        ' In isShoppingEditingRequi mode Button2 (finalize) and Button3 (cancel) are hidden, so
        ' none of Button2_Click_1's update paths can run from this form in that mode.
        If isShoppingEditingRequi Then
            Button2.Visible = False
            Button3.Visible = False
        End If

    End Sub

    Private Sub formato_DgvArchivos()

    End Sub

    ''' <summary>
    ''' Reads every item of the requisition whose id is lblFolio.Text and appends one grid row per
    ''' item. For each item it runs one extra query for the segment name and one for the product's
    ''' name, description and unit. The grid must be emptied first, through formato_DgvDetalle or
    ''' Rows.Clear, because rows are only appended here.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Dim mycommand As New SqlCommand("select id_detalle, cantidad, producto, motivo, id_segmentoNegocio from requisicion_detalle  where id_requi= @idRequi", conexion)
        mycommand.Parameters.AddWithValue("@idRequi", lblFolio.Text)
        ' myreader stays open while the per-item queries below run on the same conexion. SqlClient
        ' permits this only when that connection allows multiple active result sets.
        Dim myreader As SqlDataReader = mycommand.ExecuteReader

        Dim segmento As String = ""

        While myreader.Read

            Dim consultaSegmento As String = "SELECT segmentoNegocio FROM Segmento_Negocio WHERE id_SegmentoNegocio = @idSegmento"
            Using segmentoComando As New SqlCommand(consultaSegmento, conexion)
                ' The segment lookup is keyed on the item's id_segmentoNegocio. When no
                ' Segmento_Negocio row matches, segmento keeps the value it already held.
                segmentoComando.Parameters.AddWithValue("@idSegmento", myreader("id_segmentoNegocio"))

                Using segmentoReader As SqlDataReader = segmentoComando.ExecuteReader()
                    If segmentoReader.Read Then
                        segmento = segmentoReader("segmentoNegocio")
                    End If
                End Using
            End Using

            ' The LEFT JOIN keeps a product that has no unit; in that case unidad_tipo (column 2)
            ' is DBNull and the unit cell shows empty.
            Dim mycommandSelectProducto As New SqlCommand("SELECT prod_nombre, prod_descripcion, U.unidad_tipo from productos P LEFT JOIN Unidades U ON U.id_unidad = P.id_unidad where id_producto=@idProducto", conexion)
            mycommandSelectProducto.Parameters.AddWithValue("@idProducto", myreader(2))
            Dim myreaderProducto As SqlDataReader = mycommandSelectProducto.ExecuteReader
            myreaderProducto.Read()
            ' Every row overwrites idSegmentoNegocioSelected, so after the loop it holds the last
            ' item's segment, which is then selected in cbSegmentoNegocio. For an empty
            ' requisition the loop never runs and the combo receives whatever value the field
            ' already had.
            idSegmentoNegocioSelected = myreader(4)

            ' The value order must match the columns built by formato_DgvDetalle: ID, cantidad,
            ' product name, product description, motivo, segment name, unit.
            dgv_Detalle.Rows.Add(myreader(0), myreader(1), myreaderProducto(0), myreaderProducto(1), myreader(3), segmento, myreaderProducto(2))
            myreaderProducto.Close()
        End While

        cbSegmentoNegocio.SelectedValue = idSegmentoNegocioSelected

        myreader.Close()

    End Sub

    ''' <summary>
    ''' Fills the header fields from REQUISICION for idRequi, then the requester's name and
    ''' signature from Usuarios, and finally captions Button2 from the IsEditable flag. cbPrioridad
    ''' must already be bound with its ValueMember (llenar_tipoPrioridad) before its SelectedValue
    ''' is set here. Any exception is shown in a message box and the remaining steps are skipped.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()

        Dim txtobserva As String

        Try
            txtObservacionesS.Text = ""
            ' Carga de detalles de la requisición.
            Dim comando As New SqlCommand("SELECT observacion_solicita, R.id_usuario, observacion_autoriza, monto_aprobado, id_proveedor, U.nombre_completo, UN.nombre_unidadNegocio, R.id_prioridad 
                               FROM REQUISICION R
                               LEFT JOIN Usuarios U ON U.id_usuario = R.IdUserCreated
                               INNER JOIN UnidadNegocio UN on UN.id_unidadNegocio = R.id_unidadNegocio
                               WHERE ID_REQUI = @idRequi", conexion)
            ' R.id_usuario supplies usuarioRequi for the requester query below, while the creator
            ' name comes from IdUserCreated. Because of the INNER JOIN on UnidadNegocio, a
            ' requisition without a matching business unit returns no row, and every header field
            ' except the observations keeps its previous value.
            comando.Parameters.AddWithValue("@idRequi", idRequi)

            Dim myreader = comando.ExecuteReader

            If myreader.Read Then

                If Not myreader.IsDBNull(0) Then
                    txtobserva = myreader.GetString(0)
                    txtObservacionesS.Text = txtobserva
                Else
                    txtobserva = ""
                    txtObservacionesS.Text = txtobserva
                End If


                If Not myreader.IsDBNull(1) Then
                    usuarioRequi = myreader.GetInt32(1)
                Else
                    ' -1 marks a requisition with no id_usuario, and the requester query below
                    ' then matches no user.
                    usuarioRequi = -1
                End If


                If Not myreader.IsDBNull(2) Then
                    txtObservacionesA.Text = myreader.GetString(2)
                Else
                    txtObservacionesA.Text = ""
                End If


                If Not myreader.IsDBNull(5) Then
                    lblUserCreated.Text = myreader.GetString(5)
                Else
                    lblUserCreated.Text = ""
                End If

                If Not myreader.IsDBNull(6) Then
                    lblUnidadNegocio.Text = myreader.GetString(6)
                Else
                    lblUnidadNegocio.Text = ""
                End If

                If Not myreader.IsDBNull(7) Then
                    Me.cbPrioridad.SelectedValue = myreader.GetInt32(7)
                Else
                    ' When no priority is stored the combo receives -1, which selects nothing
                    ' unless a prioridad row has that id.
                    Me.cbPrioridad.SelectedValue = -1
                End If
            End If

            myreader.Close()

            ' The authorizer panel is shown only when there are notes. Button2_Click_1 also treats
            ' an empty txtObservacionesA as the signal for its direct sign-off path.
            If txtObservacionesA.Text = "" Then
                Panel3.Visible = False
            End If

            ' Carga de solicitante de la requisición.
            Dim query = "SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo 
            FROM Usuarios 
            INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento
            where id_usuario=@idUsuario "
            Dim com = New SqlCommand(query, conexion)
            ' The requester is usuarioRequi from R.id_usuario, and Button2's sign-off path
            ' overwrites that column with the signing user.
            com.Parameters.AddWithValue("@idUsuario", usuarioRequi)
            Dim myreaderSol As SqlDataReader = com.ExecuteReader
            myreaderSol.Read()

            If Not myreaderSol.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(myreaderSol(1)) Then
                ' The signature image is loaded from the FilePath setting followed by the stored
                ' FIRMA_USUARIO name. A blank or NULL name leaves the picture unchanged.
                pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & myreaderSol(1)
            End If

            txtSolicitante.Text = myreaderSol(2)
            lblSolicita.Text = myreaderSol(2)

            myreaderSol.Close()


            ' Verificar si es editable y actualizar el texto del botón
            Dim manejadorDb As New DbManager()
            ' Button2's caption reflects the same IsEditable flag that Button2_Click_1 reads again
            ' when clicked: GUARDAR while editable, FIRMAR Y ENVIAR otherwise.
            Dim isEditable = manejadorDb.GetIsEditable(idRequi)

            If isEditable Then
                Button2.Text = "GUARDAR"
            Else
                Button2.Text = "FIRMAR Y ENVIAR"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Only the authorizer's name is shown. When id_autorizante is NULL the INNER JOIN returns
    ''' nothing, and the name is left as it is.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Try
            Dim mycommand As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            mycommand.Parameters.AddWithValue("@idRequi", idRequi)
            Dim myreader As SqlDataReader = mycommand.ExecuteReader
            If myreader.Read() Then
                txtAutoriza.Text = myreader(1)
            End If


            myreader.Close()


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one item from the entry controls, attaches the staged images to it, uploads them,
    ''' and records its emission and revision time. Any database failure shows the message and
    ''' discards the staged images. The grid is not reloaded here; Button1_Click_1 does that
    ''' afterwards.
    ''' </summary>
    Private Sub insertar_detalle()

        ' The first item of an empty requisition fixes the segment that Button1_Click_1 then
        ' enforces for every further item.
        If dgv_Detalle.Rows.Count = 0 Then
            idSegmentoNegocioSelected = cbSegmentoNegocio.SelectedValue
        End If

        Dim idDetalleGenerado As Integer
        Dim statusInicial As Integer = 1

        ' Items added in isShoppingEditingRequi mode start at status_partida 3, the same value
        ' Button2 assigns when it saves an editable requisition. All other items start at 1.
        If isShoppingEditingRequi Then
            statusInicial = 3
        End If

        Try

            ' SCOPE_IDENTITY in the same batch returns the new id_detalle. ExecuteScalar yields it
            ' as a decimal, which is why it goes through Convert.ToInt32.
            Using comando As New SqlCommand("INSERT INTO REQUISICION_DETALLE (cantidad, precio_unitario, importe, producto, motivo, id_requi, terminado_detalle, recibido, id_listaCompra, cantidad_recibida, precio_unitario_almacen, porcentaje, id_segmentoNegocio, status_partida, CantidadOriginal, id_prioridad) VALUES (@cantidad, @precio_unitario, @importe, @producto, @motivo, @id_requi, @terminado_detalle, @recibido, @id_listaCompra, @cantidad_recibida, @precio_unitario_almacen, @porcentaje, @id_segmentoNegocio, @status_partida, @CantidadOriginal, @id_prioridad); SELECT SCOPE_IDENTITY();", conexion)
                ' Asegúrate de establecer los valores apropiadamente para los parámetros que necesitas, incluyendo los nuevos campos
                comando.Parameters.AddWithValue("@cantidad", txtCantidad.Text)

                ' CantidadOriginal keeps the quantity as first entered, while cantidad can later
                ' be changed in the grid.
                comando.Parameters.AddWithValue("@CantidadOriginal", txtCantidad.Text)

                ' Establecer valores predeterminados o calculados para los nuevos campos si es necesario
                comando.Parameters.AddWithValue("@precio_unitario", 0)
                comando.Parameters.AddWithValue("@importe", 0) ' o ajusta según sea necesario
                comando.Parameters.AddWithValue("@producto", cmbDescripcionProducto.SelectedValue)
                comando.Parameters.AddWithValue("@motivo", txtMotivo.Text)
                comando.Parameters.AddWithValue("@id_requi", lblFolio.Text)
                comando.Parameters.AddWithValue("@terminado_detalle", 0) ' o ajusta según sea necesario
                comando.Parameters.AddWithValue("@recibido", 0)
                comando.Parameters.AddWithValue("@id_listaCompra", 0)
                comando.Parameters.AddWithValue("@cantidad_recibida", 0)
                comando.Parameters.AddWithValue("@precio_unitario_almacen", 0)
                comando.Parameters.AddWithValue("@porcentaje", 0)
                ' The combo's value is an id_departamento (its ValueMember), and it is stored here
                ' as the item's id_segmentoNegocio.
                comando.Parameters.AddWithValue("@id_segmentoNegocio", cbSegmentoNegocio.SelectedValue)
                comando.Parameters.AddWithValue("@id_prioridad", cbPrioridad.SelectedValue)

                comando.Parameters.AddWithValue("@status_partida", statusInicial)

                ' Ejecuta el comando y obtén el Id del detalle insertado
                idDetalleGenerado = Convert.ToInt32(comando.ExecuteScalar())
            End Using

            ' Insertar archivos relacionados con este detalle
            Dim insertarArchivosDetalle As String = "INSERT INTO Archivos_RequisicionDetalle (id_detalle, nombre_archivo, ruta_archivo) VALUES (@IdDetalle, @NombreArchivo, @RutaArchivo)"
            Dim rutaArchivo As String = ""

            ' File rows are written for every staged image before any upload happens. A failed
            ' upload removes its row and shows a message.
            For Each datosArchivo As FileData In selectedFiles
                ' This must match the path used for the upload below. For example, a picked "Foto
                ' A.jpg" staged as "FotoA_4821.jpg" is stored and uploaded as
                ' "/Requisiciones/FOTOS PRODUCTOS/FotoA_4821.jpg".
                rutaArchivo = "/Requisiciones/FOTOS PRODUCTOS/" & String.Format("{0}", datosArchivo.FileName)

                Using comandoInsercion As New SqlCommand(insertarArchivosDetalle, conexion)

                    comandoInsercion.Parameters.AddWithValue("@IdDetalle", idDetalleGenerado)
                    comandoInsercion.Parameters.AddWithValue("@NombreArchivo", datosArchivo.FileName)
                    comandoInsercion.Parameters.AddWithValue("@RutaArchivo", rutaArchivo)

                    comandoInsercion.ExecuteNonQuery()
                End Using
            Next

            ' Guardar archivos seleccionados y limpiar la lista
            For Each datosArchivo As FileData In selectedFiles
                rutaArchivo = "/Requisiciones/FOTOS PRODUCTOS/" & datosArchivo.FileName
                Try
                    Dim ftpManager As New FTP_Helper
                    ' The remote target is the FTPHost setting with the relative path appended.
                    ' The local source is the originally picked file, not the FileContent bytes
                    ' read when the file was staged.
                    ftpManager.SaveFile(datosArchivo.FilePath, ConfigurationManager.AppSettings("FTPHost") & rutaArchivo)
                Catch ex As Exception
                    ' After the row is removed the loop continues with the remaining images, so
                    ' one failed upload does not stop the others.
                    Using comandoBorrado As New SqlCommand("DELETE FROM Archivos_RequisicionDetalle WHERE id_detalle = @IdDetalle AND ruta_archivo = @RutaArchivo", conexion)
                        comandoBorrado.Parameters.AddWithValue("@IdDetalle", idDetalleGenerado)
                        comandoBorrado.Parameters.AddWithValue("@RutaArchivo", rutaArchivo)
                        comandoBorrado.ExecuteNonQuery()
                    End Using
                    MessageBox.Show($"Ocurrió un error al guardar el archivo, favor de intentarlo mas tarde.")
                End Try
            Next

            ' The list is cleared and unbound only after both loops, so each staged image is tried
            ' once. The user must pick images again for the next item.
            selectedFiles.Clear()
            dgvFilesPartida.DataSource = Nothing

            ' The time is passed as text in day/month/year 24-hour layout rather than as a
            ' DateTime, and the same value fills both fecha_emision and fecha_revision.
            Dim fecha As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
            Dim comando2 As New SqlCommand("INSERT INTO fechas_requisicion (id_requiDetalle, fecha_emision, fecha_revision ) VALUES (@idRequiDetalle, @fecha, @fecha)", conexion)
            comando2.Parameters.AddWithValue("@idRequiDetalle", idDetalleGenerado)
            comando2.Parameters.AddWithValue("@fecha", fecha)
            comando2.ExecuteNonQuery()

            Dim manejadorDb As New DbManager()
            Dim isEditable = manejadorDb.GetIsEditable(idRequi)

            If isEditable Then

            End If

        Catch ex As Exception
            ' On failure the staged images are discarded as well, so a retry does not reuse them.
            selectedFiles.Clear()
            dgvFilesPartida.DataSource = Nothing

            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the grid's current item by its hidden ID. Confirmation is asked only in
    ''' isShoppingEditingRequi mode; otherwise the delete runs at once. With no current row the
    ''' access throws and the error is shown, and Button6_Click rebuilds the grid in either case.
    ''' </summary>
    Private Sub eliminar_detalle()
        Dim idDetalle As Object
        Dim mycommand As SqlCommand

        Try
            Dim answer = DialogResult.Yes

            If isShoppingEditingRequi Then
                answer = MessageBox.Show("Estas a punto de eliminar una partida autorizada. ¿Estas segur@? Ya no se podrá recuperar...", "Advertencia!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            End If

            If answer = DialogResult.Yes Then
                idDetalle = dgv_Detalle.CurrentRow.Cells("ID").Value
                mycommand = New SqlCommand("DELETE from requisicion_detalle where id_detalle = @idDetalle ", conexion)
                mycommand.Parameters.AddWithValue("@idDetalle", idDetalle)
                Dim myreader As SqlDataReader = mycommand.ExecuteReader
                myreader.Close()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uploads one PDF for the whole requisition and records it in Archivos. The stored name joins
    ''' the six-digit day-month-year date, idRequi, usuarioID and the current millisecond with
    ''' underscores. For requisition 120, user 7 and millisecond 345 it is
    ''' "&lt;ddMMyy&gt;_120_7_345.pdf" under "/Requisiciones/".
    ''' </summary>
    Private Sub insertar_Archivo()
        Dim mesagge As String
        Dim carpeta As String
        carpeta = ""
        OpenFileDialog1.Title = "Seleccione archivo PDF"
        OpenFileDialog1.Filter = "Archivo Log (*.PDF)|*.pdf"
        Dim respuesta As DialogResult = OpenFileDialog1.ShowDialog
        If respuesta = System.Windows.Forms.DialogResult.OK Then
            Dim fecha As String = Format(Date.Today, "ddMMyy")

            Dim extension As String = Path.GetExtension(OpenFileDialog1.FileName)
            ' The dialog filter already narrows the choice, but this case-insensitive check also
            ' rejects a typed name with another extension.
            If String.Equals(extension, ".pdf", StringComparison.OrdinalIgnoreCase) Then

                ' Masking with Integer.MaxValue leaves the millisecond value (0 to 999) unchanged.
                Dim randomNumber As Integer = DateTime.Now.Millisecond And Integer.MaxValue
                Dim nombre As String = fecha & "_" & idRequi & "_" & usuarioID & "_" & randomNumber & ".pdf"

                carpeta = "/Requisiciones/" & nombre
                Dim datapath As String = ConfigurationManager.AppSettings("FilePath")

                Try
                    Dim ftpManager As New FTP_Helper
                    ' The remote address is the FTPHost setting followed by carpeta, and the
                    ' picked file is uploaded as it is.
                    ftpManager.SaveFile(OpenFileDialog1.FileName, ConfigurationManager.AppSettings("FTPHost") & carpeta)
                Catch ex As Exception
                    MessageBox.Show($"Ocurrio un error al guardar el archivo, favor de intentarlo mas tarde.")
                    Return
                End Try


                ' The Archivos row is written only after the upload above succeeds.
                Dim mycommand As New SqlCommand("INSERT INTO Archivos (nombre_archivo, ruta_archivo, id_requi) VALUES (@nombreArchivo, @rutaArchivo, @idRequi)", conexion)
                mycommand.Parameters.AddWithValue("@nombreArchivo", nombre)
                mycommand.Parameters.AddWithValue("@rutaArchivo", carpeta)
                mycommand.Parameters.AddWithValue("@idRequi", idRequi)
                mycommand.ExecuteNonQuery()
                ' Shows the full path of the stored file, built from the FilePath setting and the
                ' same relative carpeta.
                MsgBox(ConfigurationManager.AppSettings("FilePath") & carpeta)
            Else
                mesagge = "Formato de archivo incorrecto"
                MsgBox(mesagge)
            End If
        Else
            mesagge = "No seleccionaste nada"
            MsgBox(mesagge)
        End If
    End Sub

    ''' <summary>
    ''' Validates the requester's observations and, when they pass, finalizes the header and all its
    ''' items with two UPDATEs, then closes the dialog with OK. Nothing is written when the grid is
    ''' empty or validation fails. The validation messages are exclusive and are checked in order.
    ''' </summary>
    Private Sub actualizar_requisicion(isEditable As Boolean)
        Dim q As String = ""

        'Validacion de partidas existentes
        If dgv_Detalle.RowCount > 0 Then

            'Validaciones de prodedimiento y deteccion de parámetros maliciosos
            Dim observacionesSolicita As String = txtObservacionesS.Text

            If String.IsNullOrEmpty(observacionesSolicita) = True Then
                MessageBox.Show("El campo observaciones no puede estar vacio.", "Error de validación")
            ElseIf observacionesSolicita.Length < 10 Then
                MessageBox.Show("El campo observaciones debe incluir una breve descripción general de la requisición.", "Error de validación")
            ElseIf observacionesSolicita.Length > 255 Or TextValidationHelper.SimpleValidation(observacionesSolicita) Then
                MessageBox.Show("El campo observaciones es invalido, no debe exceder los 255 caracteres y no contener caracteres especiales!", "Error de validación")
            Else

                Dim qDetalle As String = ""

                'Actualizar solo si esta seleccionado modo compras - edicion
                If isEditable Then
                    q = "UPDATE REQUISICION SET observacion_solicita= @observacion, IsEditable = 0 WHERE id_requi = @idRequi "
                    qDetalle = "UPDATE requisicion_detalle SET terminado_detalle = '1', status_partida=3 WHERE id_requi = @idRequi "
                Else
                    q = "UPDATE REQUISICION SET observacion_solicita= @observacion, terminado ='1', llena_full=0 , requi_leida=0, id_proveedor= @idProveedor WHERE id_requi = @idRequi "
                    qDetalle = "UPDATE requisicion_detalle SET terminado_detalle = '1' WHERE id_requi = @idRequi "
                    ' enviarCorreo reads the items straight from requisicion_detalle, so its table
                    ' lists them as they are before terminado_detalle is set.
                    enviarCorreo()
                End If


                Dim mycommand As New SqlCommand(q, conexion)
                mycommand.Parameters.AddWithValue("@observacion", txtObservacionesS.Text)
                ' @idProveedor is added for both query texts, but only the non-editable UPDATE
                ' refers to it. The Load handler sets idProveedor to 0.
                mycommand.Parameters.AddWithValue("@idProveedor", idProveedor)
                mycommand.Parameters.AddWithValue("@idRequi", lblFolio.Text)
                mycommand.ExecuteNonQuery()

                Dim mycommand1 As New SqlCommand(qDetalle, conexion)
                mycommand1.Parameters.AddWithValue("@idRequi", lblFolio.Text)
                mycommand1.ExecuteNonQuery()

                MsgBox("Actualizado")
                ' Setting DialogResult closes this modal form and reports OK to the caller.
                Me.DialogResult = DialogResult.OK
            End If
        Else
            MsgBox("Agregar productos")
        End If

    End Sub

    ''' <summary>
    ''' Recipients come from the current user (usuarioID), not from the requester. The required
    ''' recipient is their id_autorizante1, which the INNER JOIN demands, and id_autorizante2 is
    ''' optional. With no matching row the main address stays Nothing, and it is then neither added
    ''' to the recipients nor recorded.
    ''' </summary>
    Private Sub enviarCorreo()
        Dim solicitanteCorreo As String
        ' nombreNegocio starts as the segment combo's text and is replaced by the authorizer's
        ' name when the recipient query finds a row.
        Dim nombreNegocio As String = cbSegmentoNegocio.Text
        Dim departamentoSolicitantes As String
        Dim correo2 As String
        Dim nombre2 As String
        Dim nombreUn As String = cbUnidadNegocio.Text
        ' The folio is lblFolio.Text. It serves as the id_requi of the product query and appears
        ' in the subject and the body.
        Dim folio As String = lblFolio.Text

        'Obtener email de usuario y coordinador
        Dim solcitanteUserName As String

        ' The aliases correo2, nombre2 and NombreUsuario are the names the reader uses below, so
        ' they must stay in step with this SELECT.
        Dim queryAutorizante = "SELECT U2.correo, U2.nombre_completo, nombre_departamento, correo2 = U3.correo, nombre2 = U3.nombre_completo, " &
                               "NombreUsuario = U.nombre_completo " &
                               "FROM Usuarios U " &
                               "INNER JOIN Usuarios U2 ON U2.id_usuario = U.id_autorizante1 " &
                               "LEFT JOIN Usuarios U3 ON U3.id_usuario = u.id_autorizante2 " &
                               "LEFT JOIN departamento ON U.id_departamento = departamento.id_departamento " &
                               "WHERE U.id_usuario = @usuarioID"


        Using cmd As New SqlCommand(queryAutorizante, conexion)
            cmd.Parameters.AddWithValue("@usuarioID", usuarioID)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then

                    solcitanteUserName = reader("NombreUsuario").ToString
                    solicitanteCorreo = reader("correo").ToString()
                    nombreNegocio = reader("nombre_completo").ToString()
                    departamentoSolicitantes = reader("nombre_departamento").ToString()
                    ' The second authorizer's fields become Nothing when the LEFT JOIN finds no
                    ' U3, and the later IsNullOrEmpty checks then skip them.
                    correo2 = If(Not reader.IsDBNull(reader.GetOrdinal("correo2")), reader.GetString(reader.GetOrdinal("correo2")), Nothing)
                    nombre2 = If(Not reader.IsDBNull(reader.GetOrdinal("nombre2")), reader.GetString(reader.GetOrdinal("nombre2")), Nothing)
                End If
            End Using
        End Using

        'Enviar el correo
        Dim smtp = New SmtpClient("mail.company.example")
        ' Port 587 with EnableSsl and a 10000 ms (10 second) timeout. The password comes from an
        ' AppSettings entry whose key is the sender address.
        smtp.Port = 587
        smtp.Credentials = New System.Net.NetworkCredential("notificaciones@company.example", ConfigurationManager.AppSettings("notificaciones@company.example"))
        smtp.EnableSsl = True
        smtp.Timeout = 10000

        ' The HTML body opens with a plain-text folio line, then a header block and the start of a
        ' four-column table whose rows are appended per item below. The "Segmento de Negocio"
        ' label shows the requester's department name from the recipient query.
        Dim strcuerpo As String = $"Actualización de requisición con Folio: #{folio}" &
            "<h1><font color=""#FDA856"">Saludos</font></h1>" &
            "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">actualizado</font> una requisición, con los siguientes datos</h3>" &
            $"<font color=""#666666""><b>Unidad de Negocio</b> {nombreUn}</font><br>" &
            $"<font color=""#666666""><b>Folio</b> {folio}</font><br>" &
            $"<font color=""#666666""><b>Solicita</b> {solcitanteUserName}</font><br>" &
            $"<font color=""#666666""><b>Segmento de Negocio</b> {departamentoSolicitantes}</font><br><br>" &
            "<h3><b>Lista de productos que han sido solicitados</b></h3>" &
            "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
            "<tr style='background-color: #eee;'>" &
            "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
            "<th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th>" &
            "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" &
            "<th style='border: 1px solid #ccc; padding: 5px;'>DETALLES</th>" &
            "</tr>"

        Dim cantidad, idProducto As Integer
        Dim motivo, nombreProducto, unidad As String
        ' Items are read again from the database rather than from dgv_Detalle, so the table lists
        ' what is stored at this moment.
        Dim queryProductos = "SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi"

        Using cmdProductos As New SqlCommand(queryProductos, conexion)
            cmdProductos.Parameters.AddWithValue("@idRequi", folio)
            ' While this reader is open another command runs on the same conexion, which again
            ' needs multiple active result sets on that connection.
            Using readerProductos As SqlDataReader = cmdProductos.ExecuteReader()
                While readerProductos.Read()
                    cantidad = CInt(readerProductos("cantidad"))
                    idProducto = CInt(readerProductos("producto"))
                    motivo = CStr(readerProductos("motivo"))


                    ' The INNER JOIN on unidades drops a product that has no unit, so that item
                    ' gets no table row. A NULL description is shown as NA.
                    Dim queryInfoProducto = "SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos INNER JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto"
                    Using cmdInfoProducto As New SqlCommand(queryInfoProducto, conexion)
                        cmdInfoProducto.Parameters.AddWithValue("@idProducto", idProducto)
                        Using readerInfoProducto As SqlDataReader = cmdInfoProducto.ExecuteReader()
                            If readerInfoProducto.Read() Then
                                nombreProducto = readerInfoProducto("prod_nombre").ToString()
                                unidad = readerInfoProducto("UNIDAD_TIPO").ToString()
                                Dim detalleProducto = If(IsDBNull(readerInfoProducto("prod_descripcion")), "NA", readerInfoProducto("prod_descripcion").ToString())

                                ' Each row shows the quantity, "name (unit)", the motivo and the
                                ' description. For example, 3 of product "Guantes" with unit "PZA"
                                ' shows 3, "Guantes (PZA)", the motivo and the description or NA.
                                strcuerpo &= "<tr style='border: 1px solid #ccc;'>" &
                                            $"<td style='border: 1px solid #ccc; padding: 5px;'>{cantidad}</td>" &
                                            $"<td style='border: 1px solid #ccc; padding: 5px;'>{nombreProducto} ({unidad})</td>" &
                                            $"<td style='border: 1px solid #ccc; padding: 5px;'>{motivo}</td>" &
                                            $"<td style='border: 1px solid #ccc; padding: 5px;'>{detalleProducto}</td>" &
                                            "</tr>"
                            End If
                        End Using
                    End Using

                End While
            End Using
        End Using

        strcuerpo &= "</table>"

        Dim mensaje As New MailMessage

        'Proporciona remitente, senders y asunto
        mensaje.From = New MailAddress("notificaciones@company.example")
        ' For folio 120 and a current user named N, the subject is "REQUISICION COMPRA - N: #120".
        ' The same text is repeated in each InsertEmailFailed call below.
        mensaje.Subject = $"REQUISICION COMPRA - {solcitanteUserName}: #{folio}"
        mensaje.Body = strcuerpo
        mensaje.IsBodyHtml = True
        mensaje.Priority = MailPriority.Normal

        With mensaje
            If Not String.IsNullOrEmpty(solicitanteCorreo) Then
                .[To].Add(solicitanteCorreo)
            End If

            If Not String.IsNullOrEmpty(correo2) Then
                .[To].Add(correo2)
            End If

        End With

        ' Each non-empty recipient is recorded through DbManager.InsertEmailFailed with the status
        ' text "Attempt" before the confirmation box is shown. If a step throws, the catch records
        ' the recipients with the exception message instead.
        Try
            Dim manejadorDb As New DbManager()
            If Not String.IsNullOrEmpty(solicitanteCorreo) Then manejadorDb.InsertEmailFailed(solicitanteCorreo, $"REQUISICION COMPRA - {solcitanteUserName}: #{folio}", strcuerpo, "Attempt")

            If Not String.IsNullOrEmpty(correo2) Then
                manejadorDb.InsertEmailFailed(correo2, $"REQUISICION COMPRA - {solcitanteUserName}: #{folio}", strcuerpo, "Attempt")
            End If

            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)

        Catch ex As Exception
            Dim manejadorDb As New DbManager()
            If Not String.IsNullOrEmpty(solicitanteCorreo) Then manejadorDb.InsertEmailFailed(solicitanteCorreo, $"REQUISICION COMPRA - {solcitanteUserName}: #{folio}", strcuerpo, ex.Message)

            If Not String.IsNullOrEmpty(correo2) Then
                manejadorDb.InsertEmailFailed(correo2, $"REQUISICION COMPRA - {solcitanteUserName}: #{folio}", strcuerpo, ex.Message)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Escape closes the dialog as Cancel, the same as Button3. Nothing already written to the
    ''' database is undone.
    ''' </summary>
    Private Sub frmRequiRevisionS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Clears the entry fields after an item is added and at the end of load, so no product starts
    ''' out selected.
    ''' </summary>
    Private Sub Limpiar_Campos()
        txtCantidad.Text = ""
        txtMotivo.Text = ""
        cmbDescripcionProducto.SelectedIndex = -1

    End Sub


    ''' <summary>
    ''' Call order matters. obtener_departamento runs before llenar_segmentoNegocioAgro so the
    ''' user's department can be preselected. llenar_UnidadNegocio runs before it because it reads
    ''' cbUnidadNegocio.SelectedItem. llenar_tipoPrioridad runs before CARGAR_REQUISICION, which
    ''' sets cbPrioridad. cargar_dgvDetalle runs after the segment combo is bound so the loaded
    ''' segment can be selected.
    ''' </summary>
    Private Sub frmRequiRevisionS_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' idProveedor is shared state. actualizar_requisicion writes it as id_proveedor, so it is
        ' 0 unless something changes it meanwhile.
        idProveedor = 0

        ' Several queries read the folio from lblFolio.Text instead of idRequi, so the label must
        ' hold it before they run.
        lblFolio.Text = idRequi

        formato_DgvDetalle()
        formato_DgvArchivos()
        obtener_departamento()

        llenar_UnidadNegocio()
        llenar_tipoPrioridad()
        llenar_segmentoNegocioAgro()
        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        obtener_FirmaAutorizante()


        'combobox producto
        Dim qToShopping = ""
        ' When unidadNegocioUsuario is 5, the product list is narrowed by an extra fixed AND
        ' clause on idTipoGiroNegocio.
        Select Case unidadNegocioUsuario
            Case 5
                qToShopping = "AND P.idTipoGiroNegocio = 4"
        End Select


        ' Labels join the name, an optional model and the description. "Tornillo" with a NULL
        ' model and "Acero" gives "Tornillo / Acero", while model "M8" gives "Tornillo / M8 /
        ' Acero".
        Dim q1 = "SELECT id_producto, (prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '') + prod_descripcion) As prod_nombre FROM productos
        WHERE IsDisabled = 0 
        " & qToShopping & "
        ORDER BY PROD_NOMBRE ASC"
        Dim mydataadapter As New SqlDataAdapter(q1, conexion)
        Dim mydatatable As New DataTable("productos")
        mydataadapter.Fill(mydatatable)

        With Me.cmbDescripcionProducto
            .DataSource = mydatatable
            .ValueMember = "id_producto"
            .DisplayMember = "prod_nombre"

            ' DropDown style with SuggestAppend over ListItems lets the user type to search the
            ' bound product labels.
            .DropDownStyle = ComboBoxStyle.DropDown
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
        End With

        Me.Limpiar_Campos()

    End Sub

    Private Sub Button4_Click_1(sender As Object, e As EventArgs)
        'Se elije el archivo
        insertar_Archivo()
        'Se actualiza el DGV
        formato_DgvArchivos()
    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub


    ''' <summary>
    ''' Finalizes the requisition according to the current user's CoordinadorAutorizante flag and
    ''' the requisition's IsEditable flag. A user whose flag is 0 or NULL either runs
    ''' actualizar_requisicion, when the authorizer left notes, or signs off directly. A user with a
    ''' non-zero flag can only save an editable requisition.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        Dim esCoordinador As Integer = 0
        Dim esCoordinador2 As Integer = 0
        Dim IsEditableVariable As Boolean = False

        Dim manejadorDb As New DbManager()

        Dim query As String = "SELECT CoordinadorAutorizante, CoordinadorAutorizante2 FROM Usuarios WHERE id_usuario = @usuarioID"
        Dim command As SqlCommand = New SqlCommand(query, conexion)
        command.Parameters.AddWithValue("@usuarioID", usuarioID)

        Dim reader As SqlDataReader = command.ExecuteReader()
        ' The coordinator flags come from the Usuarios row of usuarioID, and a NULL flag counts as
        ' 0.
        reader.Read()

        If reader(0) IsNot DBNull.Value Then
            esCoordinador = reader(0)
        End If
        If reader(1) IsNot DBNull.Value Then
            esCoordinador2 = reader(1)
        End If
        reader.Close()

        IsEditableVariable = manejadorDb.GetIsEditable(idRequi)

        ' Non-empty authorizer notes send the requisition through actualizar_requisicion, which
        ' also validates the requester's observations.
        If esCoordinador = 0 And Not txtObservacionesA.Text.Equals("") Then
            actualizar_requisicion(IsEditableVariable)

        ElseIf esCoordinador = 0 Then
            ' The sign-off records the current user as id_usuario, sets flag_autorizado and clears
            ' IsEditable in one UPDATE, before the item update or notification below.
            Dim q1 = "UPDATE Requisicion SET id_usuario = @usuarioID, flag_autorizado= 1, IsEditable = 0  WHERE id_requi =@idRequi "
            Dim comand = New SqlCommand(q1, conexion)
            comand.Parameters.AddWithValue("@usuarioID", usuarioID)
            comand.Parameters.AddWithValue("@idRequi", idRequi)
            Dim insercioncom = comand.ExecuteNonQuery()


            ' IsEditableVariable was read before the UPDATE above cleared IsEditable, so it still
            ' reflects the state the user saw.
            If IsEditableVariable Then
                Dim commd1 As New SqlCommand("UPDATE requisicion_detalle SET terminado_detalle = '1', status_partida=3 WHERE id_requi = @idRequi ", conexion)
                commd1.Parameters.AddWithValue("@idRequi", lblFolio.Text)
                commd1.ExecuteNonQuery()
            Else :  enviarCorreo()
            End If

            Me.DialogResult = DialogResult.OK

        Else
            ' With a non-zero coordinator flag, an editable requisition has its observations
            ' stored without actualizar_requisicion's validation, and all its items move to
            ' status_partida 3.
            If IsEditableVariable Then
                Dim qUpdateRequi As String = "UPDATE REQUISICION SET observacion_solicita= @observacion, IsEditable = 0 WHERE id_requi = @idRequi "
                Dim mycommand = New SqlCommand(qUpdateRequi, conexion)
                mycommand.Parameters.AddWithValue("@observacion", txtObservacionesS.Text)
                mycommand.Parameters.AddWithValue("@idRequi", lblFolio.Text)
                Dim insercioncomand = mycommand.ExecuteNonQuery()

                Dim commd1 As New SqlCommand("UPDATE requisicion_detalle SET terminado_detalle = '1', status_partida=3 WHERE id_requi = @idRequi ", conexion)
                commd1.Parameters.AddWithValue("@idRequi", lblFolio.Text)
                commd1.ExecuteNonQuery()

                MessageBox.Show("Guardado")
                Me.DialogResult = DialogResult.OK
            Else
                MessageBox.Show("No fue posible enviar la requisición. solo coordinadores.")
            End If
        End If
    End Sub

    Private Sub lblProveedor_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        If frmConsultaProveedor.ShowDialog = DialogResult.OK Then

        End If

    End Sub

    ''' <summary>
    ''' After the product search dialog returns OK, the combo is rebound to all enabled products and
    ''' then set to the shared idProducto once that id is read back from PRODUCTOS.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim myCommand As SqlCommand
        Dim myreader As SqlDataReader
        If frmBuscarProducto.ShowDialog = DialogResult.OK Then
            ' Unlike the Load query, this list has no unidadNegocioUsuario filter.
            Dim q1 = "SELECT id_producto, (prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '') + prod_descripcion) As prod_nombre FROM productos WHERE IsDisabled = 0 ORDER BY PROD_NOMBRE ASC"
            Dim mydataadapter As New SqlDataAdapter(q1, conexion)
            Dim mydatatable As New DataTable("productos")
            mydataadapter.Fill(mydatatable)

            With Me.cmbDescripcionProducto
                .DataSource = mydatatable
                .ValueMember = "id_producto"
                .DisplayMember = "prod_nombre"

                .DropDownStyle = ComboBoxStyle.DropDown
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With
            cmbDescripcionProducto.SelectedIndex = -1
            myCommand = New SqlCommand("select ID_PRODUCTO from PRODUCTOS where id_PRODUCTO= @idProducto", conexion)
            myCommand.Parameters.AddWithValue("@idProducto", idProducto)
            myreader = myCommand.ExecuteReader
            myreader.Read()
            cmbDescripcionProducto.SelectedValue = myreader(0)
            myreader.Close()

        End If
    End Sub

    ''' <summary>
    ''' Adds the entered item only when ValidateRow passes and the segment matches the items already
    ''' present. It then inserts the item, rebuilds and reloads the grid, and clears the fields.
    ''' Focus returns to the quantity box in every case.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click


        If ValidateRow() Then

            'Se revisa que no se incluyan partidas de diferentes segmentos
            If dgv_Detalle.Rows.Count > 0 And idSegmentoNegocioSelected <> cbSegmentoNegocio.SelectedValue Then
                MsgBox("No esta permitido crear un requisicion que incluya multiples segmentos de negocio.")
                Return
            End If

            insertar_detalle()
            formato_DgvDetalle()
            cargar_dgvDetalle()
            Me.Limpiar_Campos()

        End If

        txtCantidad.Focus()

    End Sub

    ''' <summary>
    ''' The grid is rebuilt even when the user declines the deletion or it fails.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        'Borrar productos dgv e historial
        eliminar_detalle()
        'Refresh dgv
        formato_DgvDetalle()
        cargar_dgvDetalle()
    End Sub

    ''' <summary>
    ''' Any key closes the open list, so typing relies on the auto-complete suggestions instead.
    ''' </summary>
    Private Sub cmbDescripcionProducto_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbDescripcionProducto.KeyDown
        cmbDescripcionProducto.DroppedDown = False
    End Sub

    ''' <summary>
    ''' Shows the selected product's stock and unit when the combo loses focus. Any failure, such as
    ''' no selection or a product with no unidades row, leaves "0 disponibles". The unit query uses
    ''' conexion1, so the two readers are on different connections.
    ''' </summary>
    Private Sub cmbDescripcionProducto_LostFocus(sender As Object, e As EventArgs) Handles cmbDescripcionProducto.LostFocus
        txtStockDisponible.Text = "0 disponibles" 'Valor predeterminado
        Dim idProductoSelected As Integer = 0
        Dim prod_stock As Integer = 0
        Dim idUnidadProducto As Integer = 0

        Try
            idProductoSelected = Me.cmbDescripcionProducto.SelectedValue
            Dim mycommand = New SqlCommand("SELECT prod_stock, id_unidad FROM productos where id_producto = @idProducto", conexion)
            mycommand.Parameters.AddWithValue("@idProducto", idProductoSelected)
            Dim myreader = mycommand.ExecuteReader
            myreader.Read()
            idUnidadProducto = myreader(1)


            Dim mycommand1 = New SqlCommand("select unidad_tipo from unidades where id_unidad = @idUnidad", conexion1)
            mycommand1.Parameters.AddWithValue("@idUnidad", idUnidadProducto)
            Dim myreader1 = mycommand1.ExecuteReader
            myreader1.Read()

            ' For stock 12 and unit "PZA" the text is "12  PZA disponibles", with two spaces
            ' before the unit where the selection-change handler uses one.
            txtStockDisponible.Text = myreader(0) & "  " & myreader1(0) & " disponibles"

            myreader1.Close()
            myreader.Close()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as the LostFocus handler, except that a product id with no row returns early and
    ''' keeps "0 disponibles".
    ''' </summary>
    Private Sub cmbDescripcionProducto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDescripcionProducto.SelectedIndexChanged


        txtStockDisponible.Text = "0 disponibles" 'Valor predeterminado
        Dim idProductoSelected As Integer = 0
        Dim prod_stock As Integer = 0
        Dim idUnidadProducto As Integer = 0

        Try
            idProductoSelected = Me.cmbDescripcionProducto.SelectedValue
            Dim mycommand = New SqlCommand("SELECT prod_stock, id_unidad FROM productos where id_producto = @idProducto", conexion)
            mycommand.Parameters.AddWithValue("@idProducto", idProductoSelected)
            Dim myreader = mycommand.ExecuteReader
            If Not myreader.Read() Then
                myreader.Close()
                Return
            End If
            idUnidadProducto = myreader(1)


            Dim mycommand1 = New SqlCommand("select unidad_tipo from unidades where id_unidad = @idUnidad", conexion1)
            mycommand1.Parameters.AddWithValue("@idUnidad", idUnidadProducto)
            Dim myreader1 = mycommand1.ExecuteReader
            myreader1.Read()

            txtStockDisponible.Text = myreader(0) & " " & myreader1(0) & " disponibles"

            myreader1.Close()
            myreader.Close()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows only the stock, for example "12 disponibles", without the unit the other handlers add.
    ''' Failures are ignored and keep the previous text.
    ''' </summary>
    Private Sub cmbDescripcionProducto_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbDescripcionProducto.SelectionChangeCommitted
        Try
            Dim idProductoSelected = 0
            idProductoSelected = Me.cmbDescripcionProducto.SelectedValue

            Dim mycommand = New SqlCommand("SELECT prod_stock FROM productos where id_producto=@idProducto ", conexion)
            mycommand.Parameters.AddWithValue("@idProducto", idProductoSelected)
            Dim myreader = mycommand.ExecuteReader
            myreader.Read()
            txtStockDisponible.Text = myreader(0) & " disponibles"
            myreader.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Only keys for which IsNumeric is true (digits) and control keys such as Backspace reach the
    ''' box. ValidateRow still checks the whole value before an insert.
    ''' </summary>
    Private Sub txtCantidad_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidad.KeyPress
        e.Handled = Not IsNumeric(e.KeyChar) And Not Char.IsControl(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Binds every unidadNegocio row. llenar_segmentoNegocioAgro and
    ''' cbUnidadNegocio_SelectedIndexChanged read id_unidadNegocio from the selected row.
    ''' </summary>
    Private Sub llenar_UnidadNegocio()
        Dim q1 = "SELECT * FROM unidadNegocio"
        Dim mydataadapter As New SqlDataAdapter(q1, conexion)
        Dim mydatatable As New DataTable("UnidadNegocio")
        mydataadapter.Fill(mydatatable)

        With Me.cbUnidadNegocio
            .DataSource = mydatatable
            .ValueMember = "id_unidadNegocio"
            .DisplayMember = "nombre_unidadNegocio"
        End With

    End Sub

    ''' <summary>
    ''' Binds all priorities. CARGAR_REQUISICION selects the stored one, and insertar_detalle copies
    ''' the selected id_prioridad into each new item.
    ''' </summary>
    Private Sub llenar_tipoPrioridad()
        Dim q1 = "SELECT * FROM prioridad"
        Dim mydataadapter As New SqlDataAdapter(q1, conexion)
        Dim mydatatable As New DataTable("Prioridad")
        mydataadapter.Fill(mydatatable)

        With Me.cbPrioridad
            .DataSource = mydatatable
            .ValueMember = "id_prioridad"
            .DisplayMember = "tipo_Prioridad"
        End With

    End Sub

    Private Sub llenar_segmentoNegocioAgro()
        Dim idUnidadNegocio = cbUnidadNegocio.SelectedItem("id_unidadNegocio")
        Dim idDepartamento
        ' Consulta SQL para obtener el id_departamento del usuario
        Dim queryIdDepartamento As String = "SELECT id_departamento FROM Usuarios WHERE id_usuario=@usuarioID"

        ' Usar la conexión existente (asegúrate de manejar correctamente la apertura y cierre de la conexión)
        Using command As New SqlCommand(queryIdDepartamento, conexion)
            command.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim id = command.ExecuteScalar()
            If Not IsDBNull(id) Then
                idDepartamento = id
            End If
        End Using

        Dim query As String = ""


        If idDepartamento = 5 Or
           idDepartamento = 8 Or
           idDepartamento = 9 Or
           idDepartamento = 14 Or
           idDepartamento = 10 Or
           idDepartamento = 35 Or
           idDepartamento = 12 Or
           idDepartamento = 79 Or
           idDepartamento = 77 Or
           idDepartamento = 34 Or
           idDepartamento = 37 Or
           idDepartamento = 42 Or
           idDepartamento = 24 Or
           idDepartamento = 58 Or
           idDepartamento = 51 Or
           idDepartamento = 52 Or
           idDepartamento = 30 Or
           idDepartamento = 49 Then
            ' Users from departments in this list see every department of the business unit except
            ' ids 14 and 39.
            query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"

        ElseIf idDepartamento = 48 Then
            ' The next three branches apply only to departments not in the list above, and each
            ' lists a fixed set: 48 sees 48, 46 and 33; 17 sees 17, 23 and 42; 3 sees itself and
            ' 1.
            query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 48 OR id_departamento = 46 OR id_departamento = 33)"

        ElseIf idDepartamento = 17 Then
            query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 17 OR id_departamento = 23 OR id_departamento = 42)"

        ElseIf idDepartamento = 3 Then
            query = "SELECT * FROM Departamento WHERE (id_departamento = @idDepartamento OR id_departamento = 1) AND id_UnidadNegocio = @idUnidadNegocio"


            'comercio de otra unidad de negocio
        ElseIf unidadNegocioUsuario = 5 Then
            ' Users of business unit 5 in any other department see every department of the
            ' selected unit, with no exclusion of 14 or 39.
            query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio"

        ElseIf tipoUsuario = 4 Then
            ' Para los usuarios que son coordinadores
            query = "SELECT * FROM Departamento WHERE id_departamento = @idDepartamento AND id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        Else
            ' The coordinator branch (tipoUsuario 4) and this fallback run the same query: only
            ' the user's own department, and no rows at all when that department is 14 or 39.
            query = "SELECT * FROM Departamento WHERE id_departamento = @idDepartamento AND id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        End If

        Dim comandoDepartamento As New SqlCommand(query, conexion)
        comandoDepartamento.Parameters.AddWithValue("@idUnidadNegocio", idUnidadNegocio)
        comandoDepartamento.Parameters.AddWithValue("@idDepartamento", If(idDepartamento, DBNull.Value))
        Dim mydataadapter As New SqlDataAdapter(comandoDepartamento)
        Dim mydatatable As New DataTable("Departmento")
        mydataadapter.Fill(mydatatable)

        ' Concatenar segmento_Negocio y nombre_departamento
        mydatatable.Columns.Add("DisplayColumn", GetType(String), "segmento_Negocio + ' - ' + nombre_departamento")

        ' DisplayColumn is a DataColumn expression joining segmento_Negocio and
        ' nombre_departamento with " - ", so "X" and "Y" show as "X - Y". The combo's value stays
        ' id_departamento.
        With Me.cbSegmentoNegocio
            .DataSource = mydatatable
            .ValueMember = "id_departamento"
            .DisplayMember = "DisplayColumn" ' Usar la nueva columna combinada como el texto a mostrar
        End With

        ' Seeds the shared segment with the user's own department, and cargar_dgvDetalle replaces
        ' it when the requisition has items.
        idSegmentoNegocioSelected = idDepartamento

        ' The combo is set to IDDEPARTAMENTOSELECION, which obtener_departamento must have loaded
        ' beforehand. When the department id is 0 or missing, the combo keeps the selection it got
        ' on binding.
        If idSegmentoNegocioSelected <> 0 Then
            cbSegmentoNegocio.SelectedValue = IDDEPARTAMENTOSELECION
        End If
    End Sub


    ''' <summary>
    ''' Rebinds cbSegmentoNegocio when the business unit changes, using the same department rules as
    ''' llenar_segmentoNegocioAgro with two differences: there is no branch for unidadNegocioUsuario
    ''' 5, and idSegmentoNegocioSelected is left untouched. The selection is always reset to the
    ''' user's department id.
    ''' </summary>
    Private Sub cbUnidadNegocio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbUnidadNegocio.SelectedIndexChanged

        Dim idUnidadNegocio = cbUnidadNegocio.SelectedItem("id_unidadNegocio")
        Dim idDepartamento
        ' Consulta SQL para obtener el id_departamento del usuario
        Dim queryIdDepartamento As String = "SELECT id_departamento FROM Usuarios WHERE id_usuario=@usuarioID"

        ' Usar la conexión existente (asegúrate de manejar correctamente la apertura y cierre de la conexión)
        Using command As New SqlCommand(queryIdDepartamento, conexion)
            command.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim id = command.ExecuteScalar()
            If Not IsDBNull(id) Then
                idDepartamento = id
            End If
        End Using

        Dim query As String = ""

        If idDepartamento = 5 Or
           idDepartamento = 8 Or
           idDepartamento = 9 Or
           idDepartamento = 14 Or
           idDepartamento = 10 Or
           idDepartamento = 35 Or
           idDepartamento = 12 Or
           idDepartamento = 79 Or
           idDepartamento = 77 Or
           idDepartamento = 34 Or
           idDepartamento = 37 Or
           idDepartamento = 42 Or
           idDepartamento = 24 Or
           idDepartamento = 58 Or
           idDepartamento = 52 Or
           idDepartamento = 30 Or
           idDepartamento = 51 Or
           idDepartamento = 49 Then

            query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"

        ElseIf idDepartamento = 48 Then
            query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 48 OR id_departamento = 46 OR id_departamento = 33)"

        ElseIf idDepartamento = 17 Then
            query = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 17 OR id_departamento = 23 OR id_departamento = 42)"

        ElseIf idDepartamento = 3 Then
            query = "SELECT * FROM Departamento WHERE (id_departamento = @idDepartamento OR id_departamento = 1) AND id_UnidadNegocio = @idUnidadNegocio"

        ElseIf tipoUsuario = 4 Then
            ' Para los usuarios que son coordinadores
            query = "SELECT * FROM Departamento WHERE id_departamento = @idDepartamento AND id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        Else : query = "SELECT * FROM Departamento WHERE id_departamento = @idDepartamento AND id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        End If

        Dim comandoDepartamento As New SqlCommand(query, conexion)
        comandoDepartamento.Parameters.AddWithValue("@idUnidadNegocio", idUnidadNegocio)
        comandoDepartamento.Parameters.AddWithValue("@idDepartamento", If(idDepartamento, DBNull.Value))
        Dim mydataadapter As New SqlDataAdapter(comandoDepartamento)
        Dim mydatatable As New DataTable("Departmento")
        mydataadapter.Fill(mydatatable)

        ' Concatenar segmento_Negocio y nombre_departamento
        mydatatable.Columns.Add("DisplayColumn", GetType(String), "segmento_Negocio + ' - ' + nombre_departamento")

        With Me.cbSegmentoNegocio
            .DataSource = mydatatable
            .ValueMember = "id_departamento"
            .DisplayMember = "DisplayColumn" ' Usar la nueva columna combinada como el texto a mostrar
        End With

        cbSegmentoNegocio.SelectedValue = IDDEPARTAMENTOSELECION
    End Sub

    ''' <summary>
    ''' Loads the user's department id into IDDEPARTAMENTOSELECION. Because of the INNER JOIN, a
    ''' user without a matching Departamento row leaves it unchanged, and errors are only shown in a
    ''' message box.
    ''' </summary>
    Private Sub obtener_departamento()
        Try
            Dim mycommand As New SqlCommand("SELECT nombre_departamento, Departamento.id_departamento FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento WHERE id_usuario = @UsuarioID", conexion)
            mycommand.Parameters.AddWithValue("@UsuarioID", usuarioID)

            Dim myreader As SqlDataReader = mycommand.ExecuteReader()

            If myreader.Read() Then
                IDDEPARTAMENTOSELECION = myreader("id_departamento")
            End If

            myreader.Close()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Checks the entry fields before insertar_detalle. Every check runs and each failure
    ''' overwrites mensaje, so only the last failing message is shown. Product errors therefore take
    ''' precedence over motivo errors, and motivo errors over quantity errors.
    ''' </summary>
    Private Function ValidateRow() As Boolean

        Dim cantidad = txtCantidad.Text
        Dim motivo = txtMotivo.Text
        Dim mensaje = ""
        Dim valid = True

        ' The quantity must be non-empty, at most 7 characters, pass SimpleValidation and be
        ' numeric per IsNumericInput. For example, "12345678" fails on length alone.
        If String.IsNullOrEmpty(cantidad) Or cantidad.Length > 7 Or TextValidationHelper.SimpleValidation(cantidad) Or TextValidationHelper.IsNumericInput(cantidad) = False Then
            mensaje = "El campo cantidad es invalido, no puede ser vacio, revisar que sea un número, no sea mayor a 7 digitos y tampoco contenga caracteres especiales!"
            valid = False
        End If

        If String.IsNullOrEmpty(motivo) Or motivo.Length > 255 Or TextValidationHelper.SimpleValidation(motivo) Then
            mensaje = "El campo motivo es invalido, no puede ser vacio, no puede exceder los 255 caracteres y tampoco contener caracteres especiales!"
            valid = False
        End If


        ' SelectedIndex is -1 when no product is chosen, which is also the state Limpiar_Campos
        ' leaves behind.
        If cmbDescripcionProducto.SelectedIndex < 0 Then
            mensaje = "Selecciona un elemento de la lista de productos"
            valid = False
        Else
            Dim idProducto As Object = cmbDescripcionProducto.SelectedValue
            Dim productoAprobado As Boolean = False

            Dim validateQuery = " SELECT prod_nuevo FROM Productos WHERE id_producto = @idProducto"

            Using commad As New SqlCommand(validateQuery, conexion)
                commad.Parameters.AddWithValue("@idProducto", idProducto)
                Dim reader As SqlDataReader = commad.ExecuteReader()
                reader.Read()

                ' A product whose prod_nuevo holds any non-NULL value is refused, and only NULL
                ' lets it through.
                productoAprobado = Not IsDBNull(reader("prod_nuevo"))
                reader.Close()

            End Using

            If productoAprobado Then
                mensaje = "No puedes insertar un articulo nuevo, ya que aún no a sido validado por compras"
                valid = False
            End If

        End If

        If Not String.IsNullOrEmpty(mensaje) Then
            MessageBox.Show(mensaje, "Error de validación")
        End If

        Return valid

    End Function

    ''' <summary>
    ''' Opens frmChangeSegmento with the folio and the first item's segment name from grid column 5.
    ''' The items are reloaded only when the dialog returns OK, and the rows are cleared first
    ''' because cargar_dgvDetalle only appends.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Dim segmento As String = dgv_Detalle.Rows(0).Cells(5).Value
        Dim folio As String = lblFolio.Text


        Dim changeSegmento As New frmChangeSegmento(folio, segmento)

        If changeSegmento.ShowDialog() = DialogResult.OK Then 'validar con guardado o si se cancelo
            dgv_Detalle.DataSource = Nothing
            dgv_Detalle.Rows.Clear()
            cargar_dgvDetalle()
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking a file row opens the FilePath setting plus the stored relative path through
    ''' Process.Start, which uses the shell's default program.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellDoubleClick
        If e.RowIndex >= 0 Then
            Dim rutaArchivo = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            Dim datapath = ConfigurationManager.AppSettings("FilePath")
            If Not String.IsNullOrEmpty(rutaArchivo) Then
                Process.Start(datapath & rutaArchivo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A single click previews the file in pbPartidaImagen, stretched to fit. Header clicks (row
    ''' -1) are ignored.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellClick
        If e.RowIndex >= 0 Then
            Dim rutaArchivo = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            Dim datapath = ConfigurationManager.AppSettings("FilePath")
            pbPartidaImagen.ImageLocation = datapath & rutaArchivo
            pbPartidaImagen.SizeMode = PictureBoxSizeMode.StretchImage

        End If
    End Sub

    ''' <summary>
    ''' Clicking any cell of an item lists that item's attached files, using the id from hidden
    ''' column 0.
    ''' </summary>
    Private Sub dgv_Detalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellClick
        If dgv_Detalle.RowCount > 0 Then
            Dim rutaFoto As String = dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(4).Value
            Dim idPartidaSeleccionada As Integer = dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(0).Value

            If Not String.IsNullOrEmpty(rutaFoto) Then
                PictureBox6.ImageLocation = rutaFoto
            Else
                PictureBox6.Image = Nothing ' No image available for the selected item
            End If

            LoadArchivosPartida(idPartidaSeleccionada)
        End If
    End Sub

    ''' <summary>
    ''' Loads the Archivos_RequisicionDetalle rows of one item into a fresh table and rebinds the
    ''' grid to it on each call.
    ''' </summary>
    Private Sub LoadArchivosPartida(idPartidaSeleccionada As Integer)

        Dim q = "SELECT [nombre_archivo], [ruta_archivo] FROM Archivos_RequisicionDetalle WHERE id_detalle = @IdPartida"

        Dim dtFiles As New DataTable()
        Using comando As New SqlCommand(q, conexion)
            comando.Parameters.AddWithValue("@IdPartida", idPartidaSeleccionada)
            Dim adpFiles = New SqlDataAdapter(comando)
            adpFiles.Fill(dtFiles)
        End Using


        dgvMainArchivosPartida.DataSource = Nothing
        dgvMainArchivosPartida.DataSource = dtFiles
    End Sub

    Private Sub Label28_Click(sender As Object, e As EventArgs) Handles Label28.Click

    End Sub

    ''' <summary>
    ''' Stages images for the next item. Each picked file is read into memory and given a new name
    ''' with a random suffix. Only .jpg, .png and .jpeg in all lower or all upper case are kept in
    ''' selectedFiles, and other files produce a message. Nothing is uploaded until insertar_detalle
    ''' runs.
    ''' </summary>
    Private Sub btnArchivosPartida_Click(sender As Object, e As EventArgs) Handles btnArchivosPartida.Click
        ' Crear una instancia de OpenFileDialog para permitir al usuario seleccionar archivos
        Dim dialogoArchivos As New OpenFileDialog()
        dialogoArchivos.Multiselect = True ' Permitir la selección de múltiples archivos
        dialogoArchivos.Title = "Select Files"
        dialogoArchivos.Filter = "All Files (*.*)|*.*" ' Filtro para incluir todos los tipos de archivos

        ' Mostrar el diálogo para que el usuario seleccione archivos
        If dialogoArchivos.ShowDialog() = DialogResult.OK Then
            ' Recuperar las rutas de archivos seleccionados
            Dim filePaths As String() = dialogoArchivos.FileNames

            ' Para cada archivo seleccionado, convertirlo a bytes y agregarlo a la lista
            For Each filePath As String In filePaths

                Dim aleatorio As New Random()

                Dim fileBytes As Byte() = System.IO.File.ReadAllBytes(filePath)
                ' The random suffix goes before the extension, so "Foto A.jpg" becomes
                ' "FotoA_4821.jpg". The suffix ranges from 0 to 99998.
                Dim datosArchivo As New FileData() With {
                        .FileName = $"{System.IO.Path.GetFileNameWithoutExtension(filePath).Replace(" ", "").Replace(" - ", "").Replace(" & ", "")}_{aleatorio.Next(0, 99999)}{System.IO.Path.GetExtension(filePath)}",
                        .FileType = System.IO.Path.GetExtension(filePath),
                        .FileContent = fileBytes,
                        .FilePath = filePath
                    }

                If datosArchivo.FileType = ".jpg" Or datosArchivo.FileType = ".png" Or datosArchivo.FileType = ".jpeg" Or
                   datosArchivo.FileType = ".JPG" Or datosArchivo.FileType = ".PNG" Or datosArchivo.FileType = ".JPEG" Then
                    selectedFiles.Add(datosArchivo)
                Else
                    MsgBox($"{datosArchivo.FileName} es un formato de archivo incorrecto. Solo se aceptan (.jpg, .png, .jpeg).")
                End If

            Next

            ' selectedFiles is a List, which raises no change notifications, so the grid is
            ' unbound and rebound to show the added files.
            dgvFilesPartida.DataSource = Nothing
            dgvFilesPartida.DataSource = selectedFiles
        End If
    End Sub

    ''' <summary>
    ''' Saves an edited motivo or cantidad straight to requisicion_detalle. Both columns are written
    ''' on every change, and the column not being edited is taken from the current row. If motivo is
    ''' edited while the row's cantidad is not numeric, 1 is written as the quantity.
    ''' </summary>
    Private Sub dgv_Detalle_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellValueChanged

        'Validacion de indices
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        Dim columnName As String = dgv_Detalle.Columns(e.ColumnIndex).Name
        Dim row As DataGridViewRow = dgv_Detalle.CurrentRow


        If row IsNot Nothing Then
            Dim motivo = If(row.Cells("motivo").Value IsNot Nothing, row.Cells("motivo").Value.ToString(), "")
            Dim cantidad = If(IsNumeric(row.Cells("cantidad").Value), CInt(row.Cells("cantidad").Value), 1)
            Dim idDetalle = If(IsNumeric(row.Cells("ID").Value), CInt(row.Cells("ID").Value), 0)

            ' Validaciones básicas o ajustes
            If idDetalle = 0 Then
                MessageBox.Show($"Error al seleccionar partida. Id no valido.")
                Return
            End If

            'Actualizar campos permitidos en tabla requisicion
            If columnName.Equals("motivo") Then
                motivo = dgv_Detalle.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

            ElseIf columnName.Equals("cantidad") Then
                ' A non-numeric new quantity stays in the cell but is not saved.
                If Not IsNumeric(dgv_Detalle.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Return
                cantidad = dgv_Detalle.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            End If

            ' Actualizar directamente en la base de datos
            Try
                Using comando As New SqlCommand("UPDATE requisicion_detalle
                SET motivo = @motivo,
                cantidad = @cantidad
                WHERE id_detalle = @idPartida", conexion)

                    comando.Parameters.AddWithValue("@cantidad", cantidad)
                    comando.Parameters.AddWithValue("@idPartida", idDetalle)
                    comando.Parameters.AddWithValue("@motivo", motivo)

                    comando.ExecuteNonQuery()
                End Using

            Catch ex As Exception
                MessageBox.Show($"{ex.Message}")
            End Try

        End If

    End Sub
End Class
