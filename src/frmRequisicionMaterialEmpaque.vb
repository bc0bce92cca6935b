' Captures a packaging-material purchase requisition and its line items (partidas), storing them
' through the shared `conexion` and the globals `usuarioID` and `unidadNegocioUsuario`. On load, a
' new requisition gets a REQUISICION header row at once and its id becomes the folio. In edit mode
' the form reads back the header, supplier, currency and segment of an existing requisition, after
' the lookup combo boxes are bound. Each added item is validated, inserted into
' requisicion_detalle with its chosen images (database rows first, then FTP uploads), and the grid
' is reloaded from the database. Saving hands the header data to RequisicionesManager,
' recalculates percentages and mails a notification for new requisitions. The requisition id lives
' in both `_IdRequisicionInserted` and `lblFolio.Text`, and methods read one or the other, so both
' must agree.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Mail
Imports System.Configuration
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar

Public Class frmRequisicionMaterialEmpaque
    ''' <summary>
    ''' `idSegmentoNegocioSelected` holds the segment of the requisition's items. insertar_detalle
    ''' sets it when the grid is empty, and GetDatosCompra sets it in edit mode.
    ''' btnInsertarPartida_Click compares each new item against it so that one requisition keeps a
    ''' single segment.
    ''' </summary>
    Dim _IdDepartamentoSeleccion, idSegmentoNegocioSelected As Integer
    ''' <summary>
    ''' This is the id of the requisition the form works on. abrir_requisicion sets it for a new
    ''' requisition. In edit mode nothing in this class assigns it, so the caller must set it before
    ''' the form loads, because SeedData reads it during Load.
    ''' </summary>
    Public _IdRequisicionInserted As Integer
    ''' <summary>
    ''' Read during Load, so it must be set before the form is shown. It decides whether a header
    ''' row is inserted or read back, which save method SaveRequi calls, and whether btnSave_Click
    ''' sends the notification.
    ''' </summary>
    Public _isEditMode As Boolean = False


    ''' <summary>
    ''' These are the images picked for the next item. btnArchivosPartida_Click adds to the list,
    ''' and insertar_detalle uploads and then clears it on both its success and failure paths.
    ''' </summary>
    Private selectedFiles As New List(Of FileData)
    ''' <summary>
    ''' SeedData runs before the context menu is built. dgv_Detalle_MouseDown shows `contextMenu`,
    ''' so the menu must exist before the user can right-click the grid.
    ''' </summary>
    Private Sub frmRequisicionMaterialEmpaque_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SeedData()
        contextMenu = New ContextMenuStrip()
        contextMenu.Items.Add("Editar partida", Nothing, Sub() EditarPartida())
    End Sub

    ''' <summary>
    ''' Finds the ListaCompra row linked to this requisition and hands its id, the requisition id
    ''' and the current grid row's id_detalle to frmEditarPartida. If no ListaCompra row exists,
    ''' idListCompra stays 0 and is passed as 0. The grid is reloaded only when the dialog returns
    ''' OK. If there is no current row, the NullReferenceException lands in the Catch and is shown
    ''' as a message.
    ''' </summary>
    Private Sub EditarPartida()
        Try
            Dim idListCompra As Integer
            ' Only the first returned row is read. The reader is closed by Using before the dialog
            ' opens, so the shared connection is free for queries made while it is open.
            Using cmd As New SqlCommand(String.Format("SELECT  id_ListaCompra FROM ListaCompra  WHERE id_requisicion = {0}", _IdRequisicionInserted), conexion)
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        idListCompra = Convert.ToInt32(reader("id_ListaCompra"))
                    End If
                End Using
            End Using
            Dim frm As New frmEditarPartida()
            frm._IdRequi = _IdRequisicionInserted
            frm._IdListCompra = idListCompra
            frm._IdPartida = CInt(dgv_Detalle.CurrentRow.Cells("id_detalle").Value)
            If frm.ShowDialog() = DialogResult.OK Then
                cargar_dgvDetalle()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. A new requisition is inserted first so lblFolio holds the folio.
    ''' cargar_cbUnidadNegocio must run before cargar_cbSegmentoNegocio, which reads the selected
    ''' business unit. GetDatosCompra comes after every combo is bound, because it picks entries by
    ''' SelectedValue. deletePartida_Click calls this again in edit mode, which rebinds every lookup
    ''' and reloads the stored values.
    ''' </summary>
    Private Sub SeedData()
        If Not _isEditMode Then
            abrir_requisicion()
        End If
        ' Unlike most loaders here, cargar_cbUnidadNegocio has no Try block, so a query failure in
        ' it propagates out of Load.
        cargar_cbUnidadNegocio()
        cargar_cbProveedores()
        cargar_cbSegmentoNegocio()
        cargar_cbProductos()
        cargar_cbMoneda()
        cargar_cbUnidades()
        cargar_tipoPrioridad()
        cargar_almacenes()
        If _isEditMode Then
            GetDatosCompra()
            cargar_dgvDetalle()
        End If
    End Sub
    ''' <summary>
    ''' Inserts a header row for the current user with status_requi 1 and terminado 0. It reads the
    ''' new identity with SCOPE_IDENTITY in the same batch; ExecuteScalar returns it as a numeric
    ''' value that Convert.ToInt32 narrows. The row exists from the moment the form opens, before
    ''' anything is saved. On failure a message is shown and `_IdRequisicionInserted` keeps its
    ''' previous value.
    ''' </summary>
    Private Sub abrir_requisicion()
        Try
            Using cmd As New SqlClient.SqlCommand("INSERT INTO REQUISICION (id_usuario, status_requi, terminado) VALUES (@usuarioID, @statusRequi, @terminado); SELECT SCOPE_IDENTITY();", conexion)
                cmd.Parameters.AddWithValue("@usuarioID", usuarioID)
                cmd.Parameters.AddWithValue("@statusRequi", 1)
                cmd.Parameters.AddWithValue("@terminado", 0)
                Dim insertedId As Integer = Convert.ToInt32(cmd.ExecuteScalar())
                _IdRequisicionInserted = insertedId
                ' The folio label doubles as storage. cargar_dgvDetalle, insertar_detalle and
                ' SaveRequi parse the requisition id back out of this text.
                lblFolio.Text = insertedId.ToString()
            End Using
        Catch ex As Exception
            MessageBox.Show("Error al insertar datos: " & ex.Message)
        End Try
    End Sub

    Private Sub GetDatosCompra()
        Try
            lblFolio.Text = _IdRequisicionInserted.ToString()
            cbUnidadNegocio.Enabled = False
            cbProveedores.Enabled = False
            cbSegmentoNegocio.Enabled = False
            cbPrioridad.Enabled = False
            cbTipoMoneda.Enabled = False
            txtTipoCambio.Enabled = False
            cboAlmacenes.Enabled = True
            Dim idUnidad, idProveedor, idSegmento As Integer
            Dim idPrioridad As Integer
            Dim tasaCambio As Double
            Dim idMoneda As Integer
            Dim almacen As String
            Using cmd1 As New SqlClient.SqlCommand(String.Format("SELECT R.[id_unidadNegocio], R.[id_prioridad], LC.CCODIGOALMACEN FROM [Requisicion] R
            LEFT JOIN ListaCompra LC ON LC.id_requisicion = R.id_requi
            WHERE [id_requi] = {0}", _IdRequisicionInserted), conexion)
                Using reader As SqlClient.SqlDataReader = cmd1.ExecuteReader()
                    If reader.Read() Then
                        idUnidad = Convert.ToInt32(reader("id_unidadNegocio"))
                        idPrioridad = Convert.ToInt32(reader("id_prioridad"))
                        almacen = reader("CCODIGOALMACEN")
                    End If
                End Using
            End Using
            Using cmd1 As New SqlClient.SqlCommand(String.Format("
            SELECT A.[id_proveedor], TC.[tasaCambio], M.id_Moneda 
            FROM [Archivos] A
            LEFT JOIN [tipoCambio] TC ON TC.id_tipoCambio = A.id_tipoCambio
            LEFT JOIN [Moneda] M ON M.id_Moneda = A.id_Moneda
            WHERE [id_requi] = {0}", _IdRequisicionInserted), conexion)
                Using reader As SqlClient.SqlDataReader = cmd1.ExecuteReader()
                    If reader.Read() Then
                        idProveedor = Convert.ToInt32(reader("id_proveedor"))
                        tasaCambio = Convert.ToDouble(reader("tasaCambio"))
                        idMoneda = Convert.ToInt32(reader("id_Moneda"))
                    End If
                End Using
            End Using
            ' One detail row is enough because btnInsertarPartida_Click keeps all items of a
            ' requisition on the same segment.
            Using cmd2 As New SqlClient.SqlCommand(String.Format("SELECT TOP 1 id_segmentoNegocio FROM requisicion_detalle WHERE id_requi = {0}", _IdRequisicionInserted), conexion)
                Using reader As SqlClient.SqlDataReader = cmd2.ExecuteReader()
                    If reader.Read() Then
                        idSegmento = Convert.ToInt32(reader("id_segmentoNegocio"))
                        If _isEditMode Then
                            idSegmentoNegocioSelected = idSegmento
                        End If
                    End If
                End Using
            End Using
            ' The values are applied only after all readers are closed. The combos were already
            ' bound by SeedData, so SelectedValue can match their ValueMember columns.
            cbUnidadNegocio.SelectedValue = idUnidad
            cbProveedores.SelectedValue = idProveedor
            cbSegmentoNegocio.SelectedValue = idSegmento
            cbPrioridad.SelectedValue = idPrioridad
            ' Setting this fires cbTipoMoneda_SelectedIndexChanged when the selection changes.
            ' That handler sets txtTipoCambio's Enabled state and, for the peso, sets its text to
            ' 1; the next line then overwrites the text with the stored rate.
            cbTipoMoneda.SelectedValue = idMoneda
            txtTipoCambio.Text = tasaCambio
            ' The warehouse is applied only when a code was read, so the combo otherwise keeps the
            ' selection it got when bound.
            If Not String.IsNullOrEmpty(almacen) Then cboAlmacenes.SelectedValue = almacen
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' DbManager.GetProviders fills `_dataTable` and reports success in `_result`. The combo is
    ''' bound only on success, so on failure it keeps whatever it had. Exceptions are both shown and
    ''' written through ErrorLoggerHelper with a heading naming this step.
    ''' </summary>
    Private Sub cargar_cbProveedores()
        Try
            Dim manager As New DbManager()
            manager.GetProviders(Nothing, "")
            If manager._result Then
                With cbProveedores
                    .DataSource = manager._dataTable
                    .ValueMember = "Provider_ID"
                    .DisplayMember = "ProviderName"
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim message As String = String.Format("-- Cargar proveedores -- {0} {1}", vbCrLf, ex.Message)
            Dim logger As New ErrorLoggerHelper()
            logger.LogError(message)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the warehouses of the user's business unit. CCODIGOALMACEN is the value GetDatosCompra
    ''' selects by and SaveRequi passes on. Errors are swallowed, leaving the combo unbound.
    ''' </summary>
    Private Sub cargar_almacenes()
        Try
            Dim cnt As New ContpaqiManager()
            cnt.GetAlmacenes(unidadNegocioUsuario)
            cboAlmacenes.DataSource = cnt._dataTable
            cboAlmacenes.DisplayMember = "CNOMBREALMACEN"
            cboAlmacenes.ValueMember = "CCODIGOALMACEN"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Binds currencies by id_moneda. nombre_moneda is also read by ValidateRow and
    ''' cbTipoMoneda_SelectedIndexChanged, which compare it with the exact text "PESO MEXICANO -
    ''' MXN".
    ''' </summary>
    Private Sub cargar_cbMoneda()
        Try
            Dim sqlselect As String = "SELECT * FROM moneda"
            Dim adaptador As New SqlDataAdapter(sqlselect, conexion)
            Dim tabla As New DataTable("moneda")
            adaptador.Fill(tabla)
            With cbTipoMoneda
                .DataSource = tabla
                .ValueMember = "id_moneda"
                .DisplayMember = "nombre_moneda"
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Errors are swallowed here as well. cmbDescripcionProducto_SelectedIndexChanged selects the
    ''' product's stored unit in this combo, and insertar_detalle writes the chosen unit back to
    ''' Productos.
    ''' </summary>
    Private Sub cargar_cbUnidades()
        Try
            Dim sqlselect As String = "SELECT * FROM [Unidades]"
            Dim adaptador As New SqlDataAdapter(sqlselect, conexion)
            Dim tabla As New DataTable("unidades")
            adaptador.Fill(tabla)
            With cboUnidadMedida
                .DataSource = tabla
                .ValueMember = "id_unidad"
                .DisplayMember = "unidad_tipo"
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' When unidadNegocioUsuario equals 1, every business unit is listed. Any other value restricts
    ''' the list to that one unit, so such a user has a single choice.
    ''' </summary>
    Private Sub cargar_cbUnidadNegocio()
        Dim sqlselect As String = "SELECT * FROM unidadNegocio"
        If unidadNegocioUsuario <> 1 Then
            sqlselect = String.Format("SELECT * FROM unidadNegocio WHERE id_unidadNegocio = {0}", unidadNegocioUsuario)
        End If
        Dim adaptador As New SqlDataAdapter(sqlselect, conexion)
        Dim tabla As New DataTable("UnidadNegocio")
        adaptador.Fill(tabla)
        With cbUnidadNegocio
            .DataSource = tabla
            .ValueMember = "id_unidadNegocio"
            .DisplayMember = "nombre_unidadNegocio"
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the department list for the selected business unit. The list is filled only when
    ''' the user's department id is 8 or 33. For any other department the query text stays empty,
    ''' Fill throws, and the empty Catch leaves the combo as it was.
    ''' </summary>
    Private Sub cargar_cbSegmentoNegocio()
        Try
            ' The combo is bound to a DataTable, so SelectedItem is a DataRowView indexed by
            ' column name through late binding. With nothing selected it is Nothing, and the
            ' lookup throws into the Catch.
            Dim unidadID = cbUnidadNegocio.SelectedItem("id_unidadNegocio")

            ' Consultar si es auxiliar de compras
            Dim idDepartamentoUsuario As Integer
            Dim queryEsAuxiliar As String = $"SELECT id_departamento FROM Usuarios WHERE id_usuario={usuarioID}"
            Using command As New SqlCommand(queryEsAuxiliar, conexion)
                Dim resultado = command.ExecuteScalar()
                ' A user without a row makes ExecuteScalar return Nothing rather than DBNull.
                ' CInt(Nothing) gives 0, so such a user falls into the empty-query case.
                If Not IsDBNull(resultado) Then
                    idDepartamentoUsuario = CInt(resultado)
                End If
            End Using
            Dim sqlDepartamentos As String = ""
            If idDepartamentoUsuario = 8 Or idDepartamentoUsuario = 33 Then
                sqlDepartamentos = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio"
            End If

            Dim adaptador As New SqlDataAdapter(sqlDepartamentos, conexion)
            adaptador.SelectCommand.Parameters.AddWithValue("@idUnidadNegocio", unidadID)
            Dim tabla As New DataTable("Departmento")
            adaptador.Fill(tabla)
            ' This is a DataColumn expression column. For example, segment "A" and department
            ' "Ventas" display as "A - Ventas", while ValueMember stays the numeric
            ' id_departamento.
            tabla.Columns.Add("DisplayColumn", GetType(String), "segmento_Negocio + ' - ' + nombre_departamento")
            With cbSegmentoNegocio
                .DataSource = tabla
                .ValueMember = "id_departamento"
                .DisplayMember = "DisplayColumn"
            End With
            ' Business unit 1 preselects department id 14. Other units preselect
            ' `_IdDepartamentoSeleccion`.
            If unidadNegocioUsuario = 1 Then
                cbSegmentoNegocio.SelectedValue = 14
            Else
                cbSegmentoNegocio.SelectedValue = _IdDepartamentoSeleccion
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Lists only enabled products of category 28 whose business line (TipoGiroNegocio) belongs to
    ''' the user's business unit. The label is code / name / model. For example, code "A1", name
    ''' "Caja" and model "M2" gives "A1 / Caja / M2 / ", and a NULL model gives "A1 / Caja / ". A
    ''' NULL code or name makes the whole label NULL under SQL Server's default string
    ''' concatenation.
    ''' </summary>
    Private Sub cargar_cbProductos()
        cmbDescripcionProducto.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        cmbDescripcionProducto.AutoCompleteSource = AutoCompleteSource.CustomSource
        Dim sqlselect As String = String.Format("SELECT id_producto, 
        (CCODIGOPRODUCTO + ' / ' + prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '')) As prod_nombre 
        FROM productos P
        LEFT JOIN [TipoGiroNegocio] TN ON TN.idTipoGiroNegocio = P.idTipoGiroNegocio
        LEFT JOIN [UnidadNegocio] UN ON UN.idTipoGiroNegocio = TN.idTipoGiroNegocio
        WHERE P.IsDisabled = 0 AND UN.id_unidadNegocio = {0} AND P.id_categoriaProducto = 28 ORDER BY PROD_NOMBRE ASC", unidadNegocioUsuario)

        Dim sqlSelectProd As New SqlDataAdapter(sqlselect, conexion)
        Dim tableProductos As New DataTable("productos")

        sqlSelectProd.Fill(tableProductos)

        With cmbDescripcionProducto
            .DataSource = tableProductos
            .ValueMember = "id_producto"
            .DisplayMember = "prod_nombre"
        End With

        ' Agregamos los nombres de productos al origen autocompletar
        Dim autoCompleteCollection As New AutoCompleteStringCollection()
        ' The suggestion list is built from the same labels as the combo items. A suggestion only
        ' fills the text; SelectedValue still comes from the bound DataSource row.
        For Each row As DataRow In tableProductos.Rows
            autoCompleteCollection.Add(row("prod_nombre").ToString())
        Next

        cmbDescripcionProducto.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        cmbDescripcionProducto.AutoCompleteSource = AutoCompleteSource.CustomSource
        cmbDescripcionProducto.AutoCompleteCustomSource = autoCompleteCollection
    End Sub

    ''' <summary>
    ''' Binds priorities by id_prioridad. GetDatosCompra selects the stored one, and SaveRequi
    ''' parses SelectedValue into an integer.
    ''' </summary>
    Private Sub cargar_tipoPrioridad()
        Dim sqlselect As String = "SELECT * FROM prioridad"
        Dim sqlDataAdapter As New SqlDataAdapter(sqlselect, conexion)
        Dim datable As New DataTable("Prioridad")
        sqlDataAdapter.Fill(datable)
        With cbPrioridad
            .DataSource = datable
            .ValueMember = "id_prioridad"
            .DisplayMember = "tipo_Prioridad"
        End With
    End Sub
    ''' <summary>
    ''' Reloads the item grid for the requisition. In edit mode it uses the field; otherwise it
    ''' parses lblFolio, and a non-numeric label makes CInt throw into the Catch. The hidden columns
    ''' stay in the table because other handlers read them. EditarPartida and the delete methods
    ''' read id_detalle by name. dgv_Detalle_CellClick reads cells 0 and 4 by position, so
    ''' reordering this SELECT changes what that handler gets.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Try
            Dim idreq As Integer = 0
            If _isEditMode Then
                idreq = _IdRequisicionInserted
            Else
                idreq = CInt(lblFolio.Text)
            End If

            ' LEFT JOINs keep an item in the grid even when its product, unit or department row is
            ' missing; those columns then show empty.
            Dim sqlselect As String = String.Format("SELECT  RD.id_detalle, RD.cantidad, P.prod_nombre, P.prod_descripcion, RD.motivo, P.prod_foto, D.nombre_departamento,P.id_unidad, U.unidad_tipo
                FROM requisicion_detalle RD
                LEFT JOIN Productos P ON P.id_producto = RD.producto
                LEFT JOIN Unidades U ON U.id_unidad = P.id_unidad
                LEFT JOIN Departamento D ON D.id_departamento = RD.id_segmentoNegocio
                WHERE id_requi = {0}", idreq)
            Dim sqlDataAdapter As New SqlDataAdapter(sqlselect, conexion)
            Dim dat As New DataTable("partidas")
            sqlDataAdapter.Fill(dat)
            dgv_Detalle.DataSource = dat
            dgv_Detalle.Columns("prod_foto").Visible = False
            dgv_Detalle.Columns("id_detalle").Visible = False
            dgv_Detalle.Columns("id_unidad").Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the department query of cargar_cbSegmentoNegocio whenever the business unit changes.
    ''' It differs in two ways: it has no Try block, and it always selects
    ''' `_IdDepartamentoSeleccion`, with no special case for business unit 1.
    ''' </summary>
    Private Sub cbUnidadNegocio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbUnidadNegocio.SelectedIndexChanged
        Dim unidadID = cbUnidadNegocio.SelectedItem("id_unidadNegocio")

        ' Consultar si es auxiliar de compras
        Dim idDepartamentoUsuario As Integer
        Dim queryEsAuxiliar As String = $"SELECT id_departamento FROM Usuarios WHERE id_usuario={usuarioID}"
        Using command As New SqlCommand(queryEsAuxiliar, conexion)
            Dim resultado = command.ExecuteScalar()
            If Not IsDBNull(resultado) Then
                idDepartamentoUsuario = CInt(resultado)
            End If
        End Using
        Dim sqlDepartamentos As String = ""
        If idDepartamentoUsuario = 8 Or idDepartamentoUsuario = 33 Then
            sqlDepartamentos = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio"
        End If

        Dim adaptador As New SqlDataAdapter(sqlDepartamentos, conexion)
        adaptador.SelectCommand.Parameters.AddWithValue("@idUnidadNegocio", unidadID)
        Dim tabla As New DataTable("Departmento")
        adaptador.Fill(tabla)
        tabla.Columns.Add("DisplayColumn", GetType(String), "segmento_Negocio + ' - ' + nombre_departamento")
        With cbSegmentoNegocio
            .DataSource = tabla
            .ValueMember = "id_departamento"
            .DisplayMember = "DisplayColumn"
        End With

        cbSegmentoNegocio.SelectedValue = _IdDepartamentoSeleccion
    End Sub
    ''' <summary>
    ''' After frmBuscarProducto returns OK, the product combo is rebound with every enabled product.
    ''' This drops the category and business-unit filter, uses a name / model / description label,
    ''' and switches suggestions to the list items. The product to select comes from the shared
    ''' `idProducto` value. It is looked up again so only an existing id is selected; if no row is
    ''' found, the combo stays at index -1.
    ''' </summary>
    Private Sub btnMoreProducts_Click(sender As Object, e As EventArgs) Handles btnMoreProducts.Click
        Dim modal As New frmBuscarProducto
        modal._isAlmacenMaterialEmpaque = True

        If modal.ShowDialog = DialogResult.OK Then
            Dim sqlselect As String = "SELECT id_producto, (prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '') + prod_descripcion) As prod_nombre FROM productos WHERE IsDisabled = 0 ORDER BY PROD_NOMBRE ASC"
            Dim sqlDataAdap As New SqlDataAdapter(sqlselect, conexion)
            Dim datTable As New DataTable("productos")
            sqlDataAdap.Fill(datTable)
            With cmbDescripcionProducto
                .DataSource = datTable
                .ValueMember = "id_producto"
                .DisplayMember = "prod_nombre"
                .DropDownStyle = ComboBoxStyle.DropDown
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With
            ' Seleccionamos el producto que llega de buscar mas
            cmbDescripcionProducto.SelectedIndex = -1
            Dim consultimas As New SqlClient.SqlCommand("select ID_PRODUCTO from PRODUCTOS where id_PRODUCTO= @idProducto", conexion)
            consultimas.Parameters.AddWithValue("@idProducto", idProducto)
            Dim reader As SqlClient.SqlDataReader = consultimas.ExecuteReader
            If reader.Read Then
                cmbDescripcionProducto.SelectedValue = reader(0)
            End If
            reader.Close()

        End If
    End Sub

    ''' <summary>
    ''' Validates the fields, then blocks a second segment. For example, if the first item went in
    ''' with segment 5 and the combo now shows 7, the item is refused. Otherwise the item is
    ''' inserted, the grid is reloaded and the fields are cleared. Focus returns to the quantity box
    ''' in every case, including a failed validation.
    ''' </summary>
    Private Sub btnInsertarPartida_Click(sender As Object, e As EventArgs) Handles btnInsertarPartida.Click
        If ValidateRow() Then
            ' Si ya hay partidas en la lista y se agrega una partida que pertence a otro segmento de negocio, mostramos alerta
            If dgv_Detalle.Rows.Count > 0 And idSegmentoNegocioSelected <> cbSegmentoNegocio.SelectedValue Then
                MsgBox("No está permitido crear un requisición que incluya multiples segmentos de negocio.")
                Exit Sub
            End If
            insertar_detalle()
            cargar_dgvDetalle()
            Limpiar_Campos()
        End If
        txtCantidad.Focus()
    End Sub
    ''' <summary>
    ''' Resets the item fields for the next entry. Setting the product index to 0 fires
    ''' cmbDescripcionProducto_SelectedIndexChanged when the index changes, and that handler fills
    ''' the price. The price is cleared only after that line, so it ends empty. On an empty combo,
    ''' SelectedIndex = 0 throws ArgumentOutOfRangeException. The shared `idRequi` is also reset to
    ''' 0.
    ''' </summary>
    Private Sub Limpiar_Campos()
        txtCantidad.Text = ""
        txtCantidad.Text = ""
        cboUnidadMedida.SelectedIndex = 0
        cmbDescripcionProducto.SelectedIndex = 0
        txtPrecioUnitario.Text = ""
        txtMotivo.Text = ""
        idRequi = 0
    End Sub
    ''' <summary>
    ''' The order is required. Both deletes read id_detalle from the grid's current row, so the grid
    ''' must not be reloaded until they are done. Percentages are recalculated after the item is
    ''' gone. In edit mode SeedData rebinds every lookup and reloads the stored header, not just the
    ''' grid.
    ''' </summary>
    Private Sub deletePartida_Click(sender As Object, e As EventArgs) Handles deletePartida.Click
        eliminar_detalle()
        eliminar_fechas()
        restorePorcentajes()
        If _isEditMode Then
            SeedData()
        Else
            cargar_dgvDetalle()
        End If
    End Sub

    'Cada vez que se añade un productoa la lista, toca recalcular los porcentajes de cada partida
    Private Sub restorePorcentajes()
        ' Called after an item is deleted and after saving. If no ListaCompra row exists for the
        ' requisition, 0 is passed as the list id to RecalculatePercentage.
        Dim idListCompra As Integer
        Using cmd As New SqlCommand(String.Format("SELECT  id_ListaCompra FROM ListaCompra  WHERE id_requisicion = {0}", _IdRequisicionInserted), conexion)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    idListCompra = Convert.ToInt32(reader("id_ListaCompra"))
                End If
            End Using
        End Using
        Dim reqManager As New RequisicionesManager()
        reqManager.RecalculatePercentage(_IdRequisicionInserted, idListCompra)
    End Sub

    ''' <summary>
    ''' Deletes the requisicion_detalle row of the current grid row. Errors, including a missing
    ''' current row, are swallowed, so deletePartida_Click goes on to the next steps anyway.
    ''' </summary>
    Private Sub eliminar_detalle()
        Try
            Dim ID_detalles As Object
            ID_detalles = dgv_Detalle.CurrentRow.Cells("id_detalle").Value
            Dim eliminarcmd As SqlClient.SqlCommand
            eliminarcmd = New SqlClient.SqlCommand("DELETE from requisicion_detalle where id_detalle = @idDetalle", conexion)
            eliminarcmd.Parameters.AddWithValue("@idDetalle", ID_detalles)
            ' ExecuteReader runs the DELETE, and the reader is closed at once to free the shared
            ' connection for the next command.
            Dim sqlReader As SqlClient.SqlDataReader = eliminarcmd.ExecuteReader
            sqlReader.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes the fechas_requisicion rows of the same current row. The grid has not been reloaded
    ''' yet, so CurrentRow still points at the item just deleted. Errors are swallowed.
    ''' </summary>
    Private Sub eliminar_fechas()
        Try
            Dim ID_detalles As Object
            ID_detalles = dgv_Detalle.CurrentRow.Cells("id_detalle").Value
            Dim eliminarcmd As SqlClient.SqlCommand
            eliminarcmd = New SqlClient.SqlCommand("DELETE from fechas_requisicion where id_detalle = @idDetalle", conexion)
            eliminarcmd.Parameters.AddWithValue("@idDetalle", ID_detalles)
            Dim sqlReader3 As SqlClient.SqlDataReader = eliminarcmd.ExecuteReader
            sqlReader3.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The segment is recorded before the insert, and only while the grid is empty, so the first
    ''' item fixes the segment for later comparisons. The computed amounts come first, so a
    ''' non-numeric quantity, price or exchange rate throws before anything is written to the
    ''' database.
    ''' </summary>
    Private Sub insertar_detalle()
        If dgv_Detalle.Rows.Count = 0 Then
            idSegmentoNegocioSelected = cbSegmentoNegocio.SelectedValue
        End If
        Try
            ' Obtener los valores de los controles del formulario
            Dim cantidad As Double = Convert.ToDouble(txtCantidad.Text)
            Dim precioUnitario As Double = Convert.ToDouble(txtPrecioUnitario.Text)
            ' The amount is quantity times unit price. For example, 3 × 12.5 = 37.5; with an
            ' exchange rate of 18 the peso amount is 675.
            Dim importe As Double = cantidad * precioUnitario
            Dim importeMXN As Double = importe * txtTipoCambio.Text

            ' Actualizar la unidad de medida en la tabla de productos
            Using updateCommand As New SqlCommand("UPDATE [Productos] SET id_unidad = @idUnidad WHERE id_producto = @idProducto", conexion)
                updateCommand.Parameters.AddWithValue("@idUnidad", cboUnidadMedida.SelectedValue)
                updateCommand.Parameters.AddWithValue("@idProducto", cmbDescripcionProducto.SelectedValue)
                updateCommand.ExecuteNonQuery()
            End Using

            ' Crear el comando SQL para insertar los datos en la tabla
            Dim idDetalleInserted As Integer
            Using cmd As New SqlCommand("INSERT INTO REQUISICION_DETALLE (cantidad,
            precio_unitario, importe, producto, motivo, id_requi, terminado_detalle, recibido, id_listaCompra, cantidad_recibida, precio_unitario_almacen, porcentaje, id_segmentoNegocio, status_partida, CantidadOriginal, FechaEntrega)
            VALUES (@cantidad, @precio_unitario, @importe, @producto, @motivo, @id_requi, @terminado_detalle, @recibido, @id_listaCompra, @cantidad_recibida, @precio_unitario_almacen, @porcentaje, @id_segmentoNegocio, @status_partida, @CantidadOriginal, @FechaEntrega); SELECT SCOPE_IDENTITY();", conexion)

                ' The quantity, price and folio go in as text, and SQL Server converts them to the
                ' column types. The item starts with list id 0, percentage 0, nothing received and
                ' status_partida 1. The cost each starts from the entered unit price.
                cmd.Parameters.AddWithValue("@cantidad", txtCantidad.Text)
                cmd.Parameters.AddWithValue("@CantidadOriginal", txtCantidad.Text)
                cmd.Parameters.AddWithValue("@precio_unitario", txtPrecioUnitario.Text)
                cmd.Parameters.AddWithValue("@importe", importe.ToString())
                cmd.Parameters.AddWithValue("@importemx", importeMXN.ToString())
                cmd.Parameters.AddWithValue("@producto", cmbDescripcionProducto.SelectedValue)
                cmd.Parameters.AddWithValue("@motivo", txtMotivo.Text)
                cmd.Parameters.AddWithValue("@id_requi", lblFolio.Text)
                cmd.Parameters.AddWithValue("@terminado_detalle", 0)
                cmd.Parameters.AddWithValue("@FechaEntrega", dtpEntregaEstimada.Value.ToShortDateString)
                cmd.Parameters.AddWithValue("@recibido", 0)
                cmd.Parameters.AddWithValue("@id_listaCompra", 0)
                cmd.Parameters.AddWithValue("@cantidad_recibida", 0)
                cmd.Parameters.AddWithValue("@precio_unitario_almacen", precioUnitario)
                cmd.Parameters.AddWithValue("@porcentaje", 0)
                cmd.Parameters.AddWithValue("@id_segmentoNegocio", cbSegmentoNegocio.SelectedValue)
                cmd.Parameters.AddWithValue("@status_partida", 1)

                ' Obtener el ID de detalle insertado (output)
                idDetalleInserted = CInt(cmd.ExecuteScalar())
            End Using

            ' **************************************************************************************
            ' Ahora guardamos los archivos en la base de datos y en el FTP
            ' **************************************************************************************
            Dim insertImageQuery As String = "INSERT INTO Archivos_RequisicionDetalle (id_detalle, nombre_archivo, ruta_archivo) VALUES (@IdDetalle, @NombreArchivo, @RutaArchivo)"
            ' All file rows are written to the database before any upload starts. A failed upload
            ' removes its row, shows a message and the loop moves on.
            Dim uploadPath As String = ""
            ' The stored route is a fixed folder plus the generated file name. For example,
            ' "Caja1_4821.jpg" is stored as "/Requisiciones/FOTOS PRODUCTOS/Caja1_4821.jpg".
            For Each partidaFile In selectedFiles
                uploadPath = "/Requisiciones/FOTOS PRODUCTOS/" & String.Format("{0}", partidaFile.FileName)
                Using cmd As New SqlCommand(insertImageQuery, conexion)
                    cmd.Parameters.AddWithValue("@IdDetalle", idDetalleInserted)
                    cmd.Parameters.AddWithValue("@NombreArchivo", partidaFile.FileName)
                    cmd.Parameters.AddWithValue("@RutaArchivo", uploadPath)
                    cmd.ExecuteNonQuery()
                End Using
            Next

            ' The upload target is the FTPHost setting followed by the same route. Because this
            ' loop builds the route exactly as the first loop did, the cleanup DELETE matches the
            ' row written for that file. The upload reads from the original local path, not from
            ' the bytes held in FileData.
            For Each partidaFile In selectedFiles
                uploadPath = "/Requisiciones/FOTOS PRODUCTOS/" & partidaFile.FileName
                Try
                    Dim ftpHelper As New FTP_Helper()
                    ftpHelper.SaveFile(partidaFile.FilePath, System.Configuration.ConfigurationManager.AppSettings("FTPHost") & uploadPath)
                Catch ex As Exception
                    Using cmd As New SqlCommand("DELETE FROM Archivos_RequisicionDetalle WHERE id_detalle = @IdDetalle AND ruta_archivo = @RutaArchivo", conexion)
                        cmd.Parameters.AddWithValue("@IdDetalle", idDetalleInserted)
                        cmd.Parameters.AddWithValue("@RutaArchivo", uploadPath)
                        cmd.ExecuteNonQuery()
                    End Using
                    MessageBox.Show("Ocurrió un error al guardar el archivo, favor de intentarlo mas tarde.")
                End Try
            Next

            ' The list is cleared on both paths, so a failed item does not carry its files into
            ' the next one. The grid is unbound so it stops showing the emptied list.
            selectedFiles.Clear()
            dgvFilesPartida.DataSource = Nothing
        Catch ex As Exception
            selectedFiles.Clear()
            dgvFilesPartida.DataSource = Nothing
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each failing check overwrites errorMessage while isValid gathers every failure, so only the
    ''' last failing check's message is shown. For example, an empty quantity plus no product
    ''' selected shows only the product message. TextValidationHelper.SimpleValidation is treated as
    ''' invalid when it returns True. A quantity of "12345678" fails the 7-character limit.
    ''' </summary>
    Private Function ValidateRow() As Boolean
        Dim cantidad As String = txtCantidad.Text
        Dim motivo As String = txtMotivo.Text
        Dim errorMessage As String = ""
        Dim isValid As Boolean = True
        If String.IsNullOrEmpty(cantidad) Or cantidad.Length > 7 Or
            TextValidationHelper.SimpleValidation(cantidad) Then
            errorMessage = "El campo cantidad es invalido, no puede ser vacio, revisar que sea un número, no sea mayor a 7 digitos y tampoco contenga caracteres especiales!"
            isValid = False
        End If
        If String.IsNullOrEmpty(motivo) Or motivo.Length > 255 Or
            TextValidationHelper.SimpleValidation(motivo) Then
            errorMessage = "El campo motivo es invalido, no puede ser vacio, no puede exceder los 255 caracteres y tampoco contener caracteres especiales!"
            isValid = False
        End If
        If cbSegmentoNegocio.SelectedValue Is Nothing Then
            errorMessage = "Debes seleccionar un segmento"
            isValid = False
        End If
        If cboUnidadMedida.SelectedValue Is Nothing Then
            errorMessage = "Debes seleccionar una unidad"
            isValid = False
        End If
        ' This check also rejects text that SimpleValidation flags, even though its message
        ' mentions only emptiness.
        If String.IsNullOrEmpty(txtPrecioUnitario.Text) Or
            TextValidationHelper.SimpleValidation(txtPrecioUnitario.Text) Then
            errorMessage = "El campo Precio Unitario no puede estar vacío"
            isValid = False
        End If

        ' A product counts as new whenever prod_nuevo is not NULL, whatever its value, so a 0 also
        ' blocks the item.
        If cmbDescripcionProducto.SelectedIndex < 0 Then
            errorMessage = "Selecciona un elemento de la lista de productos"
            isValid = False
        Else
            ' Validamos que el producto a insertar ya tenga id y no sea producto nuevo
            Dim productoID = cmbDescripcionProducto.SelectedValue
            Dim productoEsNuevo As Boolean = False
            Dim queryProducto As String = " SELECT prod_nuevo FROM Productos WHERE id_producto = @idProducto"
            Using command As New SqlCommand(queryProducto, conexion)
                command.Parameters.AddWithValue("@idProducto", cmbDescripcionProducto.SelectedValue)
                Dim reader = command.ExecuteReader()
                reader.Read()
                productoEsNuevo = Not IsDBNull(reader("prod_nuevo"))
                reader.Close()
            End Using

            If productoEsNuevo Then
                errorMessage = "No puedes insertar un articulo nuevo, ya que aún no a sido validado por compras"
                isValid = False
            End If
        End If

        ' An empty exchange rate is accepted only for the currency named exactly "PESO MEXICANO -
        ' MXN". cbTipoMoneda_SelectedIndexChanged sets that currency's rate to 1 anyway.
        If cbTipoMoneda.SelectedItem IsNot Nothing Then
            Dim moneda As String = cbTipoMoneda.SelectedItem("nombre_moneda").ToString()
            If String.IsNullOrEmpty(txtTipoCambio.Text) And Not moneda.Equals("PESO MEXICANO - MXN") Then
                errorMessage = "Tienes que especificar un tipo de cambio para monedas extranjeras."
                isValid = False
            End If
        End If

        If Not String.IsNullOrEmpty(errorMessage) Then
            MessageBox.Show(errorMessage, "Error de validación")
        End If
        Return isValid
    End Function

    ''' <summary>
    ''' Fills the two total labels from the text boxes. Each Double.TryParse reuses `result` and
    ''' writes 0 on failure, so an empty or invalid field counts as 0 rather than keeping the
    ''' previous value. For example, 4 × 2.50 at rate 17.5 shows TOTAL $10.00 and TOTAL MXN $175.00,
    ''' using the current culture's currency format. An empty rate therefore makes the peso total 0.
    ''' </summary>
    Private Sub calculateTotal()
        Dim cantidad As Single = 0
        Dim precioUnitario As Single = 0
        Dim tipoCambio As Single = 1
        Dim unidad As String
        Dim result As Double

        Dim txtCant As String = txtCantidad.Text
        Dim tipoCambiotext As String = txtTipoCambio.Text
        Dim precioUXtext As String = txtPrecioUnitario.Text
        ' Convertimos de String a Single lso valores
        Double.TryParse(txtCant, result)
        cantidad = CType(result, Single)
        Double.TryParse(tipoCambiotext, result)
        tipoCambio = CType(result, Single)
        Double.TryParse(precioUXtext, result)
        precioUnitario = CType(result, Single)
        unidad = cboUnidadMedida.Text

        ' Calculamos el precio
        txtTotalPrice.Text = $"TOTAL: {(cantidad * precioUnitario).ToString("C2")}"
        txtTotalMxn.Text = $"TOTAL MXN: {(cantidad * precioUnitario * tipoCambio).ToString("C2")}"

    End Sub

    ''' <summary>
    ''' Refuses to save with no items. The shared `idRequi` and `Modulo.idProveedor` are reset, and
    ''' `idRequi` is then parsed from the folio label. Exchange rate, supplier and priority are
    ''' parsed, and any failed parse leaves 0. Currency and warehouse are passed as the raw
    ''' SelectedValue. The manager reports through `_result` and `_message`. On success DialogResult
    ''' becomes OK, which closes the modal form.
    ''' </summary>
    Private Sub SaveRequi()
        Try
            If Not dgv_Detalle.RowCount > 0 Then
                MsgBox("Agregar productos")
                Exit Sub
            Else
                idRequi = 0
                Modulo.idProveedor = 0
                Dim moneda As Integer = 0
                Dim tipoCambio As Single = 0
                Dim idProveedor As Integer = 0
                Dim prioridad As Integer = 0
                Dim requiManager As New RequisicionesManager()
                Integer.TryParse(lblFolio.Text, idRequi)
                Single.TryParse(txtTipoCambio.Text, tipoCambio)
                ' SelectedValue is an Object that is converted to text for TryParse. An unselected
                ' combo gives Nothing, which fails the parse and leaves 0.
                Integer.TryParse(cbTipoMoneda.SelectedValue, moneda)
                Integer.TryParse(cbProveedores.SelectedValue, idProveedor)
                Integer.TryParse(cbPrioridad.SelectedValue, prioridad)

                ' Llamamos el query para guardar 
                If _isEditMode = False Then
                    requiManager.SaveRequiMaterialEmpaque(idRequi, usuarioID, cbTipoMoneda.SelectedValue, cboAlmacenes.SelectedValue, tipoCambio, idProveedor, prioridad)
                Else
                    requiManager.SaveRequiMaterialEmpaqueEdit(idRequi, usuarioID, cbTipoMoneda.SelectedValue, cboAlmacenes.SelectedValue, tipoCambio, idProveedor, prioridad)
                End If

                ' Si se guardo correctamente, cerramos la pantalla
                If requiManager._result Then
                    Me.DialogResult = DialogResult.OK
                Else
                    MsgBox(requiManager._message)
                End If

            End If
        Catch ex As Exception
            MessageBox.Show($"{ex.Message}")
        End Try
    End Sub
    ''' <summary>
    ''' These steps run in this order whatever SaveRequi reports: percentages are recalculated, a
    ''' new requisition triggers the notification, and setting DialogResult closes the dialog at the
    ''' end.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Call SaveRequi()
        restorePorcentajes()
        If Not _isEditMode Then NotificacionNuevaRequiMtrEmpaque()
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Saves, sends the internal notification, then opens a draft to the supplier. Any exception is
    ''' swallowed, so the remaining steps are skipped silently.
    ''' </summary>
    Private Sub btnSaveAndSend_Click(sender As Object, e As EventArgs)
        Try
            Call SaveRequi()

            ' Enviar correo para proveedor
            Call NotificacionNuevaRequiMtrEmpaque()
            Call SendEmailProvider()

            Me.DialogResult = DialogResult.OK
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds a supplier message in a mail client started through COM late binding. CreateItem(0)
    ''' makes a mail item. The item rows are the detail rows whose id_listaCompra matches the
    ''' requisition's ListaCompra. A product without a matching unit row is left out by the INNER
    ''' JOIN. The recipient is left empty, and Display shows the draft for the user to address and
    ''' send.
    ''' </summary>
    Private Sub SendEmailProvider()
        Dim cant As Decimal = 0
        Dim idp As Integer
        Dim idRequi As Integer = 0
        Dim umedida As Double = 0
        Dim precioxun As Double = 0
        Dim importe As Double = 0
        'creamos estas variables de cadena para email
        Dim undMedida As String = ""
        Dim nomProd As String = ""
        Dim material As String = ""
        Dim unidadNeg As String = cbUnidadNegocio.Text
        Dim segmentoNeg As String = cbSegmentoNegocio.Text
        Dim descripcion As String = ""
        Dim caracteristicas As String = ""

        'consultamos el id de la lista de compras
        Dim comand As SqlClient.SqlCommand
        Dim Reader As SqlClient.SqlDataReader
        Dim consult2 As SqlClient.SqlCommand
        Dim Reader2 As SqlClient.SqlDataReader
        Dim app As Object
        Dim mailItem As Object
        app = CreateObject("Outlook.Application")
        mailItem = app.CreateItem(0)
        Dim tablaHTML As String = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
                          "<tr style='background-color: #eee;'>" &
                          "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
                          "<th style='border: 1px solid #ccc; padding: 5px;'>UNIDAD DE MEDIDA</th>" &
                          "<th style='border: 1px solid #ccc; padding: 5px;'>MATERIAL SOLICITADO</th>" &
                          "<th style='border: 1px solid #ccc; padding: 5px;'>CARACTERISTICAS</th>" &
                          "</tr>"
        Dim idLC As Integer
        Using cmd As New SqlCommand(String.Format("SELECT  id_ListaCompra FROM ListaCompra  WHERE id_requisicion = {0}", _IdRequisicionInserted), conexion)
            Using readerLC As SqlDataReader = cmd.ExecuteReader()

                If readerLC.Read() Then
                    idLC = Convert.ToInt32(readerLC("id_ListaCompra"))
                End If
            End Using
        End Using
        ' obtenemos las partidas de la lista de compras
        comand = New SqlClient.SqlCommand("select cantidad, producto from requisicion_detalle where id_listaCompra= " & "'" & idLC & "' ", conexion)
        Reader = comand.ExecuteReader
        ' A second reader is opened on the same connection while this one is still open. That
        ' works only when the shared connection allows multiple active result sets.
        While Reader.Read = True
            cant = Reader(0)
            idp = Reader(1)
            '**********************************************************
            'Obtenemos datos del producto
            '**********************************************************
            consult2 = New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_descripcion, prod_modelo from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=" & "'" & idp & "'", conexion)
            Reader2 = consult2.ExecuteReader
            If Reader2.Read = True Then
                'asignamos los valores a las variables
                nomProd = Reader2(0)
                undMedida = Reader2(1)

                ' A NULL description shows as "NA" and a NULL model as empty text, so the last
                ' column reads "model / description", or " / NA" when both are missing.
                If IsDBNull(Reader2(2)) Then
                    descripcion = "NA"
                Else
                    descripcion = Reader2(2)
                End If
                If IsDBNull(Reader2(3)) Then
                    caracteristicas = ""
                Else
                    caracteristicas = Reader2(3)
                End If

                '**********************************************************
                'Agregamos datos a la tabla
                '**********************************************************
                'Concatenamos los datos a la tabla
                tablaHTML &= "<tr style='border: 1px solid #ccc;'>" &
                 "<td style='border: 1px solid #ccc; padding: 5px;'>" & cant & "</td>" &
                 "<td style='border: 1px solid #ccc; padding: 5px;'>" & undMedida & "</td>" &
                 "<td style='border: 1px solid #ccc; padding: 5px;'>" & nomProd & "</td>" &
                 "<td style='border: 1px solid #ccc; padding: 5px;'>" & caracteristicas & " / " & descripcion & "</td>" &
                 "</tr>"
            End If
            Reader2.Close()
        End While
        'cerramos el reader
        Reader.Close()
        'finalizamos la tabla
        tablaHTML &= "</table>"

        ' correo
        With mailItem
            .To = ""
            .Subject = $"ORDEN {unidadNeg} - FOLIO  {_IdRequisicionInserted}"
            .HTMLBody = "<h1>  <font color= " & Chr(34) & "#FDA856" & Chr(34) & ">Estimado proveedor  </font> </h1>" &
                "<h3> <font color= " & Chr(34) & "#1C658C" & Chr(34) & "> </h3>" &
                "<h3> <font color= " & Chr(34) & "#1C658C" & Chr(34) & "> Se ha <font color= " & Chr(34) & "#357C3C" & Chr(34) & "> emitido </font> una orden de compra, con los siguientes datos: </h3>" &
                "<font color= " & Chr(34) & "#666666" & Chr(34) & "> <b>  Folio: </b>" & _IdRequisicionInserted & "</font><br>" &
                "<font color= " & Chr(34) & "#666666" & Chr(34) & "> <b> Departamento: </b>" & segmentoNeg & "</font>" &
                "<h3><b> Lista de material que se solicita: </b></h3>" & tablaHTML
            .Display ' Mostramos pantalla correo
        End With

    End Sub

    ''' <summary>
    ''' Emails the purchasing address held in the EmailShopping setting about a new packaging
    ''' requisition. It opens the shared connection if needed and uses SMTP on port 587 with SSL and
    ''' a 10-second timeout; the password comes from an app setting. The item rows are loaded into
    ''' memory before the per-product queries, so only one reader is open at a time. A failed send
    ''' does not throw: DbManager.InsertEmailFailed stores the recipient, subject, body and error.
    ''' Failures in the queries before the send propagate to the caller.
    ''' </summary>
    Private Sub NotificacionNuevaRequiMtrEmpaque()
        Dim unidadNeg As String = cbUnidadNegocio.Text
        Dim usuario As String = "Usuario Desconocido"
        Dim segmentoNeg As String = cbSegmentoNegocio.Text

        ' Asegurarse que la conexión esté abierta
        If conexion.State <> ConnectionState.Open Then
            conexion.Open()
        End If

        ' Crear cliente SMTP reutilizable
        Dim smtpClient As New Net.Mail.SmtpClient("mail.empresa.example") With {
        .Port = 587,
        .Credentials = New Net.NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example")),
        .EnableSsl = True,
        .Timeout = 10000
    }

        ' Obtener datos del usuario
        Using cmdUser As New SqlCommand("
        SELECT 
            U2.correo, 
            U2.nombre_completo, 
            nombre_departamento, 
            correo2 = U3.correo, 
            nombre2 = U3.nombre_completo, 
            NombreUsuario = U.nombre_completo 
        FROM Usuarios U 
        INNER JOIN Usuarios U2 ON U2.id_usuario = U.id_autorizante1 
        LEFT JOIN Usuarios U3 ON U3.id_usuario = U.id_autorizante2 
        LEFT JOIN departamento ON U.id_departamento = departamento.id_departamento 
        WHERE U.id_usuario = @usuarioID", conexion)

            ' Only NombreUsuario is used from this row. The INNER JOIN on id_autorizante1 returns
            ' no row for a user without a first authorizer, and the name then stays "Usuario
            ' Desconocido".
            cmdUser.Parameters.Add("@usuarioID", SqlDbType.Int).Value = usuarioID
            Using reader As SqlDataReader = cmdUser.ExecuteReader()
                If reader.Read() Then
                    usuario = reader("NombreUsuario").ToString()
                End If
            End Using
        End Using

        ' Construir contenido HTML del correo principal
        Dim bodyHtml As String =
        "<html><body>" &
        $"Se ha creado una orden de compra para material de empaque con Folio: #{_IdRequisicionInserted}" &
        "<h1><font color=""#FDA856"">Hola</font></h1>" &
        "<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">emitido</font> una orden de compra para material de empaque, con las siguientes partidas</h3>" &
        $"<font color=""#666666""><b>Unidad de Negocio:</b> {unidadNeg}</font><br>" &
        $"<font color=""#666666""><b>Folio:</b> {_IdRequisicionInserted}</font><br>" &
        $"<font color=""#666666""><b>Solicita:</b> {usuario}</font><br>" &
        $"<font color=""#666666""><b>Segmento de Negocio:</b> {segmentoNeg}</font><br><br>" &
        "<h3><b>Lista de productos que han sido solicitados</b></h3>" &
        "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
        "<tr style='background-color: #eee;'>" &
        "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
        "<th style='border: 1px solid #ccc; padding: 5px;'>DESCRIPCIÓN / MATERIAL SOLICITADO</th>" &
        "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" &
        "<th style='border: 1px solid #ccc; padding: 5px;'>DETALLES</th>" &
        "</tr>"

        ' Traer partidas en memoria
        Dim partidas As New List(Of Tuple(Of Integer, Integer, String)) ' (Cantidad, ProductoID, Motivo)
        Using cmd As New SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            cmd.Parameters.Add("@idRequi", SqlDbType.Int).Value = _IdRequisicionInserted
            Using reader As SqlDataReader = cmd.ExecuteReader()
                While reader.Read()
                    ' CInt rounds a fractional quantity to the nearest even integer on a tie, so
                    ' 2.5 appears as 2 and 3.5 as 4 in the mail.
                    partidas.Add(Tuple.Create(CInt(reader("cantidad")), CInt(reader("producto")), reader("motivo").ToString()))
                End While
            End Using
        End Using

        ' Iterar sobre las partidas y obtener detalles
        For Each partida In partidas
            Dim cantidad As Integer = partida.Item1
            Dim productoID As Integer = partida.Item2
            Dim motivo As String = partida.Item3 ' Motivo de la partida
            Using cmdProd As New SqlCommand("
            SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion 
            FROM productos 
            INNER JOIN unidades ON productos.id_unidad = unidades.id_unidad 
            WHERE id_producto = @idProducto", conexion)

                cmdProd.Parameters.Add("@idProducto", SqlDbType.Int).Value = productoID
                Using readerProd As SqlDataReader = cmdProd.ExecuteReader()
                    If readerProd.Read() Then
                        Dim nombreProducto As String = readerProd("prod_nombre").ToString()
                        Dim unidadTipo As String = readerProd("UNIDAD_TIPO").ToString()
                        ' A product without a matching unit row yields no row from this query, so
                        ' its item is left out of the mail table.
                        Dim descripcion As String = If(IsDBNull(readerProd("prod_descripcion")), "NA", readerProd("prod_descripcion").ToString())

                        ' Agregar fila a la tabla HTML
                        bodyHtml &= "<tr>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{cantidad}</td>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{nombreProducto} ({unidadTipo})</td>" &
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{motivo}</td>" & 'Insertar motivo capturado
                                    $"<td style='border: 1px solid #ccc; padding: 5px;'>{descripcion}</td>" &
                                    "</tr>"
                    End If
                End Using
            End Using
        Next

        ' Cerrar la tabla de partidas
        bodyHtml &= "</table></body></html>"

        ' Enviar correo principal
        Using mailMessage As New Net.Mail.MailMessage
            mailMessage.From = New Net.Mail.MailAddress("notificaciones@empresa.example")
            mailMessage.Subject = $"ORDEN DE COMPRA MATERIAL EMPAQUE - {usuario}: #{_IdRequisicionInserted}"
            mailMessage.Body = bodyHtml
            mailMessage.IsBodyHtml = True
            mailMessage.Priority = Net.Mail.MailPriority.Normal
            mailMessage.To.Add(ConfigurationManager.AppSettings("EmailShopping"))
            Try
                ' Enviar el correo principal
                smtpClient.Send(mailMessage)
            Catch ex As Exception
                Dim dbManager As New DbManager()
                dbManager.InsertEmailFailed(ConfigurationManager.AppSettings("EmailShopping"), $"ORDEN DE COMPRA MATERIAL EMPAQUE - {usuario}: #{_IdRequisicionInserted}", bodyHtml, ex.Message)
            End Try
        End Using
    End Sub


    ''' <summary>
    ''' Recomputes the totals when focus leaves the quantity box.
    ''' </summary>
    Private Sub txtQuantity_Leave(sender As Object, e As EventArgs)
        calculateTotal()
    End Sub

    ''' <summary>
    ''' Recomputes the totals when focus leaves this box.
    ''' </summary>
    Private Sub txtMerma_Leave(sender As Object, e As EventArgs)
        calculateTotal()
    End Sub

    ''' <summary>
    ''' Recomputes the totals when the pressed key's value equals the Enter or Tab value it is
    ''' compared with.
    ''' </summary>
    Private Sub txtQuantity_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs)
        If e.KeyValue = System.Windows.Input.Key.Enter Or e.KeyValue = System.Windows.Input.Key.Tab Then
            calculateTotal()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the total labels in step with the price the user typed.
    ''' </summary>
    Private Sub txtPrecioUnitario_Leave(sender As Object, e As EventArgs) Handles txtPrecioUnitario.Leave
        calculateTotal()
    End Sub

    ''' <summary>
    ''' Fills the unit and the last known unit price when the product changes. It exits while
    ''' nothing is selected, for example after btnMoreProducts_Click sets the index to -1. The price
    ''' is the one on the most recently modified detail row for this product in any requisition. A
    ''' product never requested before gives 0, so the price box shows "0".
    ''' </summary>
    Private Sub cmbDescripcionProducto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDescripcionProducto.SelectedIndexChanged
        If cmbDescripcionProducto.SelectedItem Is Nothing Then Exit Sub
        Dim idUnidad As Integer = 0
        Dim impU As Double = 0
        ' Both product bindings in this form return an id_producto column, so this lookup works
        ' after either one.
        Dim prodId = cmbDescripcionProducto.SelectedItem("id_producto")

        ' Mostrar la UNIDAD de producto seleccionado
        Using cmd As New SqlCommand("SELECT id_unidad FROM Productos WHERE id_producto = @idProducto", conexion)
            cmd.Parameters.AddWithValue("@idProducto", prodId)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    idUnidad = reader("id_unidad").ToString()
                End If
            End Using
        End Using

        ' Mostrar la UNIDAD de producto seleccionado
        Using cmd As New SqlCommand("SELECT id_unidad FROM Productos WHERE id_producto = @idProducto", conexion)
            cmd.Parameters.AddWithValue("@idProducto", prodId)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    idUnidad = reader("id_unidad").ToString()
                End If
            End Using
        End Using

        ' Obtenemos el ULTIMO precio unitario del producto en BBDD
        Using cmd As New SqlCommand("SELECT TOP 1 precio_unitario FROM requisicion_detalle WHERE producto = @idProducto ORDER BY fecha_modificacion DESC", conexion)
            cmd.Parameters.AddWithValue("@idProducto", prodId)
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    impU = reader("precio_unitario").ToString()
                End If
            End Using
        End Using

        ' The unit is selected last. If the product's unit is not in cboUnidadMedida, the unit
        ' combo may not change.
        txtPrecioUnitario.Text = impU.ToString
        cboUnidadMedida.SelectedValue = idUnidad
    End Sub

    ' Actualizamos la leyenda Precio Unitario según Moneda
    Private Sub cbTipoMoneda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTipoMoneda.SelectedIndexChanged
        Try
            If cbTipoMoneda.SelectedItem IsNot Nothing Then
                Dim moneda As String = cbTipoMoneda.SelectedItem("nombre_moneda").ToString()
                If moneda.Equals("PESO MEXICANO - MXN") Then
                    txtTipoCambio.Text = "1"
                    txtTipoCambio.Enabled = False
                Else
                    txtTipoCambio.Enabled = True
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick several files and keeps only images. The extension test is case-sensitive
    ''' across the six listed spellings, so ".Jpg" is rejected. Each accepted file is read fully
    ''' into memory when it is picked, and its original path is kept for the upload.
    ''' </summary>
    Private Sub btnArchivosPartida_Click(sender As Object, e As EventArgs) Handles btnArchivosPartida.Click
        Dim ofd As New OpenFileDialog()
        ofd.Multiselect = True
        ofd.Title = "Select Files"
        ofd.Filter = "All Files (*.*)|*.*"
        If ofd.ShowDialog() = DialogResult.OK Then
            For Each filePath As String In ofd.FileNames
                Dim random As New Random()

                ' The suffix is added before the extension. Example: "Caja 1.jpg" becomes
                ' "Caja1_4821.jpg". Random.Next excludes its upper bound, so the suffix runs from
                ' 0 to 99998.
                Dim fileData = New FileData With {
                .FileName = $"{Path.GetFileNameWithoutExtension(filePath).Replace(" ", "").Replace(" - ", "").Replace(" & ", "")}_{random.Next(0, 99999)}{Path.GetExtension(filePath)}",
                .FileType = Path.GetExtension(filePath),
                .FileContent = File.ReadAllBytes(filePath),
                .FilePath = filePath
            }
                If fileData.FileType = ".jpg" Or fileData.FileType = ".png" Or fileData.FileType = ".jpeg" Or fileData.FileType = ".JPG" Or fileData.FileType = ".PNG" Or fileData.FileType = ".JPEG" Then
                    selectedFiles.Add(fileData)
                Else
                    MsgBox($"{fileData.FileName} es un formato de archivo incorrecto. Solo se aceptan (.jpg, .png, .jpeg).")
                End If
            Next
            ' The list does not signal changes to the grid, so the DataSource is reset to make the
            ' new entries show.
            dgvFilesPartida.DataSource = Nothing
            dgvFilesPartida.DataSource = selectedFiles
        End If
    End Sub

    Private Sub dgv_Detalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellClick
        If dgv_Detalle.RowCount > 0 Then
            ' Cells are read by position, which follows the SELECT order in cargar_cbDetalle: cell
            ' 0 is id_detalle. When the fifth cell is empty, the picture box is cleared.
            Dim url As String = CStr(dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(4).Value)
            Dim idPartidaSeleccionada As Integer = CInt(dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(0).Value)
            If Not String.IsNullOrEmpty(url) Then
                PictureBox6.ImageLocation = url
            Else
                PictureBox6.Image = Nothing
            End If
            LoadArchivosPartida(idPartidaSeleccionada)
        End If
    End Sub

    ''' <summary>
    ''' Loads the stored file names and routes of one item. The cell handlers below read its
    ''' ruta_archivo column by name.
    ''' </summary>
    Private Sub LoadArchivosPartida(ByVal idPartidaSeleccionada As Integer)
        Dim query As String = "SELECT [nombre_archivo], [ruta_archivo] FROM Archivos_RequisicionDetalle WHERE id_detalle = @IdPartida"
        Dim archivosPartida As New DataTable()
        Using command As New SqlCommand(query, conexion)
            command.Parameters.AddWithValue("@IdPartida", idPartidaSeleccionada)
            Dim partidasDataAdapter As New SqlDataAdapter(command)
            partidasDataAdapter.Fill(archivosPartida)
        End Using
        dgvMainArchivosPartida.DataSource = Nothing
        dgvMainArchivosPartida.DataSource = archivosPartida
    End Sub

    ''' <summary>
    ''' Ignores header clicks (RowIndex -1). The preview location is the FilePath setting joined
    ''' directly to the stored route, with no separator added. The route already starts with
    ''' "/Requisiciones/…".
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellClick
        If e.RowIndex >= 0 Then
            Dim archivoPartidaName = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            Dim pathToFiles As String = System.Configuration.ConfigurationManager.AppSettings("FilePath")
            pbPartidaImagen.ImageLocation = pathToFiles & archivoPartidaName
            pbPartidaImagen.SizeMode = PictureBoxSizeMode.StretchImage
        End If
    End Sub

    ''' <summary>
    ''' Opens the file with the system's default handler through Process.Start, using the same
    ''' joined path as the preview.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellDoubleClick
        If e.RowIndex >= 0 Then
            Dim archivoPartidaName = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            Dim pathToFiles As String = System.Configuration.ConfigurationManager.AppSettings("FilePath")
            If Not String.IsNullOrEmpty(archivoPartidaName) Then
                Process.Start(pathToFiles & archivoPartidaName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the dialog with OK without saving. A header row inserted by abrir_requisicion stays
    ''' in the database.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Built in the Load handler. Its one item runs EditarPartida.
    ''' </summary>
    Private contextMenu As ContextMenuStrip
    ''' <summary>
    ''' On a right-click over a data row, that row becomes the only selected row and the menu opens
    ''' at the pointer. Clicks on headers or empty space give RowIndex -1 and show nothing.
    ''' </summary>
    Private Sub dgv_Detalle_MouseDown(sender As Object, e As MouseEventArgs) Handles dgv_Detalle.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim hitTestInfo = dgv_Detalle.HitTest(e.X, e.Y)

            If hitTestInfo.RowIndex >= 0 Then
                dgv_Detalle.ClearSelection()
                dgv_Detalle.Rows(hitTestInfo.RowIndex).Selected = True
                contextMenu.Show(dgv_Detalle, e.Location)
            End If
        End If
    End Sub
End Class
