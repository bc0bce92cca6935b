' Loads and drives the requisition-line grids of the validation form. dvPartidas_Load turns the
' status, plant, urgency and authorization checkboxes into filter tables, fetches lines through
' RequisicionesManager, and fills dgvPartidas, coloring rows and keeping the user's selection
' across the rebuild. dvAlmacen_Load fills dgvAlmacen for the line selected in dgvListas, using
' SQL queries on the form's shared connection, and computes the pending quantity and days late.
' DGV_Partidas_CellContentClick acts on the text of the clicked cell to open lists, requote,
' receive, show details, modify, delete, print or authorize. Most of those actions reload
' dgvPartidas afterwards with the current date filter.
Imports System.Data.SqlClient

Partial Public Class frmMainValida
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds dgvPartidas from RequisicionesManager results. The dates, typeDateSearch and search
    ''' are passed straight through to GetRequisicionDetalle. The click handler below passes them
    ''' only when a date checkbox is on, except after Modificar, which always passes them.
    ''' </summary>
    Private Sub dvPartidas_Load(Optional ByVal fechaInicio As Date? = Nothing, Optional ByVal fechaFin As Date? = Nothing, Optional typeDateSearch As Integer = 0, Optional search As String = "")

        ' The selection is saved before the grid is rebuilt and restored at the end, even when the
        ' fetch fails, so a reload after an action keeps the user's place.
        SaveCurrentSelection()
        Me.folioAnterior = ""
        Me.Formato_dgvListas()
        Me.Formato_dgvAlmacen()

        ' These four flags decide how Formato_dgvPartidas formats the grid. Each checked status
        ' box overwrites them in turn, so the last checked box in the order Pendientes,
        ' EnCotizacion, Transito, EnAlmacen, Entregadas wins. For example, Pendientes plus
        ' Transito ends with onlyPendientes, ontApprvalReje and onProcure True and allowReq False.
        Dim onlyPendientes As Boolean = False
        Dim ontApprvalReje As Boolean = False
        Dim onProcure As Boolean = False
        Dim get_esUrgente As Boolean = False
        Dim allowReq As Boolean = False 'Para los pendientes que recotiza el planner, las validadas para mostrar en Main

        ' A one-column table of status codes 3 to 7 is handed to the manager as the status filter.
        ' The same codes are mapped back to labels in the row loop below.
        Dim dtStatusFilter As New DataTable()
        dtStatusFilter.Columns.Add("id_status", GetType(Integer))

        If CheckBoxPendientes.Checked Then
            dtStatusFilter.Rows.Add(3)
            onlyPendientes = True
            ontApprvalReje = False
            allowReq = True
        End If

        If CheckBoxEnCotizacion.Checked Then
            dtStatusFilter.Rows.Add(4)
            onlyPendientes = True
            ontApprvalReje = False
            allowReq = True
        End If

        If CheckBoxTransito.Checked Then
            dtStatusFilter.Rows.Add(5)
            onlyPendientes = True
            ontApprvalReje = True
            onProcure = True
            allowReq = False
        End If

        If CheckBoxEnAlmacen.Checked Then
            dtStatusFilter.Rows.Add(6)
            onlyPendientes = False
            ontApprvalReje = False
            onProcure = False
            allowReq = False
        End If

        If chkEntregadas.Checked Then
            dtStatusFilter.Rows.Add(7)
            onlyPendientes = False
            ontApprvalReje = False
            onProcure = True
            allowReq = False
        End If

        If chkUrgentes.Checked Then
            get_esUrgente = True
        End If

        ' The plant filter table is built the same way, with one Id from 1 to 5 for each checked
        ' plant checkbox.
        Dim dtPlantFilter As New DataTable()
        dtPlantFilter.Columns.Add("Id", GetType(Integer))


        If chkMichoacan.Checked Then
            dtPlantFilter.Rows.Add(1)
        End If

        If chkVillita.Checked Then
            dtPlantFilter.Rows.Add(2)
        End If

        If chkJalisco.Checked Then
            dtPlantFilter.Rows.Add(3)
        End If

        If chkTRM.Checked Then
            dtPlantFilter.Rows.Add(4)
        End If

        If chkEMPACADORA.Checked Then
            dtPlantFilter.Rows.Add(5)
        End If

        ' Formats dgvPartidas for the chosen flags before any row is added.
        Formato_dgvPartidas(onlyPendientes, ontApprvalReje, onProcure, allowReq)


        Dim requisicionMannager As New RequisicionesManager()
        ' showAllRequis and the urgency flag travel with the filters. Rows come back in _dataTable
        ' and success in _result.
        requisicionMannager.GetRequisicionDetalle(dtStatusFilter, dtPlantFilter, fechaInicio, fechaFin, typeDateSearch,
                                              Me.showAllRequis, search, get_esUrgente)

        Dim i As Integer = 0
        ' On failure no rows are added, but the grid has already been reformatted and the
        ' selection is still restored below.
        If requisicionMannager._result Then
            For Each row As DataRow In requisicionMannager._dataTable.Rows
                Dim status_partida_id As Integer = Convert.ToInt32(row("status_partida").ToString())
                Dim type_status_partida As String = ""
                ' Maps the status code to its label. An unknown code is shown as its number, so 8
                ' becomes "8".
                Select Case status_partida_id
                    Case 3
                        type_status_partida = "PENDIENTE"
                    Case 4
                        type_status_partida = "EN COTIZACION"
                    Case 5
                        type_status_partida = "EN TRANSITO"
                    Case 6
                        type_status_partida = "EN ALMACEN"
                    Case 7
                        type_status_partida = "ENTREGADAS"
                    Case Else
                        type_status_partida = status_partida_id.ToString()
                End Select

                Dim PLANTA = row("UnidadNegocio")
                Dim SOLICITANTE = row("Solicitante")
                Dim FECHAREQUI = row("FechaRequi")
                Dim FECHAAUTH = row("FechaAuth")
                Dim PRIORIDAD = row("Prioridad")
                Dim CANTIDAD = row("Cantidad")
                Dim MATERIAL = row("Material")
                Dim UNIDADMEDIDA = row("UnidadMedida")
                Dim CODIGO = row("CodigoProducto")
                Dim CARACTERISTICAS = row("Caracteristicas")
                ' A null, empty or whitespace-only supplier is shown as "NA".
                Dim PROVEEDOR As String = If(Not IsDBNull(row("Proveedor")) AndAlso row("Proveedor").ToString.Trim <> "",
                                            row("Proveedor").ToString.Trim, "NA")
                Dim FECHAPROVEEDOR = row("FechaEnvioProveedor")
                Dim FECHAENTREGAREQUCOT = row("FechaEntregaProveedor")
                Dim FechaEnvioProveedor = row("FechaEnvioProveedor")
                Dim DIASRESPUESTA = row("DiasRespuesta")
                Dim TypeMoneda = row("TipoMoneda")
                Dim id_detalle = row("id_detalle")
                Dim id_ListaCompra = row("id_ListaCompra")
                ' Builds the composite key requisition-line; id_requi 120 and id_detalle 45 give
                ' "120-45".
                Dim COTIDREQUI As String = String.Format("{1}-{0}", row("id_detalle"), row("id_requi"))
                Dim FOLIO = row("id_requi")
                Dim DEPARTAMENTO = row("Departamento")
                Dim is_Validate = row("IsVerified")
                Dim PRODUCTODESCRIPCION = row("ProductoDescripcion")
                Dim SEGMENTO = row("Segmento")
                Dim CATEGORIA = row("Categoria")
                Dim OC = row("orden_compra")
                Dim date_fecha_entrega_solicitada = row("FechaEntregaSolicitada")
                Dim FOLIOOS = row("idOrdenServicio")
                Dim id_prioridad = row("id_prioridad")
                ' A null modificacion counts as 0, i.e. not modified, which keeps the yellow
                ' highlight below off.
                Dim get_modificacion As Integer = If(IsDBNull(row("modificacion")), 0, Convert.ToInt32(row("modificacion")))

                Dim modelo As String = ""

                If Not IsDBNull(row.Item("Modelo")) Then
                    modelo = row("Modelo")
                End If

                ' Stays -1 when the row is filtered out, which skips the coloring block.
                Dim idRowAdd As Integer = -1

                'Si esta activado checkbox a la vista de todas las requisiciones y se desea mostrar o no que fueron autorizadas
                If chkNotAuthorized.Checked Then
                    ' With chkNotAuthorized checked, only rows whose IsVerified is false are
                    ' added; otherwise every row is added. The argument order must match the
                    ' grid's column order. is_Validate goes into column 0, the checkbox the click
                    ' handler reads.
                    If Not is_Validate Then
                        idRowAdd = Me.dgvPartidas.Rows.Add(is_Validate, "", "", "", "", type_status_partida, PLANTA, FOLIO, COTIDREQUI, OC, date_fecha_entrega_solicitada, SOLICITANTE, DEPARTAMENTO, SEGMENTO, FECHAREQUI,
                                                   FECHAAUTH, PRIORIDAD, MATERIAL, modelo, PRODUCTODESCRIPCION, CANTIDAD, UNIDADMEDIDA, CODIGO, PROVEEDOR,
                                                   CATEGORIA, FechaEnvioProveedor, FECHAENTREGAREQUCOT, DIASRESPUESTA, id_ListaCompra, id_detalle, id_prioridad, get_modificacion, FOLIOOS)
                    End If
                Else
                    idRowAdd = Me.dgvPartidas.Rows.Add(is_Validate, "", "", "", "", type_status_partida, PLANTA, FOLIO, COTIDREQUI, OC, date_fecha_entrega_solicitada, SOLICITANTE, DEPARTAMENTO, SEGMENTO, FECHAREQUI,
                                                       FECHAAUTH, PRIORIDAD, MATERIAL, modelo, PRODUCTODESCRIPCION, CANTIDAD, UNIDADMEDIDA, CODIGO, PROVEEDOR,
                                                       CATEGORIA, FechaEnvioProveedor, FECHAENTREGAREQUCOT, DIASRESPUESTA, id_ListaCompra, id_detalle, id_prioridad, get_modificacion, FOLIOOS)
                End If

                If idRowAdd >= 0 Then
                    ' Colors are applied in order, and each later rule overwrites the earlier one.
                    ' First comes packaging material, with the category lowercased and its spaces
                    ' removed so "Material Empaque" matches. Then yellow marks modified lines, and
                    ' green marks lines with a service order or from the Taller department. A
                    ' modified packaging line from Taller ends up green.
                    If CATEGORIA.ToString().ToLower().Replace(" ", "").Equals("materialempaque") Then
                        Me.dgvPartidas.Rows(idRowAdd).DefaultCellStyle.BackColor = Color.FromArgb(255, 249, 221, 174)
                    End If

                    If get_modificacion = 1 Then
                        Me.dgvPartidas.Rows(idRowAdd).DefaultCellStyle.BackColor = Color.Yellow
                    End If

                    If FOLIOOS > 0 Or DEPARTAMENTO = "Taller" Then
                        Me.dgvPartidas.Rows(idRowAdd).DefaultCellStyle.BackColor = Color.FromArgb(255, 60, 160, 100)
                    End If
                End If

                i += 1
            Next

            Me.dgvPartidas.Refresh()
        End If

        Me.RestorePreviousSelection()

    End Sub

    ''' <summary>
    ''' Fills dgvAlmacen with receipt data for the line selected in dgvListas, and returns at once
    ''' when nothing is selected. The three lookups below run once and their results are reused for
    ''' every detail row.
    ''' </summary>
    Private Sub dvAlmacen_Load()

        If dgvListas.CurrentRow Is Nothing Then Return

        Dim id_lista As Integer = dgvListas.CurrentRow.Cells("id_lista").Value
        Dim id_partida As Integer = dgvListas.CurrentRow.Cells("id_partida").Value
        Dim FECHA_REQUERIDA_DEPTO As String = "NA"
        Dim OrdenCompra As String = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value.ToString()

        ' Reads the purchase list's required date. It stays "NA" when the list row or its date is
        ' missing, which affects the days calculation below.
        Dim fechaReqQuery As String = "SELECT fecha_entrega FROM listaCompra WHERE id_listaCompra = @id_listaCompra"
        Using cmdFechaReq As New SqlCommand(fechaReqQuery, conexion)
            cmdFechaReq.Parameters.AddWithValue("@id_listaCompra", id_lista)

            Using readerFecha As SqlDataReader = cmdFechaReq.ExecuteReader()
                If readerFecha.Read() Then
                    If readerFecha("fecha_entrega") IsNot DBNull.Value Then
                        FECHA_REQUERIDA_DEPTO = readerFecha("fecha_entrega").ToString
                    End If
                End If
            End Using
        End Using

        Dim textComentario As String = ""
        ' Only the first comment row read is shown in the observations box.
        fechaReqQuery = "SELECT Comentarios FROM HistorialEntrega WHERE id_DetalleRequsicion = @id_detalle"
        Using cmdFechaReq As New SqlCommand(fechaReqQuery, conexion)
            cmdFechaReq.Parameters.AddWithValue("@id_detalle", id_partida)

            Using readerFecha As SqlDataReader = cmdFechaReq.ExecuteReader()
                If readerFecha.Read() Then
                    If readerFecha("Comentarios") IsNot DBNull.Value Then
                        textComentario = readerFecha("Comentarios").ToString
                    End If
                End If
            End Using
        End Using

        Dim date_recibe_solicitante As String = ""
        ' Gets the latest requester receipt date (highest id_HistorialEntrega), only while the
        ' line is in status 7 (ENTREGADAS); otherwise it stays empty. The same value is written on
        ' every warehouse row.
        fechaReqQuery = " SELECT TOP 1 HR.Historial_Fecha 
          FROM HistorialRecibaSolicitante HR 
          LEFT JOIN requisicion_detalle RD ON RD.id_detalle = HR.id_DetalleRequsicion
          WHERE HR.id_DetalleRequsicion = @id_detalle AND RD.status_partida = 7 ORDER BY id_HistorialEntrega DESC"
        Using cmdFechaReq As New SqlCommand(fechaReqQuery, conexion)
            cmdFechaReq.Parameters.AddWithValue("@id_detalle", id_partida)

            Using readerFecha As SqlDataReader = cmdFechaReq.ExecuteReader()
                If readerFecha.Read() Then
                    If readerFecha("Historial_Fecha") IsNot DBNull.Value Then
                        date_recibe_solicitante = readerFecha("Historial_Fecha").ToString
                    End If
                End If
            End Using
        End Using

        Me.txtObservacionesAlmacen.Text = textComentario

        ' Reads the detail row whose id_detalle equals the id_partida taken from dgvListas, after
        ' reformatting dgvAlmacen.
        Using cmdSelect As SqlCommand = New SqlCommand("SELECT id_detalle, id_requi, id_proveedor, cantidad, cantidad_recibida, fecha_recepcion, recibido, Descripcion, cantidadEntrega_solicitante FROM requisicion_detalle WHERE id_detalle = @id_detalle", conexion)
            cmdSelect.Parameters.AddWithValue("@id_detalle", id_partida)
            Me.Formato_dgvAlmacen()
            Using readerConsulta As SqlDataReader = cmdSelect.ExecuteReader()

            While readerConsulta.Read
                Dim fecha_req As String = "NA"
                Dim cantidad_recibida As Double = 0
                Dim cantidad_pendiente As Double = 0
                Dim cantidadOC As Double = 0
                Dim dias As Integer = 0
                Dim cantidadEntrega_solicitante As Integer = 0
                Dim provider_name As String = ""
                Dim DESCRIPCION_PDK As String = ""

                If readerConsulta.Item("cantidad") IsNot DBNull.Value Then
                    cantidadOC = readerConsulta.Item("cantidad")
                End If

                If readerConsulta.Item("cantidad_recibida") IsNot DBNull.Value Then
                    cantidad_recibida = readerConsulta.Item("cantidad_recibida")
                End If

                If readerConsulta.Item("cantidadEntrega_solicitante") IsNot DBNull.Value Then
                    cantidadEntrega_solicitante = readerConsulta.Item("cantidadEntrega_solicitante")
                End If

                ' Pending is ordered minus received, so 10 ordered and 6 received leaves 4. Null
                ' quantities count as 0.
                cantidad_pendiente = cantidadOC - cantidad_recibida
                Dim isRecibido As Boolean
                If readerConsulta.Item("recibido") IsNot DBNull.Value Then
                    isRecibido = readerConsulta.Item("recibido")
                End If

                ' For a received line, dias is the day difference from the required date to the
                ' receipt date when the receipt came later, otherwise 0. Required 01-03 and
                ' received 05-03 gives 4. Any conversion error, such as FECHA_REQUERIDA_DEPTO
                ' still being "NA", is caught and leaves dias at 0, while fecha_req may already
                ' hold the formatted date.
                If isRecibido Then
                    Try
                        If readerConsulta.Item("fecha_recepcion") IsNot DBNull.Value Then
                            fecha_req = CDate(readerConsulta.Item("fecha_recepcion")).ToString("dd-MM-yyyy HH:mm:ss")
                            If CDate(FECHA_REQUERIDA_DEPTO) > CDate(fecha_req) Then
                                dias = 0
                            End If

                            If CDate(FECHA_REQUERIDA_DEPTO) < CDate(fecha_req) Then
                                ' Calcular los días de diferencia entre la Fecha_Requerida_Depto y la fecha_req
                                dias = DateDiff(DateInterval.Day, CDate(FECHA_REQUERIDA_DEPTO), CDate(fecha_req))
                            End If
                        End If
                    Catch ex As Exception
                        ' Se ignoran los errores de conversión de fechas
                    End Try
                Else
                    ' Si la partida no ha sido recibida, calcular los días desde la fecha requerida
                    If Not String.IsNullOrEmpty(FECHA_REQUERIDA_DEPTO) AndAlso FECHA_REQUERIDA_DEPTO <> "NA" AndAlso
                    CDate(FECHA_REQUERIDA_DEPTO) < Date.Today Then
                        ' For an unreceived line, dias counts the days from the required date to
                        ' today, so a date three days ago gives 3. The empty and "NA" checks
                        ' short-circuit before CDate, and a required date of today or later leaves
                        ' 0.
                        dias = DateDiff(DateInterval.Day, CDate(FECHA_REQUERIDA_DEPTO), Date.Today)
                    End If
                End If

                ' A null supplier id leaves provider_name empty.
                If readerConsulta.Item("id_proveedor") IsNot DBNull.Value Then
                    Dim id_proveedor As Integer = Convert.ToInt32(readerConsulta.Item("id_proveedor"))

                    ' Runs while readerConsulta is still open on the same connection, which
                    ' requires the connection to allow multiple active result sets. It looks up
                    ' the provider name in the BD_AgroExport database by id.
                    Using cmdProv As SqlCommand = New SqlCommand("SELECT ProviderName FROM [BD_AgroExport].[dbo].[UTIL_Provider] WHERE Provider_ID = @Provider_ID", conexion)
                        cmdProv.Parameters.AddWithValue("@Provider_ID", id_proveedor)
                        Using readerProv As SqlDataReader = cmdProv.ExecuteReader()

                            If readerProv.Read() Then
                                If readerProv("ProviderName") IsNot DBNull.Value Then
                                    provider_name = readerProv("ProviderName").ToString
                                End If
                            End If
                        End Using
                    End Using
                End If

                ' Uses the same requisition-line key format as dgvPartidas, so the two grids show
                ' matching keys.
                Dim COT_REQUI As String = String.Format("{1}-{0}", readerConsulta.Item("id_detalle"), readerConsulta.Item("id_requi"))
                Dim id_detalle = readerConsulta.Item("id_detalle")
                DESCRIPCION_PDK = readerConsulta("Descripcion").ToString()

                Me.dgvAlmacen.Rows.Add(id_detalle, COT_REQUI, fecha_req, dias, cantidad_recibida, cantidad_pendiente, provider_name,
                                       "2", cantidadEntrega_solicitante, date_recibe_solicitante)
            End While

            ' After filling, selects and scrolls to the row whose id_partida cell matches the line
            ' chosen in dgvListas, stopping at the first match.
            For Each row As DataGridViewRow In dgvAlmacen.Rows
                Dim partidaId As Integer = Convert.ToInt32(row.Cells("id_partida").Value)
                If partidaId = id_partida Then
                    row.Selected = True
                    dgvAlmacen.FirstDisplayedScrollingRowIndex = row.Index
                    Exit For
                End If
            Next

            readerConsulta.Close()
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Handles clicks on dgvPartidas by comparing the current cell's text with each action label in
    ''' turn. The column 0 checkbox is handled only when the text matches none of those labels.
    ''' </summary>
    Private Sub DGV_Partidas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

        ' Encodes the date checkboxes for reloads: 1 for emission, 2 for delivery date, 3 for
        ' both, passed on as typeDateSearch.
        Dim typeFilter As Integer = 0

        If chkEmision.Checked Then typeFilter += 1

        If chkFechaEntrega.Checked Then typeFilter += 2

        Dim fechaInicio As Date = Me.DTFecha1.Value
        Dim fechaFin As Date = Me.DTFecha2.Value
        Dim statusPartida As Integer

        ' Reads the line's current status from the database rather than from the grid. If no row
        ' comes back, statusPartida stays 0 and both Recotizar and Recepcion are refused.
        Dim get_value_id_partida = Me.dgvPartidas.CurrentRow.Cells("id_partida").Value
        Dim queryConsulta As String = "SELECT status_partida FROM requisicion_detalle WHERE id_Detalle = @id_detalle"
        Using cmdDetalleR As New SqlCommand(queryConsulta, conexion)
            cmdDetalleR.Parameters.AddWithValue("@id_detalle", get_value_id_partida)
            Using readerDeta As SqlDataReader = cmdDetalleR.ExecuteReader()
                If readerDeta.Read() Then
                    If readerDeta("status_partida") IsNot DBNull.Value Then
                        statusPartida = readerDeta("status_partida").ToString
                    End If
                End If
            End Using
        End Using

        If Me.dgvPartidas.CurrentCell.Value.Equals("Lista compra") Then
            Me.OpenListaCompra(typeFilter, fechaInicio, fechaFin)
        ElseIf Me.dgvPartidas.CurrentCell.Value.Equals("Recotizar") Then

            ' A requote is allowed only from status 5 (EN TRANSITO) upwards.
            If statusPartida <= 4 Then
                System.Windows.MessageBox.Show("Esta partida no se puede recotizar. La requisicion tiene que estar en un estatus posterior.", "Error", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
                Return
            End If

            Dim res As DialogResult = System.Windows.MessageBox.Show("¿Estas seguro de cambiar el estatus de la partida?", "Recotizar", System.Windows.MessageBoxButton.YesNo, System.Windows.MessageBoxImage.Warning)

            If res = DialogResult.Yes Then

                Dim id_partida = Me.dgvPartidas.CurrentRow.Cells("id_partida").Value
                Dim requisicionMannager As New RequisicionesManager()
                requisicionMannager.Requotation(id_partida)

                If requisicionMannager._result Then
                    ' Reloads with dates and search text only when a date checkbox is on.
                    ' Otherwise the plain reload drops the search text.
                    If typeFilter > 0 Then
                        dvPartidas_Load(fechaInicio, fechaFin, typeFilter, Me.txtBuscar.Text)
                    Else
                        dvPartidas_Load()
                    End If

                End If
            End If
        ElseIf Me.dgvPartidas.CurrentCell.Value.Equals("Recepcion") Then

            ' Reception also needs status 5 or higher.
            If statusPartida < 5 Then
                System.Windows.MessageBox.Show("Esta partida aún no se encuentra en transito.", "Error", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
                Return
            End If

            Dim folioRequi As Integer = Convert.ToInt32(Me.dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
            Dim id_listaCompra As Integer = Convert.ToInt32(Me.dgvPartidas.CurrentRow.Cells("id_lista").Value)
            ' The list id and the FOLIOOC value are stored in form fields before the reception
            ' dialog opens. The dialog's result is not acted on.
            IId_ListaCompraRecepcion = id_listaCompra
            idRequi = folioRequi

            If DialogResult.OK = My.Forms.frmRecepcionPedido.ShowDialog() Then
            End If

        ElseIf Me.dgvPartidas.CurrentCell.Value.Equals("Detalles") Then

            ' isShopping is set before frmFirmarRequisicion opens and is not reset here.
            isShopping = True

            If (My.Forms.frmFirmarRequisicion.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            End If

        ElseIf Me.dgvPartidas.CurrentCell.Value.Equals("Modificar") Then

            Dim id_partida = Me.dgvPartidas.CurrentRow.Cells("id_partida").Value

            ' A new modify form is created for each click and disposed after it closes. The grid
            ' reloads only when it returns OK.
            Dim formModify As New frmChangePartidaProduct(id_partida)

            If formModify.ShowDialog = DialogResult.OK Then
                dvPartidas_Load(fechaInicio, fechaFin, typeFilter, Me.txtBuscar.Text)
            End If
            formModify.Dispose()
        ElseIf Me.dgvPartidas.CurrentCell.Value.Equals("Eliminar") Then

            Dim res As DialogResult = System.Windows.MessageBox.Show("¿Estas seguro de eliminar? La requisición no podrá ser recuperada.", "Eliminar", System.Windows.MessageBoxButton.YesNo, System.Windows.MessageBoxImage.Warning)
            If res = DialogResult.Yes Then
                Dim id_partida = Me.dgvPartidas.CurrentRow.Cells("id_partida").Value

                Dim requisicionMannager As New RequisicionesManager()
                ' Like requote, the grid reloads only when the manager reports success.
                requisicionMannager.DeletePartida(id_partida)
                If requisicionMannager._result Then
                    If typeFilter > 0 Then
                        dvPartidas_Load(fechaInicio, fechaFin, typeFilter, Me.txtBuscar.Text)
                    Else
                        dvPartidas_Load()
                    End If

                End If
            End If
        ElseIf Me.dgvPartidas.CurrentCell.Value.Equals("Imprimir") Then

            Dim folioRequi As Integer = Convert.ToInt32(Me.dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
            Dim requiMannager As New RequisicionesManager
            ' Printing calls the manager's two-argument GetRequisicionDetalle overload with the
            ' FOLIOOC value and Nothing. No reload follows.
            requiMannager.GetRequisicionDetalle(folioRequi, Nothing)

        ElseIf e.ColumnIndex = 0 Then
            Dim id_partida = Me.dgvPartidas.CurrentRow.Cells("id_partida").Value
            ' isAuthorized is the negation of the value stored in the clicked checkbox cell, i.e.
            ' the state the click asks for. Unchecking (stored True) only reloads the grid, which
            ' brings back the stored state, so authorization is not removed here.
            Dim isAuthorized As Boolean = Not Convert.ToBoolean(Me.dgvPartidas.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)

            If Not isAuthorized Then
                If typeFilter > 0 Then
                    dvPartidas_Load(fechaInicio, fechaFin, typeFilter, Me.txtBuscar.Text)
                Else
                    dvPartidas_Load()
                End If
            End If

            If isAuthorized Then
                ' Checking asks for confirmation, then AuthorizeRequi applies the change with the
                ' current usuarioID; the prompt says it covers every line of the requisition. On
                ' success SendCorreo runs before the reload.
                Dim res As DialogResult = System.Windows.MessageBox.Show("Los cambios se aplicarán a todas las partidas de esta requisicion.", "Autorizar", System.Windows.MessageBoxButton.YesNo, System.Windows.MessageBoxImage.Warning)
                If res = DialogResult.Yes Then
                    Dim requisicionMannager As New RequisicionesManager()
                    requisicionMannager.AuthorizeRequi(id_partida, isAuthorized, usuarioID)
                    If requisicionMannager._result Then

                        SendCorreo()
                        If typeFilter > 0 Then
                            dvPartidas_Load(fechaInicio, fechaFin, typeFilter, Me.txtBuscar.Text)
                        Else
                            dvPartidas_Load()
                        End If


                    End If
                End If
            End If

        End If

    End Sub

End Class
