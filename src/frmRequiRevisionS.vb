Imports System.Data.SqlClient
Imports System.Diagnostics.Eventing
Imports System.Net.Mail
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Xceed.Wpf.Toolkit.Primitives
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Configuration
Imports System.IO
Imports System.Windows.Forms.ComponentModel.Com2Interop

''' <summary>
''' Runs a modal review of one requisition, whose id comes from the shared idRequi. On load it fills
''' the lookup combos, the header, the signatures and the line-item grid, in an order where later
''' steps read values that earlier steps set. Line items are inserted, edited in place, deleted or
''' moved to another segment through SQL commands on the shared conexion, and every change is
''' followed by rebuilding dgv_Detalle from the database. Photos picked for a new line wait in
''' selectedFiles until insertar_detalle writes their rows and uploads them. The sign button chooses
''' one of three paths from the user's coordinator flag and the requisition's IsEditable flag,
''' updates REQUISICION and its detail rows, may record notification e-mails, and closes the dialog
''' through DialogResult.
''' </summary>
Public Class frmRequiRevisionS
    ''' <summary>
    ''' Department id of the logged-in user, set by obtener_departamento. Both segment-combo fillers
    ''' select it after rebinding, so obtener_departamento must run before them.
    ''' </summary>
    Dim IDDEPARTAMENTOSELECION As Integer
    ''' <summary>
    ''' Segment id that every line item of this requisition must share. cargar_dgvDetalle leaves it
    ''' at the last loaded row's segment, insertar_detalle takes it from the combo when the grid is
    ''' empty, and Button1_Click_1 refuses an insert whose combo value differs while rows exist.
    ''' </summary>
    Dim idSegmentoNegocioSelected As Integer = 0

    ''' <summary>
    ''' Photos chosen with btnArchivosPartida for the next line item. insertar_detalle consumes them
    ''' and clears the list whether the insert succeeds or throws.
    ''' </summary>
    Private selectedFiles As New List(Of FileData)

    '--------------------------
    ' Formateo
    '--------------------------
    'Formato datagrid destinos
    Private Sub formato_DgvDetalle()
        ' The add order below defines the cell indexes used elsewhere: 0 ID, 1 cantidad, 2
        ' descripcion, 3 detalle, 4 motivo, 5 segmento, 6 unidad_tipo. Rows.Add in
        ' cargar_dgvDetalle passes its values in this same order, so the two must change together.
        dgv_Detalle.Columns.Clear()

        'Columnas a ingresar/mostrar 
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("detalle", "DETALLE")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("segmento", "DEPARTAMENTO")
        dgv_Detalle.Columns.Add("unidad_tipo", "UNIDAD MEDIDA")


        'ocultar 
        dgv_Detalle.Columns(0).Visible = False

        'Tamaño de columna
        dgv_Detalle.Columns("cantidad").Width = 90
        dgv_Detalle.Columns("segmento").Width = 100
        dgv_Detalle.Columns("unidad_tipo").Width = 100
        dgv_Detalle.Columns("descripcion").Width = 200


        'Para solo lectura
        dgv_Detalle.Columns("ID").ReadOnly = True
        ' cantidad, motivo and unidad_tipo stay editable. Edits to cantidad and motivo are written
        ' back to the database by dgv_Detalle_CellValueChanged.
        dgv_Detalle.Columns("descripcion").ReadOnly = True
        dgv_Detalle.Columns("detalle").ReadOnly = True
        dgv_Detalle.Columns("segmento").ReadOnly = True

        ' While Modulo.isShoppingEditingRequi is set, the sign and cancel buttons are hidden again
        ' on every reformat of the grid.
        If isShoppingEditingRequi = True Then
            Button2.Visible = False
            Button3.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Called after loading and after attaching a PDF. It has no body, so the attachment grid keeps
    ''' whatever binding it already had.
    ''' </summary>
    Private Sub formato_DgvArchivos()

    End Sub


    ''' <summary>
    ''' Reads every detail row for the folio shown in lblFolio and runs two lookups per row, first
    ''' the segment name and then the product name, description and unit, before adding a grid row.
    ''' The caller must run formato_DgvDetalle first so the columns exist.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        'CONSULTA DE BUSQUEDA
        Dim cmd As New SqlCommand("select id_detalle, cantidad, producto, motivo, id_segmentoNegocio from requisicion_detalle  where id_requi= @idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", lblFolio.Text)
        Dim dts As SqlDataReader
        dts = cmd.ExecuteReader
        ' Declared outside the loop, so when a row's segment id has no match in Segmento_Negocio
        ' the previous row's name is reused. If this happens on the first row, the cell gets "".
        Dim segmentoNegocio = ""
        While dts.Read

            'QUERY FOR SEGMENTO NEGOCIO
            Dim sqlSegmento As String = "SELECT segmentoNegocio FROM Segmento_Negocio WHERE id_SegmentoNegocio = @idSegmento"

            Using cmdSegmento As New SqlCommand(sqlSegmento, conexion)

                ' Agregar el parámetro
                cmdSegmento.Parameters.AddWithValue("@idSegmento", dts("id_segmentoNegocio"))


                ' This reader is disposed before the product reader below is opened, while the
                ' outer reader dts stays open for the whole loop.
                Using sqlReader As SqlDataReader = cmdSegmento.ExecuteReader()

                    ' Leer el resultado y asignarlo a la variable
                    If sqlReader.Read() Then
                        segmentoNegocio = CStr(sqlReader("segmentoNegocio"))
                    End If
                End Using
            End Using

            ' The LEFT JOIN keeps products that have no unit, and their unidad_tipo cell then
            ' holds DBNull. dts(2) is the producto column, which holds the product id.
            Dim cmdSecond As New SqlCommand("SELECT prod_nombre, prod_descripcion, U.unidad_tipo from productos P LEFT JOIN Unidades U ON U.id_unidad = P.id_unidad where id_producto=@idProducto", conexion)
            cmdSecond.Parameters.AddWithValue("@idProducto", dts(2))
            Dim dtsSecond As SqlDataReader
            dtsSecond = cmdSecond.ExecuteReader
            dtsSecond.Read()

            ' Overwritten on each row, so after the loop it holds the segment id of the last row
            ' read. With no rows it keeps the value set by llenar_segmentoNegocioAgro.
            idSegmentoNegocioSelected = dts(4)

            dgv_Detalle.Rows.Add(dts(0), dts(1), If(dtsSecond.HasRows, dtsSecond(0), DBNull.Value), If(dtsSecond.HasRows, dtsSecond(1), DBNull.Value), dts(3), segmentoNegocio, If(dtsSecond.HasRows, dtsSecond(2), DBNull.Value))

            dtsSecond.Close()


        End While

        ' Requires cbSegmentoNegocio to be bound already. frmRequiRevisionS_Load ensures this by
        ' calling llenar_segmentoNegocioAgro before this method.
        cbSegmentoNegocio.SelectedValue = idSegmentoNegocioSelected

        dts.Close()
    End Sub

    ''' <summary>
    ''' Fills the header and the signature area from REQUISICION for the shared idRequi, and sets
    ''' usuarioRequi, which the signature query reads right after. Any exception shows its message
    ''' and skips the remaining steps, including the button caption.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()
        Try
            txtObservacionesS.Text = ""

            ' Because of the INNER JOIN on UnidadNegocio, a requisition with no matching business
            ' unit returns no row, which leaves the fields cleared and usuarioRequi unchanged.
            ' Columns 3 and 4 (monto_aprobado, id_proveedor) are selected but not read here.
            Dim comandoObservacion As New SqlCommand("SELECT observacion_solicita, R.id_usuario, observacion_autoriza, monto_aprobado, id_proveedor, U.nombre_completo, UN.nombre_unidadNegocio, R.id_prioridad 
                               FROM REQUISICION R
                               LEFT JOIN Usuarios U ON U.id_usuario = R.IdUserCreated
                               INNER JOIN UnidadNegocio UN on UN.id_unidadNegocio = R.id_unidadNegocio
                               WHERE ID_REQUI = @idRequi", conexion)

            comandoObservacion.Parameters.AddWithValue("@idRequi", idRequi)

            ' Ejecutar el comando y obtener el resultado
            Dim sqlResultados As SqlDataReader = comandoObservacion.ExecuteReader()


            If sqlResultados.Read() Then
                If Not sqlResultados.IsDBNull(0) Then txtObservacionesS.Text = sqlResultados.GetString(0) Else txtObservacionesS.Text = ""
                ' -1 marks a requisition without a creator id. The signature query then finds no
                ' user, and the read of its first column throws into the catch.
                If Not sqlResultados.IsDBNull(1) Then usuarioRequi = sqlResultados.GetInt32(1) Else usuarioRequi = -1
                If Not sqlResultados.IsDBNull(2) Then txtObservacionesA.Text = sqlResultados.GetString(2) Else txtObservacionesA.Text = ""
                If Not sqlResultados.IsDBNull(5) Then lblUserCreated.Text = sqlResultados.GetString(5) Else lblUserCreated.Text = ""
                If Not sqlResultados.IsDBNull(6) Then lblUnidadNegocio.Text = sqlResultados.GetString(6) Else lblUnidadNegocio.Text = ""
                ' Requires cbPrioridad to be bound by llenar_tipoPrioridad beforehand.
                If Not sqlResultados.IsDBNull(7) Then cbPrioridad.SelectedValue = sqlResultados.GetInt32(7) Else cbPrioridad.SelectedValue = -1
            End If
            sqlResultados.Close()


            ' observacion_autoriza holds the rejection reason shown in Panel3, and the panel is
            ' hidden when it is empty. Button2_Click_1 also tests this text to choose its path.
            If txtObservacionesA.Text = "" Then
                Panel3.Visible = False
            End If
            'FIRMAS---------------------------------------------------------------
            Dim Firmas As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo 
            FROM Usuarios 
            INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento
            where id_usuario=@idUsuario ", conexion)
            Firmas.Parameters.AddWithValue("@idUsuario", usuarioRequi)

            Dim dtsFirmas As SqlDataReader
            dtsFirmas = Firmas.ExecuteReader
            ' The result of Read is not checked, so a missing user makes the next column access
            ' throw into the catch below.
            dtsFirmas.Read()

            ' Firma solicitante
            If Not dtsFirmas.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(dtsFirmas(1)) Then
                ' FIRMA_USUARIO is joined to the FilePath app setting with no separator added, so
                ' either the setting or the stored value must carry the slash.
                pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & dtsFirmas(1)
            End If
            ' The same name fills both the caption under the requester's signature and the
            ' header's requester label.
            txtSolicitante.Text = dtsFirmas(2)
            lblSolicita.Text = dtsFirmas(2)

            dtsFirmas.Close()

            'Set edit mode
            Dim dbManager As DbManager = New DbManager()


            ' IsEditable only decides the caption here. Button2_Click_1 queries the flag again
            ' when it is clicked.
            Dim isEditable As Boolean = dbManager.GetIsEditable(idRequi)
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
    ''' Shows the full name of the user referenced by requisicion.id_autorizante. With no authorizer
    ''' set, the INNER JOIN returns no row and the name is left as it is.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        'Labels de resultados
        Try
            Dim cmd As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            Dim dts As SqlDataReader
            dts = cmd.ExecuteReader
            If dts.Read() Then
                txtAutoriza.Text = dts(1)
            End If
            dts.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------

    'Procedimientos
    'Insertar Detalle en lista REQUISICION_DETALLE
    Private Sub insertar_detalle()
        ' With no rows yet, the combo's segment becomes the one that every later line must match,
        ' which Button1_Click_1 checks.
        If dgv_Detalle.Rows.Count = 0 Then
            idSegmentoNegocioSelected = cbSegmentoNegocio.SelectedValue
        End If
        ' actualizando el valor con los de los registros previos
        Dim newIdDetalle As Integer
        ' Written to status_partida: 1 for a normal insert, 3 while Modulo.isShoppingEditingRequi
        ' is set.
        Dim statusPartida As Integer = 1

        If isShoppingEditingRequi = True Then
            statusPartida = 3
        End If

        Try
            ' The trailing SELECT SCOPE_IDENTITY() returns the id generated by this INSERT.
            ' ExecuteScalar hands it back as newIdDetalle for the file and date rows below.
            ' Prices, totals and received quantities start at 0. CantidadOriginal keeps the first
            ' quantity alongside cantidad, which in-grid edits later change.
            Using cmd As New SqlCommand("INSERT INTO REQUISICION_DETALLE (cantidad, precio_unitario, importe, producto, motivo, id_requi, terminado_detalle, recibido, id_listaCompra, cantidad_recibida, precio_unitario_almacen, porcentaje, id_segmentoNegocio, status_partida, CantidadOriginal, id_prioridad) VALUES (@cantidad, @precio_unitario, @importe, @producto, @motivo, @id_requi, @terminado_detalle, @recibido, @id_listaCompra, @cantidad_recibida, @precio_unitario_almacen, @porcentaje, @id_segmentoNegocio, @status_partida, @CantidadOriginal, @id_prioridad); SELECT SCOPE_IDENTITY();", conexion)

                'cantidad
                cmd.Parameters.AddWithValue("@cantidad", txtCantidad.Text)
                ' The quantity is sent as text and converted by the column type on the server.
                ' ValidateRow has already required a numeric value of at most 7 characters.
                cmd.Parameters.AddWithValue("@CantidadOriginal", txtCantidad.Text)
                'precio_unitario
                cmd.Parameters.AddWithValue("@precio_unitario", 0)
                'importe
                cmd.Parameters.AddWithValue("@importe", 0)
                'producto
                cmd.Parameters.AddWithValue("@producto", cmbDescripcionProducto.SelectedValue)
                'motivo
                cmd.Parameters.AddWithValue("@motivo", txtMotivo.Text)
                'id_requi
                cmd.Parameters.AddWithValue("@id_requi", lblFolio.Text)
                'terminado_detalle
                cmd.Parameters.AddWithValue("@terminado_detalle", 0)
                'recibido
                cmd.Parameters.AddWithValue("@recibido", 0)
                'id_listaCompra
                cmd.Parameters.AddWithValue("@id_listaCompra", 0)
                'cantidad_recibida
                cmd.Parameters.AddWithValue("@cantidad_recibida", 0)
                'precio_unitario_almacen
                cmd.Parameters.AddWithValue("@precio_unitario_almacen", 0)
                'porcentaje
                cmd.Parameters.AddWithValue("@porcentaje", 0)
                'id_segmentoNegocio
                cmd.Parameters.AddWithValue("@id_segmentoNegocio", cbSegmentoNegocio.SelectedValue)

                ' Priority and segment come from the combos at insert time, not from the
                ' requisition header.
                cmd.Parameters.AddWithValue("@id_prioridad", cbPrioridad.SelectedValue)

                'status_partida
                cmd.Parameters.AddWithValue("@status_partida", statusPartida)

                ' Ejecuta la consulta de inserción y recupera el último ID insertado
                newIdDetalle = Convert.ToInt32(cmd.ExecuteScalar())

            End Using

            ' LOS ARCHIVOS
            Dim insertDetalleFileQuery As String = "INSERT INTO Archivos_RequisicionDetalle (id_detalle, nombre_archivo, ruta_archivo) VALUES (@IdDetalle, @NombreArchivo, @RutaArchivo)"

            ' Loop through the selectedFiles and insert each file into the database
            Dim rutaArchivo As String = ""
            ' Each photo gets a row keyed by the new detail id. ruta_archivo is the fixed folder
            ' plus the generated file name, e.g. FileName "foto_4821.jpg" gives
            ' "/Requisiciones/FOTOS PRODUCTOS/foto_4821.jpg".
            For Each file In selectedFiles
                rutaArchivo = "/Requisiciones/FOTOS PRODUCTOS/" & $"{file.FileName}"
                Using insertDetalleFileCommand As New SqlCommand(insertDetalleFileQuery, conexion)
                    insertDetalleFileCommand.Parameters.AddWithValue("@IdDetalle", newIdDetalle)
                    insertDetalleFileCommand.Parameters.AddWithValue("@NombreArchivo", file.FileName)
                    insertDetalleFileCommand.Parameters.AddWithValue("@RutaArchivo", rutaArchivo)
                    insertDetalleFileCommand.ExecuteNonQuery()
                End Using
            Next

            ' Guardar los archivos a la carpeta
            For Each file In selectedFiles
                ' Uploads start only after all file rows are written, joining the FTPHost setting
                ' with the relative path. A failed upload removes its row from
                ' Archivos_RequisicionDetalle, shows a message, and lets the loop continue with the
                ' next file.
                rutaArchivo = "/Requisiciones/FOTOS PRODUCTOS/" & file.FileName
                Try
                    Dim ftpHelper As FTP_Helper = New FTP_Helper
                    ftpHelper.SaveFile(file.FilePath, ConfigurationManager.AppSettings("FTPHost") & rutaArchivo)
                Catch ex As Exception
                    Using deleteDetalleFileCommand As New SqlCommand("DELETE FROM Archivos_RequisicionDetalle WHERE id_detalle = @IdDetalle AND ruta_archivo = @RutaArchivo", conexion)
                        deleteDetalleFileCommand.Parameters.AddWithValue("@IdDetalle", newIdDetalle)
                        deleteDetalleFileCommand.Parameters.AddWithValue("@RutaArchivo", rutaArchivo)
                        deleteDetalleFileCommand.ExecuteNonQuery()
                    End Using
                    MessageBox.Show("Ocurrió un error al guardar el archivo, favor de intentarlo mas tarde.")
                End Try

            Next

            ' Limpiar los archivos y el grid 
            selectedFiles.Clear()
            ' With the list cleared and the grid unbound, the next line item starts with no
            ' photos.
            dgvFilesPartida.DataSource = Nothing


            'FECHAS (ALMACEN_SALIDAS_DETALLE)
            Dim fechaRequi As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")

            ' Emission and revision get the same timestamp, sent as text in dd/MM/yyyy HH:mm:ss
            ' form, so the server must accept that day-first order for these columns.
            Dim cmdDetalles As New SqlCommand("INSERT INTO fechas_requisicion (id_requiDetalle, fecha_emision, fecha_revision ) VALUES (@idDetalle, @fechaEmision, @fechaRevision)", conexion)
            cmdDetalles.Parameters.AddWithValue("@idDetalle", newIdDetalle)
            cmdDetalles.Parameters.AddWithValue("@fechaEmision", fechaRequi)
            cmdDetalles.Parameters.AddWithValue("@fechaRevision", fechaRequi)
            cmdDetalles.ExecuteNonQuery()

            Dim dbManager As DbManager = New DbManager()

            Dim isEditable As Boolean = dbManager.GetIsEditable(idRequi)

        Catch ex As Exception
            ' On any failure the pending photos are dropped too. Rows already written before the
            ' exception, such as the detail row or some file rows, remain.
            selectedFiles.Clear()
            dgvFilesPartida.DataSource = Nothing
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    'Eliminar Detalle en lista REQUISICION_DETALLE
    Private Sub eliminar_detalle()
        Try
            ' Defaults to Yes, so outside Modulo.isShoppingEditingRequi the line is deleted
            ' without asking.
            Dim result As DialogResult = DialogResult.Yes

            If Modulo.isShoppingEditingRequi = True Then
                result = MessageBox.Show("Estas a punto de eliminar una partida autorizada. ¿Estas segur@? Ya no se podrá recuperar...", "Advertencia!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            End If

            If result = DialogResult.Yes Then
                ' Uses the grid's current row. With an empty grid CurrentRow is Nothing, the
                ' access throws, and the catch shows the message. Related
                ' Archivos_RequisicionDetalle and fechas_requisicion rows are not touched here.
                Dim idPartida = dgv_Detalle.CurrentRow.Cells("ID").Value
                Dim cmd As New SqlCommand("DELETE from requisicion_detalle where id_detalle = @idPartida ", conexion)
                cmd.Parameters.AddWithValue("@idPartida", idPartida)
                Dim dts As SqlDataReader
                ' ExecuteReader runs the DELETE. The reader returns no rows and is closed at once,
                ' freeing the connection for the reload that follows.
                dts = cmd.ExecuteReader
                dts.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Attaches a PDF to the whole requisition. It uploads the file over FTP under a generated name
    ''' and records it in Archivos with the requisition id.
    ''' </summary>
    Private Sub insertar_Archivo()
        Dim reportePath As String = ""
        ' Desplegar menu para buscar archivo a subir
        OpenFileDialog1.Title = "Seleccione archivo PDF"
        OpenFileDialog1.Filter = "Archivo Log (*.PDF)|*.pdf"

        If (OpenFileDialog1.ShowDialog() = DialogResult.OK) Then 'si es ok, continuar proceso
            Dim fechaActual As String = Format(Date.Today(), "ddMMyy")

            Dim extension As String = Path.GetExtension(OpenFileDialog1.FileName) ' verificar extension (.pdf)

            ' The comparison ignores case, so a file ending in .PDF is accepted, as the dialog
            ' lists it.
            If String.Equals(extension, ".pdf", StringComparison.OrdinalIgnoreCase) Then
                Dim random As Integer = DateTime.Now.Millisecond 'numero random
                ' The name follows the pattern date_idRequi_usuarioID_millisecond.pdf. For
                ' example, idRequi 120, usuarioID 7 and millisecond 483 give
                ' "<ddMMyy>_120_7_483.pdf". The millisecond part (0–999) is the only thing that
                ' tells apart two uploads by the same user on the same day.
                Dim reporteServidor As String = fechaActual & "_" & idRequi & "_" & usuarioID & "_" & random & ".pdf"
                reportePath = "/Requisiciones/" & reporteServidor

                Try
                    Dim ftpHelper = New FTP_Helper
                    ftpHelper.SaveFile(OpenFileDialog1.FileName, ConfigurationManager.AppSettings("FTPHost") & reportePath)
                Catch ex As Exception
                    MessageBox.Show(("Ocurrio un error al guardar el archivo, favor de intentarlo mas tarde."))
                    Return
                End Try

                ' Runs only after the upload above succeeds.
                Dim archivo As New SqlCommand("INSERT INTO Archivos (nombre_archivo, ruta_archivo, id_requi) VALUES (@nombreArchivo, @rutaArchivo, @idRequi)", conexion)
                archivo.Parameters.AddWithValue("@nombreArchivo", reporteServidor)
                archivo.Parameters.AddWithValue("@rutaArchivo", reportePath)
                archivo.Parameters.AddWithValue("@idRequi", idRequi)
                archivo.ExecuteNonQuery()
                ' Shows the full location built from FilePath and the relative path.
                MsgBox(ConfigurationManager.AppSettings("FilePath") & reportePath)
            Else
                MsgBox("Formato de archivo incorrecto") ' Si no es .pdf
            End If

        Else
            MsgBox("No seleccionaste nada") ' Si no selecciono un archivo
        End If

    End Sub

    ''' <summary>
    ''' Submits through the rejection path: it validates the observations, then updates the header
    ''' and all detail rows of the folio. isEditable, read by the caller from DbManager, chooses
    ''' between two paths. Saving an edit clears IsEditable and sets detail status 3. Sending for
    ''' authorization sets terminado and writes notification records. The dialog closes with
    ''' DialogResult.OK only when every check passes.
    ''' </summary>
    Private Sub actualizar_requisicion(ByVal isEditable As Boolean)
        Dim query As String = ""
        ' A requisition without lines cannot be submitted, and the user is told to add products.
        If dgv_Detalle.RowCount > 0 Then

            ' The checks run in order and stop at the first failure. "ok" (2 characters) fails the
            ' 10-character minimum, and 300 characters fail the 255 limit. A True result from
            ' TextValidationHelper.SimpleValidation counts as invalid.
            Dim observaciones As String = txtObservacionesS.Text

            ' Validate the TextBox input
            If String.IsNullOrEmpty(observaciones) Then
                MessageBox.Show("El campo observaciones no puede estar vacio.", "Error de validación")
            ElseIf observaciones.Length < 10 Then
                MessageBox.Show("El campo observaciones debe incluir una breve descripción general de la requisición.", "Error de validación")
            ElseIf observaciones.Length > 255 Or TextValidationHelper.SimpleValidation(observaciones) Then
                MessageBox.Show("El campo observaciones es invalido, no debe exceder los 255 caracteres y no contener caracteres especiales!", "Error de validación")
            Else

                Dim queryPartidas As String = ""
                If isEditable = True Then
                    ' Edit path: saves the observations and clears IsEditable, and the detail rows
                    ' are closed with status_partida 3.
                    query = "UPDATE REQUISICION SET " & "observacion_solicita= @observacion, " & "IsEditable = 0 " & "WHERE id_requi = @idRequi "
                    queryPartidas = "UPDATE requisicion_detalle SET terminado_detalle = '1', status_partida=3 WHERE id_requi = @idRequi "
                Else
                    ' Submit path: marks the requisition terminado, resets llena_full and
                    ' requi_leida, and stores the shared idProveedor, which frmRequiRevisionS_Load
                    ' sets to 0.
                    query = "UPDATE REQUISICION SET " & "observacion_solicita= @observacion, " & "terminado ='1', " & "llena_full=0 , " & "requi_leida=0, " & "id_proveedor= @idProveedor " & "WHERE id_requi = @idRequi "
                    queryPartidas = "UPDATE requisicion_detalle SET terminado_detalle = '1' WHERE id_requi = @idRequi "
                    ' Called before the UPDATE statements run, so the notification records exist
                    ' even if those updates then fail.
                    enviarCorreo()
                End If

                Dim comando As New SqlCommand(query, conexion)
                comando.Parameters.AddWithValue("@observacion", txtObservacionesS.Text)
                ' Added to both queries, but only the submit query references @idProveedor.
                comando.Parameters.AddWithValue("@idProveedor", idProveedor)
                comando.Parameters.AddWithValue("@idRequi", lblFolio.Text)
                comando.ExecuteNonQuery()

                Dim comandoPartida As New SqlCommand(queryPartidas, conexion)
                comandoPartida.Parameters.AddWithValue("@idRequi", lblFolio.Text)
                comandoPartida.ExecuteNonQuery()

                MsgBox("Actualizado")
                Me.DialogResult = DialogResult.OK

            End If
        Else
            MsgBox("Agregar productos")
        End If

    End Sub

    ''' <summary>
    ''' Looks up the approvers of the current user (usuarioID). id_autorizante1 is required by the
    ''' INNER JOIN, while id_autorizante2 is optional. Builds an HTML body listing every detail row
    ''' of the folio, then writes one DbManager.InsertEmailFailed record per recipient. The status
    ''' is "Attempt", or the exception message when the Try block fails.
    ''' </summary>
    Private Sub enviarCorreo()
        ' ENVIAR CORREOS
        Dim correoUsuario As String
        ' Starts as the segment combo text and is replaced by the first approver's name when the
        ' user row is found.
        Dim nombreUsuario As String = cbSegmentoNegocio.Text
        Dim departamentoUsuario As String
        Dim correoCoordinador As String
        Dim nombreCoordinador As String
        Dim negocioSelected As String = cbUnidadNegocio.Text
        Dim folioSelected As String = lblFolio.Text
        Dim nombreUsuarioSolicita As String

        ' correo and nombre_completo come from U2 (first approver), correo2 and nombre2 from U3
        ' (second approver), and NombreUsuario from the user. nombre_departamento fills the
        ' "Segmento de Negocio" line of the body.
        Dim getDepartamento As New SqlCommand("SELECT U2.correo, U2.nombre_completo, nombre_departamento, correo2 = U3.correo, nombre2 = U3.nombre_completo, NombreUsuario = U.nombre_completo FROM Usuarios U INNER JOIN Usuarios U2 ON U2.id_usuario = U.id_autorizante1 LEFT JOIN Usuarios U3 ON U3.id_usuario = u.id_autorizante2 LEFT JOIN departamento ON U.id_departamento = departamento.id_departamento WHERE U.id_usuario = @usuarioID", conexion)
        Using getDepartamento
            getDepartamento.Parameters.AddWithValue("@usuarioID", usuarioID)
            Using reader As SqlDataReader = getDepartamento.ExecuteReader()
                If reader.Read() Then
                    nombreUsuarioSolicita = reader("NombreUsuario").ToString()
                    correoUsuario = reader("correo").ToString()
                    nombreUsuario = reader("nombre_completo").ToString()
                    departamentoUsuario = reader("nombre_departamento").ToString()
                    ' The second approver is optional. When it is Nothing, that approver is left
                    ' out of the recipients and the records below.
                    correoCoordinador = If(Not reader.IsDBNull(reader.GetOrdinal("correo2")), reader.GetString(reader.GetOrdinal("correo2")), Nothing)
                    nombreCoordinador = If(Not reader.IsDBNull(reader.GetOrdinal("nombre2")), reader.GetString(reader.GetOrdinal("nombre2")), Nothing)
                End If
            End Using
        End Using

        Dim Smtp_Server As New SmtpClient("mail.empresa.example")

        Smtp_Server.Port = 587

        Smtp_Server.Credentials = New Net.NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example"))
        Smtp_Server.EnableSsl = True
        Smtp_Server.Timeout = 10000

        ' Create an HTML table with the dynamic content
        Dim emailBody As String = $"Actualización de requisición con Folio: #{folioSelected}" & "<h1><font color=""#FDA856"">Saludos</font></h1>" & "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">actualizado</font> una requisición, con los siguientes datos</h3>" & $"<font color=""#666666""><b>Unidad de Negocio</b> {negocioSelected}</font><br>" & $"<font color=""#666666""><b>Folio</b> {folioSelected}</font><br>" & $"<font color=""#666666""><b>Solicita</b> {nombreUsuarioSolicita}</font><br>" & $"<font color=""#666666""><b>Segmento de Negocio</b> {departamentoUsuario}</font><br><br>" & "<h3><b>Lista de productos que han sido solicitados</b></h3>" & "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" & "<tr style='background-color: #eee;'>" & "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" & "<th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th>" & "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" & "<th style='border: 1px solid #ccc; padding: 5px;'>DETALLES</th>" & "</tr>"

        ' Reads the detail rows straight from the database, so the table shows what was saved
        ' rather than what the grid displays.
        Using cmdDataGrid = New SqlClient.SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            cmdDataGrid.Parameters.AddWithValue("@idRequi", folioSelected)
            Using sqlGetData = cmdDataGrid.ExecuteReader()
                While sqlGetData.Read()

                    ' Access the dynamic values from the database and append them to the HTML table
                    Dim val1 As Integer
                    Dim val2 As Integer
                    Dim val3 As String
                    ' cantidad and producto are converted to Integer and motivo to String, so a
                    ' DBNull in any of them throws here.
                    val1 = sqlGetData("cantidad")
                    val2 = sqlGetData("producto")
                    val3 = sqlGetData("motivo")

                    ' The INNER JOIN with unidades means a product without a unit returns no row,
                    ' and its line is left out of the table. A null description shows as "NA".
                    Using selectProducto As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos INNER JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)
                        selectProducto.Parameters.AddWithValue("@idProducto", val2)
                        Using readerProduct = selectProducto.ExecuteReader()
                            If readerProduct.Read Then

                                ' Get the product
                                Dim prod As String
                                Dim detalle As String
                                Dim unidad As String

                                prod = readerProduct("prod_nombre").ToString()
                                unidad = readerProduct("UNIDAD_TIPO").ToString()
                                detalle = If(IsDBNull(readerProduct("prod_descripcion")), "NA", readerProduct("prod_descripcion").ToString())

                                ' Adds one table row per line. For example, cantidad 3, product
                                ' "GUANTES" with unit "PAR", motivo "TALLER" and no description
                                ' give the cells 3 | GUANTES (PAR) | TALLER | NA.
                                emailBody &= "<tr style='border: 1px solid #ccc;'>" & $"<td style='border: 1px solid #ccc; padding: 5px;'>{val1}</td>" & $"<td style='border: 1px solid #ccc; padding: 5px;'>{prod} ({unidad})</td>" & $"<td style='border: 1px solid #ccc; padding: 5px;'>{val3}</td>" & $"<td style='border: 1px solid #ccc; padding: 5px;'>{detalle}</td>" & "</tr>"
                            End If
                        End Using
                    End Using
                End While
            End Using
        End Using

        ' Close the table and the working date detail section
        emailBody &= "</table>"

        ' Build the email message
        Dim Message As New MailMessage()
        Message.From = New MailAddress("notificaciones@empresa.example")
        ' The subject follows "REQUISICION COMPRA - <requester>: #<folio>", and the records below
        ' repeat it verbatim.
        Message.Subject = $"REQUISICION COMPRA - {nombreUsuarioSolicita}: #{folioSelected}"
        Message.Body = emailBody
        Message.IsBodyHtml = True
        Message.Priority = MailPriority.Normal

        With Message
            ' Each approver's address is added only when present. A user without a first approver
            ' finds no row above, so correoUsuario stays Nothing.
            If Not String.IsNullOrEmpty(correoUsuario) Then
                .To.Add(correoUsuario)
            End If
            If Not String.IsNullOrEmpty(correoCoordinador) Then
                .To.Add(correoCoordinador)
            End If
        End With

        ' Records are written per recipient with the same subject and body. The confirmation
        ' message appears only after both records succeed.
        Try
            ' Attempt to send the email
            Dim dbManager As New DbManager()

            ' Insert email attempt record
            If Not String.IsNullOrEmpty(correoUsuario) Then dbManager.InsertEmailFailed(correoUsuario, $"REQUISICION COMPRA - {nombreUsuarioSolicita}: #{folioSelected}", emailBody, "Attempt")
            If Not String.IsNullOrEmpty(correoCoordinador) Then
                dbManager.InsertEmailFailed(correoCoordinador, $"REQUISICION COMPRA - {nombreUsuarioSolicita}: #{folioSelected}", emailBody, "Attempt")
            End If

            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)
        Catch ex As Exception
            ' Handle email SMTP sending failure and log the error
            Dim dbManager As New DbManager()

            ' Insert email attempt record with the error message
            If Not String.IsNullOrEmpty(correoUsuario) Then dbManager.InsertEmailFailed(correoUsuario, $"REQUISICION COMPRA - {nombreUsuarioSolicita}: #{folioSelected}", emailBody, ex.Message)
            ' Insert email attempt record with the error message for CC email
            If Not String.IsNullOrEmpty(correoCoordinador) Then
                ' In the catch the recipients are recorded again with ex.Message as status. A
                ' failure after the first Attempt record therefore leaves both an Attempt row and
                ' an error row for that address.
                dbManager.InsertEmailFailed(correoCoordinador, $"REQUISICION COMPRA - {nombreUsuarioSolicita}: #{folioSelected}", emailBody, ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Escape sets DialogResult to Cancel, which closes the form when it is shown modally, the same
    ''' as Button3.
    ''' </summary>
    Private Sub frmRequiRevisionS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' VERIFICACION PARA SALIR CON LA TECLA "ESCAPE/ESC"
        If e.KeyChar = ChrW(Keys.Escape) Then
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex to -1 raises SelectedIndexChanged. With no selection its lookup finds
    ''' no product, so the stock label stays at "0 disponibles".
    ''' </summary>
    Private Sub Limpiar_Campos()
        txtCantidad.Text = ""
        txtMotivo.Text = ""
        cmbDescripcionProducto.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' The call order matters. lblFolio must hold idRequi before any folio query.
    ''' obtener_departamento sets IDDEPARTAMENTOSELECION, which llenar_segmentoNegocioAgro selects.
    ''' The unit, priority and segment combos must be bound before CARGAR_REQUISICION and
    ''' cargar_dgvDetalle set their SelectedValue. CARGAR_REQUISICION sets usuarioRequi before the
    ''' signature query uses it.
    ''' </summary>
    Private Sub frmRequiRevisionS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        idProveedor = 0
        ' The folio label also serves as the requisition id for detail queries, inserts and
        ' updates.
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

        Dim whereQuery As String = ""

        ' When unidadNegocioUsuario is 5, the product list gets an extra idTipoGiroNegocio filter.
        ' All other users see every enabled product.
        Select Case unidadNegocioUsuario
            Case 5
                whereQuery = "AND P.idTipoGiroNegocio = 4"
        End Select

        ' COMBOBOX DEL PRODUCTO
        Dim SQLprod As String = $"SELECT id_producto, (prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '') + prod_descripcion) As prod_nombre FROM productos
        WHERE IsDisabled = 0 
        {whereQuery}
        ORDER BY PROD_NOMBRE ASC"
        ' The display text joins name, optional model and description. ISNULL drops the model part
        ' when the model is NULL, e.g. "TORNILLO" with no model and description "ACERO" gives
        ' "TORNILLO / ACERO", and with model "M8" gives "TORNILLO / M8 / ACERO".
        Dim da As New SqlClient.SqlDataAdapter(SQLprod, conexion)
        Dim dt As New DataTable("productos")
        da.Fill(dt)
        With cmbDescripcionProducto
            .DataSource = dt
            .ValueMember = "id_producto"
            .DisplayMember = "prod_nombre"
            ' The editable drop-down with list-based autocomplete lets the user type part of a
            ' name. ValidateRow still requires a real selection from the list.
            .DropDownStyle = ComboBoxStyle.DropDown
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
        End With

        'Formatear combobox
        Limpiar_Campos()
    End Sub

    ''' <summary>
    ''' Attaches a requisition-level PDF through insertar_Archivo, then calls the attachment-grid
    ''' formatter.
    ''' </summary>
    Private Sub Button4_Click_1(sender As Object, e As EventArgs)
        insertar_Archivo()
        formato_DgvArchivos()
    End Sub

    ''' <summary>
    ''' Closes the dialog with Cancel and makes no database change.
    ''' </summary>
    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Decides how the requisition leaves the form, based on the current user's
    ''' CoordinadorAutorizante value (estado) and the requisition's IsEditable flag.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        Dim estado As Integer = 0
        Dim estado2 As Integer = 0
        Dim isEditable As Boolean = False

        Dim dbManager As DbManager = New DbManager()

        'Consulta para verificar si es coordinador
        Dim diferentes As New SqlCommand("SELECT CoordinadorAutorizante, CoordinadorAutorizante2 FROM Usuarios WHERE id_usuario = @usuarioID", conexion)
        diferentes.Parameters.AddWithValue("@usuarioID", usuarioID)
        Dim diferentesreader As SqlDataReader = diferentes.ExecuteReader()
        ' The Read result is not checked. If the user id has no row, the indexer below throws, and
        ' nothing in this method catches it.
        diferentesreader.Read()

        If diferentesreader(0) IsNot DBNull.Value Then
            estado = CInt(diferentesreader(0))
        End If

        If diferentesreader(1) IsNot DBNull.Value Then
            estado2 = CInt(diferentesreader(1))
        End If
        diferentesreader.Close()

        isEditable = dbManager.GetIsEditable(idRequi)

        'Si no es autorizador
        If estado = 0 And Not txtObservacionesA.Text.Equals("") Then
            ' estado 0 with a rejection reason on screen goes through actualizar_requisicion,
            ' which validates the observations and may record notifications.
            actualizar_requisicion(isEditable)

        ElseIf estado = 0 Then
            ' estado 0 with no rejection reason makes the current user id_usuario, sets
            ' flag_autorizado to 1 and clears IsEditable. This path neither validates the
            ' observations nor checks that lines exist.
            Dim cmd As New SqlCommand("UPDATE Requisicion SET id_usuario = @usuarioID, flag_autorizado= 1, IsEditable = 0  WHERE id_requi =@idRequi ", conexion)
            cmd.Parameters.AddWithValue("@usuarioID", usuarioID)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            cmd.ExecuteNonQuery()
            ' An editable requisition closes its detail rows with status 3. Otherwise
            ' notifications are recorded through enviarCorreo.
            If isEditable = True Then

                Dim queryDetalle = "UPDATE requisicion_detalle SET terminado_detalle = '1', status_partida=3 WHERE id_requi = @idRequi "
                Dim cmdDet = New SqlClient.SqlCommand(queryDetalle, conexion)
                cmdDet.Parameters.AddWithValue("@idRequi", lblFolio.Text)
                cmdDet.ExecuteNonQuery()
            Else
                enviarCorreo()

            End If
            Me.DialogResult = DialogResult.OK


            'Si no es coordinador
        Else
            ' With a nonzero estado, only an editable requisition can be saved, using the same
            ' header and detail updates as the edit path of actualizar_requisicion. Otherwise the
            ' user sees the coordinators-only message and the form stays open.
            If isEditable = True Then
                Dim query = "UPDATE REQUISICION SET " & "observacion_solicita= @observacion, " & "IsEditable = 0 " & "WHERE id_requi = @idRequi "
                Dim comando As New SqlCommand(query, conexion)
                comando.Parameters.AddWithValue("@observacion", txtObservacionesS.Text)
                comando.Parameters.AddWithValue("@idRequi", lblFolio.Text)
                comando.ExecuteNonQuery()

                Dim queryDetalle = "UPDATE requisicion_detalle SET terminado_detalle = '1', status_partida=3 WHERE id_requi = @idRequi "
                Dim cmdDet = New SqlClient.SqlCommand(queryDetalle, conexion)
                cmdDet.Parameters.AddWithValue("@idRequi", lblFolio.Text)
                cmdDet.ExecuteNonQuery()

                MessageBox.Show("Guardado")
                Me.DialogResult = DialogResult.OK
            Else
                MessageBox.Show("No fue posible enviar la requisición. solo coordinadores.")
            End If
        End If

    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        'Al dar click en el hipervínculo
        If frmConsultaProveedor.ShowDialog = Windows.Forms.DialogResult.OK Then
        End If
    End Sub

    ''' <summary>
    ''' After the product search dialog returns OK, reloads every enabled product without the unit
    ''' filter used in frmRequiRevisionS_Load, then selects the product whose id is in the shared
    ''' idProducto.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If frmBuscarProducto.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim SQLprod As String = "SELECT id_producto, (prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '') + prod_descripcion) As prod_nombre FROM productos WHERE IsDisabled = 0 ORDER BY PROD_NOMBRE ASC"
            Dim da As New SqlClient.SqlDataAdapter(SQLprod, conexion)
            Dim dt As New DataTable("productos")
            da.Fill(dt)
            With cmbDescripcionProducto
                .DataSource = dt
                .ValueMember = "id_producto"
                .DisplayMember = "prod_nombre"
                .DropDownStyle = ComboBoxStyle.DropDown
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With
            cmbDescripcionProducto.SelectedIndex = -1

            ' Reads the id back from PRODUCTOS before selecting it. If no product matches, Read
            ' returns false and reading dts(0) throws out of the handler.
            Dim cmd As New SqlCommand("select ID_PRODUCTO from PRODUCTOS where id_PRODUCTO= @idProducto", conexion)
            cmd.Parameters.AddWithValue("@idProducto", idProducto)
            Dim dts As SqlDataReader
            dts = cmd.ExecuteReader()

            dts.Read()
            cmbDescripcionProducto.SelectedValue = dts(0)
            dts.Close()
        End If

    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        ' The segment rule is checked only after ValidateRow passes, and only while rows exist.
        ' For example, lines loaded for segment 12 with the combo set to 15 are rejected. After an
        ' insert the grid is rebuilt from the database and the inputs are cleared. Focus returns
        ' to the quantity box in every case.
        If ValidateRow() Then
            ' Verificar si se quiere agregar un segmento diferente al 'PEDIDO' para poder insertarlo
            If dgv_Detalle.Rows.Count > 0 And idSegmentoNegocioSelected <> cbSegmentoNegocio.SelectedValue Then
                MsgBox("No esta permitido crear un requisicion que incluya multiples segmentos de negocio.")
                Exit Sub
            End If
            insertar_detalle()
            formato_DgvDetalle()
            cargar_dgvDetalle()
            Limpiar_Campos()
        End If
        txtCantidad.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the current line, then rebuilds the grid from the database whether or not the delete
    ''' ran.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' LLAMAR AL PROCEDIMIENTO PARA CREAR REQUISICION
        eliminar_detalle()
        formato_DgvDetalle()
        cargar_dgvDetalle()
    End Sub

    Private Sub cmbDescripcionProducto_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbDescripcionProducto.KeyDown
        cmbDescripcionProducto.DroppedDown = False
    End Sub

    ''' <summary>
    ''' Recomputes the stock label when the product box loses focus. For example, prod_stock 12 with
    ''' unit "CAJA" gives "12  CAJA disponibles", with two spaces here and one in
    ''' SelectedIndexChanged. The unit query runs on conexion1 while the product reader on conexion
    ''' is still open. Any error, including having no selection, is swallowed and leaves "0
    ''' disponibles".
    ''' </summary>
    Private Sub cmbDescripcionProducto_LostFocus(sender As Object, e As EventArgs) Handles cmbDescripcionProducto.LostFocus
        txtStockDisponible.Text = "0 disponibles"
        Dim id_producto = 0
        Dim stock_prod = 0
        Dim id_unidad = 0
        Try
            ' Obtener stock y Unidad
            id_producto = cmbDescripcionProducto.SelectedValue
            Dim stock As New SqlCommand("SELECT prod_stock, id_unidad FROM productos where id_producto = @idProducto", conexion)
            stock.Parameters.AddWithValue("@idProducto", id_producto)
            Dim stockReader As SqlDataReader
            stockReader = stock.ExecuteReader()
            stockReader.Read()

            id_unidad = stockReader(1)
            ' Get unidad 

            Dim getUnidad As New SqlCommand("select unidad_tipo from unidades where id_unidad = @idUnidad", conexion1)
            getUnidad.Parameters.AddWithValue("@idUnidad", id_unidad)
            Dim getUnidadReader As SqlDataReader
            getUnidadReader = getUnidad.ExecuteReader()
            getUnidadReader.Read()


            txtStockDisponible.Text = stockReader(0) & "  " & getUnidadReader(0) & " disponibles"

            getUnidadReader.Close()

            ' Cerrar reader
            stockReader.Close()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Performs the same lookup as the LostFocus handler. It also fires while the combo is being
    ''' bound, when SelectedValue may not be a product id, and that failure falls into the empty
    ''' catch. Cleared, it finds no product and leaves "0 disponibles".
    ''' </summary>
    Private Sub cmbDescripcionProducto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDescripcionProducto.SelectedIndexChanged
        txtStockDisponible.Text = "0 disponibles"
        Dim id_producto = 0
        Dim stock_prod = 0
        Dim id_unidad = 0
        Try
            ' Obtener stock y Unidad
            id_producto = cmbDescripcionProducto.SelectedValue
            Dim stock As New SqlCommand("SELECT prod_stock, id_unidad FROM productos where id_producto = @idProducto", conexion)
            stock.Parameters.AddWithValue("@idProducto", id_producto)
            Dim stockReader As SqlDataReader
            stockReader = stock.ExecuteReader()
            If Not stockReader.Read() Then
                stockReader.Close()
                Exit Sub
            End If

            id_unidad = stockReader(1)
            ' Get unidad 

            Dim getUnidad As New SqlCommand("select unidad_tipo from unidades where id_unidad = @idUnidad", conexion1)
            getUnidad.Parameters.AddWithValue("@idUnidad", id_unidad)
            Dim getUnidadReader As SqlDataReader
            getUnidadReader = getUnidad.ExecuteReader()
            getUnidadReader.Read()


            txtStockDisponible.Text = stockReader(0) & " " & getUnidadReader(0) & " disponibles"

            getUnidadReader.Close()

            ' Cerrar reader
            stockReader.Close()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Raised for selections made by the user, and shows the stock without the unit, e.g. "12
    ''' disponibles". The label keeps whichever text the last of these handlers wrote.
    ''' </summary>
    Private Sub cmbDescripcionProducto_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbDescripcionProducto.SelectionChangeCommitted
        Try
            Dim id_producto = 0
            id_producto = cmbDescripcionProducto.SelectedValue
            Dim stock As New SqlCommand("SELECT prod_stock FROM productos where id_producto=@idProducto ", conexion)
            stock.Parameters.AddWithValue("@idProducto", id_producto)
            Dim stockdr As SqlDataReader
            stockdr = stock.ExecuteReader()
            stockdr.Read()
            txtStockDisponible.Text = stockdr(0) & " disponibles"
            stockdr.Close()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtCantidad_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidad.KeyPress
        ' Rejects every character that is neither a digit nor a control key such as Backspace, so
        ' only digits can be typed. Text pasted with Ctrl+V is not filtered here.
        e.Handled = Not IsNumeric(e.KeyChar) And Not Char.IsControl(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Binds every business unit. Binding the data source can raise
    ''' cbUnidadNegocio_SelectedIndexChanged, which rebinds the segment combo.
    ''' </summary>
    Private Sub llenar_UnidadNegocio()
        Dim SQLsucursal As String = "SELECT * FROM unidadNegocio"
        Dim da As New SqlClient.SqlDataAdapter(SQLsucursal, conexion)
        Dim dt As New DataTable("UnidadNegocio")
        da.Fill(dt)
        With cbUnidadNegocio
            .DataSource = dt
            .ValueMember = "id_unidadNegocio"
            .DisplayMember = "nombre_unidadNegocio"
        End With
    End Sub

    ''' <summary>
    ''' Must run before CARGAR_REQUISICION sets cbPrioridad.SelectedValue.
    ''' </summary>
    Private Sub llenar_tipoPrioridad()
        Dim SQLsucursal As String = "SELECT * FROM prioridad"
        Dim da As New SqlClient.SqlDataAdapter(SQLsucursal, conexion)
        Dim dt As New DataTable("Prioridad")
        da.Fill(dt)
        With cbPrioridad
            .DataSource = dt
            .ValueMember = "id_prioridad"
            .DisplayMember = "tipo_Prioridad"
        End With
    End Sub

    ''' <summary>
    ''' Builds the segment list for the selected business unit. The user's department id picks one
    ''' of several Departamento filters, and departments 14 and 39 are excluded in the broad case
    ''' and the single-department case. The result gets a computed DisplayColumn, and the department
    ''' found by obtener_departamento is selected.
    ''' </summary>
    Private Sub llenar_segmentoNegocioAgro()
        ' SelectedItem is a DataRowView, so indexing it by column name gives the unit id. This
        ' needs llenar_UnidadNegocio to have run.
        Dim selectedUnidadNegocio = cbUnidadNegocio.SelectedItem("id_unidadNegocio")
        Dim departamentoUser As Object
        Dim sqlDepartamentoUsuario As String = "SELECT id_departamento FROM Usuarios WHERE id_usuario=@usuarioID"
        Using sqlDepartmaentoUserName = New SqlCommand(sqlDepartamentoUsuario, conexion)
            sqlDepartmaentoUserName.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultado As Object = sqlDepartmaentoUserName.ExecuteScalar()
            ' A user with no department leaves departamentoUser as Nothing, and the late-bound
            ' comparisons below then treat it as 0.
            If Not IsDBNull(resultado) Then
                departamentoUser = resultado
            End If
        End Using

        Dim sqlDepartamentos As String = ""
        ' The checks run in order. The listed departments see every department of the unit, while
        ' 48, 17 and 3 each see a fixed small set. Otherwise, users of unit 5 see all departments
        ' and everyone else sees only their own. The tipoUsuario = 4 branch builds the same query
        ' as the final Else.
        If (departamentoUser = 5 _
                Or departamentoUser = 8 _
                Or departamentoUser = 9 _
                Or departamentoUser = 14 _
                Or departamentoUser = 10 _
                Or departamentoUser = 35 _
                Or departamentoUser = 12 _
                Or departamentoUser = 79 _
                Or departamentoUser = 77 _
                Or departamentoUser = 34 _
                Or departamentoUser = 37 _
                Or departamentoUser = 42 _
                Or departamentoUser = 24 _
                Or departamentoUser = 58 _
                Or departamentoUser = 51 _
                Or departamentoUser = 52 _
                Or departamentoUser = 30 _
                Or departamentoUser = 49) Then
            sqlDepartamentos = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        ElseIf (departamentoUser = 48) Then
            sqlDepartamentos = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 48 OR id_departamento = 46 OR id_departamento = 33)"
        ElseIf (departamentoUser = 17) Then
            sqlDepartamentos = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 17 OR id_departamento = 23 OR id_departamento = 42)"
        ElseIf (departamentoUser = 3) Then
            sqlDepartamentos = "SELECT * FROM Departamento WHERE (id_departamento = @idDepartamento OR id_departamento = 1) AND id_UnidadNegocio = @idUnidadNegocio"
        ElseIf (unidadNegocioUsuario = 5) Then
            sqlDepartamentos = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio"
        ElseIf (tipoUsuario = 4) Then
            sqlDepartamentos = "SELECT * FROM Departamento WHERE id_departamento = @idDepartamento AND id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        Else
            sqlDepartamentos = "SELECT * FROM Departamento WHERE id_departamento = @idDepartamento AND id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        End If


        Dim da As New SqlClient.SqlDataAdapter(sqlDepartamentos, conexion)
        da.SelectCommand.Parameters.AddWithValue("@idUnidadNegocio", selectedUnidadNegocio)
        ' Nothing becomes DBNull, so a user without a department matches no row in the queries
        ' that filter on @idDepartamento. Queries without that parameter ignore it.
        da.SelectCommand.Parameters.AddWithValue("@idDepartamento", If(departamentoUser, DBNull.Value))
        Dim dt As New DataTable("Departmento")
        da.Fill(dt)

        ' An expression column computed by the DataTable, e.g. segmento_Negocio "AGRO" and
        ' nombre_departamento "RIEGO" give "AGRO - RIEGO".
        dt.Columns.Add("DisplayColumn", GetType(String), "segmento_Negocio + ' - ' + nombre_departamento")

        With cbSegmentoNegocio
            .DataSource = dt
            .ValueMember = "id_departamento"
            .DisplayMember = "DisplayColumn"
        End With

        ' Seeds the segment rule with the user's department. cargar_dgvDetalle overwrites it when
        ' the requisition already has lines.
        idSegmentoNegocioSelected = departamentoUser

        ' The selection uses IDDEPARTAMENTOSELECION rather than idSegmentoNegocioSelected. Both
        ' hold the user's department, obtained by different queries.
        If idSegmentoNegocioSelected <> 0 Then
            cbSegmentoNegocio.SelectedValue = IDDEPARTAMENTOSELECION
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the segment list whenever the business unit changes and reselects the user's
    ''' department. It uses the same filters as llenar_segmentoNegocioAgro except that it has no
    ''' branch for unidadNegocioUsuario 5, and it leaves idSegmentoNegocioSelected untouched.
    ''' </summary>
    Private Sub cbUnidadNegocio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbUnidadNegocio.SelectedIndexChanged
        Dim selectedUnidadNegocio = cbUnidadNegocio.SelectedItem("id_unidadNegocio")

        Dim departamentoUser As Object


        Dim sqlDepartamentoUsuario As String = "SELECT id_departamento FROM Usuarios WHERE id_usuario=@usuarioID"
        Using sqlDepartmaentoUserName = New SqlCommand(sqlDepartamentoUsuario, conexion)
            sqlDepartmaentoUserName.Parameters.AddWithValue("@usuarioID", usuarioID)
            Dim resultado As Object = sqlDepartmaentoUserName.ExecuteScalar()
            If Not IsDBNull(resultado) Then
                departamentoUser = resultado
            End If
        End Using

        Dim sqlDepartamentos As String = ""
        If (departamentoUser = 5 _
                Or departamentoUser = 8 _
                Or departamentoUser = 9 _
                Or departamentoUser = 14 _
                Or departamentoUser = 10 _
                Or departamentoUser = 35 _
                Or departamentoUser = 12 _
                Or departamentoUser = 79 _
                Or departamentoUser = 77 _
                Or departamentoUser = 34 _
                Or departamentoUser = 37 _
                Or departamentoUser = 42 _
                Or departamentoUser = 24 _
                Or departamentoUser = 58 _
                Or departamentoUser = 52 _
                Or departamentoUser = 30 _
                Or departamentoUser = 51 _
                Or departamentoUser = 49) Then
            sqlDepartamentos = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        ElseIf (departamentoUser = 48) Then
            sqlDepartamentos = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 48 OR id_departamento = 46 OR id_departamento = 33)"
        ElseIf (departamentoUser = 17) Then
            sqlDepartamentos = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 17 OR id_departamento = 23 OR id_departamento = 42)"
        ElseIf (departamentoUser = 3) Then
            sqlDepartamentos = "SELECT * FROM Departamento WHERE (id_departamento = @idDepartamento OR id_departamento = 1) AND id_UnidadNegocio = @idUnidadNegocio"
        ElseIf (tipoUsuario = 4) Then
            sqlDepartamentos = "SELECT * FROM Departamento WHERE id_departamento = @idDepartamento AND id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        Else
            sqlDepartamentos = "SELECT * FROM Departamento WHERE id_departamento = @idDepartamento AND id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        End If


        Dim da As New SqlClient.SqlDataAdapter(sqlDepartamentos, conexion)
        da.SelectCommand.Parameters.AddWithValue("@idUnidadNegocio", selectedUnidadNegocio)
        da.SelectCommand.Parameters.AddWithValue("@idDepartamento", If(departamentoUser, DBNull.Value))
        Dim dt As New DataTable("Departmento")
        da.Fill(dt)

        dt.Columns.Add("DisplayColumn", GetType(String), "segmento_Negocio + ' - ' + nombre_departamento")

        With cbSegmentoNegocio
            .DataSource = dt
            .ValueMember = "id_departamento"
            .DisplayMember = "DisplayColumn"
        End With

        cbSegmentoNegocio.SelectedValue = IDDEPARTAMENTOSELECION
    End Sub

    ''' <summary>
    ''' Loads the current user's department id into IDDEPARTAMENTOSELECION. With no matching user or
    ''' department the value stays unchanged, which is 0 on first load.
    ''' </summary>
    Private Sub obtener_departamento()
        'Labels de resultados
        Try
            Dim cmd As New SqlCommand("SELECT nombre_departamento, Departamento.id_departamento FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento WHERE id_usuario = @UsuarioID", conexion)
            cmd.Parameters.AddWithValue("@UsuarioID", usuarioID)
            Dim sqlReader As SqlDataReader = cmd.ExecuteReader()

            If sqlReader.Read() Then
                IDDEPARTAMENTOSELECION = CInt(sqlReader("id_departamento"))
            End If

            sqlReader.Close()

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the input row before insertion. Each failing check overwrites errorMessage, so only
    ''' the last failure is shown, while is_valid turns False for all of them. For example, an empty
    ''' cantidad with no product selected shows only the product message.
    ''' </summary>
    Private Function ValidateRow() As Boolean
        Dim validCantidad As String = txtCantidad.Text
        Dim validMotivo As String = txtMotivo.Text
        Dim errorMessage As String = ""
        Dim is_valid As Boolean = True

        ' For example, "1200" passes, while "12345678" (8 characters) or "" fails. A True result
        ' from SimpleValidation means invalid input.
        If (String.IsNullOrEmpty(validCantidad) Or validCantidad.Length > 7 Or TextValidationHelper.SimpleValidation(validCantidad) Or Not TextValidationHelper.IsNumericInput(validCantidad)) Then
            errorMessage = "El campo cantidad es invalido, no puede ser vacio, revisar que sea un número, no sea mayor a 7 digitos y tampoco contenga caracteres especiales!"
            is_valid = False
        End If

        If (String.IsNullOrEmpty(validMotivo) Or validMotivo.Length > 255 Or TextValidationHelper.SimpleValidation(validMotivo)) Then
            errorMessage = "El campo motivo es invalido, no puede ser vacio, no puede exceder los 255 caracteres y tampoco contener caracteres especiales!"
            is_valid = False
        End If

        If cmbDescripcionProducto.SelectedIndex < 0 Then
            errorMessage = "Selecciona un elemento de la lista de productos"
            is_valid = False
        Else
            Dim idProduct = cmbDescripcionProducto.SelectedValue
            Dim prodNuevo As Boolean = False

            Dim getProductoBySelected As String = " SELECT prod_nuevo FROM Productos WHERE id_producto = @idProducto"
            Using commandCheckNuevo As New SqlCommand(getProductoBySelected, conexion)
                commandCheckNuevo.Parameters.AddWithValue("@idProducto", cmbDescripcionProducto.SelectedValue)
                ' Create a SqlDataReader to read the user data
                Dim reader As SqlDataReader = commandCheckNuevo.ExecuteReader()
                reader.Read()
                ' Any non-null prod_nuevo, whatever its value, marks the product as new and blocks
                ' it.
                prodNuevo = (Not IsDBNull(reader.Item("prod_nuevo")))
                reader.Close()
            End Using
            If prodNuevo Then
                errorMessage = "No puedes insertar un articulo nuevo, ya que aún no a sido validado por compras"
                is_valid = False
            End If

        End If


        If Not String.IsNullOrEmpty(errorMessage) Then
            MessageBox.Show(errorMessage, "Error de validación")
        End If

        Return is_valid
    End Function

    ''' <summary>
    ''' Opens frmChangeSegmento for the whole folio and passes the segment name text from column 5
    ''' of the first row. At least one row is needed, and on OK the grid rows are cleared and
    ''' reloaded.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim nombreSegmento As String = dgv_Detalle.Rows(0).Cells(5).Value
        Dim requiIDSelected = lblFolio.Text
        Dim changeSegmento As New frmChangeSegmento(requiIDSelected, nombreSegmento)
        Dim result = changeSegmento.ShowDialog()
        If result = DialogResult.OK Then

            ' The grid is filled by Rows.Add rather than by binding. Clearing the rows here stops
            ' the reload from duplicating lines, since this path does not call formato_DgvDetalle.
            dgv_Detalle.DataSource = Nothing
            dgv_Detalle.Rows.Clear()
            ' Setup the grid padre
            cargar_dgvDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Opens the attachment with its associated program, using FilePath joined with the stored
    ''' relative path. Empty paths are ignored.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellDoubleClick
        If e.RowIndex >= 0 Then
            ' Obten el base path 
            Dim filePath As Object = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            Dim fullPath = ConfigurationManager.AppSettings("FilePath")

            ' Abre el archivo si se tiene el path en la carpeta compartida
            If Not String.IsNullOrEmpty(filePath) Then
                Process.Start(fullPath & filePath)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Previews the clicked attachment, stretched to fit the box, from the same combined path.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellClick
        If e.RowIndex >= 0 Then
            ' Get the underlying data source
            Dim filePath As Object = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            Dim fullPath = ConfigurationManager.AppSettings("FilePath")
            pbPartidaImagen.ImageLocation = fullPath & filePath
            pbPartidaImagen.SizeMode = PictureBoxSizeMode.StretchImage
        End If
    End Sub

    ''' <summary>
    ''' Cell 4 is the motivo column, and its text is used as PictureBox6's image location. Cell 0 is
    ''' the detail id, which selects the line's attached files.
    ''' </summary>
    Private Sub dgv_Detalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellClick
        If Not dgv_Detalle.RowCount <= 0 Then
            Dim imageURL As String = dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(4).Value
            Dim idPartidaSeleccionada As Integer = dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(0).Value

            ' Load the image into the PictureBox
            If Not String.IsNullOrEmpty(imageURL) Then
                PictureBox6.ImageLocation = imageURL
            Else
                PictureBox6.Image = Nothing ' Or set a default image if required
            End If

            LoadArchivosPartida(idPartidaSeleccionada)
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the attachment grid to the selected line's file names and relative paths. Both
    ''' attachment click handlers read the ruta_archivo column.
    ''' </summary>
    Private Sub LoadArchivosPartida(ByVal idPartidaSeleccionada As Integer)
        ' Llamada a la base de datos
        Dim query As String = "SELECT [nombre_archivo], [ruta_archivo] FROM Archivos_RequisicionDetalle WHERE id_detalle = @IdPartida"
        Dim dataTable As New DataTable()

        ' Execute the query and fill the DataTable
        Using cmd As New SqlCommand(query, conexion)
            cmd.Parameters.AddWithValue("@IdPartida", idPartidaSeleccionada)
            Dim adapter As New SqlDataAdapter(cmd)
            adapter.Fill(dataTable)
        End Using

        ' Mostrar los archivos
        dgvMainArchivosPartida.DataSource = Nothing
        ' Binding a new DataTable replaces the previous line's files rather than adding to them.
        dgvMainArchivosPartida.DataSource = dataTable

    End Sub

    Private Sub Label28_Click(sender As Object, e As EventArgs) Handles Label28.Click

    End Sub

    ''' <summary>
    ''' Collects photos for the next line item in selectedFiles without uploading them.
    ''' insertar_detalle stores and uploads them later. Each file is read fully into memory as
    ''' FileContent.
    ''' </summary>
    Private Sub btnArchivosPartida_Click(sender As Object, e As EventArgs) Handles btnArchivosPartida.Click
        ' Create an instance of OpenFileDialog
        Dim dialogoArchivos As New OpenFileDialog()
        dialogoArchivos.Multiselect = True  ' Enable multi-select
        dialogoArchivos.Title = "Select Files"
        dialogoArchivos.Filter = "All Files (*.*)|*.*" ' Optional filter to show only certain file types

        ' Show the dialog and get the user's selection
        If dialogoArchivos.ShowDialog() = DialogResult.OK Then
            ' Loop through all selected file paths
            For Each selectedFilePath As String In dialogoArchivos.FileNames
                Dim r As New Random()
                ' Get the file name and type
                Dim data As Byte() = File.ReadAllBytes(selectedFilePath)
                ' FileName is the original name without spaces, then an underscore and a random
                ' number from 0 to 99998, placed before the extension. For example, "Mi foto.jpg"
                ' becomes "Mifoto_4821.jpg". The extension check uses FileType, which comes from
                ' the original path.
                Dim files = New FileData With {
                           .FileName = $"{Path.GetFileNameWithoutExtension(selectedFilePath).Replace(" ", "").Replace(" - ", "").Replace(" & ", "")}_{r.Next(0, 99999)}{Path.GetExtension(selectedFilePath)}",
                           .FileType = Path.GetExtension(selectedFilePath),
                           .FileContent = data,
                           .FilePath = selectedFilePath
                      }

                ' Exact-case comparison: .jpg, .png and .jpeg pass in all lower or all upper case,
                ' while ".Jpg" is rejected.
                If files.FileType = ".jpg" Or
                    files.FileType = ".png" Or
                    files.FileType = ".jpeg" Or
                    files.FileType = ".JPG" Or
                    files.FileType = ".PNG" Or
                    files.FileType = ".JPEG" Then

                    selectedFiles.Add(files)

                Else
                    MsgBox($"{files.FileName} es un formato de archivo incorrecto. Solo se aceptan (.jpg, .png, .jpeg).")
                End If

            Next

            ' A plain List raises no change notifications, so the grid is unbound first to make it
            ' show the new contents.
            dgvFilesPartida.DataSource = Nothing
            dgvFilesPartida.DataSource = selectedFiles
        End If
    End Sub

    ''' <summary>
    ''' Writes an in-grid edit back to requisicion_detalle. Both cantidad and motivo are saved every
    ''' time, taking their values from the current row.
    ''' </summary>
    Private Sub dgv_Detalle_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellValueChanged
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        Dim editedColumn As String = dgv_Detalle.Columns(e.ColumnIndex).Name
        Dim dataRow As DataGridViewRow = dgv_Detalle.CurrentRow

        If dataRow IsNot Nothing Then
            Dim motivo As String = If(dataRow.Cells("motivo").Value IsNot Nothing, dataRow.Cells("motivo").Value.ToString(), "")
            ' A non-numeric cantidad falls back to 1. For example, editing motivo on a row whose
            ' cantidad cell is empty saves cantidad 1.
            Dim cantidad As Integer = If(IsNumeric(dataRow.Cells("cantidad").Value), CInt(dataRow.Cells("cantidad").Value), 1)
            Dim idPartida As Integer = If(IsNumeric(dataRow.Cells("ID").Value), CInt(dataRow.Cells("ID").Value), 0)

            ' ID 0 means the row has no numeric detail id, so nothing is saved.
            If idPartida = 0 Then
                MessageBox.Show("Error al seleccionar partida. Id no valido.")
                Exit Sub
            End If

            If editedColumn.Equals("motivo") Then
                motivo = dgv_Detalle.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            ElseIf editedColumn.Equals("cantidad") Then
                ' A non-numeric entry is not saved.
                If Not IsNumeric(dgv_Detalle.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Exit Sub
                cantidad = dgv_Detalle.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            End If

            Try
                Using updatePartidaCommand As New SqlCommand("UPDATE requisicion_detalle
                SET motivo = @motivo,
                cantidad = @cantidad
                WHERE id_detalle = @idPartida", conexion)
                    updatePartidaCommand.Parameters.AddWithValue("@cantidad", cantidad)
                    updatePartidaCommand.Parameters.AddWithValue("@idPartida", idPartida)
                    updatePartidaCommand.Parameters.AddWithValue("@motivo", motivo)


                    updatePartidaCommand.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub


End Class
