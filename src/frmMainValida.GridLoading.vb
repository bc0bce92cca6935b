' Fills the validation form's requisition-line grid and warehouse-detail grid, and handles the
' action cells of the line grid. dvPartidas_Load turns the status and business-unit checkboxes
' into one-column DataTables and passes them to RequisicionesManager. It adds each returned line
' as a colored grid row and keeps the user's selection across the reload. dvAlmacen_Load runs a
' chain of parameterized queries on the shared conexion for the line picked in dgvListas, then
' builds a receipt row with its delay and pending quantity. The click handler re-reads the line's
' status from the database and gates each action on it. After a successful change it reloads the
' line grid with the same date filter.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Windows

Partial Public Class frmMainValida
    Inherits System.Windows.Forms.Form

#Region "Funciones"

    ''' <summary>
    ''' With no arguments, no date range and no search text are passed on. typeDateSearch carries
    ''' the 1/2/3 flag built by the click handler. The selection is saved before the grids are
    ''' reformatted and restored at the very end, so those two calls must stay paired around the
    ''' reload.
    ''' </summary>
    Private Sub dvPartidas_Load(Optional ByVal fechaInicio As Date? = Nothing, Optional ByVal fechaFin As Date? = Nothing, Optional ByVal typeDateSearch As Integer = 0, Optional ByVal search As String = "")
        SaveCurrentSelection()
        folioAnterior = ""
        Formato_dgvListas()
        Formato_dgvAlmacen()

        ' These four flags decide what Formato_dgvPartidas sets up. Each checked box overwrites
        ' the flags it touches, so boxes further down win. For example, Pendientes plus En almacén
        ' leaves all four False. Pendientes and En cotización never touch Entregadas.
        Dim EnTransito As Boolean = False
        Dim EnAlmacen As Boolean = False
        Dim Entregadas As Boolean = False
        Dim Pendientes As Boolean = False
        Dim urgente As Boolean = False

        ' Each checked status box adds one row with its numeric status id, 3 through 7. These are
        ' the same ids decoded into labels further down. With no box checked, the table goes out
        ' with no rows.
        Dim dt_Status As New DataTable
        dt_Status.Columns.Add("id_status", GetType(Integer))

        If CheckBoxPendientes.Checked Then
            dt_Status.Rows.Add(3)
            EnTransito = True
            EnAlmacen = False
            Pendientes = True
        End If

        If CheckBoxEnCotizacion.Checked Then
            dt_Status.Rows.Add(4)
            EnTransito = True
            EnAlmacen = False
            Pendientes = True
        End If

        If CheckBoxTransito.Checked Then
            dt_Status.Rows.Add(5)
            EnTransito = True
            EnAlmacen = True
            Entregadas = True
            Pendientes = False
        End If

        If CheckBoxEnAlmacen.Checked Then
            dt_Status.Rows.Add(6)
            EnTransito = False
            EnAlmacen = False
            Entregadas = False
            Pendientes = False
        End If

        If chkEntregadas.Checked Then
            dt_Status.Rows.Add(7)
            EnTransito = False
            EnAlmacen = False
            Entregadas = True
            Pendientes = False
        End If

        ' Urgency is only a flag passed to the query; it adds no status row.
        If chkUrgentes.Checked Then
            urgente = True
        End If

        ' Business units are sent the same way, as a one-column Id table holding 1 to 5 per
        ' checked box. With no box checked, it goes out empty.
        Dim dt_UnidadNegocio As New DataTable
        dt_UnidadNegocio.Columns.Add("Id", GetType(Integer))

        If chkMichoacan.Checked Then
            dt_UnidadNegocio.Rows.Add(1)
        End If
        If chkVillita.Checked Then
            dt_UnidadNegocio.Rows.Add(2)
        End If
        If chkJalisco.Checked Then
            dt_UnidadNegocio.Rows.Add(3)
        End If
        If chkTRM.Checked Then
            dt_UnidadNegocio.Rows.Add(4)
        End If
        If chkEMPACADORA.Checked Then
            dt_UnidadNegocio.Rows.Add(5)
        End If

        Formato_dgvPartidas(EnTransito, EnAlmacen, Entregadas, Pendientes)
        Dim management = New RequisicionesManager()
        ' showAllRequis and chkRevision.Checked come straight from form state, so they filter
        ' alongside the arguments. Results come back through management._result and
        ' management._dataTable.
        management.GetRequisicionDetalle(dt_Status, dt_UnidadNegocio, fechaInicio, fechaFin, typeDateSearch, showAllRequis, search, urgente, chkRevision.Checked)

        Dim i As Integer = 0
        Dim row_Index As Integer
        ' When _result is False, the grid stays empty as formatted above and only the selection
        ' restore runs.
        If management._result Then
            For Each row As DataRow In management._dataTable.Rows

                ' The status id is converted through its text form. The mapping below turns ids 3
                ' to 7 into labels and shows any other id as its number, so 9 shows as "9".
                Dim id_status As Integer = Convert.ToInt32(row("status_partida").ToString())
                Dim status As String = ""

                Select Case id_status
                    Case 3 : status = "PENDIENTE"
                    Case 4 : status = "EN COTIZACION"
                    Case 5 : status = "EN TRANSITO"
                    Case 6 : status = "EN ALMACEN"
                    Case 7 : status = "ENTREGADAS"
                    Case Else
                        status = id_status.ToString()
                End Select

                Dim unidadNegocio = row("UnidadNegocio")
                Dim solicitante = row("Solicitante")
                Dim fechaRequi = row("FechaRequi")
                Dim authDate = row("FechaAuth")
                Dim prioridad = row("Prioridad")
                Dim cantidad = row("Cantidad")
                Dim material = row("Material")
                Dim unidadMedida = row("UnidadMedida")
                Dim noIdentificacion = row("CodigoProducto")
                Dim caracteristicas = row("Caracteristicas")
                ' A null or whitespace-only provider becomes "NA", so that column never shows
                ' blank.
                Dim proveedor = If(IsDBNull(row("Proveedor")) OrElse row("Proveedor").ToString().Trim() = "", "NA", row("Proveedor").ToString().Trim())
                Dim fecha_envioProveedor = row("FechaEnvioProveedor")
                Dim fecha_entregaProveedor = row("FechaEntregaProveedor")
                Dim fecha_envioEnbarque = row("FechaEnvioProveedor")
                Dim diasRespuesta = row("DiasRespuesta")
                Dim tipoMoneda = row("TipoMoneda")
                Dim idDetalle = row("id_detalle")
                Dim idListaCompra = row("id_ListaCompra")
                ' The folio is the requisition id, a dash, then the line id. For example, id_requi
                ' 120 and id_detalle 45 give "120-45".
                Dim foliosOC = String.Format("{1}-{0}", row("id_detalle"), row("id_requi"))
                Dim id_requi = row("id_requi")

                Dim departamento = row("Departamento")
                Dim isVerified = row("IsVerified")
                Dim material_descripcion = row("ProductoDescripcion")
                Dim segmento = row("Segmento")
                Dim categoria = row("Categoria")
                Dim oc_manual = row("orden_compra")
                Dim fechaEntregaOC = row("FechaEntregaSolicitada")
                Dim idOrdenServicio = row("idOrdenServicio")
                Dim consigna = row("Consigna")
                Dim prioridad_partida = row("id_prioridad")
                Dim isRevision = row("IsRevision")
                Dim revisionTime = row("RevisionTime")
                ' A null modificacion counts as 0, so only a stored 1 triggers the yellow
                ' highlight below.
                Dim modificacion As Integer = If(IsDBNull(row("modificacion")), 0, Convert.ToInt32(row("modificacion")))

                Dim Modelo As String = ""
                If Not IsDBNull(row.Item("Modelo")) Then Modelo = row("Modelo")

                ' With chkNotAuthorized checked, only unverified lines are added. Verified ones
                ' get row_Index -1, so the styling below skips them.
                If chkNotAuthorized.Checked Then
                    If (Not isVerified) Then
                        ' Argument order must match the column order built by Formato_dgvPartidas.
                        ' The four empty strings fill the columns between the verification
                        ' checkbox and the status label.
                        row_Index = dgvPartidas.Rows.Add(isVerified, "", "", "", "", status, unidadNegocio, id_requi, foliosOC, oc_manual, fechaEntregaOC, solicitante, departamento, segmento, fechaRequi, authDate, prioridad, material, Modelo, material_descripcion, cantidad, unidadMedida, noIdentificacion, proveedor, categoria, fecha_envioEnbarque, fecha_entregaProveedor, diasRespuesta, idListaCompra, idDetalle, prioridad_partida, modificacion, idOrdenServicio, consigna, revisionTime, isRevision)
                    Else
                        row_Index = -1
                    End If
                Else
                    row_Index = dgvPartidas.Rows.Add(isVerified, "", "", "", "", status, unidadNegocio, id_requi, foliosOC, oc_manual, fechaEntregaOC, solicitante, departamento, segmento, fechaRequi, authDate, prioridad, material, Modelo, material_descripcion, cantidad, unidadMedida, noIdentificacion, proveedor, categoria, fecha_envioEnbarque, fecha_entregaProveedor, diasRespuesta, idListaCompra, idDetalle, prioridad_partida, modificacion, idOrdenServicio, consigna, revisionTime, isRevision)
                End If

                ' Colors are applied in order, and later ones overwrite earlier ones. A revision
                ' row is light gray and nothing else. Otherwise packaging material gets light
                ' orange, a modified line turns yellow over that, and a service-order or Taller
                ' line turns green over both.
                If row_Index >= 0 Then
                    If (isRevision) Then
                        dgvPartidas.Rows(row_Index).DefaultCellStyle.BackColor = Color.LightGray
                    Else
                        ' Lower-casing and stripping spaces lets "Material Empaque" and "MATERIAL
                        ' EMPAQUE" both match.
                        If categoria.ToString().ToLower().Replace(" ", "").Equals("materialempaque") Then
                            dgvPartidas.Rows(row_Index).DefaultCellStyle.BackColor = Color.FromArgb(255, 249, 221, 174)
                        End If

                        If modificacion = 1 Then dgvPartidas.Rows(row_Index).DefaultCellStyle.BackColor = Color.Yellow
                        If idOrdenServicio > 0 Or departamento = "Taller" Then dgvPartidas.Rows(row_Index).DefaultCellStyle.BackColor = Color.FromArgb(255, 60, 160, 100)
                    End If
                End If


                ' i counts every source row processed, including those skipped by the
                ' authorization filter.
                i += 1
            Next
            dgvPartidas.Refresh()
        End If

        RestorePreviousSelection()
    End Sub

    ''' <summary>
    ''' Runs only when dgvListas has a current row. Its id_lista and id_partida drive every query
    ''' below, while the order folio comes from dgvPartidas' current row.
    ''' </summary>
    Private Sub dvAlmacen_Load()
        If Not dgvListas.CurrentRow Is Nothing Then
            Dim listaCompraID As Integer = dgvListas.CurrentRow.Cells("id_lista").Value
            Dim detalleID As Integer = dgvListas.CurrentRow.Cells("id_partida").Value
            Dim fechaEntrega As String = "NA"

            Dim folioOrdenCompra As String = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value.ToString()

            ' fechaEntrega stays "NA" when the purchase list has no row or a null date. That value
            ' decides whether the delay branches below can compute anything.
            Dim query As String = "SELECT fecha_entrega FROM listaCompra WHERE id_listaCompra = @id_listaCompra"
            Using command As New SqlCommand(query, conexion)
                command.Parameters.AddWithValue("@id_listaCompra", listaCompraID)
                Using reader As SqlDataReader = command.ExecuteReader()
                    If reader.Read() Then
                        If Not reader("fecha_entrega") Is DBNull.Value Then
                            fechaEntrega = reader("fecha_entrega").ToString()
                        End If
                    End If
                End Using
            End Using

            Dim comentarios As String = ""
            ' Only the first returned comment is used. With no delivery history, the observations
            ' box is cleared to an empty string.
            query = "SELECT Comentarios FROM HistorialEntrega WHERE id_DetalleRequsicion = @id_detalle"
            Using command As New SqlCommand(query, conexion)
                command.Parameters.AddWithValue("@id_detalle", detalleID)
                Using reader As SqlDataReader = command.ExecuteReader()
                    If reader.Read() Then
                        If Not reader("Comentarios") Is DBNull.Value Then
                            comentarios = reader("Comentarios").ToString()
                        End If
                    End If
                End Using
            End Using

            'Obtener fecha de ultima entrega
            Dim fechaUltimaEntrega As String = ""
            ' Takes the newest receipt record by highest id, and only while the line itself is at
            ' status 7 (delivered). Otherwise fechaUltimaEntrega stays empty.
            query = " SELECT TOP 1 HR.Historial_Fecha 
          FROM HistorialRecibaSolicitante HR 
          LEFT JOIN requisicion_detalle RD ON RD.id_detalle = HR.id_DetalleRequsicion
          WHERE HR.id_DetalleRequsicion = @id_detalle AND RD.status_partida = 7 ORDER BY id_HistorialEntrega DESC"
            Using command As New SqlCommand(query, conexion)
                command.Parameters.AddWithValue("@id_detalle", detalleID)
                Using reader As SqlDataReader = command.ExecuteReader()
                    If reader.Read() Then
                        If Not reader("Historial_Fecha") Is DBNull.Value Then
                            fechaUltimaEntrega = reader("Historial_Fecha").ToString()
                        End If
                    End If
                End Using
            End Using

            txtObservacionesAlmacen.Text = comentarios


            Using command As New SqlCommand("SELECT id_detalle, id_requi, id_proveedor, cantidad, cantidad_recibida, fecha_recepcion, recibido, Descripcion, cantidadEntrega_solicitante FROM requisicion_detalle WHERE id_detalle = @id_detalle", conexion)
                command.Parameters.AddWithValue("@id_detalle", detalleID)
                ' The warehouse grid is reformatted before reading, so rows from the previously
                ' selected line do not remain.
                Formato_dgvAlmacen()

                Using reader As SqlDataReader = command.ExecuteReader()
                While reader.Read()
                    Dim fechaRecepcion As String = "NA"
                    Dim cantRecibida As Double = 0
                    Dim cantPendientes As Double = 0
                    Dim cantidad As Double = 0
                    Dim atraso As Integer = 0
                    Dim cantidadEntrega_solicitante As Integer = 0
                    Dim Proveedor As String = ""
                    Dim descripcionFinal As String = ""

                    ' Null quantities read as 0, and pending is ordered minus received. For
                    ' example, 10 ordered and 4 received gives 6 pending. With nothing received,
                    ' the whole quantity is pending.
                    If Not reader("cantidad") Is DBNull.Value Then
                        cantidad = reader("cantidad")
                    End If

                    If Not reader("cantidad_recibida") Is DBNull.Value Then
                        cantRecibida = reader("cantidad_recibida")
                    End If

                    If Not reader("cantidadEntrega_solicitante") Is DBNull.Value Then
                        cantidadEntrega_solicitante = reader("cantidadEntrega_solicitante")
                    End If

                    cantPendientes = cantidad - cantRecibida

                    ' recibido stays False when the column is null, which sends the row to the
                    ' not-received branch.
                    Dim recibido As Boolean
                    If Not reader("recibido") Is DBNull.Value Then
                        recibido = reader("recibido")
                    End If

                    ' For received lines, the delay is the number of days from promised delivery
                    ' to reception. Reception 5 days after fecha_entrega gives 5; on time or early
                    ' keeps 0. If fechaEntrega is still "NA", the conversion throws and the empty
                    ' Catch swallows it. The row then keeps the formatted reception date with a
                    ' delay of 0.
                    If recibido Then
                        Try
                            If Not reader("fecha_recepcion") Is DBNull.Value Then
                                fechaRecepcion = CDate(reader("fecha_recepcion")).ToString("dd-MM-yyyy HH:mm:ss")

                                If (CType(fechaEntrega, Date) > CType(fechaRecepcion, Date)) Then
                                    atraso = 0
                                End If

                                If CType(fechaEntrega, Date) < CType(fechaRecepcion, Date) Then
                                    atraso = DateDiff(DateInterval.Day, CType(fechaEntrega, Date), CType(fechaRecepcion, Date))
                                End If

                            End If
                        Catch ex As Exception
                        End Try
                    Else
                        ' For lines not yet received, the delay counts days from the promised date
                        ' to today. It stays 0 when there is no promised date or that date has not
                        ' passed.
                        If Not String.IsNullOrEmpty(fechaEntrega) AndAlso fechaEntrega <> "NA" Then
                            If CType(fechaEntrega, Date) < Date.Today Then
                                atraso = DateDiff(DateInterval.Day, CType(fechaEntrega, Date), Date.Today)
                            End If
                        End If
                    End If

                    ' The provider name is looked up by id in UTIL_Provider of the BD_RenveMex
                    ' database, opened while the outer reader is still reading. A null id or no
                    ' match leaves the column empty.
                    If Not reader("id_proveedor") Is DBNull.Value Then
                        Dim id_proveedor As Integer = Convert.ToInt32(reader("id_proveedor"))
                        Dim query1 As String = "SELECT ProviderName FROM [BD_RenveMex].[dbo].[UTIL_Provider] WHERE Provider_ID = @Provider_ID"

                        Using command2 As New SqlCommand(query1, conexion)
                            command2.Parameters.AddWithValue("@Provider_ID", id_proveedor)
                            Using reader2 As SqlDataReader = command2.ExecuteReader()
                                If reader2.Read() Then
                                    If Not reader2("ProviderName") Is DBNull.Value Then
                                        Proveedor = reader2("ProviderName").ToString()
                                    End If
                                End If
                            End Using
                        End Using
                    End If

                    ' Same requisition-then-line folio format as in dvPartidas_Load.
                    Dim folios As String = String.Format("{1}-{0}", reader("id_detalle"), reader("id_requi"))
                    Dim id_partida As Object = reader("id_detalle")
                    descripcionFinal = reader("Descripcion").ToString()

                    ' Values must follow the column order from Formato_dgvAlmacen. The literal "2"
                    ' is written to the eighth column of every row.
                    dgvAlmacen.Rows.Add(id_partida, folios, fechaRecepcion, atraso, cantRecibida, cantPendientes, Proveedor, "2", cantidadEntrega_solicitante, fechaUltimaEntrega)
                End While

                ' After loading, the row whose id_partida equals the selected line is selected and
                ' scrolled into view. The loop stops at the first match.
                For Each fila As DataGridViewRow In dgvAlmacen.Rows
                    If Convert.ToInt32(fila.Cells("id_partida").Value) = detalleID Then
                        fila.Selected = True
                        dgvAlmacen.FirstDisplayedScrollingRowIndex = fila.Index
                        Exit For
                    End If
                Next

                reader.Close()
                End Using
            End Using
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Dispatches on the text of the clicked cell, so the button captions double as action keys. A
    ''' click in column 0 that matches none of them toggles authorization.
    ''' </summary>
    Private Sub DGV_Partidas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPartidas.CellContentClick
        ' fechasFilter combines the two date checkboxes: 1 for emission, 2 for delivery date, 3
        ' for both, 0 for none. Most reload calls below pass the date pickers and search text only
        ' when it is above 0.
        Dim fechasFilter As Integer
        If chkEmision.Checked Then fechasFilter += 1
        If chkFechaEntrega.Checked Then fechasFilter += 2
        Dim date1 As Date = DTFecha1.Value
        Dim date2 As Date = DTFecha2.Value

        Dim id_status As Integer
        ' The status is read fresh from the database, not from the grid, so the checks below use
        ' the stored value. If no row is returned it stays 0, which fails both the re-quote and
        ' reception checks.
        Dim id_partida As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value
        Dim queryStatus As String = "SELECT status_partida FROM requisicion_detalle WHERE id_Detalle = @id_detalle"
        Using command As New SqlCommand(queryStatus, conexion)
            command.Parameters.AddWithValue("@id_detalle", id_partida)
            Using reader As SqlDataReader = command.ExecuteReader()
                If reader.Read() Then
                    If Not reader("status_partida") Is DBNull.Value Then
                        id_status = reader("status_partida").ToString()
                    End If
                End If
            End Using
        End Using


        If dgvPartidas.CurrentCell.Value.Equals("Lista compra") Then
            OpenListaCompra(fechasFilter, date1, date2)
        ElseIf dgvPartidas.CurrentCell.Value.Equals("Recotizar") Then
            ' Re-quoting is allowed only from status 5 onward; 3 and 4 are refused before any
            ' prompt.
            If (Not (id_status > 4)) Then
                MessageBox.Show("Esta partida no se puede recotizar. La requisicion tiene que estar en un estatus posterior.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                Exit Sub
            End If

            Dim result As DialogResult = MessageBox.Show("¿Estas seguro de cambiar el estatus de la partida?", "Recotizar", MessageBoxButton.YesNo, MessageBoxImage.Exclamation)

            If result = DialogResult.Yes Then
                Dim id_det = dgvPartidas.CurrentRow.Cells("id_partida").Value
                Dim management = New RequisicionesManager()
                ' The grid reloads only when the manager reports success, so a failed re-quote
                ' leaves the view unchanged.
                management.Requotation(id_det)

                If (management._result) Then
                    If (fechasFilter > 0) Then
                        dvPartidas_Load(date1, date2, fechasFilter, txtBuscar.Text)
                    Else
                        dvPartidas_Load()
                    End If
                End If
            End If
        ElseIf dgvPartidas.CurrentCell.Value.Equals("Recepcion") Then
            ' Reception needs status 5 (in transit) or later.
            If (id_status < 5) Then
                MessageBox.Show("Esta partida aún no se encuentra en transito.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                Exit Sub
            End If

            Dim id_requi As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
            Dim idListaCompra As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("id_lista").Value)
            ' The list and requisition ids reach frmRecepcionPedido through form-level fields, so
            ' they must be set before the dialog opens.
            IId_ListaCompraRecepcion = idListaCompra
            idRequi = id_requi
            If (frmRecepcionPedido.ShowDialog() = DialogResult.OK) Or DialogResult.Abort Then
            End If

        ElseIf dgvPartidas.CurrentCell.Value.Equals("Detalles") Then
            ' isShopping is set before frmFirmarRequisicion opens, and no reload follows the
            ' dialog.
            isShopping = True
            If (frmFirmarRequisicion.ShowDialog() = DialogResult.OK) Then
            End If

        ElseIf dgvPartidas.CurrentCell.Value.Equals("Modificar") Then
            Dim id_det As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value
            Dim modifica As New frmChangePartidaProduct(id_det)
            If modifica.ShowDialog = Windows.Forms.DialogResult.OK Then
                dvPartidas_Load(date1, date2, fechasFilter, txtBuscar.Text)
            End If
            ' The modification dialog is disposed after it closes, whether or not it returned OK.
            modifica.Dispose()
        ElseIf dgvPartidas.CurrentCell.Value.Equals("Eliminar") Then
            Dim result As DialogResult = MessageBox.Show("¿Estas seguro de eliminar? La requisición no podrá ser recuperada.", "Eliminar", MessageBoxButton.YesNo, MessageBoxImage.Exclamation)

            If result = DialogResult.Yes Then
                Dim id_det = dgvPartidas.CurrentRow.Cells("id_partida").Value
                Dim management = New RequisicionesManager()
                ' Deletion goes through DeletePartida, and the grid reloads only if the manager
                ' reports success.
                management.DeletePartida(id_det)

                If (management._result) Then
                    If (fechasFilter > 0) Then
                        dvPartidas_Load(date1, date2, fechasFilter, txtBuscar.Text)
                    Else
                        dvPartidas_Load()
                    End If
                End If
            End If
        ElseIf dgvPartidas.CurrentCell.Value.Equals("Imprimir") Then
            Dim id_requi As Integer
            id_requi = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
            Dim requis = New RequisicionesManager()
            ' The folio cell is passed as the requisition id to the two-argument
            ' GetRequisicionDetalle overload. Its result is not read here.
            requis.GetRequisicionDetalle(id_requi, Nothing)
        ElseIf e.ColumnIndex = 0 Then
            Dim id_detalle As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value
            ' autorizado is the negation of the stored cell value. When it comes out False because
            ' the line was already marked, nothing is written. The grid is reloaded from the
            ' database, which puts the checkbox back.
            Dim autorizado As Boolean = Not CBool(dgvPartidas.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)

            If (Not autorizado) Then
                If (fechasFilter > 0) Then
                    dvPartidas_Load(date1, date2, fechasFilter, txtBuscar.Text)
                Else
                    dvPartidas_Load()
                End If
            End If

            If (autorizado) Then
                Dim result As DialogResult = MessageBox.Show("Los cambios se aplicarán a todas las partidas de esta requisicion.", "Autorizar", MessageBoxButton.YesNo, MessageBoxImage.Exclamation)

                If result = DialogResult.Yes Then
                    Dim management = New RequisicionesManager()
                    ' AuthorizeRequi receives one line id, but the prompt above says every line of
                    ' that requisition changes. SendCorreo runs only after a successful update,
                    ' before the reload.
                    management.AuthorizeRequi(id_detalle, autorizado, usuarioID)
                    If (management._result) Then
                        SendCorreo()
                        If (fechasFilter > 0) Then
                            dvPartidas_Load(date1, date2, fechasFilter, txtBuscar.Text)
                        Else
                            dvPartidas_Load()
                        End If
                    End If
                End If
            End If

        End If

    End Sub
End Class
