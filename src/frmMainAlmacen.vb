' Drives the purchasing and warehouse screen. Requisition lines are fetched through
' RequisicionesManager and filtered by status, business unit and date, then shown in dgvPartidas.
' Clicking a line fills dgvListas with its purchase detail and then dgvAlmacen with its receiving
' data, so those two grids depend on the line and list ids kept in hidden dgvPartidas columns.
' Every reload rebuilds all three grids' columns first, and rows are added by position, so each
' column list must stay in step with its Rows.Add call. A separate button runs a product
' synchronisation stored procedure on a background task, using its own connection.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Globalization

Public Class frmMainAlmacen
    ''' <summary>
    ''' Set to True in frmMainAlmacen_Load before any grid reload can happen, and
    ''' Formato_dgvPartidas only appends the Recepcion button column while this is True.
    ''' </summary>
    Dim IsLoad As Boolean = False
    Private lastFoundIndexOnSearch As Integer = -1
    ''' <summary>
    ''' Holds the id_lista of the row whose detail dgvPartidas_CellClick loaded last.
    ''' </summary>
    Private folioAnterior As String = ""
    ''' <summary>
    ''' Formato_dgvPartidas runs on every reload, so this flag keeps dgv_CellContentClick attached
    ''' only once; without it a single click would open the reception dialog once per earlier
    ''' reload.
    ''' </summary>
    Private handlerAdded As Boolean = False
    ''' <summary>
    ''' Rebuilt by Formato_dgvPartidas on every reload, with items that depend on
    ''' unidadNegocioUsuario; for units other than 1, 3 and 4 it stays Nothing, and
    ''' dgvPartidas_MouseDown's empty Catch then absorbs the failed Show so no menu appears.
    ''' </summary>
    Dim contextMenu As ContextMenuStrip
    ''' <summary>
    ''' Read only by OpenSqlConnection for sincronizar; every other query in this form runs on the
    ''' shared conexion, which must already be open when they execute.
    ''' </summary>
    Dim _connectionString As String = ConfigurationManager.ConnectionStrings("REQUISDb").ConnectionString
    ''' <summary>
    ''' Filled by sincronizar with the stored procedure's result set; a new table is created on each
    ''' run.
    ''' </summary>
    Public _dataTable As New DataTable()
    Public _result As Object = Nothing
    ''' <summary>
    ''' Set by sincronizar to the SqlMessage text of the first returned row when the procedure
    ''' reports a Result column.
    ''' </summary>
    Public _message As String = String.Empty
    Private _insertedId As Integer = -1
    ''' <summary>
    ''' Rebuilds the purchase-detail grid and clears the four text labels, so a newly clicked line
    ''' never shows text left over from the previous one.
    ''' </summary>
    Private Sub Formato_dgvListas()
        dgvListas.CurrentCell = Nothing ' leave the clicked cell before its column goes (Mono's grid fails otherwise)
        dgvListas.Columns.Clear()
        lblProductoCompra.Text = ""

        lblObservacion.Text = ""
        lblCompras.Text = ""
        lblAlmacen.Text = ""

        ' Rows are added positionally in dgvPartidas_CellClick, so this order must match the
        ' argument order of dgvListas.Rows.Add there: folio, folio/OC, id, product, list id,
        ' quantity, unit price, total, currency, total in pesos, date, modification flag.
        Dim columns As New List(Of Tuple(Of String, String)) From {
                         Tuple.Create("folio_compras", "Folio Partida"),
                        Tuple.Create("FOLIOOC", "Folio / OC"),
                        Tuple.Create("id_partida", "id partida"),
                        Tuple.Create("Producto", "Producto"),
                        Tuple.Create("id_lista", "id lista"),
                        Tuple.Create("cantidad", "Cantidad Solicitada"),
                        Tuple.Create("preciounitarioactual", "Precio Unitario Actual"),
                        Tuple.Create("PrecioFinal", "PrecioFinal"),
                        Tuple.Create("tipoMoneda", "Tipo de moneda"),
                        Tuple.Create("precioFinalmx", "Precio Final Mx"),
                        Tuple.Create("FechaEntregaProg", "Fecha de Entrega programada"),
                       Tuple.Create("modificacion", "modificacion")
                       }

        ' Agrega cada columna al DataGridView
        For Each column In columns
            dgvListas.Columns.Add(column.Item1, column.Item2)
        Next

        ' These columns stay hidden but keep values that dvAlmacen_Load reads by name (id_lista,
        ' id_partida) and that the row-selection loop matches against.
        dgvListas.Columns("id_lista").Visible = False
        dgvListas.Columns("id_partida").Visible = False
        dgvListas.Columns("FOLIOOC").Visible = False
        dgvListas.Columns("modificacion").Visible = False
    End Sub
    ''' <summary>
    ''' Rebuilds the main grid's columns on every dvPartidas_Load, and also assembles the
    ''' unit-specific right-click menu and the buttons tied to it.
    ''' </summary>
    Private Sub Formato_dgvPartidas()
        dgvPartidas.CurrentCell = Nothing ' leave the clicked cell before its column goes (Mono's grid fails otherwise)
        dgvPartidas.Columns.Clear()

        ' Crear la columna de botón
        Dim btnImprimir As New DataGridViewButtonColumn()
        btnImprimir.DataPropertyName = "ID"
        btnImprimir.HeaderText = "Imprimir"
        btnImprimir.Name = "btnImprimir"
        btnImprimir.Text = "Imprimir"  ' Esto se usará como el texto del botón
        ' With UseColumnTextForButtonValue every cell shows "Imprimir", so the empty string passed
        ' first in dvPartidas_Load's Rows.Add never appears.
        btnImprimir.UseColumnTextForButtonValue = True

        ' Crear la columna para mostrar la imagen de validación
        Dim facturaVerify As New DataGridViewCheckBoxColumn()
        facturaVerify.Name = "facturaPartida"
        facturaVerify.HeaderText = "Factura"
        facturaVerify.DataPropertyName = "Factura"
        facturaVerify.ReadOnly = True
        facturaVerify.Width = 50

        ' Reemplazar la columna del DataGridView por las nuevas columnas
        dgvPartidas.Columns.Add(btnImprimir)
        dgvPartidas.Columns.Add(facturaVerify)

        ' columnas
        Dim columns As New List(Of Tuple(Of String, String)) From {
            Tuple.Create("Estatus", "Estatus"),
            Tuple.Create("unidadNegocio", "Unidad de Negocio"),
            Tuple.Create("", "Categoria"),
            Tuple.Create("FOLIOOC", "Folio / OC"),
            Tuple.Create("folio_compras", "Folio Partida"),
            Tuple.Create("orden_compra", "O.C"),
            Tuple.Create("FechaEntregaSolicitada", "F. Entrega Solic."),
            Tuple.Create("Solicitante", "Solicitante"),
            Tuple.Create("Coordinador", "Coordinador"),
            Tuple.Create("Departamento", "Dpt. Solicitante"),
            Tuple.Create("Segmento", "Dpt. Dirigido"),
            Tuple.Create("fecharequisicion", "Fecha Requisicion"),
            Tuple.Create("fechaautorizacion", "Fecha Autorizacion"),
            Tuple.Create("", "Prioridad"),
            Tuple.Create("Material", "Material"),
            Tuple.Create("ProductoDescripcion", "Descripcion"),
            Tuple.Create("", "Cantidad"),
            Tuple.Create("", "Unidades"),
            Tuple.Create("codigo_producto", "Codigo Producto"),
            Tuple.Create("CodigoContpaq", "Codigo CONTPAQ"),
            Tuple.Create("Proveedor", "Proveedor"),
            Tuple.Create("", "Concepto de servicio"),
            Tuple.Create("", "Envio a Proveedor"),
            Tuple.Create("", "Dias de respueta"),
            Tuple.Create("id_lista", "id Lista"),
            Tuple.Create("id_partida", "id Partida"),
            Tuple.Create("Modificacion", "Modificacion"),
            Tuple.Create("IsCompraSyncContpaq", "IsCompraSyncContpaq"),
            Tuple.Create("idOrdenServicio", "Orden de Servicio"),
            Tuple.Create("Consigna", "Consigna")
        }

        ' Agrega cada columna al DataGridView
        For Each column In columns
            dgvPartidas.Columns.Add(column.Item1, column.Item2)
        Next

        ' Appended last as the 33rd column, so the 32 values from Rows.Add leave it empty and it
        ' shows the "Recepcion" column text; dgv_CellContentClick recognises it by the name
        ' btnInsertar.
        Dim ButtonUpdate As New DataGridViewButtonColumn()
        ButtonUpdate.DataPropertyName = "insertar"
        ButtonUpdate.HeaderText = "ACCION"
        ButtonUpdate.Name = "btnInsertar"
        ButtonUpdate.Text = "Recepcion"
        ButtonUpdate.UseColumnTextForButtonValue = True

        If IsLoad Then
            dgvPartidas.Columns.Add(ButtonUpdate)
        End If

        ' Hidden, but dgv_CellContentClick, the menu actions and dgvPartidas_CellClick read these
        ' cells by name to get the line, list and requisition ids.
        dgvPartidas.Columns("id_lista").Visible = False
        dgvPartidas.Columns("id_partida").Visible = False
        dgvPartidas.Columns("FOLIOOC").Visible = False
        dgvPartidas.Columns("Modificacion").Visible = False

        If Not handlerAdded Then
            AddHandler dgvPartidas.CellContentClick, AddressOf dgv_CellContentClick
            handlerAdded = True
        End If

        ' menu
        If unidadNegocioUsuario = 1 Then
            'agrega un menu en el click derecho del DataGrid view
            contextMenu = New ContextMenuStrip()
            ' The handlers are hooked up through VB's relaxed delegate conversion, which is why
            ' SendEmailProvider and DeleteRequi can take no parameters.
            contextMenu.Items.Add("Modificar compra", Nothing, AddressOf EditRequiMaterialEmpaque)
            contextMenu.Items.Add("Crear correo", Nothing, AddressOf SendEmailProvider)
            contextMenu.Items.Add("Eliminar", Nothing, AddressOf DeleteRequi)
            btnMaterialEmpaque.Visible = True
            btnProveedor.Visible = True
        ElseIf unidadNegocioUsuario = 3 Then
            contextMenu = New ContextMenuStrip()
            contextMenu.Items.Add("Crear correo", Nothing, AddressOf SendEmailProvider)
        ElseIf unidadNegocioUsuario = 4 Then
            contextMenu = New ContextMenuStrip()
            contextMenu.Items.Add("Crear correo", Nothing, AddressOf SendEmailProvider)
            btnProveedor.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Takes the first selected row's id_partida, asks DbManager for its purchase-list id and
    ''' passes it to ReportesHelper.AgregarOrdenCompra only when that id is greater than zero;
    ''' otherwise it does nothing.
    ''' </summary>
    Private Sub SendEmailProvider()
        If dgvPartidas.SelectedRows.Count > 0 Then
            Dim dbManager As New DbManager()
            Dim Row As DataGridViewRow = dgvPartidas.SelectedRows(0)
            Dim id_partida = Row.Cells("id_partida").Value.ToString
            Dim idListaCompra As Integer = dbManager.GetIdListaCompra(id_partida)
            If idListaCompra > 0 Then
                Dim _helper = New ReportesHelper
                _helper.AgregarOrdenCompra(idListaCompra)
            End If
        Else
            MessageBox.Show("No hay ninguna fila seleccionada")
        End If
    End Sub

    ''' <summary>
    ''' Opens the packaging-material requisition form in edit mode for the right-clicked line, after
    ''' confirming in the database that the line is category 28 and belongs to the user's business
    ''' unit.
    ''' </summary>
    Private Sub EditRequiMaterialEmpaque(sender As Object, e As EventArgs)
        If dgvPartidas.SelectedRows.Count > 0 Then
            Dim idDetalle As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value

            Dim query As String = "SELECT  P.id_categoriaProducto, RD.status_partida, D.id_UnidadNegocio
            FROM requisicion_detalle RD
            LEFT JOIN Productos P ON P.id_producto = RD.producto
            LEFT JOIN Departamento D ON D.id_departamento = RD.id_segmentoNegocio
            WHERE id_detalle = @id_detalle"

            Dim idCategoria As Integer
            Dim idStatusPartida As Integer
            Dim unidadNegocio As Integer

            ' Runs on the shared conexion. If no row matches, the three variables keep their
            ' default 0, so the category check below rejects the edit.
            Using cmd As New SqlCommand(query, conexion)
                cmd.Parameters.AddWithValue("@id_detalle", idDetalle)
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        idCategoria = Convert.ToInt32(reader("id_categoriaProducto"))
                        idStatusPartida = Convert.ToInt32(reader("status_partida"))
                        unidadNegocio = Convert.ToInt32(reader("id_UnidadNegocio"))
                    End If
                End Using
            End Using

            ' Verificar si el idCategoria es igual a 28
            If idCategoria <> 28 Then
                MessageBox.Show("Solo puedes editar requisiciones de material de empaque.")
                Return
            End If
            ' Verificar si pertenece a la misma unidad de negocio
            If Not unidadNegocio = unidadNegocioUsuario Then
                MessageBox.Show("Solo puedes editar requisiciones de tu unidad de negocio.")
                Return
            End If

            ' Both fields go on the form's default instance before ShowDialog, so they are already
            ' set when the dialog opens; the Nuevo button uses a separate instance and never sees
            ' these flags.
            frmRequisicionMaterialEmpaque._isEditMode = True
            ' The folio of the right-clicked row, which dgvPartidas_MouseDown makes the current row.
            frmRequisicionMaterialEmpaque._IdRequisicionInserted = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value

            If frmRequisicionMaterialEmpaque.ShowDialog = DialogResult.OK Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the right-clicked line after the same category 28 and business-unit checks as
    ''' editing and a Yes/No confirmation. It then reloads the grid with the current filters so the
    ''' deleted line disappears.
    ''' </summary>
    Private Sub DeleteRequi()

        Dim idDetalle As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value
        Dim query As String = "SELECT  P.id_categoriaProducto, RD.status_partida, D.id_UnidadNegocio
            FROM requisicion_detalle RD
            LEFT JOIN Productos P ON P.id_producto = RD.producto
            LEFT JOIN Departamento D ON D.id_departamento = RD.id_segmentoNegocio
            WHERE id_detalle = @id_detalle"

        Dim idCategoria As Integer
        Dim idStatusPartida As Integer
        Dim unidadNegocio As Integer

        Using cmd As New SqlCommand(query, conexion)
            cmd.Parameters.AddWithValue("@id_detalle", idDetalle)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    idCategoria = Convert.ToInt32(reader("id_categoriaProducto"))
                    idStatusPartida = Convert.ToInt32(reader("status_partida"))
                    unidadNegocio = Convert.ToInt32(reader("id_UnidadNegocio"))
                End If
            End Using
        End Using

        ' Verificar si el idCategoria es igual a 28
        If idCategoria <> 28 Then
            MessageBox.Show("Solo puedes eliminar requisiciones de material de empaque.")
            Return
        End If
        ' Verificar si pertenece a la misma unidad de negocio
        If Not unidadNegocio = unidadNegocioUsuario Then
            MessageBox.Show("Solo puedes editar requisiciones de tu unidad de negocio.")
            Return
        End If

        ' Date-filter mode passed to dvPartidas_Load: 1 for issue date, 2 for delivery date, 3 for
        ' both; e.g. only chkFechaEntrega ticked gives 2, and 0 means no date range is sent.
        Dim dpt As Integer = 0
        If chkEmision.Checked Then
            dpt += 1
        End If
        If chkFechaEntrega.Checked Then
            dpt += 2
        End If
        ' The dates and filter mode are captured before the dialog so the reload uses the values
        ' that were showing when delete was chosen.
        Dim _fecha_Inicio = DTFecha1.Value: Dim _fecha_Fin = DTFecha2.Value

        idDetalle = dgvPartidas.CurrentRow.Cells("id_partida").Value
        Dim query2 As String = "SELECT status_partida FROM requisicion_detalle WHERE id_Detalle = @id_detalle"

        If dgvPartidas.SelectedRows.Count > 0 Then
            Dim UserResponse As DialogResult = MessageBox.Show("¿Estas seguro de eliminar? La partida no podrá ser recuperada.", "Eliminar", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If UserResponse = DialogResult.Yes Then

                Dim idDetalle2 As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value
                Dim _manager As New RequisicionesManager()
                ' The deletion outcome comes back through _manager._result; the grid is reloaded
                ' only when it converts to True, so a failed delete leaves the grid as it was.
                _manager.DeletePartida(idDetalle2)
                If CBool(_manager._result) Then
                    If dpt > 0 Then
                        dvPartidas_Load(_fecha_Inicio, _fecha_Fin, dpt, txtBuscar.Text)
                    Else
                        dvPartidas_Load()
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the warehouse grid with ten columns. Only id_partida has a name, so dvAlmacen_Load
    ''' must pass its values in exactly this order.
    ''' </summary>
    Private Sub Formato_dgvAlmacen()
        dgvAlmacen.CurrentCell = Nothing ' leave the clicked cell before its column goes (Mono's grid fails otherwise)
        dgvAlmacen.Columns.Clear()

        ' Lista de columnas con sus nombres y valores para mostrar
        Dim columns As New List(Of Tuple(Of String, String)) From {
            Tuple.Create("id_partida", "id Partida"),
            Tuple.Create("", "Folio partida"),
            Tuple.Create("", "Fecha Recepcion"),
            Tuple.Create("", "Dias de atraso"),
            Tuple.Create("", "Cantidad real recibida"),
            Tuple.Create("", "Cantidad Faltante"),
            Tuple.Create("", "Proveedor"),
            Tuple.Create("", "Ubicacion"),
            Tuple.Create("", "Entregada a solicitante"),
            Tuple.Create("", "Fecha Entrega Solicitante")
        }

        ' Agrega cada columna al DataGridView
        For Each column In columns
            dgvAlmacen.Columns.Add(column.Item1, column.Item2)
        Next

        dgvAlmacen.Columns("id_partida").Visible = False
    End Sub

    ''' <summary>
    ''' Attached manually by Formato_dgvPartidas and dispatched on the clicked column's name, so
    ''' clicks on ordinary text cells do nothing.
    ''' </summary>
    Private Sub dgv_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        Dim ColName As String = dgvPartidas.Columns(e.ColumnIndex).Name

        If ColName.Equals("btnInsertar") Then
            ' The hidden FOLIOOC cell holds the requisition id (id_requi), not the composite folio
            ' shown to the user.
            Dim _IdRequi As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
            ' agregamos esto
            Dim ID_ListaCompra As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("id_lista").Value)
            ' The list id and requisition id go into the shared module variables before the modal
            ' reception form opens, so they are already set when it appears.
            IId_ListaCompraRecepcion = ID_ListaCompra
            idRequi = _IdRequi

            If (frmRecepcionPedido.ShowDialog() = DialogResult.OK) Or DialogResult.Abort Then

            End If
        ElseIf ColName.Equals("btnImprimir") Then
            ' boton para imprimir
            Dim _IdRequi As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
            Dim _manager As New RequisicionesManager()
            _manager.GetRequisicionDetalle(_IdRequi, Nothing)
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If frmRequisicionesS.ShowDialog() = DialogResult.OK Then

        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If frmNuevaRequisicion.ShowDialog() = DialogResult.OK Then
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If frmDibujarFirma.ShowDialog() = DialogResult.OK Then

        End If

    End Sub

    ''' <summary>
    ''' Shows the logged-in user's name, sets the default date range, then shows and ticks the unit
    ''' filters that match unidadNegocioUsuario. Ticking a unit box fires its CheckedChanged
    ''' handler, which performs the first grid load.
    ''' </summary>
    Private Sub frmMainAlmacen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The user name is read on the shared conexion, which must already be open; any
            ' failure in this whole block is only shown in a message box.
            Dim cmd As New SqlCommand("select nombre_completo from USUARIOS where id_usuario= @id_usuario", conexion)
            cmd.Parameters.AddWithValue("@id_usuario", CStr(usuarioID))
            Dim dr As SqlDataReader = cmd.ExecuteReader
            If dr.Read Then
                Label1.Text = dr(0)
            End If
            dr.Close()
            ' Must come before the unit checkboxes are set below, because those trigger
            ' dvPartidas_Load and the Recepcion column is added only when IsLoad is True.
            IsLoad = True

            chkEmision.Checked = True
            btnFiltrar.Enabled = True
            ' The default range runs from the 1 January of the current year to the present moment.
            Dim fecha As New DateTime(DateTime.Now.Year, 1, 1)
            DTFecha1.Value = fecha
            DTFecha2.Value = DateTime.Now


            ' switcher de filtros
            chkMichoacan.Visible = unidadNegocioUsuario = 1 Or unidadNegocioUsuario = 4
            chkJalisco.Visible = unidadNegocioUsuario = 3 Or unidadNegocioUsuario = 1 Or unidadNegocioUsuario = 4
            chkVillita.Visible = unidadNegocioUsuario = 2 Or unidadNegocioUsuario = 4
            chkTRM.Visible = unidadNegocioUsuario = 4
            chkEMPACADORA.Visible = unidadNegocioUsuario = 4 Or unidadNegocioUsuario = 5
            btListaFacturas.Visible = unidadNegocioUsuario = 4

            ' establecemos valores
            chkMichoacan.Checked = unidadNegocioUsuario = 1
            chkJalisco.Checked = unidadNegocioUsuario = 3
            chkVillita.Checked = unidadNegocioUsuario = 2
            chkTRM.Checked = unidadNegocioUsuario = 4

            ' quitduno de los botones si el usuarioa es SYSTEM ya que renderiza el formulario se quedaba congelado
            If unidadNegocioUsuario = 4 Then
                Button10.Visible = False
            End If

            ' boton de requisciones de empaque
            If (unidadNegocioUsuario <> 1) Then
                btnMaterialEmpaque.Visible = False
                CheckBoxCotizacion.Visible = False
                CheckBoxPendientes.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any close attempt asks for confirmation; Yes runs End, which ends the whole application at
    ''' once, and No cancels the close.
    ''' </summary>
    Private Sub frmMainAlmacen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If MsgBox("¿Esta seguro de salir del programa?", vbCritical + vbYesNo) = vbYes Then
            e.Cancel = False
            End
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Main loader: rebuilds all three grids, collects the ticked statuses and business units into
    ''' one-column tables, fetches the lines through RequisicionesManager, then filters rows on the
    ''' client and adds them to dgvPartidas with colour coding.
    ''' </summary>
    Private Sub dvPartidas_Load(Optional ByVal fechaInicio As DateTime? = Nothing, Optional fechaFin As DateTime? = Nothing, Optional typeDateSearch As Integer = 0, Optional search As String = "")
        Formato_dgvPartidas()
        Formato_dgvListas()
        Formato_dgvAlmacen()

        ' One row per ticked status checkbox; with none ticked the table is sent empty.
        Dim dt As New DataTable()
        dt.Columns.Add("id_status", GetType(Integer))
        Dim emergencia = False
        If CheckBoxPendientes.Checked Then
            dt.Rows.Add(3) 'Pendientes
        End If
        If CheckBoxCotizacion.Checked Then
            dt.Rows.Add(4) 'En cotizacion
        End If
        If CheckBoxTransito.Checked Then
            dt.Rows.Add(5) 'En transito
        End If
        If CheckBoxEnAlmacen.Checked Then
            dt.Rows.Add(6) 'En Almacen
        End If
        If CheckBoxEntregadas.Checked Then
            dt.Rows.Add(7) 'Entregadas
        End If
        ' Unit ids follow the checkboxes: Michoacan 1, Villita 2, Jalisco 3, TRM 4, EMPACADORA 5,
        ' the same numbers used to compare with unidadNegocioUsuario.
        Dim dtUnidades As New DataTable()
        dtUnidades.Columns.Add("Id", GetType(Integer))

        ' segun opciones agregamos filtro de unidades de negocio
        If chkMichoacan.Checked Then
            dtUnidades.Rows.Add(1)
        End If
        If chkJalisco.Checked Then
            dtUnidades.Rows.Add(3)
        End If
        If chkVillita.Checked Then
            dtUnidades.Rows.Add(2)
        End If
        If chkTRM.Checked Then
            dtUnidades.Rows.Add(4)
        End If
        If chkEMPACADORA.Checked Then
            dtUnidades.Rows.Add(5)
        End If
        ' filtro urgente
        If chkUrgentes.Checked Then
            emergencia = True
        End If

        Dim _manager As New RequisicionesManager
        ' The manager puts its outcome in _result and the lines in _dataTable; nothing is listed
        ' unless _result converts to True.
        _manager.GetRequisicionDetalle(dt, dtUnidades, fechaInicio, fechaFin, typeDateSearch, True, search, emergencia, False)

        If CBool(_manager._result) Then

            ' modificamos la datatable si la persona pertenece a system para traer todo el origen sin limitites para poder realizar las compras

            If unidadNegocioUsuario = 4 Then

                ' For unit 4 users, only rows requested by unit 4 or whose UnidadNegocio is 'TRM'
                ' remain; e.g. a row with negocioSolicitante 2 and unit 'TRM' stays, while
                ' negocioSolicitante 2 with any other unit is deleted.
                Dim rowsToDelete() As DataRow = _manager._dataTable.Select("negocioSolicitante <> 4 AND UnidadNegocio <> 'TRM' ")
                For Each row As DataRow In rowsToDelete
                    row.Delete()
                Next

                ' AcceptChanges removes the rows marked Deleted from Rows; without it the loop
                ' below would reach deleted rows, whose fields throw when read.
                _manager._dataTable.AcceptChanges()

            End If

            For Each Row As DataRow In _manager._dataTable.Rows

                ' Numeric status codes 3 to 7 become their labels; any other code is shown as its
                ' number.
                Dim status As Integer = Convert.ToInt32(Row("status_partida").ToString())
                Dim strstatus As String
                Select Case status
                    Case 3
                        strstatus = "PENDIENTE"
                    Case 4
                        strstatus = "EN COTIZACION"
                    Case 5
                        strstatus = "EN TRANSITO"
                    Case 6
                        strstatus = "EN ALMACEN"
                    Case 7
                        strstatus = "ENTREGADA"
                    Case Else
                        strstatus = status.ToString()
                End Select
                Dim unidadNegocio As Object = Row("UnidadNegocio")
                Dim solicitante As Object = Row("Solicitante")
                Dim CoordinadorSolicitante As Object = Row("Creador")
                Dim fecha_requicision As Object = Row("FechaRequi")
                Dim fecha_auth As Object = Row("FechaAuth")
                Dim Prioridad As Object = Row("Prioridad")
                Dim Cantidad As Object = Row("Cantidad")
                Dim Material As Object = Row("Material")
                Dim UM As Object = Row("UnidadMedida") '
                Dim CodigoProducto As Object = Row("CodigoProducto")
                Dim ConceptoServicio As Object = Row("Caracteristicas")
                Dim Proveedor As Object = Row("Proveedor")
                Dim FechaEnvioProv As Object = Row("FechaEnvioProveedor")
                Dim FechaEnvioProveedor As Object = Row("FechaEnvioProveedor") '
                Dim DiasRespuesta As Object = Row("DiasRespuesta") '
                Dim TipoMoneda As Object = Row("TipoMoneda")
                Dim id_detalle As Object = Row("id_detalle")
                Dim id_lista As Object = Row("id_ListaCompra")
                ' The folio is the requisition id, a dash, then the line id; e.g. id_requi 120 and
                ' id_detalle 45 give "120-45".
                Dim FolioPartida As String = String.Format("{1}-{0}", Row("id_detalle"), Row("id_requi"))
                Dim FolioOC As Object = Row("id_requi")
                Dim Area As Object = Row("Departamento")
                Dim Segmento As Object = Row("Segmento")
                Dim Descripcion As Object = Row("ProductoDescripcion")
                Dim Categoria As Object = Row("Categoria")
                Dim CodigoContpaq As Object = Row("CodigoContpaq")
                Dim OrdenCompra As Object = Row("orden_compra")
                Dim fechaEntrega As Object = Row("FechaEntregaSolicitada")
                Dim Factura As Object = Row("facturaPartida")
                Dim ordenServicio As Object = Row("idOrdenServicio")
                Dim consignado As Object = Row("Consigna")
                ' A null modificacion counts as 0 and a null IsCompraSyncContpaq as False, so the
                ' colouring below always has a value to test.
                Dim modificacion As Integer = If(IsDBNull(Row("modificacion")), 0, Convert.ToInt32(Row("modificacion")))
                Dim IsCompraSyncContpaq As Boolean = If(IsDBNull(Row("IsCompraSyncContpaq")), False, Convert.ToBoolean(Row("IsCompraSyncContpaq")))

                ' Lowercases the category and removes spaces before comparing, so "Material
                ' Empaque" and "material empaque" both match.
                Dim isMaterialEmpaque As Boolean = Categoria.ToString.ToLower().Replace(" ", "").Equals("materialempaque")
                ' Only packaging-material lines can be skipped. Such a line is dropped when its
                ' status is 3 or 4, or when the user is unit 1 and the row's unit differs from the
                ' literal; e.g. a status 5 hardware line from that unit is kept, but a status 4
                ' one is not.
                If (unidadNegocioUsuario = 1 And Not unidadNegocio.Equals("RENVEMEX URUAPAN") And Not isMaterialEmpaque) Or ((status = 3 Or status = 4) And Not isMaterialEmpaque) Then
                    Continue For
                End If

                _manager._dataTable.AcceptChanges()
                Dim tieneFactura As Boolean = False
                ' The line has an invoice when facturaPartida is neither Nothing nor DBNull nor
                ' blank, which ticks the Factura checkbox.
                If (Not Factura Is Nothing AndAlso Not IsDBNull(Factura) AndAlso Not Factura.ToString().Trim() = "") Then
                    tieneFactura = True
                Else
                    tieneFactura = False
                End If

                ' Values go in by position and must match Formato_dgvPartidas' columns; i is the
                ' index of the new row, used to colour it.
                Dim i = dgvPartidas.Rows.Add("", tieneFactura, strstatus, unidadNegocio, Categoria, FolioOC, FolioPartida, OrdenCompra, fechaEntrega, solicitante, CoordinadorSolicitante, Area, Segmento, fecha_requicision, fecha_auth, Prioridad, Material, Descripcion, Cantidad, UM, CodigoProducto, CodigoContpaq, Proveedor, "NA", FechaEnvioProv, DiasRespuesta, id_lista, id_detalle, modificacion, IsCompraSyncContpaq, ordenServicio, consignado)

                ' Packaging lines get a light colour that shows whether the purchase is already
                ' synchronised (IsCompraSyncContpaq); other lines keep the default.
                If isMaterialEmpaque Then
                    If Not IsCompraSyncContpaq Then
                        dgvPartidas.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(255, 249, 221, 174)
                    Else
                        dgvPartidas.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(255, 100, 221, 174)
                    End If
                End If
                ' row modificadas
                If modificacion = 1 Then
                    dgvPartidas.Rows(i).DefaultCellStyle.BackColor = Color.Yellow
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Status filters reload the grid only while the first tab is showing; unlike the other filter
    ''' handlers this one sends no search text.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxEnAlmacen.CheckedChanged, CheckBoxTransito.CheckedChanged, CheckBoxEntregadas.CheckedChanged, CheckBoxCotizacion.CheckedChanged, CheckBoxPendientes.CheckedChanged
        If TabControl1.SelectedIndex = 0 Then
            Dim dpt As Integer = 0
            If chkEmision.Checked Then
                dpt += 1
            End If
            If chkFechaEntrega.Checked Then
                dpt += 2
            End If
            Dim _fecha_Inicio = DTFecha1.Value
            Dim _fecha_Fin = DTFecha2.Value

            If (dpt > 0) Then
                dvPartidas_Load(_fecha_Inicio, _fecha_Fin, dpt)
            Else
                dvPartidas_Load()
            End If
        End If
    End Sub

    Private Sub btnFiltrar_Click(sender As Object, e As EventArgs) Handles btnFiltrar.Click
        Dim _fecha_Inicio = DTFecha1.Value
        Dim _fecha_Fin = DTFecha2.Value

        Dim dpt As Integer = 0
        If chkEmision.Checked Then
            dpt += 1
        End If
        If chkFechaEntrega.Checked Then
            dpt += 2
        End If
        ' Passes the search text along; btnFiltrar is enabled only while at least one date box is
        ' ticked, so dpt here is at least 1.
        dvPartidas_Load(_fecha_Inicio, _fecha_Fin, dpt, txtBuscar.Text)
    End Sub

    ''' <summary>
    ''' When both date boxes end up unticked, the filter button is disabled and the grid is reloaded
    ''' with no date range.
    ''' </summary>
    Private Sub chkEmision_CheckedChanged(sender As Object, e As EventArgs) Handles chkEmision.CheckedChanged
        btnFiltrar.Enabled = chkEmision.Checked Or chkFechaEntrega.Checked
        If Not (chkEmision.Checked Or chkFechaEntrega.Checked) Then dvPartidas_Load()
    End Sub

    Private Sub chkFechaEntrega_CheckedChanged(sender As Object, e As EventArgs) Handles chkFechaEntrega.CheckedChanged
        btnFiltrar.Enabled = chkEmision.Checked Or chkFechaEntrega.Checked
        If Not (chkEmision.Checked Or chkFechaEntrega.Checked) Then dvPartidas_Load()
    End Sub
    ''' <summary>
    ''' Fills dgvAlmacen for the row selected in dgvListas. It combines the scheduled delivery date,
    ''' warehouse comments, the date the requester received the goods and the line's received
    ''' quantities, and computes the days late. It returns early when dgvListas has no current row.
    ''' </summary>
    Private Sub dvAlmacen_Load()
        If dgvListas.CurrentRow Is Nothing Then Return
        Dim idListaCompra As Integer = CInt(dgvListas.CurrentRow.Cells("id_lista").Value)
        Dim id_detalle As Integer = CInt(dgvListas.CurrentRow.Cells("id_partida").Value)
        Dim fecha_entrega_programada As String = "NA"
        Dim folio_partida As String = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value.ToString()

        Dim query As String = "SELECT fecha_entrega FROM listaCompra WHERE id_listaCompra = @id_listaCompra"
        Using cmd As New SqlCommand(query, conexion)
            cmd.Parameters.AddWithValue("@id_listaCompra", idListaCompra)
            Using reader = cmd.ExecuteReader()
                If reader.Read() Then
                    ' The date is kept as text (assigning a date to a String uses the current
                    ' culture) and turned back into a date with CDate for the delay calculation.
                    If Not reader("fecha_entrega") Is DBNull.Value Then
                        fecha_entrega_programada = reader("fecha_entrega")
                    End If
                End If
            End Using
        End Using

        ' Obtener Comentarios del HistorialEntrega
        Dim comentarios As String = ""
        ' Only the first matching HistorialEntrega row is read; its comments go into lblAlmacen.
        query = "SELECT Comentarios FROM HistorialEntrega WHERE id_DetalleRequsicion = @id_detalle"
        Using cmd As New SqlCommand(query, conexion)
            cmd.Parameters.AddWithValue("@id_detalle", id_detalle)
            Using reader = cmd.ExecuteReader()
                If reader.Read() Then
                    If Not reader("Comentarios") Is DBNull.Value Then
                        comentarios = reader("Comentarios").ToString()
                    End If
                End If
            End Using
        End Using

        ' Obtener Fecha de Entrega del Solicitante de HistorialRecibaSolicitante
        Dim fecha_entrega_solicitante As String = ""
        ' Takes the most recent history entry by id, and only while the line has status 7; for any
        ' other status the WHERE clause returns nothing and the date stays empty.
        query = " SELECT TOP 1 HR.Historial_Fecha 
          FROM HistorialRecibaSolicitante HR 
          LEFT JOIN requisicion_detalle RD ON RD.id_detalle = HR.id_DetalleRequsicion
          WHERE HR.id_DetalleRequsicion = @id_detalle AND RD.status_partida = 7 ORDER BY id_HistorialEntrega DESC"
        Using cmd As New SqlCommand(query, conexion)
            cmd.Parameters.AddWithValue("@id_detalle", id_detalle)
            Using reader = cmd.ExecuteReader()
                If reader.Read() Then
                    If Not reader("Historial_Fecha") Is DBNull.Value Then
                        fecha_entrega_solicitante = reader("Historial_Fecha").ToString()
                    End If
                End If
            End Using
        End Using

        lblAlmacen.Text = comentarios


        Using cmd2 As New SqlCommand("SELECT id_detalle, id_requi, id_proveedor, cantidad, cantidad_recibida, fecha_recepcion, recibido, cantidadEntrega_solicitante 
        FROM requisicion_detalle WHERE id_detalle = @id_detalle", conexion)
            cmd2.Parameters.AddWithValue("@id_detalle", id_detalle)

            ' Clears the grid again right before filling it, so only this line's row is shown.
            Formato_dgvAlmacen()
            Dim rd2 As SqlDataReader = cmd2.ExecuteReader
            While rd2.Read()
                Dim fecha_recepcion As String = "NA"
                Dim cantidad_recibida As Double = 0
                Dim diferencia As Double = 0
                Dim cantidad_Solicitada As Double = 0
                Dim DiasAtraso As Integer = 0
                Dim entregadaSolicitante As Integer = 0
                Dim Ubicaccion As String = ""

                If Not rd2("cantidad") Is DBNull.Value Then
                    cantidad_Solicitada = rd2("cantidad")
                End If
                If Not rd2("cantidad_recibida") Is DBNull.Value Then cantidad_recibida = rd2("cantidad_recibida")
                ' Missing quantity is requested minus received, e.g. 10 requested and 7 received
                ' gives 3; a null received amount counts as 0, so nothing received yet gives the
                ' full 10.
                diferencia = cantidad_Solicitada - cantidad_recibida

                Dim recibido As Boolean
                If Not rd2("recibido") Is DBNull.Value Then recibido = rd2("recibido")

                If Not rd2("cantidadEntrega_solicitante") Is DBNull.Value Then
                    entregadaSolicitante = rd2("cantidadEntrega_solicitante")
                End If

                ' When received, the delay runs from the scheduled date to the reception date;
                ' otherwise from the scheduled date to today, and only when a scheduled date
                ' exists and has already passed.
                If recibido Then

                    If Not rd2("fecha_recepcion") Is DBNull.Value Then
                        ' The reception date is turned into text here and parsed back by CDate in
                        ' the comparisons below, so both conversions must follow the same culture.
                        fecha_recepcion = CDate(rd2("fecha_recepcion")).ToString("dd-MM-yyyy HH:mm:ss")

                        If (CDate(fecha_entrega_programada) > CDate(fecha_recepcion)) Then
                            DiasAtraso = 0
                        End If

                        ' calculamos dias de atraso
                        If CDate(fecha_entrega_programada) < CDate(fecha_recepcion) Then
                            ' DateDiff counts calendar-day boundaries, e.g. scheduled on the 5th
                            ' and received on the 8th of the same month gives 3; receipt on or
                            ' before the scheduled date leaves 0.
                            DiasAtraso = DateDiff(DateInterval.Day, CDate(fecha_entrega_programada), CDate(fecha_recepcion))
                        End If
                    End If
                Else
                    ' calculamos dias de atraso
                    If Not String.IsNullOrEmpty(fecha_entrega_programada) AndAlso fecha_entrega_programada <> "NA" AndAlso CDate(fecha_entrega_programada) < Date.Today Then

                        DiasAtraso = DateDiff(DateInterval.Day, CDate(fecha_entrega_programada), Date.Today)
                    End If
                End If

                Dim proveedor As String = ""
                If Not rd2("id_proveedor") Is DBNull.Value Then
                    Dim id_Proveedor As Integer = Convert.ToInt32(rd2("id_proveedor"))

                    ' The supplier name comes from a table in a different database on the same
                    ' server, looked up by the line's id_proveedor; with no supplier the cell
                    ' stays blank.
                    Using cmd As New SqlCommand("SELECT ProviderName FROM [BD_RenveMex].[dbo].[UTIL_Provider] WHERE Provider_ID = @Provider_ID", conexion)
                        cmd.Parameters.AddWithValue("@Provider_ID", id_Proveedor)

                        Using reader As SqlDataReader = cmd.ExecuteReader()
                            If reader.Read() Then
                                If Not reader("ProviderName") Is DBNull.Value Then
                                    proveedor = reader("ProviderName").ToString()
                                End If
                            End If
                        End Using
                    End Using
                End If

                Dim FolioPartida As String = String.Format("{1}-{0}", rd2("id_detalle"), rd2("id_requi"))
                Dim id_partida As Object = rd2("id_detalle")
                ' Ten values in the positional order of Formato_dgvAlmacen's columns; the
                ' Ubicacion column always receives the literal "2".
                dgvAlmacen.Rows.Add(id_partida, FolioPartida, fecha_recepcion, DiasAtraso, cantidad_recibida, diferencia, proveedor, "2", entregadaSolicitante, fecha_entrega_solicitante)

            End While
            ' Selects and scrolls to the row for this line, the only row the query can return.
            For Each selectedRow As DataGridViewRow In dgvAlmacen.Rows
                If Not selectedRow.Cells("id_partida") Is Nothing AndAlso CInt(selectedRow.Cells("id_partida").Value) = id_detalle Then
                    selectedRow.Selected = True
                    dgvAlmacen.FirstDisplayedScrollingRowIndex = selectedRow.Index
                    Exit For
                End If
            Next

            rd2.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Loads the clicked line's requester notes and purchase detail into dgvListas, then its
    ''' warehouse data through dvAlmacen_Load. It also stores the requisition id in the shared
    ''' idRequi variable.
    ''' </summary>
    Private Sub dgvPartidas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPartidas.CellClick

        If dgvPartidas.CurrentRow Is Nothing Then Exit Sub
        Dim estado As String = dgvPartidas.CurrentRow.Cells("Estatus").Value
        If dgvPartidas.RowCount > 0 Then
            idRequi = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value
        End If
        Dim id_detalle2 As Integer = dgvPartidas.CurrentRow.Cells("id_partida").Value
        Dim nombre_producto = ""

        ' Asegúrate de que la fila y la columna existen antes de acceder a la celda
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then

            Dim folioCompras As String = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value.ToString()
            Dim id_lista As String = dgvPartidas.CurrentRow.Cells("id_lista").Value.ToString

            Formato_dgvListas()
            Formato_dgvAlmacen()

            ' buscamos observacion del solicitante
            Dim query As String = "SELECT R.observacion_solicita, RD.motivo FROM requisicion_detalle RD LEFT JOIN Requisicion R ON R.id_requi = RD.id_requi WHERE id_detalle = @IdDetalle"
            Using cmd As New SqlCommand(query, conexion)
                cmd.Parameters.AddWithValue("@IdDetalle", id_detalle2)

                Try
                    Using reader As SqlDataReader = cmd.ExecuteReader()
                        If reader.Read() Then
                            ' Both values are formatted into one sentence; a null field is shown
                            ' as empty text.
                            lblObservacion.Text = String.Format("{0}, Motivo: {1}.", reader("observacion_solicita"), reader("motivo"))
                        Else
                            lblObservacion.Text = "No se encontró la requisición."
                        End If
                    End Using
                Catch ex As Exception
                    lblObservacion.Text = "Error al buscar la requisición: " & ex.Message
                End Try
            End Using

            ' cargamos la observacion de compras

            Dim statusQuery As String = "" 'recuperamos status_partida=3 or status_partida=4..."
            ' The same status checkboxes as the main grid become an SQL condition, e.g. Transito
            ' and EnAlmacen ticked give "(status_partida=5 OR status_partida=6) ORDER BY
            ' id_requi". It is placed last in the WHERE clause, which is why ORDER BY can be
            ' appended to it.
            Dim statusList As New List(Of String)
            If CheckBoxPendientes.Checked Then
                statusList.Add("status_partida=3")
            End If
            If CheckBoxCotizacion.Checked Then
                statusList.Add("status_partida=4")
            End If
            If CheckBoxTransito.Checked Then
                statusList.Add("status_partida=5")
            End If
            If CheckBoxEnAlmacen.Checked Then
                statusList.Add("status_partida=6")
            End If
            If CheckBoxEntregadas.Checked Then
                statusList.Add("status_partida=7")
            End If
            If statusList.Count > 0 Then
                statusQuery += "(" & String.Join(" OR ", statusList) & ")"
                statusQuery += " ORDER BY id_requi"
            Else
                statusQuery = "1=1" ' no status box ticked: the line whatever its status, as the grid lists it
            End If

            ' Matches on both the line id and its list id, so at most that line's row comes back,
            ' and only if its status is one of the ticked ones.
            Dim query2 As String = $"SELECT id_detalle, id_requi, producto, id_proveedor, cantidad, motivo, id_ListaCompra, precio_unitario, importe, importemx, FechaEntrega, Descripcion, modificacion
                                                        FROM requisicion_detalle 
                                                        WHERE id_detalle = @id_detalle AND id_ListaCompra = @id_lista AND {statusQuery}"

            Using cmd2 As New SqlCommand(query2, conexion)
                cmd2.Parameters.AddWithValue("@id_detalle", id_detalle2)
                cmd2.Parameters.AddWithValue("@id_lista", id_lista)
                Dim rd2 As SqlDataReader = cmd2.ExecuteReader
                While rd2.Read()
                    Dim cantidad As Double = 0
                    Dim unitario As Double = 0
                    Dim importe As Double = 0
                    Dim importe_mx As Double = 0
                    Dim simbolo_Moneda As String = ""
                    Dim FechaEntregaProg As String = "NA"
                    Dim ID_ListaCompra2 As Integer = 0
                    Dim ID_detalle As Integer = 0
                    Dim Descripcion As String = ""
                    importe_mx = 0
                    ' These columns are read without a DBNull check, so a null in any of them
                    ' raises an exception and stops the detail load.
                    ID_ListaCompra2 = rd2("id_ListaCompra")
                    ID_detalle = rd2("id_detalle")
                    cantidad = rd2("cantidad")
                    unitario = rd2("precio_unitario")
                    importe = rd2("importe")
                    Descripcion = rd2("Descripcion")
                    If Not rd2("importemx") Is DBNull.Value Then
                        importe_mx = rd2("importemx")
                    End If

                    If Not rd2("FechaEntrega") Is DBNull.Value Then
                        FechaEntregaProg = rd2("FechaEntrega")
                    Else
                        FechaEntregaProg = "NA"
                    End If

                    Dim modificacion As Integer = If(IsDBNull(rd2("modificacion")), 0, Convert.ToInt32(rd2("modificacion")))

                    ' Runs while rd2 is still open on the same connection, which SqlClient allows
                    ' only when the connection has multiple active result sets enabled; the same
                    ' applies to the currency lookups below.
                    Dim cmd As New SqlCommand("Select prod_nombre FROM Productos WHERE id_producto = @id_producto", conexion)
                    cmd.Parameters.AddWithValue("@id_producto", rd2("producto"))
                    Dim rd3 As SqlDataReader = cmd.ExecuteReader
                    If rd3.Read Then
                        ' If the product is not found, nombre_producto keeps its previous value,
                        ' which starts as an empty string.
                        nombre_producto = rd3("prod_nombre")
                    End If
                    rd3.Close()

                    ' The currency symbol stays "ND" unless the list's main archivos row has a
                    ' currency whose simbologia is not null.
                    simbolo_Moneda = "ND"
                    Dim principal As Boolean = True
                    ' Concatenating the Boolean inserts the text "True" into the SQL.
                    Dim cmdArchivo As New SqlCommand("Select id_moneda FROM archivos WHERE opc_principal = '" & principal & "' and id_listaCompra= @id_listaCompra ", conexion)
                    cmdArchivo.Parameters.AddWithValue("@id_listaCompra", rd2("id_ListaCompra"))
                    Dim dr2 As SqlDataReader = cmdArchivo.ExecuteReader
                    If dr2.Read() Then
                        Dim cmd3 As New SqlCommand("SELECT simbologia FROM moneda WHERE id_moneda= @id_moneda ", conexion)
                        cmd3.Parameters.AddWithValue("@id_moneda", dr2("id_moneda"))
                        Dim dr3 As SqlDataReader = cmd3.ExecuteReader
                        If dr3.Read() Then
                            If Not dr3("simbologia") Is DBNull.Value Then
                                simbolo_Moneda = dr3("simbologia")
                            End If
                        End If
                        dr3.Close()
                    End If

                    dr2.Close()
                    Dim FolioPartida As String = String.Format("{1}-{0}", rd2("id_detalle"), rd2("id_requi"))
                    Me.lblCompras.Text = Descripcion
                    ' Prices are formatted as currency in the current culture; the date is
                    ' reformatted only when it is not "NA". Values must follow Formato_dgvListas'
                    ' column order.
                    dgvListas.Rows.Add(FolioPartida, folioCompras, ID_detalle, nombre_producto, ID_ListaCompra2, cantidad, unitario.ToString("C", CultureInfo.CurrentCulture), importe.ToString("C", CultureInfo.CurrentCulture), simbolo_Moneda, importe_mx.ToString("C", CultureInfo.CurrentCulture), If(FechaEntregaProg = "NA", "NA", CDate(FechaEntregaProg).ToString("dd/MM/yyyy HH:mm:ss")), modificacion)
                End While
                rd2.Close()
            End Using

            ' Remembers which list was loaded last.
            folioAnterior = id_lista
        End If
        ' Highlights the row of the clicked line and scrolls to it. dvAlmacen_Load reads
        ' dgvListas.CurrentRow, which the selection loop does not set.
        For Each selectedRow As DataGridViewRow In dgvListas.Rows
            If Not selectedRow.Cells("id_partida") Is Nothing AndAlso CInt(selectedRow.Cells("id_partida").Value) = id_detalle2 Then
                selectedRow.Selected = True
                dgvListas.FirstDisplayedScrollingRowIndex = selectedRow.Index
                Exit For
            End If
        Next
        ' cargamos los datos de almacen
        dvAlmacen_Load()
    End Sub

    ''' <summary>
    ''' Double-clicking any cell opens the reception form, like the Recepcion button, after storing
    ''' the same list and requisition ids in the shared variables.
    ''' </summary>
    Private Sub dgvPartidas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPartidas.CellDoubleClick
        Dim _IdRequi As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
        Dim ID_ListaCompra As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("id_lista").Value)
        IId_ListaCompraRecepcion = ID_ListaCompra
        idRequi = _IdRequi

        If (frmRecepcionPedido.ShowDialog() = DialogResult.OK) Or DialogResult.Abort Then

        End If

    End Sub

    ''' <summary>
    ''' Enter runs the same filtered reload as btnFiltrar, including the search text; Handled marks
    ''' the key as processed.
    ''' </summary>
    Private Sub txtBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Dim _fecha_Inicio = DTFecha1.Value
            Dim _fecha_Fin = DTFecha2.Value
            Dim dpt As Integer = 0
            If chkEmision.Checked Then
                dpt += 1
            End If
            If chkFechaEntrega.Checked Then
                dpt += 2
            End If
            dvPartidas_Load(_fecha_Inicio, _fecha_Fin, dpt, txtBuscar.Text)
        End If
    End Sub

    ''' <summary>
    ''' Button-column clicks are handled by dgv_CellContentClick, which Formato_dgvPartidas
    ''' attaches.
    ''' </summary>
    Private Sub dgvPartidas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPartidas.CellContentClick

    End Sub

    ''' <summary>
    ''' Reloads with the current date mode, range and search text, as the unit checkbox handlers
    ''' below also do.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim _fecha_Inicio = DTFecha1.Value
        Dim _fecha_Fin = DTFecha2.Value
        Dim dpt As Integer = 0
        If chkEmision.Checked Then
            dpt += 1
        End If
        If chkFechaEntrega.Checked Then
            dpt += 2
        End If
        dvPartidas_Load(_fecha_Inicio, _fecha_Fin, dpt, txtBuscar.Text)
    End Sub

    ''' <summary>
    ''' Each unit checkbox reloads at once with the current dates, date mode and search, so ticking
    ''' a box in frmMainAlmacen_Load also performs a load.
    ''' </summary>
    Private Sub chkMichoacan_CheckedChanged(sender As Object, e As EventArgs) Handles chkMichoacan.CheckedChanged
        Dim _fecha_Inicio = DTFecha1.Value
        Dim _fecha_Fin = DTFecha2.Value
        Dim dpt As Integer = 0
        If chkEmision.Checked Then
            dpt += 1
        End If
        If chkFechaEntrega.Checked Then
            dpt += 2
        End If
        dvPartidas_Load(_fecha_Inicio, _fecha_Fin, dpt, txtBuscar.Text)
    End Sub

    Private Sub chkJalisco_CheckedChanged(sender As Object, e As EventArgs) Handles chkJalisco.CheckedChanged
        Dim _fecha_Inicio = DTFecha1.Value
        Dim _fecha_Fin = DTFecha2.Value
        Dim dpt As Integer = 0
        If chkEmision.Checked Then
            dpt += 1
        End If
        If chkFechaEntrega.Checked Then
            dpt += 2
        End If
        dvPartidas_Load(_fecha_Inicio, _fecha_Fin, dpt, txtBuscar.Text)
    End Sub

    ''' <summary>
    ''' Opens a new instance of the packaging requisition form, so the edit-mode fields set on the
    ''' default instance by EditRequiMaterialEmpaque do not apply to it.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles btnMaterialEmpaque.Click
        Dim FrmMat As New frmRequisicionMaterialEmpaque
        If FrmMat.ShowDialog() = DialogResult.OK Then

        End If
    End Sub

    ''' <summary>
    ''' A right-click selects the row under the pointer and makes it current before showing the
    ''' menu, because the menu actions read dgvPartidas.CurrentRow.
    ''' </summary>
    Private Sub dgvPartidas_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvPartidas.MouseDown
        Try
            Dim valid As Boolean = True
            If e.Button = MouseButtons.Right Then

                Dim infoGridView = dgvPartidas.HitTest(e.X, e.Y)

                If infoGridView.RowIndex >= 0 Then
                    dgvPartidas.ClearSelection()
                    dgvPartidas.Rows(infoGridView.RowIndex).Selected = True
                    ' A click on the row header gives ColumnIndex -1, so Cells(-1) throws; the
                    ' empty Catch absorbs it and no menu is shown.
                    dgvPartidas.CurrentCell = dgvPartidas.Rows(infoGridView.RowIndex).Cells(infoGridView.ColumnIndex)

                    contextMenu.Show(dgvPartidas, e.Location)
                End If
            End If
        Catch ex As Exception

        End Try


    End Sub

    Private Sub chkVillita_CheckedChanged(sender As Object, e As EventArgs) Handles chkVillita.CheckedChanged
        Dim _fecha_Inicio = DTFecha1.Value
        Dim _fecha_Fin = DTFecha2.Value
        Dim dpt As Integer = 0
        If chkEmision.Checked Then
            dpt += 1
        End If
        If chkFechaEntrega.Checked Then
            dpt += 2
        End If
        dvPartidas_Load(_fecha_Inicio, _fecha_Fin, dpt, txtBuscar.Text)
    End Sub

    Private Sub Button4_Click_1(sender As Object, e As EventArgs) Handles btnProveedor.Click
        frmBuscarProveedor.Show()
    End Sub

    ''' <summary>
    ''' Clears the shared IISingleLista flag before opening the sync dialog.
    ''' </summary>
    Private Sub Button4_Click_2(sender As Object, e As EventArgs)
        IISingleLista = False
        frmSynContpaq.ShowDialog()
    End Sub

    ''' <summary>
    ''' After confirmation it shows a waiting message centred in Panel4 and runs sincronizar on a
    ''' background task, so the form keeps responding. It then shows the outcome for four seconds
    ''' before hiding the message.
    ''' </summary>
    Private Async Sub Button4_Click_3(sender As Object, e As EventArgs) Handles Button4.Click
        If MessageBox.Show("¿Estás seguro de continuar?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            LabelEspere.Text = ($"Sincronizando productos....")
            ' Centres with integer division, e.g. a 400-pixel panel and a 150-pixel label give
            ' Left = 125.
            LabelEspere.Left = (Panel4.ClientSize.Width - LabelEspere.Width) \ 2
            LabelEspere.Visible = True
            LabelEspere.BringToFront()
            LabelEspere.AutoSize = True

            ' Ejecuta la tarea que cambia el valor
            Dim resultado As Integer = Await Task.Run(Function() sincronizar())

            ' Actualiza el label con el resultado
            LabelEspere.Text = If(resultado = 1, "Operación Correcta", "Error en la sincronización")
            ' The final message stays for 4 seconds without blocking the form. Errors have already
            ' been shown by sincronizar.
            Await Task.Delay(4000)
            LabelEspere.Visible = False
            ' Cambia la propiedad Visible del label a False
        End If
    End Sub

    ''' <summary>
    ''' Calls the SHOP_SynProductosComercial procedure for the user's unit, with a 300-second
    ''' timeout, on a connection of its own. It returns 1 only when the result set has no Result
    ''' column; when one is present, or when an exception occurs, it returns Nothing.
    ''' </summary>
    Public Function sincronizar() As Object
        _dataTable = New DataTable()
        Dim result As Object = Nothing
        Dim message As String = ""

        ' The Using block disposes the connection even when it failed to open.
        Using connection As SqlConnection = OpenSqlConnection()
            ' OpenSqlConnection returns the connection even when opening failed, so the state has
            ' to be checked here.
            If connection.State = ConnectionState.Open Then
                Using cmd As New SqlCommand("SHOP_SynProductosComercial", connection)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.CommandTimeout = 300

                    ' Agregar parámetros
                    cmd.Parameters.AddWithValue("@idUnidadNegocio", unidadNegocioUsuario)

                    Try
                        Dim adapter As New SqlDataAdapter(cmd)
                        adapter.Fill(_dataTable)

                        ' Verificar si se recibió algún resultado
                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            ' Si la transacción se completó con éxito pero no hubo resultados
                            MessageBox.Show("Productos sincronizados correctamente.", "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ElseIf _dataTable.Rows.Count = 0 AndAlso Not _dataTable.Columns.Contains("Result") Then

                            MessageBox.Show("No se encontraron registros.", "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            ' Si hubo resultados, obtener el mensaje de error
                            _message = _dataTable.Rows(0)("SqlMessage").ToString()
                            MessageBox.Show(_message)
                        End If
                        ' Set after the messages so that an exception thrown during Fill skips it
                        ' and the method returns Nothing.
                        If Not _dataTable.Columns.Contains("Result") Then result = 1
                    Catch ex As SqlException
                        MessageBox.Show("SQL Error: " & ex.Message)
                    Catch ex As Exception
                        MessageBox.Show("Error: " & ex.Message)
                    End Try
                End Using
            Else
                ' Only _result records the failure; the return value stays Nothing, which
                ' Button4_Click_3 shows as an error.
                _result = "Error: Unable to open SQL connection."
            End If
        End Using

        Return result
    End Function

    ' Función para abrir la conexión SQL
    Public Function OpenSqlConnection() As SqlConnection
        Dim connection As New SqlConnection(_connectionString)
        Try
            connection.Open()
        Catch ex As SqlException
            Console.WriteLine("SQL Error: " & ex.Message)
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
        End Try
        Return connection
    End Function

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        frmBuscarProducto.Show()
    End Sub

    Private Sub Button6_Click_1(sender As Object, e As EventArgs) Handles Button6.Click
        frmProductos.Show()
    End Sub

    Private Sub chkTRM_CheckedChanged(sender As Object, e As EventArgs) Handles chkTRM.CheckedChanged
        Dim _fecha_Inicio = DTFecha1.Value
        Dim _fecha_Fin = DTFecha2.Value
        Dim dpt As Integer = 0
        If chkEmision.Checked Then
            dpt += 1
        End If
        If chkFechaEntrega.Checked Then
            dpt += 2
        End If
        dvPartidas_Load(_fecha_Inicio, _fecha_Fin, dpt, txtBuscar.Text)
    End Sub

    Private Sub btListaFacturas_Click(sender As Object, e As EventArgs) Handles btListaFacturas.Click
        ' The flag is True only while the invoice dialog is open, because ShowDialog blocks until
        ' it closes and the flag is reset right after.
        Modulo.asociarFacturaServicio = True
        frmInsertarFactura_v2.ShowDialog()
        Modulo.asociarFacturaServicio = False
    End Sub

    Private Sub chkEMPACADORA_CheckedChanged(sender As Object, e As EventArgs) Handles chkEMPACADORA.CheckedChanged
        Dim _fecha_Inicio = DTFecha1.Value
        Dim _fecha_Fin = DTFecha2.Value
        Dim dpt As Integer = 0
        If chkEmision.Checked Then
            dpt += 1
        End If
        If chkFechaEntrega.Checked Then
            dpt += 2
        End If
        dvPartidas_Load(_fecha_Inicio, _fecha_Fin, dpt, txtBuscar.Text)
    End Sub
End Class
