' Builds the per-item detail columns for an Excel export of the dgvPartidas grid, keeps the status
' counter labels in step with that grid, and wires the filter checkboxes, right-click menu and
' file preview grid. ObtenerDetallesPorIdDetalle runs four queries on the shared Modulo.conexion
' for one item id and returns string arrays whose order matches the extra header list written by
' btnExportarExce_Click, so the two lists must change together. ContarEstatus rescans every grid
' row whenever the grid changes and rewrites the counter labels. Each business-unit checkbox sets
' UNIDADSELECCIONADA and then calls dvPartidas_Load with a date-filter code built from chkEmision
' (1) and chkFechaEntrega (2), so the unit is set before the reload reads it.
Imports System.Configuration
Imports System.Data.SqlClient

Partial Public Class frmMainValida
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs four queries in turn on Modulo.conexion, each reader closed by its Using block before
    ''' the next opens, as a SqlConnection without multiple active result sets allows one open
    ''' reader at a time. The first three queries each yield one string that stays empty when no row
    ''' or a NULL comes back. The last query yields one array per row, and the archivos join can
    ''' give several rows for one item; the export uses only the first.
    ''' </summary>
    Private Function ObtenerDetallesPorIdDetalle(idDetalle As String) As List(Of String())
        Dim detalles As New List(Of String())
        Dim fechaEntrega As String = ""
        Dim query As String

        ' Takes the newest history entry (highest id_HistorialEntrega) for the item, and only
        ' while its status_partida is 7; otherwise fechaEntrega stays an empty string.
        query = " SELECT TOP 1 HR.Historial_Fecha 
          FROM HistorialRecibaSolicitante HR 
          LEFT JOIN requisicion_detalle RD ON RD.id_detalle = HR.id_DetalleRequsicion
          WHERE HR.id_DetalleRequsicion = @id_detalle AND RD.status_partida = 7 ORDER BY id_HistorialEntrega DESC"

        Using command As New SqlCommand(query, Modulo.conexion)
            command.Parameters.AddWithValue("@id_detalle", idDetalle)

            Using reader As SqlDataReader = command.ExecuteReader()
                If reader.Read() Then
                    If Not reader("Historial_Fecha") Is DBNull.Value Then
                        fechaEntrega = reader("Historial_Fecha").ToString()
                    End If
                End If
            End Using
        End Using

        Dim Fecha_cotizacion As String = ""

        ' Quote date of the purchase list the item belongs to; if the join matches several rows
        ' only the first read is kept.
        query = "SELECT LC.fecha
          FROM ListaCompra LC 
          INNER JOIN requisicion_detalle RD ON RD.id_ListaCompra = LC.id_ListaCompra
          WHERE RD.id_detalle = @id_detalle"

        Using command As New SqlCommand(query, Modulo.conexion)
            command.Parameters.AddWithValue("@id_detalle", idDetalle)

            Using reader As SqlDataReader = command.ExecuteReader()
                If reader.Read() Then
                    If Not reader("fecha") Is DBNull.Value Then
                        Fecha_cotizacion = reader("fecha").ToString()
                    End If
                End If
            End Using
        End Using


        Dim observacion_solicitante As String = ""

        ' The requester's note lives on the parent requisition, so it is reached through id_requi.
        query = "SELECT R.observacion_solicita
        FROM requisicion_detalle RD 
        INNER JOIN  Requisicion R ON R.id_requi = RD.id_requi
        WHERE RD.id_detalle = @id_detalle"

        Using command As New SqlCommand(query, Modulo.conexion)
            command.Parameters.AddWithValue("@id_detalle", idDetalle)

            Using reader As SqlDataReader = command.ExecuteReader()
                If reader.Read() Then
                    If Not reader("observacion_solicita") Is DBNull.Value Then
                        observacion_solicitante = reader("observacion_solicita").ToString()
                    End If
                End If
            End Using
        End Using

        ' Consulta para obtener las demás columnas
        query = "SELECT r.precio_unitario, r.importe, r.importemx, r.id_ListaCompra, m.simbologia, a.fecha_entrega, r.fecha_recepcion, r.FechaEntrega, r.cantidad, r.cantidad_recibida, r.motivo, r.Descripcion,  IsRevision, CAST(ROUND(r.RevisionTime / 86400.0, 2) AS DECIMAL(18,2)) AS RevisionTime
                                FROM requisicion_detalle r
                                LEFT JOIN archivos a ON a.id_listaCompra = r.id_ListaCompra
                                LEFT JOIN Moneda m ON a.id_moneda = m.id_moneda
                                WHERE r.id_detalle = @idDetalle;"

        ' RevisionTime is divided by 86400.0 seconds per day and rounded to two decimals, e.g.
        ' 129600 becomes 1.50. simbologia and fecha_entrega come through LEFT JOINs, so they can
        ' be DBNull, which ToString turns into an empty string.
        Dim cmd As New SqlCommand(query, Modulo.conexion)
        cmd.Parameters.AddWithValue("@idDetalle", idDetalle)

        Using reader As SqlDataReader = cmd.ExecuteReader()
            While reader.Read()
                ' Stays "NA" unless both dates exist; otherwise it is FechaEntrega minus
                ' fecha_recepcion in whole days, truncated toward zero, e.g. received 10 Mar 18:00
                ' and delivered 12 Mar 09:00 is 1 day 15 hours, giving "1". A delivery earlier
                ' than reception gives a negative number.
                Dim dias_atraso As String = "NA"
                If Not IsDBNull(reader("fecha_recepcion")) AndAlso Not IsDBNull(reader("FechaEntrega")) Then
                    ' Convertir los valores a DateTime y calcular la diferencia en días
                    Dim fechaRecepcion As DateTime = Convert.ToDateTime(reader("fecha_recepcion"))
                    Dim fechaEntre As DateTime = Convert.ToDateTime(reader("FechaEntrega"))

                    ' Calcular la diferencia en días (no incluye horas, minutos ni segundos)
                    dias_atraso = (fechaEntre - fechaRecepcion).Days.ToString() ' Esto da la diferencia en días
                End If

                ' Implicit conversion to Double; a DBNull in cantidad or cantidad_recibida throws
                ' InvalidCastException here. Example: 10 ordered and 7.5 received leaves a
                ' shortfall of 2.5.
                Dim cantidadA As Double = reader("cantidad")
                Dim cantidadR As Double = reader("cantidad_recibida")
                Dim cantidad_faltante As Double = cantidadA - cantidadR

                ' Seventeen entries in the exact order of columnasAdicionales in the export. Only
                ' fecha_recepcion gets a fixed dd-MM-yyyy format; the other dates keep the current
                ' culture's ToString form, and cantidad_faltante is converted from Double
                ' implicitly.
                detalles.Add(New String() {
                            reader("precio_unitario").ToString(),
                            reader("importe").ToString(),
                            reader("importemx").ToString(),
                            reader("id_ListaCompra").ToString(),
                            reader("simbologia").ToString(),
                            reader("motivo").ToString(),
                            observacion_solicitante,
                            Fecha_cotizacion,
                            reader("fecha_entrega").ToString(),
                            If(IsDBNull(reader("fecha_recepcion")), "NA", Convert.ToDateTime(reader("fecha_recepcion")).ToString("dd-MM-yyyy")),
                            fechaEntrega,
                            dias_atraso,
                            reader("cantidad_recibida").ToString(),
                            cantidad_faltante,
                            reader("Descripcion").ToString(),
                            reader("IsRevision").ToString(),
                            reader("RevisionTime").ToString
                            })
            End While
        End Using

        Return detalles
    End Function

    ''' <summary>
    ''' Counts from zero on every call, so the many grid events that call it never add to old
    ''' totals. Status matching ignores case through ToUpper and accepts accented and unaccented
    ''' spellings; any other status lands in no counter. The revision count is kept apart from
    ''' status, so one row can raise two counters.
    ''' </summary>
    Private Sub ContarEstatus()
        Dim pendientes As Integer = 0
        Dim revisiones As Integer = 0
        Dim cotizacion As Integer = 0
        Dim transito As Integer = 0
        Dim almacen As Integer = 0
        Dim delivers As Integer = 0

        ' Recorrer las filas del DataGridView
        For Each row As DataGridViewRow In dgvPartidas.Rows
            ' Verificar que la fila no sea la fila nueva
            ' Under Mono, RowsAdded and CellValueChanged come while Rows.Add is still filling the
            ' row, so a row counts once its last cell, IsRevision, holds a value.
            If Not row.IsNewRow AndAlso row.Cells("IsRevision").Value IsNot Nothing Then
                ' IsRevision text must convert to Boolean ("True"/"False" or a number), or the
                ' conversion throws.
                Dim estatus As String = row.Cells("Estatus").Value.ToString()
                Dim isRevision As Boolean = row.Cells("IsRevision").Value.ToString()

                ' Comparar el valor del estatus y aumentar el contador correspondiente
                Select Case estatus.ToUpper()
                    Case "PENDIENTE"
                        pendientes += 1
                    Case "EN COTIZACIÓN", "EN COTIZACION"
                        cotizacion += 1
                    Case "EN TRÁNSITO", "EN TRANSITO"
                        transito += 1
                    Case "EN ALMACÉN", "EN ALMACEN"
                        almacen += 1
                    Case "ENTREGADAS"
                        delivers += 1
                End Select

                ' Contar las filas que tienen 'isRevision' en verdadero
                If isRevision Then
                    revisiones += 1 ' Aumenta el contador si 'isRevision' es verdadero
                End If

            End If
        Next

        ' Actualizar los labels con los totales
        lblNumPendientes.Enabled = pendientes <> 0
        ' A zero count disables its label, as lblNumPendientes does just above, so empty states
        ' look dimmed; lblRevision only has its text updated.
        lblNumCotizacion.Enabled = cotizacion <> 0
        lblNumTransito.Enabled = transito <> 0
        lblNumAlmacen.Enabled = almacen <> 0
        lblNumDelivers.Enabled = delivers <> 0

        ' The texts are rewritten on every call, so they always show the latest full recount.
        lblNumPendientes.Text = $"⏳ Pendiente: {pendientes}"
        lblRevision.Text = $"⏳ Revision: {revisiones}"
        lblNumCotizacion.Text = $"💰 En Cotización: {cotizacion}"
        lblNumTransito.Text = $"🚚 En Tránsito: {transito}"
        lblNumAlmacen.Text = $"📦 En Almacén: {almacen}"
        lblNumDelivers.Text = $"✅ Entregadas: {delivers}"
    End Sub


    ''' <summary>
    ''' These four grid events recount the statuses through ContarEstatus.
    ''' </summary>
    Private Sub dgvPartidas_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPartidas.CellValueChanged
        ContarEstatus()
    End Sub

    Private Sub dgvPartidas_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvPartidas.RowsAdded
        ContarEstatus()
    End Sub

    Private Sub dgvPartidas_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvPartidas.RowsRemoved
        ContarEstatus()
    End Sub

    Private Sub dgvPartidas_DataSourceChanged(sender As Object, e As EventArgs) Handles dgvPartidas.DataSourceChanged
        ContarEstatus()
    End Sub

    ''' <summary>
    ''' Row 1 of the sheet holds the visible grid headers followed by the seventeen detail headers;
    ''' grid row i goes to sheet row i + 2. Each exported row calls ObtenerDetallesPorIdDetalle,
    ''' i.e. four queries per row, so export time grows with row count. Excel is shown only after
    ''' every row is written, and any exception ends the export with a message box.
    ''' </summary>
    Private Sub btnExportarExce_Click(sender As Object, e As EventArgs) Handles btnExportarExce.Click
        Try
            ' Crear una nueva instancia de Excel
            Dim excelApp As New Microsoft.Office.Interop.Excel.Application
            Dim workbook As Microsoft.Office.Interop.Excel.Workbook = excelApp.Workbooks.Add
            Dim worksheet As Microsoft.Office.Interop.Excel.Worksheet = CType(workbook.Sheets(1), Microsoft.Office.Interop.Excel.Worksheet)

            ' Lista de columnas a excluir por nombre
            Dim columnasExcluidas As New HashSet(Of String) From {"id_lista", "Modificacion", "Dias_respuesta"}

            ' Recorrer las columnas del DataGridView y agregarlas a Excel como encabezados
            Dim colIndex As Integer = 1 ' Comienza en la columna 1 de Excel
            ' Button columns, checkbox columns and the three excluded names are skipped; the data
            ' loop below applies the same test so values stay under their headers.
            For Each column As DataGridViewColumn In dgvPartidas.Columns
                ' Verificar si la columna es un botón o un CheckBox, o si está en la lista de excluidas
                If Not TypeOf column Is DataGridViewButtonColumn AndAlso
                   Not TypeOf column Is DataGridViewCheckBoxColumn AndAlso
                   Not columnasExcluidas.Contains(column.Name) Then
                    worksheet.Cells(1, colIndex).Value = column.HeaderText
                    colIndex += 1
                End If
            Next

            ' Agregar las columnas adicionales a la primera fila
            Dim columnasAdicionales As New List(Of String) From {
                "Precio Unitario",
                "Importe",
                "Importe MX",
                "id ListaCompra",
                "Simbologia",
                "Motivo",
                "ObservacionSolicitante",
                "Fecha Cotizacion",
                "Fecha Entrega",
                "Fecha Recepcion",
                "Fecha Entrega Solicitante",
                "Dias atraso",
                "Cantidad Real Recibida",
                "Cantidad Faltante",
                "Nota Compras",
                "En revision",
                "D Revision"
            }

            ' The detail headers start right after the last grid header, in the same column the
            ' detail block will start in each data row.
            For Each colTitulo As String In columnasAdicionales
                worksheet.Cells(1, colIndex).Value = colTitulo
                colIndex += 1
            Next

            ' Llenar los datos de cada fila
            For i As Integer = 0 To dgvPartidas.Rows.Count - 1
                ' Each row restarts at column 1 so its grid values line up with the header row.
                colIndex = 1 ' Restablecer el índice de columnas para cada fila
                ' The id_partida cell is passed as the id_detalle of the queries; an empty
                ' (Nothing) cell throws here, which the outer Catch reports and the export stops.
                Dim id_partida As String = dgvPartidas.Rows(i).Cells("id_partida").Value.ToString()
                Dim FOLIOOC As String = dgvPartidas.Rows(i).Cells("FOLIOOC").Value.ToString()
                ' Obtener los datos adicionales
                Dim detallesList As List(Of String()) = ObtenerDetallesPorIdDetalle(id_partida)

                ' Llenar las celdas correspondientes a las columnas del DataGridView
                For Each column As DataGridViewColumn In dgvPartidas.Columns
                    If Not TypeOf column Is DataGridViewButtonColumn AndAlso
                   Not TypeOf column Is DataGridViewCheckBoxColumn AndAlso
                   Not columnasExcluidas.Contains(column.Name) Then
                        ' The cell value is copied as is, so Excel keeps its type instead of a
                        ' string.
                        worksheet.Cells(i + 2, colIndex).Value = dgvPartidas.Rows(i).Cells(column.Index).Value
                        colIndex += 1
                    End If
                Next

                ' Llenar la fila con los elementos del primer detalle recuperado
                If detallesList.Count > 0 Then
                    ' Resize(1, detalle.Length) writes all seventeen strings across one row in a
                    ' single assignment, e.g. with 12 exported grid columns colIndex is 13 and the
                    ' details fill columns 13 to 29. An item with no detail row leaves those
                    ' columns empty.
                    Dim detalle As String() = detallesList(0)

                    ' Resizar el rango de celdas para que ocupe todas las columnas necesarias
                    worksheet.Cells(i + 2, colIndex).Resize(1, detalle.Length).Value = detalle
                    colIndex += detalle.Length ' Avanzar el índice de columna después de llenar las celdas

                End If
            Next

            ' Mostrar Excel después de exportar
            excelApp.Visible = True

        Catch ex As Exception
            ' Se informa el error al usuario
            MessageBox.Show("Error al exportar a Excel: " & ex.Message, "Exportar", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' tipo encodes the date filters: 1 emission date only, 2 delivery date only, 3 both; with 0
    ''' the load runs without dates. The handler runs on both checking and unchecking, so unchecking
    ''' still loads this unit.
    ''' </summary>
    Private Sub chkMichoacan_CheckedChanged(sender As Object, e As EventArgs) Handles chkMichoacan.CheckedChanged
        Dim tipo As Integer
        If chkEmision.Checked Then
            tipo += 1
        End If
        If chkFechaEntrega.Checked Then
            tipo += 2
        End If
        Dim fechaDesde As DateTime = DTFecha1.Value
        Dim fechaHasta As DateTime = DTFecha2.Value
        UNIDADSELECCIONADA = "AGROEXPORT MICHOACÁN"
        If tipo > 0 Then
            dvPartidas_Load(fechaDesde, fechaHasta, tipo, "")
        Else
            dvPartidas_Load(Nothing, Nothing, 0, "") ' Sin filtro
        End If
    End Sub

    ''' <summary>
    ''' Same flow as chkMichoacan_CheckedChanged with another unit name in UNIDADSELECCIONADA.
    ''' </summary>
    Private Sub chkJalisco_CheckedChanged(sender As Object, e As EventArgs) Handles chkJalisco.CheckedChanged
        Dim tipo As Integer
        If chkEmision.Checked Then
            tipo += 1
        End If
        If chkFechaEntrega.Checked Then
            tipo += 2
        End If
        Dim fechaDesde As DateTime = DTFecha1.Value
        Dim fechaHasta As DateTime = DTFecha2.Value
        UNIDADSELECCIONADA = "AGROEXPORT JALISCO"
        If tipo > 0 Then
            dvPartidas_Load(fechaDesde, fechaHasta, tipo, "")
        Else
            dvPartidas_Load(Nothing, Nothing, 0, "") ' Sin filtro
        End If
    End Sub
    ''' <summary>
    ''' A right click first selects only the row under the pointer and makes it current, so the
    ''' context menu acts on that row. Clicks on headers or empty area (RowIndex -1) show no menu.
    ''' </summary>
    Private Sub dgvPartidas_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvPartidas.MouseDown
        ' Verificar si se hizo clic en el botón derecho
        If e.Button = MouseButtons.Right Then
            ' CurrentCell is moved as well as the selection so code run from the context menu
            ' reads the clicked row rather than the one previously current.
            Dim ht As DataGridView.HitTestInfo = dgvPartidas.HitTest(e.X, e.Y)
            If ht.RowIndex >= 0 Then
                dgvPartidas.ClearSelection()
                dgvPartidas.Rows(ht.RowIndex).Selected = True
                dgvPartidas.CurrentCell = dgvPartidas.Rows(ht.RowIndex).Cells(ht.ColumnIndex)
                contextMenu.Show(dgvPartidas, e.Location)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a file row opens it with the program Windows associates with its extension.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellDoubleClick
        If e.RowIndex >= 0 Then
            ' Obtener la ruta del archivo de la columna oculta
            Dim rutaArchivo As Object = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            ' The FilePath setting is joined to ruta_archivo by plain concatenation, so any
            ' separator between them must already be part of one of the two values.
            Dim basePath As String = ConfigurationManager.AppSettings("FilePath")

            If Not IsDBNull(rutaArchivo) AndAlso Not String.IsNullOrEmpty(rutaArchivo) Then
                ' Abrir el archivo con la aplicación predeterminada
                Process.Start(basePath & rutaArchivo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A single click only previews the file in pbPartidaImagen, built from the same FilePath
    ''' prefix as the double-click handler.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellClick
        If e.RowIndex >= 0 Then
            Dim rutaArchivo As Object = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value

            Dim basePath As String = ConfigurationManager.AppSettings("FilePath")
            pbPartidaImagen.ImageLocation = basePath & rutaArchivo
            ' StretchImage fills the picture box whatever the image's aspect ratio.
            pbPartidaImagen.SizeMode = PictureBoxSizeMode.StretchImage
        End If
    End Sub

    ''' <summary>
    ''' Same flow as chkMichoacan_CheckedChanged with another unit name in UNIDADSELECCIONADA.
    ''' </summary>
    Private Sub chkVillita_CheckedChanged(sender As Object, e As EventArgs) Handles chkVillita.CheckedChanged
        Dim tipo As Integer
        If chkEmision.Checked Then
            tipo += 1
        End If
        If chkFechaEntrega.Checked Then
            tipo += 2
        End If
        Dim fechaDesde As DateTime = DTFecha1.Value
        Dim fechaHasta As DateTime = DTFecha2.Value
        UNIDADSELECCIONADA = "VILLITA FRESH FOOD"
        If tipo > 0 Then
            dvPartidas_Load(fechaDesde, fechaHasta, tipo, "")
        Else
            dvPartidas_Load(Nothing, Nothing, 0, "") ' Sin filtro
        End If
    End Sub

    ''' <summary>
    ''' Reloads only while the first tab is selected, and leaves UNIDADSELECCIONADA unchanged, so
    ''' the current unit is reloaded with the same tipo rule as the unit checkboxes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles chkNotAuthorized.CheckedChanged
        If TabControl1.SelectedIndex = 0 Then
            Dim tipo As Integer
            If chkEmision.Checked Then
                tipo += 1
            End If
            If chkFechaEntrega.Checked Then
                tipo += 2
            End If
            Dim fechaDesde As DateTime = DTFecha1.Value
            Dim fechaHasta As DateTime = DTFecha2.Value
            If tipo > 0 Then
                dvPartidas_Load(fechaDesde, fechaHasta, tipo, "")
            Else
                dvPartidas_Load(Nothing, Nothing, 0, "") ' Sin filtro
            End If
        End If
    End Sub


    ''' <summary>
    ''' Header clicks report index -1 and are ignored, so DataGridClick runs only for real cells.
    ''' </summary>
    Private Sub dgvPartidas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPartidas.CellClick
        ' Asegúrate de que el índice de la fila es válido
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            ' Llama al método DataGridClick
            DataGridClick()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as chkMichoacan_CheckedChanged with another unit name in UNIDADSELECCIONADA.
    ''' </summary>
    Private Sub chkTRM_CheckedChanged(sender As Object, e As EventArgs) Handles chkTRM.CheckedChanged
        Dim tipo As Integer
        If chkEmision.Checked Then
            tipo += 1
        End If
        If chkFechaEntrega.Checked Then
            tipo += 2
        End If
        Dim fechaDesde As DateTime = DTFecha1.Value
        Dim fechaHasta As DateTime = DTFecha2.Value
        UNIDADSELECCIONADA = "TRM"
        If tipo > 0 Then
            dvPartidas_Load(fechaDesde, fechaHasta, tipo, "")
        Else
            dvPartidas_Load(Nothing, Nothing, 0, "") ' Sin filtro
        End If
    End Sub

    ''' <summary>
    ''' Same flow as chkMichoacan_CheckedChanged with another unit name in UNIDADSELECCIONADA.
    ''' </summary>
    Private Sub chkEMPACADORA_CheckedChanged(sender As Object, e As EventArgs) Handles chkEMPACADORA.CheckedChanged
        Dim tipo As Integer
        If chkEmision.Checked Then
            tipo += 1
        End If
        If chkFechaEntrega.Checked Then
            tipo += 2
        End If
        Dim fechaDesde As DateTime = DTFecha1.Value
        Dim fechaHasta As DateTime = DTFecha2.Value
        UNIDADSELECCIONADA = "EMPACADORA"
        If tipo > 0 Then
            dvPartidas_Load(fechaDesde, fechaHasta, tipo, "")
        Else
            dvPartidas_Load(Nothing, Nothing, 0, "") ' Sin filtro
        End If
    End Sub

    ''' <summary>
    ''' btnFilter stays usable while any of the four filter checkboxes is on. The three status boxes
    ''' are forced on before the reload, which passes the picker dates with tipo 0, unlike the unit
    ''' handlers that pass Nothing when tipo is 0.
    ''' </summary>
    Private Sub chkUrgentes_CheckedChanged(sender As Object, e As EventArgs) Handles chkUrgentes.CheckedChanged
        btnFilter.Enabled = chkEmision.Checked Or chkFechaEntrega.Checked Or chkUrgentes.Checked Or chkRevision.Checked
        CheckBoxPendientes.Checked = True
        CheckBoxEnCotizacion.Checked = True
        CheckBoxTransito.Checked = True


        Dim fechaDesde As DateTime = DTFecha1.Value
        Dim fechaHasta As DateTime = DTFecha2.Value

        dvPartidas_Load(fechaDesde, fechaHasta, 0, "")
    End Sub

    ''' <summary>
    ''' Same steps as chkUrgentes_CheckedChanged, run when the revision filter changes.
    ''' </summary>
    Private Sub chkRevision_CheckedChanged(sender As Object, e As EventArgs) Handles chkRevision.CheckedChanged
        btnFilter.Enabled = chkEmision.Checked Or chkFechaEntrega.Checked Or chkUrgentes.Checked Or chkRevision.Checked
        CheckBoxPendientes.Checked = True
        CheckBoxEnCotizacion.Checked = True
        CheckBoxTransito.Checked = True


        Dim fechaDesde As DateTime = DTFecha1.Value
        Dim fechaHasta As DateTime = DTFecha2.Value

        dvPartidas_Load(fechaDesde, fechaHasta, 0, "")
    End Sub


End Class
