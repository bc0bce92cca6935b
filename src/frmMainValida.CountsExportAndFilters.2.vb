' Builds per-line details and status counts for the dgvPartidas grid and exports the grid to
' Excel. ObtenerDetallesPorIdDetalle runs four queries on the shared conexion for one line id. It
' returns a 15-value row, which btnExportarExce_Click appends after the grid's own columns.
' ContarEstatus tallies the Estatus column into five labels and is re-run by the grid's change
' handlers. The unit check-box handlers set UNIDADSELECCIONADA and reload the grid through
' dvPartidas_Load with a date-mode code built from chkEmision and chkFechaEntrega, while the
' file-grid handlers open or preview attachments under the FilePath app setting.
Imports System.Configuration
Imports System.Runtime.InteropServices
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class frmMainValida
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns string arrays for the line idDetalle. The first three lookups each keep only the
    ''' first row read and default to an empty string; the main query then adds one 15-value array
    ''' per row it returns. The value order must match columnasQueSeIncluiranTraslados in
    ''' btnExportarExce_Click, which writes the first array under those headers. conexion must
    ''' already be open, and each reader is closed by its Using before the next command executes on
    ''' that connection.
    ''' </summary>
    Private Function ObtenerDetallesPorIdDetalle(idDetalle As String) As List(Of String())
        '----LISTA DONDE GUARDAMOS EL HISTORIAL SEGUN LA PARTIDA
        Dim historiales As New List(Of String())
        ' Despite its name, this holds the latest HistorialRecibaSolicitante date (highest
        ' id_HistorialEntrega), found only when the line's status_partida is 7. It fills the
        ' "Fecha Entrega Solicitante" slot of the result.
        Dim itemNombreProducto As String = ""
        '-----OBTENER FECHA A LA QUE SE SOLICITO EL PRODUCTO PARA RECIBIR
        Dim consultaHistorial As String = " SELECT TOP 1 HR.Historial_Fecha 
          FROM HistorialRecibaSolicitante HR 
          LEFT JOIN requisicion_detalle RD ON RD.id_detalle = HR.id_DetalleRequsicion
          WHERE HR.id_DetalleRequsicion = @id_detalle AND RD.status_partida = 7 ORDER BY id_HistorialEntrega DESC"
        Using HISTORIALEXE As New SqlClient.SqlCommand(consultaHistorial, conexion)
            '---AGREGAMOS PARAMETRO PARA HISTORIAL
            HISTORIALEXE.Parameters.AddWithValue("@id_detalle", idDetalle)
            Using REHISTORIAL As SqlClient.SqlDataReader = HISTORIALEXE.ExecuteReader


                'Si queremos obtener solo el primer valor
                If REHISTORIAL.Read Then
                    If Not REHISTORIAL.Item("Historial_Fecha") Is DBNull.Value Then
                        itemNombreProducto = REHISTORIAL.Item("Historial_Fecha").ToString()
                    End If
                End If
            End Using
        End Using
        '--------------------------------------------------------------
        '-----OBTENER LA FECHA DE COMPRADO DE COMPRAS
        Dim FechaComprado As String = ""
        ' The purchase-list date is reached through the line's id_ListaCompra. With no list
        ' linked, the inner join returns nothing and FechaComprado stays empty. It is exported
        ' under "Fecha Cotizacion".
        Dim cosulta As String = "SELECT LC.fecha
          FROM ListaCompra LC 
          INNER JOIN requisicion_detalle RD ON RD.id_ListaCompra = LC.id_ListaCompra
          WHERE RD.id_detalle = @id_detalle"
        Using ExeCompr As New SqlClient.SqlCommand(cosulta, conexion)
            '---AGREGAMOS PARAMETRO PARA HISTORIAL
            ExeCompr.Parameters.AddWithValue("@id_detalle", idDetalle)
            Using REComp As SqlClient.SqlDataReader = ExeCompr.ExecuteReader


                'Si queremos obtener solo el primer valor
                If REComp.Read Then
                    If Not REComp("fecha") Is DBNull.Value Then
                        FechaComprado = REComp("fecha").ToString()
                    End If
                End If

            End Using
        End Using
        '-----------------------------------------------------------------
        '------OBTENER LA OBSERVACION
        Dim OBSERVACION As String = ""
        ' The observation comes from the parent Requisicion header, so every line of the same
        ' requisition gets the same text.
        Dim QUERYOB As String = "SELECT R.observacion_solicita
        FROM requisicion_detalle RD 
        INNER JOIN  Requisicion R ON R.id_requi = RD.id_requi
        WHERE RD.id_detalle = @id_detalle"
        Using execobs As New SqlClient.SqlCommand(QUERYOB, conexion)
            execobs.Parameters.AddWithValue("@id_detalle", idDetalle)
            Using obersv As SqlClient.SqlDataReader = execobs.ExecuteReader()
                If obersv.Read Then
                    If Not obersv("observacion_solicita") Is DBNull.Value Then
                        OBSERVACION = obersv("observacion_solicita").ToString()
                    End If
                End If
            End Using
        End Using
        '------------------------------------------------------------------
        Dim query As String = "SELECT r.precio_unitario, r.importe, r.importemx, r.id_ListaCompra, m.simbologia, a.fecha_entrega, r.fecha_recepcion, r.FechaEntrega, r.cantidad, r.cantidad_recibida, r.motivo, r.Descripcion
                                FROM requisicion_detalle r
                                LEFT JOIN archivos a ON a.id_listaCompra = r.id_ListaCompra
                                LEFT JOIN Moneda m ON a.id_moneda = m.id_moneda
                                WHERE r.id_detalle = @idDetalle;"
        ' The left joins keep the line even when it has no archivos or Moneda row; simbologia and
        ' fecha_entrega then read as DBNull, and ToString gives an empty string. If archivos holds
        ' several rows for the same id_ListaCompra, the line comes back once per file row.
        Dim command As New SqlClient.SqlCommand(query, conexion)
        command.Parameters.AddWithValue("@idDetalle", idDetalle)

        Using reader As SqlClient.SqlDataReader = command.ExecuteReader()
            While reader.Read()
                'CONDICIONAL PARA CALCULAR DIFERENCIA ENTRE FECHA RECIBIDA Y FECHA COMPROMETIDA
                Dim CalculoAtraso As String = "NA"
                ' Days are counted as FechaEntrega minus fecha_recepcion, so the value is positive
                ' when reception came before the committed date. For example, FechaEntrega on day
                ' 10 and reception on day 7 give "3", and reception on day 12 gives "-2".
                ' TimeSpan.Days drops partial days, and a missing date on either side leaves "NA".
                If Not IsDBNull(reader.Item("fecha_recepcion")) AndAlso Not IsDBNull(reader.Item("FechaEntrega")) Then
                    Dim fechaRecepcion As Date = Convert.ToDateTime(reader.Item("fecha_recepcion"))
                    Dim FechaEntrega As Date = Convert.ToDateTime(reader.Item("FechaEntrega"))
                    CalculoAtraso = (FechaEntrega - fechaRecepcion).Days.ToString
                End If
                '------CONDICIONAL PSRA OBTENER LA CANTIDAD FALTANTE-------------------
                Dim cantidadFaltante As Double
                ' Both quantities are converted implicitly from the reader values, so a DBNull in
                ' either column makes the conversion throw. For example, 10 requested and 4
                ' received give a shortfall of 6, while over-receipt gives a negative number.
                Dim CantidadSolicitada As Double = reader("cantidad")
                Dim CantidadRecida As Double = reader("cantidad_recibida")
                cantidadFaltante = CantidadSolicitada - CantidadRecida

                '----------------------------------------------------------------------
                historiales.Add({reader("precio_unitario").ToString(), reader("importe").ToString(), reader("importemx").ToString(), reader("id_ListaCompra").ToString(), reader("simbologia").ToString(), reader("motivo").ToString(), OBSERVACION, FechaComprado, reader("fecha_entrega").ToString(), If(IsDBNull(reader.Item("fecha_recepcion")), "NA", Convert.ToDateTime(reader.Item("fecha_recepcion")).ToString("dd-MM-yyyy")), itemNombreProducto, CalculoAtraso, reader("cantidad_recibida").ToString(), cantidadFaltante, reader("Descripcion").ToString()})
            End While
        End Using

        ' The list is empty when no requisicion_detalle row has this id; the export then leaves
        ' the detail columns blank.
        Return historiales
    End Function

    ''' <summary>
    ''' Counts grid rows by Estatus, ignoring case and accepting the accented or unaccented
    ''' spelling, then writes the totals into the five labels. Rows with any other status are not
    ''' counted, and a row whose Estatus value is Nothing makes ToString throw. The new-row
    ''' placeholder is skipped.
    ''' </summary>
    Private Sub ContarEstatus()

        Dim pendientes As Integer = 0
        Dim cotizaciones As Integer = 0
        Dim transitos As Integer = 0
        Dim almacenes As Integer = 0
        Dim Delivers As Integer = 0

        For Each row As DataGridViewRow In dgvPartidas.Rows
            If Not row.IsNewRow Then
                Dim estatus As String = row.Cells("Estatus").Value.ToString()
                Select Case estatus.ToUpper()
                    Case "PENDIENTE"
                        pendientes += 1
                    Case "EN COTIZACIÓN", "EN COTIZACION"
                        cotizaciones += 1
                    Case "EN TRÁNSITO", "EN TRANSITO"
                        transitos += 1
                    Case "EN ALMACÉN", "EN ALMACEN"
                        almacenes += 1
                    Case "ENTREGADAS"
                        Delivers += 1
                End Select
            End If
        Next

        ' The integer counts convert to Boolean here, so a label is enabled when its count is
        ' non-zero and disabled at zero.
        lblNumPendientes.Enabled = pendientes
        lblNumCotizacion.Enabled = cotizaciones
        lblNumTransito.Enabled = transitos
        lblNumAlmacen.Enabled = almacenes
        lblNumDelivers.Enabled = Delivers

        ' Actualizar los labels con los contadores
        lblNumPendientes.Text = $"⏳ Pendiente: {pendientes}"
        lblNumCotizacion.Text = $"💰 En Cotización: {cotizaciones}"
        lblNumTransito.Text = $"🚚 En Tránsito: {transitos}"
        lblNumAlmacen.Text = $"📦 En Almacén: {almacenes}"
        lblNumDelivers.Text = $"✅ Entregadas: {Delivers}"
    End Sub

    ''' <summary>
    ''' These four grid handlers all recount from scratch, so the labels follow cell edits, row
    ''' additions, row removals and rebinding whenever those events reach them.
    ''' </summary>
    Private Sub dgvPartidas_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        ContarEstatus()
    End Sub

    Private Sub dgvPartidas_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs)
        ContarEstatus()
    End Sub

    Private Sub dgvPartidas_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs)
        ContarEstatus()
    End Sub

    Private Sub dgvPartidas_DataSourceChanged(sender As Object, e As EventArgs)
        ContarEstatus()
    End Sub

    ''' <summary>
    ''' Exports the grid to a new workbook. Row 1 gets the exported grid headers followed by the 15
    ''' detail headers, and grid row i goes to sheet row i + 2 with its detail values appended.
    ''' Button columns, check-box columns and names in columnasExcluidas are skipped in both the
    ''' header loop and the data loop, so the two filters must stay identical or values shift under
    ''' the wrong headers. Each grid row costs four database queries.
    ''' </summary>
    Private Sub btnExportarExce_Click(sender As Object, e As EventArgs)
        Dim excelApp As Excel.Application = Nothing
        Dim excelLibro As Excel.Workbook = Nothing
        Dim excelHoja As Excel.Worksheet = Nothing
        Try
            ' Crear nueva aplicación de Excel
            excelApp = New Excel.Application()
            excelLibro = excelApp.Workbooks.Add()
            excelHoja = excelLibro.Sheets(1)

            ' Crear listas para controlar columnas y su orden
            Dim columnasExcluidas As New HashSet(Of String) From {"id_lista", "Modificacion", "Dias_respuesta"}
            ' These headers are written after the grid headers without checking the data, so they
            ' must list, in the same order, the 15 values ObtenerDetallesPorIdDetalle returns.
            Dim columnasQueSeIncluiranTraslados As New List(Of String) From {"Precio Unitario", "Importe", "Importe MX", "id ListaCompra", "Simbologia", "Motivo", "ObservacionSolicitante", "Fecha Cotizacion", "Fecha Entrega", "Fecha Recepcion", "Fecha Entrega Solicitante", "Dias atraso", "Cantidad Real Recibida", "Cantidad Faltante", "Nota Compras"}
            Dim encabezadoIndex = 1

            ' Se agregan los encabezados de columnas visibles de la cabecera, no traslados
            For Each columna As DataGridViewColumn In dgvPartidas.Columns
                If TypeOf columna Is DataGridViewButtonColumn OrElse TypeOf columna Is DataGridViewCheckBoxColumn OrElse columnasExcluidas.Contains(columna.Name) Then
                    Continue For
                End If
                excelHoja.Cells(1, encabezadoIndex).Value = columna.HeaderText
                encabezadoIndex += 1
            Next

            ' Se agregan encabezado de columnas a mostrar traslados
            For Each headerTraslado In columnasQueSeIncluiranTraslados
                excelHoja.Cells(1, encabezadoIndex).Value = headerTraslado
                encabezadoIndex += 1
            Next

            ' Recorrer las filas del DataGridView
            For i As Integer = 0 To dgvPartidas.Rows.Count - 1

                ' Resetting to 1 starts each data row at column A, aligned with the header row.
                ' id_partida and FOLIOOC must exist as grid columns, and a Nothing value there
                ' throws, which ends in the Catch.
                encabezadoIndex = 1 'Para reiniciar la columna
                ' Obtener el id del detalle y el folio en la fila actual
                Dim id_detalle_row As String = dgvPartidas.Rows(i).Cells("id_partida").Value.ToString()
                Dim FOLIOOC_row As String = dgvPartidas.Rows(i).Cells("FOLIOOC").Value.ToString()

                Dim historialDeDetalles As List(Of String()) = ObtenerDetallesPorIdDetalle(id_detalle_row)

                ' Agregar los datos de la fila actual del DataGridView
                For Each columna As DataGridViewColumn In dgvPartidas.Columns
                    If TypeOf columna Is DataGridViewButtonColumn OrElse TypeOf columna Is DataGridViewCheckBoxColumn OrElse columnasExcluidas.Contains(columna.Name) Then
                        Continue For
                    End If

                    ' Escribir el valor en la celda correspondiente (fila i + 2, debajo del encabezado)
                    excelHoja.Cells(i + 2, encabezadoIndex).Value = dgvPartidas.Rows(i).Cells(columna.Index).Value
                    encabezadoIndex += 1
                Next

                ' Si hay detalles para el id actual, agregarlos sin encabezado
                If historialDeDetalles.Count > 0 Then
                    ' Only the first array is written, so extra rows from the archivos join are
                    ' ignored. Resize stretches the start cell to one row by 15 columns, letting
                    ' the whole array be assigned in one COM call instead of cell by cell.
                    Dim detalleData As String() = historialDeDetalles(0) ' Agregar el primer elemento de la lista, ya que solo hay un resultado.

                    ' Insertar los datos en las celdas usando Resize
                    excelHoja.Cells(i + 2, encabezadoIndex).Resize(1, detalleData.Length).Value = detalleData

                    ' Actualizar la variable de encabezadoIndex para reflejar la cantidad de elementos insertados
                    encabezadoIndex += detalleData.Length
                End If
            Next

            ' Mostrar Excel
            excelApp.Visible = True

        Catch ex As Exception
            ' On failure the workbook is closed without saving and the still-invisible Excel
            ' instance is told to quit. On success Excel is left open for the user.
            If excelLibro IsNot Nothing Then excelLibro.Close(False)
            If excelApp IsNot Nothing Then excelApp.Quit()
            MessageBox.Show(ex.Message)
        Finally
            ' The objects are released in reverse order of creation in both outcomes. This only
            ' drops this process's COM references and does not close a visible workbook.
            If excelHoja IsNot Nothing Then Marshal.ReleaseComObject(excelHoja)
            If excelLibro IsNot Nothing Then Marshal.ReleaseComObject(excelLibro)
            If excelApp IsNot Nothing Then Marshal.ReleaseComObject(excelApp)
        End Try
    End Sub

    ''' <summary>
    ''' opcionBusqueda encodes the date filter as flags: 1 for chkEmision and 2 for chkFechaEntrega,
    ''' so both checked gives 3. With neither checked, the grid reloads with no dates and code 0.
    ''' The other unit handlers repeat this logic and differ only in the unit name stored before the
    ''' reload.
    ''' </summary>
    Private Sub chkMichoacan_CheckedChanged(sender As Object, e As EventArgs)
        Dim opcionBusqueda As Integer
        If chkEmision.Checked Then
            opcionBusqueda += 1
        End If
        If chkFechaEntrega.Checked Then
            opcionBusqueda += 2
        End If

        Dim fechaDesde As Date = DTFecha1.Value
        Dim fechaHasta As Date = DTFecha2.Value
        UNIDADSELECCIONADA = "RENVEMEX MICHOACÁN"
        If opcionBusqueda > 0 Then
            dvPartidas_Load(fechaDesde, fechaHasta, opcionBusqueda, "")
        Else
            dvPartidas_Load(Nothing, Nothing, 0, "")
        End If

    End Sub

    ''' <summary>
    ''' Same flag and reload logic as chkMichoacan_CheckedChanged, with a different unit name.
    ''' </summary>
    Private Sub chkJalisco_CheckedChanged(sender As Object, e As EventArgs)
        Dim opcionBusqueda As Integer
        If chkEmision.Checked Then
            opcionBusqueda += 1
        End If
        If chkFechaEntrega.Checked Then
            opcionBusqueda += 2
        End If

        Dim fechaDesde As Date = DTFecha1.Value
        Dim fechaHasta As Date = DTFecha2.Value
        UNIDADSELECCIONADA = "RENVEMEX JALISCO"
        If opcionBusqueda > 0 Then
            dvPartidas_Load(fechaDesde, fechaHasta, opcionBusqueda, "")
        Else
            dvPartidas_Load(Nothing, Nothing, 0, "")
        End If
    End Sub

    ''' <summary>
    ''' A right click on the column-header area reports RowIndex -1 and shows no menu. Only clicks
    ''' over a data row reselect that row and open contextMenu at the pointer.
    ''' </summary>
    Private Sub dgvPartidas_MouseDown(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            Dim hti As DataGridView.HitTestInfo = dgvPartidas.HitTest(e.X, e.Y)
            If hti.RowIndex >= 0 Then
                ' Selection is reset to the clicked row so that only it is selected, and current,
                ' while the menu is open.
                dgvPartidas.ClearSelection()
                dgvPartidas.Rows(hti.RowIndex).Selected = True
                dgvPartidas.CurrentCell = dgvPartidas.Rows(hti.RowIndex).Cells(hti.ColumnIndex)

                ' Mostrar el menú contextual
                contextMenu.Show(dgvPartidas, e.Location)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The cell holds a name relative to the FilePath app setting. The two are joined by plain
    ''' concatenation, so the setting must end with a path separator. Process.Start opens the result
    ''' with the program the shell associates with its extension.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.RowIndex >= 0 Then ' Asegurarse de que el clic fue en una fila válida y no en el encabezado

            ' Obtener el valor de la celda correspondiente en la columna 'ruta_archivo'
            Dim NombrearchivoRuta As Object = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            Dim FilePath As String = ConfigurationManager.AppSettings("FilePath")
            ' Verificar si la celda no está vacía y ejecutar el archivo
            If Not IsDBNull(NombrearchivoRuta) AndAlso Not String.IsNullOrEmpty(NombrearchivoRuta) Then
                Process.Start(FilePath & NombrearchivoRuta)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A single click previews the same file in pbPartidaImagen, built with the same FilePath
    ''' concatenation as the double-click handler.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.RowIndex >= 0 Then ' Asegurarse de que el clic fue en una fila válida
            ' Obtener el valor de la celda correspondiente en la columna 'ruta_archivo'
            Dim archivoRuta As Object = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            Dim FilePath As String = ConfigurationManager.AppSettings("FilePath")
            pbPartidaImagen.ImageLocation = FilePath & archivoRuta
            ' StretchImage scales the picture to the box size without keeping its aspect ratio.
            pbPartidaImagen.SizeMode = PictureBoxSizeMode.StretchImage

        End If
    End Sub

    ''' <summary>
    ''' Same flag and reload logic as the other unit handlers, with its own unit name.
    ''' </summary>
    Private Sub chkVillita_CheckedChanged(sender As Object, e As EventArgs) Handles chkVillita.CheckedChanged
        Dim opcionBusqueda As Integer
        If chkEmision.Checked Then
            opcionBusqueda += 1
        End If
        If chkFechaEntrega.Checked Then
            opcionBusqueda += 2
        End If

        Dim fechaDesde As Date = DTFecha1.Value
        Dim fechaHasta As Date = DTFecha2.Value
        UNIDADSELECCIONADA = "VILLITA FRESH FOOD"
        If opcionBusqueda > 0 Then
            dvPartidas_Load(fechaDesde, fechaHasta, opcionBusqueda, "")
        Else
            dvPartidas_Load(Nothing, Nothing, 0, "")
        End If
    End Sub

    ''' <summary>
    ''' Reloads only while the first tab is selected. Unlike the unit handlers, it leaves
    ''' UNIDADSELECCIONADA unchanged, so the reload keeps the currently chosen unit.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles chkNotAuthorized.CheckedChanged
        If TabControl1.SelectedIndex = 0 Then

            Dim opcionBusqueda As Integer
            If chkEmision.Checked Then
                opcionBusqueda += 1
            End If
            If chkFechaEntrega.Checked Then
                opcionBusqueda += 2
            End If

            Dim fechaDesde As Date = DTFecha1.Value
            Dim fechaHasta As Date = DTFecha2.Value
            If opcionBusqueda > 0 Then
                dvPartidas_Load(fechaDesde, fechaHasta, opcionBusqueda, "")
            Else
                dvPartidas_Load(Nothing, Nothing, 0, "")
            End If
        End If


    End Sub

    ''' <summary>
    ''' Ignores clicks on the column and row headers, which report index -1.
    ''' </summary>
    Private Sub dgvPartidas_CellClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            DataGridClick()
        End If
    End Sub

    ''' <summary>
    ''' Same flag and reload logic as the other unit handlers, with its own unit name.
    ''' </summary>
    Private Sub chkTRM_CheckedChanged(sender As Object, e As EventArgs) Handles chkTRM.CheckedChanged
        Dim opcionBusqueda As Integer
        If chkEmision.Checked Then
            opcionBusqueda += 1
        End If
        If chkFechaEntrega.Checked Then
            opcionBusqueda += 2
        End If

        Dim fechaDesde As Date = DTFecha1.Value
        Dim fechaHasta As Date = DTFecha2.Value
        UNIDADSELECCIONADA = "TRM"
        If opcionBusqueda > 0 Then
            dvPartidas_Load(fechaDesde, fechaHasta, opcionBusqueda, "")
        Else
            dvPartidas_Load(Nothing, Nothing, 0, "")
        End If
    End Sub

    ''' <summary>
    ''' Same flag and reload logic as the other unit handlers, with its own unit name.
    ''' </summary>
    Private Sub chkEMPACADORA_CheckedChanged(sender As Object, e As EventArgs) Handles chkEMPACADORA.CheckedChanged
        Dim opcionBusqueda As Integer
        If chkEmision.Checked Then
            opcionBusqueda += 1
        End If
        If chkFechaEntrega.Checked Then
            opcionBusqueda += 2
        End If

        Dim fechaDesde As Date = DTFecha1.Value
        Dim fechaHasta As Date = DTFecha2.Value
        UNIDADSELECCIONADA = "EMPACADORA"
        If opcionBusqueda > 0 Then
            dvPartidas_Load(fechaDesde, fechaHasta, opcionBusqueda, "")
        Else
            dvPartidas_Load(Nothing, Nothing, 0, "")
        End If

    End Sub


End Class
