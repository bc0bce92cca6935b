' Drives a window listing purchase requisition line items (partidas): dvPartidas_Load fills
' dgvPartidas from RequisicionesManager, and clicking a row fills dgvListas with that partida's
' purchase detail and then dgvAlmacen with its reception data. The filters come from status
' checkboxes, business-unit checkboxes, a date range whose mode is a bit sum (1 emission, 2
' delivery) and a search box. Almost every filter control re-runs dvPartidas_Load, which rebuilds
' all three grid layouts before filling. Most queries use the shared connection conexion, while
' the product sync opens its own connection from the REQUISDb connection string. Row actions read
' ids from hidden grid columns and pass them to other forms through module-level variables, or to
' manager classes.
Imports System.Configuration
Imports System.Data.SqlClient
Public Class frmMainAlmacen

    ''' <summary>
    ''' Set to True in the Load handler. Formato_dgvPartidas adds the Recepcion button column only
    ''' while this is True, so a layout built before Load sets it has no reception button.
    ''' </summary>
    Dim IsLoad As Boolean = False
    Dim lastFoundIndexOnSearch As Integer = -1
    ''' <summary>
    ''' Holds the id_lista of the last row whose details were loaded by a cell click. It is written
    ''' in dgvPartidas_CellClick and not read elsewhere in this class.
    ''' </summary>
    Dim folioAnterior As String = ""
    ''' <summary>
    ''' Guards the one-time AddHandler in Formato_dgvPartidas. That method runs on every reload, and
    ''' without this flag each reload would attach another copy of dgv_CellContentClick, so one
    ''' button click would run the action several times.
    ''' </summary>
    Private handlerAdded As Boolean = False
    ''' <summary>
    ''' Rebuilt by every Formato_dgvPartidas call according to the user's business unit. For units
    ''' other than 1, 3 and 4 it is never assigned and stays Nothing.
    ''' </summary>
    Dim menuContextual As ContextMenuStrip
    ''' <summary>
    ''' Read once when the form instance is created. Only OpenSqlConnection uses it; the other
    ''' queries here go through the shared conexion.
    ''' </summary>
    Dim _connectionString As String = ConfigurationManager.ConnectionStrings("REQUISDb").ConnectionString
    ''' <summary>
    ''' _dataTable, _result and _message are written by sincronizar. _dataTable receives the stored
    ''' procedure's result set, _message the SqlMessage text when one comes back, and _result an
    ''' error text when the connection does not open.
    ''' </summary>
    Public _dataTable As New DataTable()
    Public _result As Object = Nothing
    Public _message As String = String.Empty
    Private _insertedId As Integer = -1

    ''' <summary>
    ''' Rebuilds the empty detail grid and blanks the four detail labels, so calling it also clears
    ''' text left from the previous selection. Column names are the keys later used to read cells.
    ''' Their positional order must match the values passed to dgvListas.Rows.Add in
    ''' dgvPartidas_CellClick.
    ''' </summary>
    Private Sub Formato_dgvListas()
        'Carga de formato al detalle de requis
        dgvListas.Columns.Clear()
        lblProductoCompra.Text = ""
        lblObservacion.Text = ""
        lblCompras.Text = ""
        lblAlmacen.Text = ""
        Dim campos = New List(Of Tuple(Of String, String)) From {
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

        For Each campo In campos
            dgvListas.Columns.Add(campo.Item1, campo.Item2)
        Next

        ' The id columns stay in the grid, only hidden, because the selection loop in
        ' dgvPartidas_CellClick and dvAlmacen_Load read id_lista and id_partida from the current
        ' row.
        dgvListas.Columns("id_lista").Visible = False
        dgvListas.Columns("id_partida").Visible = False
        dgvListas.Columns("FOLIOOC").Visible = False
        dgvListas.Columns("modificacion").Visible = False


    End Sub


    ''' <summary>
    ''' Clears and recreates the main grid: the Imprimir button and Factura checkbox first, then 29
    ''' text columns, then the Recepcion button if the form has loaded. dvPartidas_Load adds rows
    ''' positionally with 31 values, so this column order and that value list must change together.
    ''' </summary>
    Private Sub Formato_dgvPartidas()
        dgvPartidas.Columns.Clear()

        Dim btnImprimir As New DataGridViewButtonColumn()
        btnImprimir.DataPropertyName = "ID"
        btnImprimir.HeaderText = "Imprimir"
        btnImprimir.Name = "btnImprimir"
        btnImprimir.Text = "Imprimir"
        btnImprimir.UseColumnTextForButtonValue = True

        ' A read-only checkbox, set in dvPartidas_Load to True when the row's facturaPartida value
        ' is non-empty; users cannot toggle it.
        Dim chkFactura As New DataGridViewCheckBoxColumn()
        chkFactura.Name = "facturaPartida"
        chkFactura.HeaderText = "Factura"
        chkFactura.DataPropertyName = "Factura"
        chkFactura.ReadOnly = True
        chkFactura.Width = 50

        dgvPartidas.Columns.Add(btnImprimir)
        dgvPartidas.Columns.Add(chkFactura)

        ' Columns with an empty name are display-only. Code looks cells up by name, so only the
        ' named columns can be read back.
        Dim campos = New List(Of Tuple(Of String, String)) From {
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
            Tuple.Create("idOrdenServicio", "Orden de Servicio")
                        }

        For Each campo In campos
            dgvPartidas.Columns.Add(campo.Item1, campo.Item2)
        Next
        ' The button text comes from the column because UseColumnTextForButtonValue is set. Rows
        ' added with only 31 values, leaving this last cell empty, still show "Recepcion".
        Dim btnInsert As New DataGridViewButtonColumn()
        btnInsert.DataPropertyName = "insertar"
        btnInsert.HeaderText = "ACCION"
        btnInsert.Name = "btnInsertar"
        btnInsert.Text = "Recepcion"
        btnInsert.UseColumnTextForButtonValue = True
        If IsLoad Then
            dgvPartidas.Columns.Add(btnInsert)
        End If

        dgvPartidas.Columns("id_lista").Visible = False
        dgvPartidas.Columns("id_partida").Visible = False
        dgvPartidas.Columns("FOLIOOC").Visible = False
        dgvPartidas.Columns("Modificacion").Visible = False

        If Not handlerAdded Then
            AddHandler dgvPartidas.CellContentClick, AddressOf dgv_CellContentClick
            handlerAdded = True
        End If


        ' The context menu depends on the user's unit. Unit 1 gets edit, email and delete plus the
        ' packaging and supplier buttons; unit 3 gets only email; unit 4 gets email plus the
        ' supplier button. The menu actions read dgvPartidas.SelectedRows(0), which the
        ' right-click handler sets to the clicked row.
        If unidadNegocioUsuario = 1 Then
            menuContextual = New ContextMenuStrip()
            menuContextual.Items.Add("Modificar compra", Nothing, AddressOf EditRequiMaterialEmpaque)
            menuContextual.Items.Add("Crear correo", Nothing, Sub() SendEmailProvider())
            menuContextual.Items.Add("Eliminar", Nothing, Sub() DeleteRequi())

            btnMaterialEmpaque.Visible = True
            btnProveedor.Visible = True
        ElseIf unidadNegocioUsuario = 3 Then
            menuContextual = New ContextMenuStrip()

            menuContextual.Items.Add("Crear correo", Nothing, Sub() SendEmailProvider())
        ElseIf unidadNegocioUsuario = 4 Then
            menuContextual = New ContextMenuStrip()
            menuContextual.Items.Add("Crear correo", Nothing, Sub() SendEmailProvider())
            btnProveedor.Visible = True
        End If


    End Sub
    ''' <summary>
    ''' Works on the first selected row. It looks up the purchase list id for that row's id_partida
    ''' through DbManager and calls ReportesHelper.AgregarOrdenCompra only when the id is above 0. A
    ''' partida without a list therefore does nothing and shows no message.
    ''' </summary>
    Private Sub SendEmailProvider()
        If dgvPartidas.SelectedRows.Count > 0 Then

            Dim newData As New DbManager
            Dim selectedRow As DataGridViewRow = dgvPartidas.SelectedRows(0)
            Dim id_partida = selectedRow.Cells("id_partida").Value.ToString()
            Dim id_listaCompra = newData.GetIdListaCompra(id_partida) ' obtener id_listaCompra
            If id_listaCompra > 0 Then
                Dim reportHelper As New ReportesHelper()
                reportHelper.AgregarOrdenCompra(id_listaCompra)

            End If

        Else
            MessageBox.Show("No hay ninguna fila seleccionada")
        End If
    End Sub
    ''' <summary>
    ''' Before opening the editor, reads the partida's product category and the business unit of its
    ''' target department. It stops with a message unless the category id is 28 and the unit equals
    ''' the user's.
    ''' </summary>
    Private Sub EditRequiMaterialEmpaque(sender As Object, e As EventArgs)
        If dgvPartidas.SelectedRows.Count > 0 Then

            Dim id_detalle = dgvPartidas.SelectedRows(0).Cells("id_partida").Value
            Dim id_partidaMaterial As Integer
            Dim id_partidaStatus As Integer
            Dim idUnidadNegocio As Integer
            ' Verificar la categoria del producto seleccionado
            Using cmd As New SqlClient.SqlCommand("SELECT  P.id_categoriaProducto, RD.status_partida, D.id_UnidadNegocio
            FROM requisicion_detalle RD
            LEFT JOIN Productos P ON P.id_producto = RD.producto
            LEFT JOIN Departamento D ON D.id_departamento = RD.id_segmentoNegocio
            WHERE id_detalle = @id_detalle", conexion)
                cmd.Parameters.AddWithValue("@id_detalle", id_detalle)

                Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        ' If the query returns no row, these three values keep their default 0, so
                        ' the category check below rejects the edit.
                        id_partidaMaterial = Convert.ToInt32(reader("id_categoriaProducto"))
                        id_partidaStatus = Convert.ToInt32(reader("status_partida"))
                        idUnidadNegocio = Convert.ToInt32(reader("id_UnidadNegocio"))

                    End If
                End Using
            End Using
            If id_partidaMaterial <> 28 Then
                MessageBox.Show("Solo puedes editar requisiciones de material de empaque.")
                Return
            End If
            If idUnidadNegocio <> unidadNegocioUsuario Then
                MessageBox.Show("Solo puedes editar requisiciones de tu unidad de negocio.")
                Return
            End If
            ' The edit flag and requisition id are set on the form's default instance before
            ' ShowDialog opens that same instance. FOLIOOC holds the requisition id (id_requi),
            ' not the partida id.
            frmRequisicionMaterialEmpaque._isEditMode = True
            frmRequisicionMaterialEmpaque._IdRequisicionInserted = dgvPartidas.SelectedRows(0).Cells("FOLIOOC").Value
            If frmRequisicionMaterialEmpaque.ShowDialog() = DialogResult.OK Then

            End If

        End If
    End Sub
    ''' <summary>
    ''' Applies the same category 28 and business-unit checks as the edit action and asks for
    ''' confirmation. It then deletes through RequisicionesManager.DeletePartida and, when _result
    ''' reports success, reloads the grid so the removed partida disappears.
    ''' </summary>
    Private Sub DeleteRequi()
        Dim id_detalle = dgvPartidas.SelectedRows(0).Cells("id_partida").Value
        Dim idProducto As Integer
        Dim id_partidaStatus As Integer
        Dim idUnidadNegocio As Integer
        ' Verificar la categoria del producto seleccionado
        Using cmd As New SqlClient.SqlCommand("SELECT  P.id_categoriaProducto, RD.status_partida, D.id_UnidadNegocio
            FROM requisicion_detalle RD
            LEFT JOIN Productos P ON P.id_producto = RD.producto
            LEFT JOIN Departamento D ON D.id_departamento = RD.id_segmentoNegocio
            WHERE id_detalle = @id_detalle", conexion)
            cmd.Parameters.AddWithValue("@id_detalle", id_detalle)

            Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    idProducto = Convert.ToInt32(reader("id_categoriaProducto"))
                    id_partidaStatus = Convert.ToInt32(reader("status_partida"))
                    idUnidadNegocio = Convert.ToInt32(reader("id_UnidadNegocio"))

                End If
            End Using
        End Using
        If idProducto <> 28 Then
            MessageBox.Show("Solo puedes eliminar requisiciones de material de empaque.")
            Return
        End If
        If idUnidadNegocio <> unidadNegocioUsuario Then
            MessageBox.Show("Solo puedes editar requisiciones de tu unidad de negocio.")
            Return
        End If
        ' The date mode is a bit sum, as in the other handlers: emission adds 1 and delivery adds
        ' 2, so both checked give 3 and neither gives 0.
        Dim filtroAplicado As Integer = 0

        If chkEmision.Checked Then
            filtroAplicado += 1
        End If

        If chkFechaEntrega.Checked Then
            filtroAplicado += 2
        End If
        Dim fecha1 As Date = DTFecha1.Value
        Dim fecha2 As Date = DTFecha2.Value
        id_detalle = dgvPartidas.SelectedRows(0).Cells("id_partida").Value
        Dim sqlupdate As String = "SELECT status_partida FROM requisicion_detalle WHERE id_Detalle = @id_detalle"

        If dgvPartidas.SelectedRows.Count > 0 Then

            Dim myresult As DialogResult = MessageBox.Show("¿Estas seguro de eliminar? La partida no podrá ser recuperada.", "Eliminar", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If myresult = DialogResult.Yes Then
                Dim id_partidaDelete = dgvPartidas.SelectedRows(0).Cells("id_partida").Value
                Dim newData As New RequisicionesManager
                newData.DeletePartida(id_partidaDelete)
                If newData._result Then

                    ' A nonzero mode reloads with the current dates and search text. Mode 0
                    ' reloads with no date or text filter, which matches what
                    ' chkEmision_CheckedChanged does when both modes are cleared.
                    If filtroAplicado > 0 Then
                        dvPartidas_Load(fecha1, fecha2, filtroAplicado, txtBuscar.Text)
                    Else
                        dvPartidas_Load()
                    End If

                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the reception grid with ten columns. Only id_partida has a name; dvAlmacen_Load
    ''' uses it to reselect the row, and that method supplies the ten values in this order.
    ''' </summary>
    Private Sub Formato_dgvAlmacen()
        dgvAlmacen.Columns.Clear()

        Dim campos = New List(Of Tuple(Of String, String)) From {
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

        For Each campo In campos
            dgvAlmacen.Columns.Add(campo.Item1, campo.Item2)
        Next
        dgvAlmacen.Columns("id_partida").Visible = False

    End Sub
    ''' <summary>
    ''' Attached manually in Formato_dgvPartidas and dispatched by column name. Only clicks on the
    ''' two button columns do anything; other cells fall through the Select Case.
    ''' </summary>
    Private Sub dgv_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        Dim columnName = dgvPartidas.Columns(e.ColumnIndex).Name

        Select Case columnName
            Case "btnInsertar"

                ' Both ids come from hidden columns of the current row. They are stored in
                ' module-level variables before the reception dialog opens, so they are already
                ' set while the dialog is shown.
                Dim idRequi As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
                Dim id_lista As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("id_lista").Value)
                IId_ListaCompraRecepcion = id_lista
                Modulo.idRequi = idRequi
                If frmRecepcionPedido.ShowDialog() = DialogResult.OK Or 3 Then

                End If
            Case "btnImprimir"
                ' Printing passes the requisition id from FOLIOOC to the single-argument
                ' GetRequisicionDetalle overload.
                Dim id_Requisicion As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
                Dim requi As New RequisicionesManager
                requi.GetRequisicionDetalle(id_Requisicion)

        End Select
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If frmRequisicionesS.ShowDialog() = DialogResult.OK Then

        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If frmNuevaRequisicion.ShowDialog = DialogResult.OK Then

        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If frmDibujarFirma.ShowDialog = DialogResult.OK Then

        End If
    End Sub

    ''' <summary>
    ''' Shows the user's full name, then sets the default filters. These are: emission-date mode on,
    ''' a range from 1 January of the current year to now, and business-unit checkboxes shown or
    ''' checked by unidadNegocioUsuario. For example, unit 4 sees all five unit checkboxes with only
    ''' WELVADOR checked, while unit 2 sees and checks only Villita.
    ''' </summary>
    Private Sub frmMainAlmacen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' The user id is sent as text. Only the first column of the first row is used, as the
            ' label text.
            Dim sqlcmd As New SqlCommand("select nombre_completo from USUARIOS where id_usuario= @id_usuario", conexion)
            sqlcmd.Parameters.AddWithValue("@id_usuario", CStr(usuarioID))
            Dim reader = sqlcmd.ExecuteReader
            If reader.Read() Then
                Label1.Text = reader(0)
            End If
            reader.Close()

            ' Set before the checkboxes below change. Changing Checked raises CheckedChanged, and
            ' the unit checkbox handlers call dvPartidas_Load, so the layout built then already
            ' includes the Recepcion column.
            IsLoad = True

            ' Checking emission also fires chkEmision_CheckedChanged. That handler does not
            ' reload, because at least one date mode is now checked.
            chkEmision.Checked = True
            btnFiltrar.Enabled = True

            Dim firstDayOfYear As DateTime = New DateTime(DateTime.Now.Year, 1, 1)
            DTFecha1.Value = firstDayOfYear
            DTFecha2.Value = DateTime.Now

            chkMichoacan.Visible = (unidadNegocioUsuario = 1) Or (unidadNegocioUsuario = 4)
            chkJalisco.Visible = (unidadNegocioUsuario = 3) Or (unidadNegocioUsuario = 1) Or (unidadNegocioUsuario = 4)
            chkVillita.Visible = (unidadNegocioUsuario = 2) Or (unidadNegocioUsuario = 4)
            chkWELVADOR.Visible = (unidadNegocioUsuario = 4)
            chkEMPACADORA.Visible = (unidadNegocioUsuario = 4) Or (unidadNegocioUsuario = 5)

            ' The invoice list button is offered only to unit 4.
            btListaFacturas.Visible = (unidadNegocioUsuario = 4)

            ' CheckedChanged, and with it a reload, fires only for a checkbox whose value actually
            ' changes in these assignments.
            chkMichoacan.Checked = (unidadNegocioUsuario = 1)
            chkJalisco.Checked = (unidadNegocioUsuario = 3)
            chkVillita.Checked = (unidadNegocioUsuario = 2)
            chkWELVADOR.Checked = (unidadNegocioUsuario = 4)

            If unidadNegocioUsuario = 4 Then
                Button10.Visible = False
            End If

            ' Users outside unit 1 lose the packaging requisition button and the Pendientes and
            ' Cotizacion status filters. Those statuses then stay out of the status table unless
            ' the checkboxes were already checked.
            If unidadNegocioUsuario <> 1 Then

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
    ''' Every close asks for confirmation, including the one from Button9's Me.Close. Yes runs End,
    ''' which stops the whole application at once rather than closing only this form. No sets
    ''' e.Cancel, so the window stays open.
    ''' </summary>
    Private Sub frmMainAlmacen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim respuesta As MsgBoxResult
        Dim mensaje As String = "¿Esta seguro de salir del programa?" 'Texto que contiene el mensaje
        respuesta = MsgBox(mensaje, vbCritical + vbYesNo)
        If respuesta = vbYes Then
            e.Cancel = False
            End
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Central reload. It first rebuilds all three grids, which also empties the detail and
    ''' reception grids. It then builds two one-column DataTables, one of status ids and one of unit
    ''' ids, and passes them with the dates, date mode, search text and urgent flag to
    ''' GetRequisicionDetalle. With no arguments, the dates are Nothing, the mode is 0 and the
    ''' search is empty.
    ''' </summary>
    Private Sub dvPartidas_Load(Optional fechaInicio As DateTime? = Nothing, Optional fechaFin As DateTime? = Nothing, Optional typeDateSearch As Integer = 0, Optional search As String = "")
        Formato_dgvPartidas()
        Formato_dgvListas()
        Formato_dgvAlmacen()

        Dim dt_filter As DataTable = New DataTable()
        ' The status ids match the labels assigned further down: 3 PENDIENTE, 4 EN COTIZACION, 5
        ' EN TRANSITO, 6 EN ALMACEN, 7 ENTREGADA. For example, Pendientes and Transito checked
        ' give a table with rows 3 and 5.
        dt_filter.Columns.Add("id_status", GetType(Integer)) ' Common column for filtering

        Dim isCompra As Boolean = False

        ' Agregar valores correspondientes al DataTable
        If CheckBoxPendientes.Checked Then
            dt_filter.Rows.Add(3)
        End If

        If CheckBoxCotizacion.Checked Then
            dt_filter.Rows.Add(4)
        End If

        If CheckBoxTransito.Checked Then
            dt_filter.Rows.Add(5)
        End If

        If CheckBoxEnAlmacen.Checked Then
            dt_filter.Rows.Add(6)
        End If

        If CheckBoxEntregadas.Checked Then
            dt_filter.Rows.Add(7)
        End If

        Dim dt_filter_Negocio As DataTable = New DataTable()
        ' Business-unit ids: Michoacán 1, Villita 2, Jalisco 3, WELVADOR 4, EMPACADORA 5. These
        ' are the same values compared against unidadNegocioUsuario in Load.
        dt_filter_Negocio.Columns.Add("Id", GetType(Integer))

        If chkMichoacan.Checked Then
            dt_filter_Negocio.Rows.Add(1)
        End If
        If chkJalisco.Checked Then
            dt_filter_Negocio.Rows.Add(3)
        End If
        If chkVillita.Checked Then
            dt_filter_Negocio.Rows.Add(2)
        End If
        If chkWELVADOR.Checked Then
            dt_filter_Negocio.Rows.Add(4)
        End If
        If chkEMPACADORA.Checked Then
            dt_filter_Negocio.Rows.Add(5)
        End If
        ' chkUrgentes is passed on only as the isCompra argument. Nothing else in this method
        ' reads it.
        If chkUrgentes.Checked Then
            isCompra = True
        End If

        Dim newData As New RequisicionesManager
        newData.GetRequisicionDetalle(dt_filter, dt_filter_Negocio, fechaInicio, fechaFin, typeDateSearch, True, search, isCompra)
        If newData._result Then
            If unidadNegocioUsuario = 4 Then
                ' Unit 4 keeps only rows requested by unit 4 or whose unit is WELVADOR. A row is
                ' dropped only when both conditions fail.
                Dim rows() As DataRow = newData._dataTable.Select("negocioSolicitante <> 4 AND UnidadNegocio <> 'WELVADOR' ")
                For Each row As DataRow In rows
                    row.Delete()
                Next
                ' Calling AcceptChanges drops the rows marked by Delete. Without it, the loop
                ' below would still meet those deleted rows, and reading their fields would throw.
                newData._dataTable.AcceptChanges() ' Apply changes to the DataTable
            End If
            For Each row As DataRow In newData._dataTable.Rows
                Dim Estatus As String
                ' status_partida is read through its string form. A value outside 3 to 7 is shown
                ' as the raw number; for example, 8 appears as "8".
                Dim id_status As Integer = Convert.ToInt32(row("status_partida").ToString)
                Select Case id_status
                    Case 3
                        Estatus = "PENDIENTE"
                    Case 4
                        Estatus = "EN COTIZACION"
                    Case 5
                        Estatus = "EN TRANSITO"
                    Case 6
                        Estatus = "EN ALMACEN"
                    Case 7
                        Estatus = "ENTREGADA"
                    Case Else
                        Estatus = id_status.ToString()
                End Select
                Dim UnidadNegocio As Object = row("UnidadNegocio")
                Dim Nombre_Solicitante As Object = row("Solicitante")
                Dim Nombre_Coordinador As Object = row("Creador")

                Dim Fecha_Requi As Object = row("FechaRequi")
                Dim Fecha_Auth As Object = row("FechaAuth")
                Dim Prioridad As Object = row("Prioridad")
                Dim Cantidad As Object = row("Cantidad")
                Dim Material As Object = row("Material")
                Dim UnidadMedida As Object = row("UnidadMedida")
                Dim codigoProducto As Object = row("CodigoProducto")
                Dim Caracteristicas As Object = row("Caracteristicas")
                Dim Nombre_proveedor As Object = row("Proveedor")
                Dim Fecha_Envio_Prov As Object = row("FechaEnvioProveedor")
                Dim Fecha_Entr_Prov As Object = row("FechaEntregaProveedor")
                Dim Fecha_Req As Object = row("FechaEnvioProveedor")
                Dim Dias_Resp As Object = row("DiasRespuesta")
                Dim MonedaText As Object = row("TipoMoneda")
                Dim id_Det As Object = row("id_detalle")
                Dim id_lista As Object = row("id_ListaCompra")
                ' The folio puts the requisition first: id_requi 12 and id_detalle 57 give
                ' "12-57". The detail and reception grids build their folio the same way.
                Dim Folio_partida As String = String.Format("{1}-{0}", row("id_detalle"), row("id_requi"))
                Dim Folio_Requi As Object = row("id_requi")
                Dim Depto As Object = row("Departamento")
                Dim Dirigido As Object = row("Segmento")
                Dim Nombre_Producto As Object = row("ProductoDescripcion")
                Dim CategoriaNombre As Object = row("Categoria")
                Dim codigoContpaq As Object = row("CodigoContpaq")
                Dim OC As Object = row("orden_compra")
                Dim FECHA_ENTRGA_PROG As Object = row("FechaEntregaSolicitada")
                Dim isFacturaPartida As Object = row("facturaPartida")
                Dim idOrdenServicio As Object = row("idOrdenServicio")

                ' A null modificacion counts as 0, and a null sync flag becomes False through the
                ' 0 in If. Only modificacion = 1 paints the row yellow below.
                Dim estaModificada As Integer = If(IsDBNull(row("modificacion")), 0, Convert.ToInt32(row("modificacion")))
                Dim isOrdenCompraSync As Boolean = If(IsDBNull(row("IsCompraSyncContpaq")), 0, Convert.ToBoolean(row("IsCompraSyncContpaq")))
                ' Category names are compared after lowercasing and removing spaces. "Material
                ' Empaque" and "MATERIAL EMPAQUE" both match, but "Material de empaque" does not.
                Dim isEmpaqueRow As Boolean = CategoriaNombre.ToString().ToLower().Replace(" ", "").Equals("materialempaque")

                ' And binds tighter than Or. The empty Then branch therefore skips a row when
                ' either (user unit 1, row unit not the named one, not packaging) or (status 3 or
                ' 4, not packaging) holds, so packaging rows are always shown. For a unit 3 user,
                ' a non-packaging row in status 5 is shown and one in status 4 is skipped.
                If unidadNegocioUsuario = 1 And Not UnidadNegocio.Equals("RENVEMEX URUAPAN") And Not isEmpaqueRow Or (id_status = 3 Or id_status = 4) And Not isEmpaqueRow Then
                Else
                    newData._dataTable.AcceptChanges() ' Apply changes to the DataTable
                    Dim is_factura_partida As Boolean = False
                    If isFacturaPartida IsNot Nothing AndAlso Not IsDBNull(isFacturaPartida) AndAlso isFacturaPartida.ToString().Trim() <> "" Then
                        is_factura_partida = True
                    End If

                    ' Values are added positionally in Formato_dgvPartidas order. The empty string
                    ' fills the Imprimir cell, Folio_Requi lands in FOLIOOC, Folio_partida in
                    ' folio_compras, "NA" in Concepto de servicio, and the last five values fill
                    ' the hidden and sync columns.
                    Dim rowIndex As Integer = dgvPartidas.Rows.Add(
                    "",
                    is_factura_partida,
                    Estatus,
                    UnidadNegocio,
                    CategoriaNombre,
                    Folio_Requi,
                    Folio_partida,
                    OC,
                    FECHA_ENTRGA_PROG,
                    Nombre_Solicitante,
                    Nombre_Coordinador,
                    Depto,
                    Dirigido,
                    Fecha_Requi,
                    Fecha_Auth,
                    Prioridad,
                    Material,
                    Nombre_Producto,
                    Cantidad,
                    UnidadMedida,
                    codigoProducto,
                    codigoContpaq,
                    Nombre_proveedor,
                    "NA",
                    Fecha_Envio_Prov,
                    Dias_Resp,
                    id_lista,
                    id_Det,
                    estaModificada,
                    isOrdenCompraSync,
                    idOrdenServicio
                )

                    ' Packaging rows get one of two fixed background colours, chosen by the sync
                    ' flag. The modification check runs afterwards, so yellow overrides either
                    ' colour.
                    If isEmpaqueRow Then
                        If Not isOrdenCompraSync Then
                            dgvPartidas.Rows(rowIndex).DefaultCellStyle.BackColor = Color.FromArgb(255, 249, 221, 174)
                        Else
                            dgvPartidas.Rows(rowIndex).DefaultCellStyle.BackColor = Color.FromArgb(255, 100, 221, 174)
                        End If
                    End If

                    If estaModificada = 1 Then
                        dgvPartidas.Rows(rowIndex).DefaultCellStyle.BackColor = Color.Yellow
                    End If
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Status checkboxes reload only while the first tab is selected. Unlike the other filter
    ''' handlers, this one does not pass txtBuscar.Text, so the reload runs without the search term.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles _
        CheckBoxEnAlmacen.CheckedChanged, CheckBoxTransito.CheckedChanged, CheckBoxEntregadas.CheckedChanged, CheckBoxPendientes.CheckedChanged, CheckBoxCotizacion.CheckedChanged
        Dim filtroAplicado As Integer = 0
        If TabControl1.SelectedIndex = 0 Then
            If chkEmision.Checked Then
                filtroAplicado += 1
            End If

            If chkFechaEntrega.Checked Then
                filtroAplicado += 2
            End If
            Dim fecha1 As Date = DTFecha1.Value
            Dim fecha2 As Date = DTFecha2.Value

            If filtroAplicado > 0 Then
                dvPartidas_Load(fecha1, fecha2, filtroAplicado)
            Else
                dvPartidas_Load()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Uses the same mode sum as the other handlers. For example, with only the delivery date
    ''' checked it sends mode 2 with both picker dates and the search text.
    ''' </summary>
    Private Sub btnFiltrar_Click(sender As Object, e As EventArgs) Handles btnFiltrar.Click
        Dim fecha1 As Date = DTFecha1.Value
        Dim fecha2 As Date = DTFecha2.Value
        Dim filtroAplicado As Integer = 0
        If chkEmision.Checked Then
            filtroAplicado += 1
        End If

        If chkFechaEntrega.Checked Then
            filtroAplicado += 2
        End If
        dvPartidas_Load(fecha1, fecha2, filtroAplicado, txtBuscar.Text)

    End Sub

    ''' <summary>
    ''' The filter button stays enabled only while at least one date mode is checked. Clearing both
    ''' reloads at once, with no dates, mode 0 and no search text.
    ''' </summary>
    Private Sub chkEmision_CheckedChanged(sender As Object, e As EventArgs) Handles chkEmision.CheckedChanged

        btnFiltrar.Enabled = (chkEmision.Checked Or chkFechaEntrega.Checked)
        If Not (chkEmision.Checked Or chkFechaEntrega.Checked) Then
            dvPartidas_Load()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors chkEmision_CheckedChanged, so both date-mode checkboxes follow the same rule.
    ''' </summary>
    Private Sub chkFechaEntrega_CheckedChanged(sender As Object, e As EventArgs) Handles chkFechaEntrega.CheckedChanged
        btnFiltrar.Enabled = (chkEmision.Checked Or chkFechaEntrega.Checked)
        If Not (chkEmision.Checked Or chkFechaEntrega.Checked) Then
            dvPartidas_Load()
        End If
    End Sub

    ''' <summary>
    ''' Fills the reception grid for the partida in dgvListas' current row. It reads the promised
    ''' delivery date of its purchase list, the first HistorialEntrega comment, and the newest
    ''' HistorialRecibaSolicitante date, then the partida's quantities and reception data. It exits
    ''' early when dgvListas has no current row, for instance when the status filters excluded the
    ''' partida from the detail query.
    ''' </summary>
    Private Sub dvAlmacen_Load()
        If dgvListas.CurrentRow Is Nothing Then Exit Sub

        Dim id_lista As Integer = CInt(dgvListas.CurrentRow.Cells("id_lista").Value)
        Dim id_partida As Integer = CInt(dgvListas.CurrentRow.Cells("id_partida").Value)

        ' --- Obtener fecha_entrega de la lista de compra ---
        Dim fe_dproveedor As String = "NA"
        Dim folio_oc As String = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value.ToString()

        Dim queryFechaEntrega As String = "SELECT fecha_entrega FROM listaCompra WHERE id_listaCompra = @id_listaCompra"
        Using cmd As New SqlCommand(queryFechaEntrega, conexion)
            cmd.Parameters.AddWithValue("@id_listaCompra", id_lista)
            Using reader = cmd.ExecuteReader()
                If reader.Read AndAlso reader("fecha_entrega") IsNot DBNull.Value Then
                    fe_dproveedor = CStr(reader("fecha_entrega"))
                End If
            End Using
        End Using


        ' --- Obtener comentarios desde HistorialEntrega ---
        Dim comentarios As String = ""
        ' Only the first returned comment row is used; with none, the label is blanked.
        Dim queryComentarios As String = "SELECT Comentarios FROM HistorialEntrega WHERE id_DetalleRequsicion = @id_detalle"
        Using cmd As New SqlCommand(queryComentarios, conexion)
            cmd.Parameters.AddWithValue("@id_detalle", id_partida)
            Using reader = cmd.ExecuteReader()
                If reader.Read AndAlso reader("Comentarios") IsNot DBNull.Value Then
                    comentarios = reader("Comentarios").ToString()
                End If
            End Using
        End Using
        Dim fecha_entregaPartidaAbarrotes As String = ""

        ' TOP 1 with ORDER BY id_HistorialEntrega DESC picks the newest record. The status 7
        ' condition leaves the date empty for partidas not marked ENTREGADA.
        queryComentarios = " SELECT TOP 1 HR.Historial_Fecha 
          FROM HistorialRecibaSolicitante HR 
          LEFT JOIN requisicion_detalle RD ON RD.id_detalle = HR.id_DetalleRequsicion
          WHERE HR.id_DetalleRequsicion = @id_detalle AND RD.status_partida = 7 ORDER BY id_HistorialEntrega DESC"

        Using cmd As New SqlCommand(queryComentarios, conexion)
            cmd.Parameters.AddWithValue("@id_detalle", id_partida)
            Using reader = cmd.ExecuteReader()
                If reader.Read AndAlso reader("Historial_Fecha") IsNot DBNull.Value Then
                    fecha_entregaPartidaAbarrotes = reader("Historial_Fecha").ToString()
                End If
            End Using
        End Using

        lblAlmacen.Text = comentarios

        Dim id_proveedor As Integer
        Dim sqlDetalle As String = "SELECT id_detalle, id_requi, id_proveedor, cantidad, cantidad_recibida, fecha_recepcion, recibido, cantidadEntrega_solicitante 
        FROM requisicion_detalle WHERE id_detalle = @id_detalle"
        Using rd_command As New SqlClient.SqlCommand(sqlDetalle, conexion)
            rd_command.Parameters.AddWithValue("@id_detalle", id_partida)

            ' The reception grid is rebuilt here, right before filling, so rows from a previous
            ' selection never remain.
            Formato_dgvAlmacen()
            Dim rd_reader = rd_command.ExecuteReader

            Do While rd_reader.Read

                Dim recibido As Boolean
                Dim fecha_recepcionText As String = "NA"
                Dim cantidad As Double = 0
                Dim cantidad_recibida As Double = 0
                Dim cantidad_faltante As Double = 0
                Dim diasatraso As Integer = 0
                Dim cantidad_solicitadaEntregada As Integer = 0
                Dim Nombre_proveedor As String = ""

                If rd_reader("cantidad") IsNot DBNull.Value Then
                    cantidad = rd_reader("cantidad")
                End If

                If rd_reader("cantidad_recibida") IsNot DBNull.Value Then
                    cantidad_recibida = rd_reader("cantidad_recibida")
                End If
                ' Missing quantities count as 0. Ordered 10 with 7 received gives 3 missing, and a
                ' null received amount shows all 10 as missing.
                cantidad_faltante = cantidad - cantidad_recibida

                If rd_reader("recibido") IsNot DBNull.Value Then
                    recibido = rd_reader("recibido")
                End If

                If rd_reader("cantidadEntrega_solicitante") IsNot DBNull.Value Then
                    cantidad_solicitadaEntregada = rd_reader("cantidadEntrega_solicitante")
                End If
                ' The delay is measured in days. When received, it is the gap from the promised
                ' date to the reception date if reception came later, otherwise 0. When not
                ' received, it is the gap from the promised date to today if that date has passed.
                ' For example, promised 1 March and received 6 March gives 5; not received with
                ' today 10 March gives 9.
                If recibido Then

                    If rd_reader("fecha_recepcion") IsNot DBNull.Value Then
                        fecha_recepcionText = CDate(rd_reader("fecha_recepcion")).ToString("dd-MM-yyyy HH:mm:ss")

                        If Not fe_dproveedor = "NA" Then
                            If CDate(fe_dproveedor) > CDate(fecha_recepcionText) Then
                                diasatraso = 0
                            End If

                            If CDate(fe_dproveedor) < CDate(fecha_recepcionText) Then
                                diasatraso = DateDiff(DateInterval.Day, CDate(fe_dproveedor), CDate(fecha_recepcionText))
                            End If
                        End If

                    End If

                Else
                    If Not String.IsNullOrEmpty(fe_dproveedor) AndAlso Not fe_dproveedor = "NA" Then
                        If CDate(fe_dproveedor) < Date.Today Then
                            diasatraso = DateDiff(DateInterval.Day, CDate(fe_dproveedor), Date.Today)
                        End If
                    End If
                End If

                ' The provider name is looked up per row by id in the provider table of the
                ' BD_RenveMex database. With a null id, the name stays empty.
                If rd_reader("id_proveedor") IsNot DBNull.Value Then
                    id_proveedor = Convert.ToInt32(rd_reader("id_proveedor"))

                    Using cmd As New SqlCommand("SELECT ProviderName FROM [BD_RenveMex].[dbo].[UTIL_Provider] WHERE Provider_ID = @Provider_ID", conexion)
                        cmd.Parameters.AddWithValue("@Provider_ID", id_proveedor)
                        Using readerProveedor = cmd.ExecuteReader()
                            If readerProveedor.Read AndAlso readerProveedor("ProviderName") IsNot DBNull.Value Then
                                Nombre_proveedor = readerProveedor("ProviderName").ToString()
                            End If
                        End Using
                    End Using
                End If

                ' Uses the same requisition-first folio as the main grid. "2" is a fixed value
                ' placed in the Ubicacion column.
                Dim Folio_partida As String = String.Format("{1}-{0}", rd_reader("id_detalle"), rd_reader("id_requi"))
                Dim id As Object = rd_reader("id_detalle")
                dgvAlmacen.Rows.Add(
                    id,
                    Folio_partida,
                    fecha_recepcionText,
                    diasatraso,
                    cantidad_recibida,
                    cantidad_faltante,
                    Nombre_proveedor,
                    "2",
                    cantidad_solicitadaEntregada,
                    fecha_entregaPartidaAbarrotes
                )


            Loop
            ' Seleccionar la fila correspondiente a la partida actual
            For Each row As DataGridViewRow In dgvAlmacen.Rows
                ' Reselects and scrolls to the row for the current partida. The query returns only
                ' rows with that id_detalle.
                If row.Cells("id_partida") IsNot Nothing AndAlso Convert.ToInt32(row.Cells("id_partida").Value) = id_partida Then
                    row.Selected = True
                    dgvAlmacen.FirstDisplayedScrollingRowIndex = row.Index ' Asegurar que la fila seleccionada sea visible
                    Exit For
                End If
            Next
            rd_reader.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Loads everything shown under the main grid for the clicked row, in order: the observation
    ''' label, the detail rows in dgvListas, then the reception grid through dvAlmacen_Load, which
    ''' needs dgvListas filled first. Header clicks, where the row or column index is below 0, skip
    ''' the detail reload but still run the selection loop and dvAlmacen_Load.
    ''' </summary>
    Private Sub dgvPartidas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPartidas.CellClick

        If dgvPartidas.CurrentRow Is Nothing Then Exit Sub
        Dim status As String = dgvPartidas.CurrentRow.Cells("Estatus").Value
        If dgvPartidas.RowCount > 0 Then
            ' idRequi is kept module-wide, so it reflects the last row clicked here.
            idRequi = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value
        End If
        Dim ID_Detalle As Integer = dgvPartidas.CurrentRow.Cells("id_partida").Value
        Dim Nombre_producto As String = ""
        If e.RowIndex >= 0 AndAlso Not e.ColumnIndex < 0 Then
            ' Asignación del ID de la requisición seleccionada
            Dim Folio_OC As String = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value.ToString()
            Dim ID_Lista As String = dgvPartidas.CurrentRow.Cells("id_lista").Value.ToString()
            Formato_dgvListas()
            Formato_dgvAlmacen()
            Using cmdRequi As New SqlClient.SqlCommand("SELECT R.observacion_solicita, RD.motivo FROM requisicion_detalle RD LEFT JOIN Requisicion R ON R.id_requi = RD.id_requi WHERE id_detalle = @IdDetalle", conexion)
                cmdRequi.Parameters.AddWithValue("@IdDetalle", ID_Detalle)

                Try
                    Using readerRequi As SqlClient.SqlDataReader = cmdRequi.ExecuteReader()
                        If readerRequi.Read() Then
                            Dim observacionCompleta As String = ""

                            ' DBNull fields turn into empty text inside the interpolated string,
                            ' so a missing observation still yields ", Motivo: ...".
                            observacionCompleta = $"{readerRequi("observacion_solicita")}, Motivo: {readerRequi("motivo")}."

                            lblObservacion.Text = observacionCompleta
                        Else
                            lblObservacion.Text = "No se encontró la requisición."
                        End If
                    End Using
                Catch ex As Exception
                    lblObservacion.Text = "Error al buscar la requisición: " & ex.Message
                End Try
            End Using

            ' Only fixed text fragments are joined into the SQL; the ids stay parameters. With
            ' Pendientes and Transito checked, the suffix becomes " AND (status_partida=3 OR
            ' status_partida=5) ORDER BY id_requi". With none checked, only the ORDER BY is
            ' appended.
            Dim filtrosParts As New List(Of String)
            If CheckBoxPendientes.Checked Then filtrosParts.Add("status_partida=3")
            If CheckBoxCotizacion.Checked Then filtrosParts.Add("status_partida=4")
            If CheckBoxTransito.Checked Then filtrosParts.Add("status_partida=5")
            If CheckBoxEnAlmacen.Checked Then filtrosParts.Add("status_partida=6")
            If CheckBoxEntregadas.Checked Then filtrosParts.Add("status_partida=7")

            Dim filtroPart As String = ""

            ' Verificar si hay checkboxes seleccionados y aplicar el filtro correspondiente
            If filtrosParts.Count > 0 Then
                filtroPart = " AND (" & String.Join(" OR ", filtrosParts) & ")"
            End If
            filtroPart += " ORDER BY id_requi"

            ' Declarar y establecer los valores de ID_Lista, Estatus y filtros
            Dim queryDet As String = $"SELECT id_detalle, id_requi, producto, id_proveedor, cantidad, motivo, id_ListaCompra, precio_unitario, importe, importemx, FechaEntrega, Descripcion, modificacion
                                                        FROM requisicion_detalle 
                                                        WHERE id_detalle = @id_detalle AND id_ListaCompra = @id_lista{filtroPart}"
            Using Rd_cmd As New SqlClient.SqlCommand(queryDet, conexion)
                Rd_cmd.Parameters.AddWithValue("@id_detalle", ID_Detalle)
                Rd_cmd.Parameters.AddWithValue("@id_lista", ID_Lista)
                Dim rd_reader = Rd_cmd.ExecuteReader

                Do While rd_reader.Read
                    Dim cantidad As Double = 0
                    Dim precio_unitario As Double = 0
                    Dim importe As Double = 0
                    Dim impoteMX As Double = 0
                    Dim NombreMoneda As String = ""
                    Dim FECHA_ENTRGA_PROG As String = "NA"
                    Dim id As Integer = 0
                    Dim Descripcion As String = ""
                    impoteMX = 0

                    ' importemx and FechaEntrega are the only columns here with null fallbacks, 0
                    ' and "NA".
                    id = rd_reader("id_ListaCompra")
                    Dim idDetallePartida As Integer = rd_reader("id_detalle")
                    cantidad = rd_reader("cantidad")

                    precio_unitario = rd_reader("precio_unitario")

                    importe = rd_reader("importe")

                    Descripcion = rd_reader("Descripcion")

                    If Not rd_reader("importemx") Is DBNull.Value Then
                        impoteMX = rd_reader("importemx")
                    End If

                    If Not rd_reader("FechaEntrega") Is DBNull.Value Then
                        FECHA_ENTRGA_PROG = rd_reader("FechaEntrega")
                    Else
                        FECHA_ENTRGA_PROG = "NA"
                    End If

                    Dim modificacion As Integer = If(IsDBNull(rd_reader("modificacion")), 0, Convert.ToInt32(rd_reader("modificacion")))

                    ' The product name comes from a separate lookup. If none is found,
                    ' Nombre_producto keeps the value from the previous iteration or its initial
                    ' empty string.
                    Dim cmd2 As New SqlClient.SqlCommand("Select prod_nombre FROM Productos WHERE id_producto = @id_producto", conexion)
                    cmd2.Parameters.AddWithValue("@id_producto", rd_reader("producto"))

                    Dim reader2 = cmd2.ExecuteReader()
                    If reader2.Read Then
                        Nombre_producto = reader2("prod_nombre")
                    End If
                    reader2.Close()

                    ' The currency symbol comes from the archivos row marked principal for this
                    ' list: its id_moneda is resolved to the moneda simbologia. CStr(True) sends
                    ' the flag as the text "True", and any missing step leaves "ND".
                    NombreMoneda = "ND"
                    Dim is_req_partida As Boolean = True
                    Dim AgregarMonedaCMD As New SqlClient.SqlCommand("Select id_moneda FROM archivos WHERE opc_principal = @opc_principal and id_listaCompra= @id_listaCompra ", conexion)
                    AgregarMonedaCMD.Parameters.AddWithValue("@opc_principal", CStr(is_req_partida))
                    AgregarMonedaCMD.Parameters.AddWithValue("@id_listaCompra", rd_reader("id_ListaCompra"))
                    Dim readerMoneda = AgregarMonedaCMD.ExecuteReader()

                    If readerMoneda.Read Then
                        Dim agregarMonedaCommand As New SqlCommand("SELECT simbologia FROM moneda WHERE id_moneda= @id_moneda ", conexion)
                        agregarMonedaCommand.Parameters.AddWithValue("@id_moneda", readerMoneda("id_moneda"))
                        Dim reader = agregarMonedaCommand.ExecuteReader()
                        If reader.Read Then
                            If Not reader("simbologia") Is DBNull.Value Then
                                NombreMoneda = reader("simbologia")
                            End If
                        End If
                        reader.Close()
                    End If
                    readerMoneda.Close()

                    Dim Folio_partida As String = String.Format("{1}-{0}", rd_reader("id_detalle"), rd_reader("id_requi"))

                    ' With several rows, lblCompras ends up holding the description of the last
                    ' row read.
                    lblCompras.Text = Descripcion
                    ' Amounts are formatted with "C" in the current culture. The delivery date is
                    ' reformatted to dd/MM/yyyy HH:mm:ss unless it is "NA".
                    dgvListas.Rows.Add(Folio_partida, Folio_OC, idDetallePartida, Nombre_producto, id,
                                           cantidad, precio_unitario.ToString("C", System.Globalization.CultureInfo.CurrentCulture),
                                           importe.ToString("C", System.Globalization.CultureInfo.CurrentCulture), NombreMoneda,
                                           impoteMX.ToString("C", System.Globalization.CultureInfo.CurrentCulture), If(FECHA_ENTRGA_PROG = "NA", "NA", CDate(FECHA_ENTRGA_PROG).ToString("dd/MM/yyyy HH:mm:ss")), modificacion)
                Loop
                rd_reader.Close()
            End Using

            folioAnterior = ID_Lista
        End If
        ' Highlights and scrolls to the detail row of the clicked partida before the reception
        ' grid is loaded.
        For Each row As DataGridViewRow In dgvListas.Rows
            If row.Cells("id_partida") IsNot Nothing AndAlso Convert.ToInt32(row.Cells("id_partida").Value) = ID_Detalle Then
                row.Selected = True
                dgvListas.FirstDisplayedScrollingRowIndex = row.Index ' Asegurar que la fila seleccionada sea visible
                Exit For
            End If
        Next
        dvAlmacen_Load()

    End Sub
    ''' <summary>
    ''' Does the same as the Recepcion button: stores the current row's requisition and list ids in
    ''' module variables and opens frmRecepcionPedido modally.
    ''' </summary>
    Private Sub dgvPartidas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPartidas.CellDoubleClick
        Dim idRequi As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
        Dim id_lista As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("id_lista").Value)
        IId_ListaCompraRecepcion = id_lista
        Modulo.idRequi = idRequi
        If frmRecepcionPedido.ShowDialog() = DialogResult.OK Or 3 Then

        End If
    End Sub
    ''' <summary>
    ''' Pressing Enter reloads with the current dates, mode and search text. Setting Handled stops
    ''' further processing of the key by the text box.
    ''' </summary>
    Private Sub txtBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True

            Dim fecha1 As Date = DTFecha1.Value
            Dim fecha2 As Date = DTFecha2.Value
            Dim filtroAplicado As Integer = 0
            If chkEmision.Checked Then
                filtroAplicado += 1
            End If

            If chkFechaEntrega.Checked Then
                filtroAplicado += 2
            End If
            dvPartidas_Load(fecha1, fecha2, filtroAplicado, txtBuscar.Text)
        End If

    End Sub

    Private Sub dgvPartidas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPartidas.CellContentClick


    End Sub
    ''' <summary>
    ''' Runs the same reload as btnFiltrar, but this button is not disabled when both date modes are
    ''' cleared.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim fecha1 As Date = DTFecha1.Value
        Dim fecha2 As Date = DTFecha2.Value
        Dim filtroAplicado As Integer = 0
        If chkEmision.Checked Then
            filtroAplicado += 1
        End If

        If chkFechaEntrega.Checked Then
            filtroAplicado += 2
        End If
        dvPartidas_Load(fecha1, fecha2, filtroAplicado, txtBuscar.Text)

    End Sub
    ''' <summary>
    ''' Each business-unit checkbox handler rebuilds the mode sum and reloads with the current dates
    ''' and search text, so toggling a unit refreshes the list at once.
    ''' </summary>
    Private Sub chkMichoacan_CheckedChanged(sender As Object, e As EventArgs) Handles chkMichoacan.CheckedChanged
        Dim fecha1 As Date = DTFecha1.Value
        Dim fecha2 As Date = DTFecha2.Value
        Dim filtroAplicado As Integer = 0
        If chkEmision.Checked Then
            filtroAplicado += 1
        End If

        If chkFechaEntrega.Checked Then
            filtroAplicado += 2
        End If

        dvPartidas_Load(fecha1, fecha2, filtroAplicado, txtBuscar.Text)
    End Sub

    ''' <summary>
    ''' Same reload as chkMichoacan_CheckedChanged, triggered by the Jalisco unit checkbox.
    ''' </summary>
    Private Sub chkJalisco_CheckedChanged(sender As Object, e As EventArgs) Handles chkJalisco.CheckedChanged
        Dim fecha1 As Date = DTFecha1.Value
        Dim fecha2 As Date = DTFecha2.Value
        Dim filtroAplicado As Integer = 0
        If chkEmision.Checked Then
            filtroAplicado += 1
        End If

        If chkFechaEntrega.Checked Then
            filtroAplicado += 2
        End If

        dvPartidas_Load(fecha1, fecha2, filtroAplicado, txtBuscar.Text)
    End Sub

    ''' <summary>
    ''' Opens a new instance of the packaging requisition form modally, not the default instance
    ''' used by the edit action.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles btnMaterialEmpaque.Click
        Dim formRequisicion As frmRequisicionMaterialEmpaque = New frmRequisicionMaterialEmpaque()
        If formRequisicion.ShowDialog() = DialogResult.OK Then

        End If
    End Sub
    ''' <summary>
    ''' On a right-click over a data row, selects only that row before showing the menu, because
    ''' every menu action reads SelectedRows(0). Clicks outside rows show nothing. Any exception,
    ''' for example when menuContextual was never built for the user's unit, is discarded by the
    ''' empty Catch.
    ''' </summary>
    Private Sub dgvPartidas_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvPartidas.MouseDown

        ' Comprobar si se hizo clic derecho
        Try
            Dim showEvent As Boolean = True

            If e.Button = MouseButtons.Right Then
                ' Muestra el menú contextual en la posición del cursor
                Dim hitTest As DataGridView.HitTestInfo = dgvPartidas.HitTest(e.X, e.Y)
                If hitTest.RowIndex >= 0 Then

                    dgvPartidas.ClearSelection()
                    dgvPartidas.Rows(hitTest.RowIndex).Selected = True

                    menuContextual.Show(dgvPartidas, e.Location)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same reload as the other unit checkbox handlers, triggered by the Villita checkbox.
    ''' </summary>
    Private Sub chkVillita_CheckedChanged(sender As Object, e As EventArgs) Handles chkVillita.CheckedChanged
        Dim fecha1 As Date = DTFecha1.Value
        Dim fecha2 As Date = DTFecha2.Value
        Dim filtroAplicado As Integer = 0
        If chkEmision.Checked Then
            filtroAplicado += 1
        End If

        If chkFechaEntrega.Checked Then
            filtroAplicado += 2
        End If

        dvPartidas_Load(fecha1, fecha2, filtroAplicado, txtBuscar.Text)
    End Sub

    ''' <summary>
    ''' Opened with Show rather than ShowDialog, so the main form stays usable while the supplier
    ''' search is open.
    ''' </summary>
    Private Sub Button4_Click_1(sender As Object, e As EventArgs) Handles btnProveedor.Click
        frmBuscarProveedor.Show()
    End Sub

    Private Sub Button4_Click_2(sender As Object, e As EventArgs)
        IISingleLista = False
        frmSynContpaq.ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs sincronizar on a thread-pool thread through Task.Run, so the window stays responsive
    ''' during the procedure, which may take up to 300 seconds. The outcome is then shown in
    ''' LabelEspere for 4 seconds. The label is centred in Panel4 with integer division: a 600-pixel
    ''' panel and a 200-pixel label give Left = 200.
    ''' </summary>
    Private Async Sub Button4_Click_3(sender As Object, e As EventArgs) Handles Button4.Click
        Dim myresult As DialogResult = MessageBox.Show("¿Estás seguro de continuar?",
                                                           "Confirmación",
                                                           MessageBoxButtons.YesNo,
                                                           MessageBoxIcon.Question)

        ' Verificar la respuesta del usuario
        If myresult = DialogResult.Yes Then
            LabelEspere.Text = "Sincronizando productos...."
            LabelEspere.Left = (Panel4.ClientSize.Width - LabelEspere.Width) \ 2
            LabelEspere.Visible = True
            LabelEspere.BringToFront()

            LabelEspere.AutoSize = True

            ' sincronizar returns 1 only when its result has no Result column. On every other path
            ' the function ends without Return, so its Object result is Nothing, which converts to
            ' 0 here and shows the error text.
            Dim result As Integer = Await Task.Run(Function() sincronizar())
            LabelEspere.Text = If(result = 1, "Operación Correcta", "Error en la sincronización")

            Await Task.Delay(4000) ' Espera 4 segundos

            ' Ocultar el label
            LabelEspere.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Calls the SHOP_SynProductosComercial stored procedure for the user's unit and reads its
    ''' result set. Rows without a Result column mean success, no rows mean nothing found, and a
    ''' Result column means the first row's SqlMessage is shown. When started through Task.Run, its
    ''' message boxes open from that worker thread.
    ''' </summary>
    Public Function sincronizar()
        _dataTable = New DataTable()
        Dim sqlconectionstringconfig As String = ""

        Using connection As SqlConnection = OpenSqlConnection()
            ' OpenSqlConnection returns the connection even when Open failed, so the state check
            ' here decides whether the procedure runs at all.
            If connection.State = ConnectionState.Open Then
                Using syncCommand As New SqlCommand("SHOP_SynProductosComercial", connection)
                    syncCommand.CommandType = CommandType.StoredProcedure
                    syncCommand.CommandTimeout = 300
                    syncCommand.Parameters.AddWithValue("@idUnidadNegocio", unidadNegocioUsuario)

                    Try
                        ' Ejecuta el procedimiento almacenado
                        Dim adapter As New SqlDataAdapter(syncCommand)
                        adapter.Fill(_dataTable)

                        ' A Result column in the output is taken as an error reply carrying its
                        ' text in SqlMessage. Only its first row is read.
                        If _dataTable.Rows.Count > 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            MessageBox.Show("Productos sincronizados correctamente.", "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ElseIf _dataTable.Rows.Count = 0 AndAlso Not _dataTable.Columns.Contains("Result") Then
                            MessageBox.Show("No se encontraron registros.", "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            ' Si viene el mensaje de SQL Server hay que asignarselo a la variable para analizarlo
                            _message = _dataTable.Rows(0)("SqlMessage").ToString()
                            MessageBox.Show(_message)
                        End If
                        If Not _dataTable.Columns.Contains("Result") Then Return 1

                    Catch exSql As SqlException
                        MessageBox.Show("SQL Error: " & exSql.Message)

                    Catch ex As Exception
                        MessageBox.Show("Error: " & ex.Message)

                    End Try
                End Using
            Else
                ' Error conectando con la base de datos
                _result = "Error: Unable to open SQL connection."
            End If
        End Using
    End Function
    ''' <summary>
    ''' Always returns the connection object, even when Open throws; the error text is only written
    ''' to the console. Callers must therefore check State before using it, as sincronizar does.
    ''' </summary>
    Public Function OpenSqlConnection() As SqlConnection
        Dim connection As New SqlConnection(_connectionString)
        Try
            connection.Open()

        Catch exSql As SqlException
            Console.WriteLine("SQL Error: " & exSql.Message)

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

    ''' <summary>
    ''' Same reload as the other unit checkbox handlers, triggered by the WELVADOR checkbox.
    ''' </summary>
    Private Sub chkWELVADOR_CheckedChanged(sender As Object, e As EventArgs) Handles chkWELVADOR.CheckedChanged
        Dim fecha1 As Date = DTFecha1.Value
        Dim fecha2 As Date = DTFecha2.Value
        Dim filtroAplicado As Integer = 0
        If chkEmision.Checked Then
            filtroAplicado += 1
        End If

        If chkFechaEntrega.Checked Then
            filtroAplicado += 2
        End If

        dvPartidas_Load(fecha1, fecha2, filtroAplicado, txtBuscar.Text)
    End Sub

    ''' <summary>
    ''' The module-level flag is True only while the invoice dialog is open. ShowDialog blocks until
    ''' the dialog closes, and the flag is reset right after.
    ''' </summary>
    Private Sub btListaFacturas_Click(sender As Object, e As EventArgs) Handles btListaFacturas.Click
        asociarFacturaServicio = True
        frmInsertarFactura_v2.ShowDialog()
        asociarFacturaServicio = False


    End Sub

    ''' <summary>
    ''' Same reload as the other unit checkbox handlers, triggered by the EMPACADORA checkbox.
    ''' </summary>
    Private Sub chkEMPACADORA_CheckedChanged(sender As Object, e As EventArgs) Handles chkEMPACADORA.CheckedChanged
        Dim fecha1 As Date = DTFecha1.Value
        Dim fecha2 As Date = DTFecha2.Value
        Dim filtroAplicado As Integer = 0
        If chkEmision.Checked Then
            filtroAplicado += 1
        End If

        If chkFechaEntrega.Checked Then
            filtroAplicado += 2
        End If

        dvPartidas_Load(fecha1, fecha2, filtroAplicado, txtBuscar.Text)
    End Sub
End Class
