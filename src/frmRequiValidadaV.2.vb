' Shows one validated requisition, identified by the shared idRequi, in read-only form. On load it
' fills the purchase-list grid with the requisition's lists that have status_lista 5, and fills
' the header panel with dates and with the names of the requester, validator and authorizer.
' Clicking a list row stores its id in the shared IId_ListaCompra, loads that list's detail lines
' and principal files into the two lower grids, and sets the circular gauge from the list's stored
' percentage. Clicking the button column passes the list id to ReportesHelper. Every query runs on
' the shared connection conexion, and each reader is closed once its values have been copied into
' labels or grid rows.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Configuration

Public Class frmRequiValidadaV
    Dim m_meta As Decimal = 0
    ''' <summary>
    ''' Right-aligned, vertically centred text format used to draw the percentage label inside each
    ''' pct cell; it is created in formato_DgvDetalle, so that method must run before any detail row
    ''' is painted.
    ''' </summary>
    Private m_sf As StringFormat
    ''' <summary>
    ''' Button column appended last in formato_DgvListaCompra, after nine text columns, so it always
    ''' sits at column index 9, the index that dgvListaCompra_CellClick tests.
    ''' </summary>
    Dim GB1 As New DataGridViewButtonColumn
    ''' <summary>
    ''' Rebuilds the detail grid from scratch; Columns.Clear also drops any existing rows, so the
    ''' click handler calls this to empty the grid before loading another list.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("0", "ID DETALLE REQ")
        dgv_Detalle.Columns.Add("1", "CANT. REC/SOLIC")
        dgv_Detalle.Columns.Add("2", "PRODUCTO")
        dgv_Detalle.Columns.Add("3", "UNIDAD")
        dgv_Detalle.Columns.Add("4", "FOTOPRODUCTO")
        dgv_Detalle.Columns.Add("5", "PRECIO UNITARIO")
        dgv_Detalle.Columns.Add("recibido", "Recibido")
        ' Typed as Decimal so the painting handler can read the hidden received and requested
        ' amounts as numbers, not text.
        dgv_Detalle.Columns("recibido").ValueType = GetType(Decimal)
        dgv_Detalle.Columns.Add("solicitado", "solicitado")
        dgv_Detalle.Columns("solicitado").ValueType = GetType(Decimal)
        dgv_Detalle.Columns.Add("8", "FECHA ENTREGA")
        ' Holds no value of its own; dgv_Detalle_CellPainting draws a bar and a label in this
        ' column from the hidden recibido and solicitado cells.
        dgv_Detalle.Columns.Add("pct", "Porcentaje")
        dgv_Detalle.Columns("pct").ReadOnly = True
        dgv_Detalle.Columns(0).Visible = False
        dgv_Detalle.Columns(4).Visible = False
        dgv_Detalle.Columns("recibido").Visible = False
        dgv_Detalle.Columns("solicitado").Visible = False
        dgv_Detalle.Columns("3").Width = 90

        m_sf = New StringFormat()
        m_sf.Alignment = StringAlignment.Far
        m_sf.LineAlignment = StringAlignment.Center
    End Sub
    ''' <summary>
    ''' Column "3" holds the full file path used by the double-click handler, so it stays hidden but
    ''' must keep index 3.
    ''' </summary>
    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("0", "ID")
        dgv_Archivos.Columns.Add("1", "TIPO DE ARCHIVO")
        dgv_Archivos.Columns.Add("2", "NOMBRE")
        dgv_Archivos.Columns.Add("3", "RUTA")
        dgv_Archivos.Columns("3").Visible = False
    End Sub
    Private Sub cargar_dgvDetalle()


    End Sub

    ''' <summary>
    ''' Fills the header panel in four queries run in turn, each reader closed before the next
    ''' command: dates, then the requester's department and name, then the validator's name, then
    ''' the authorizer's name. Each date label changes only when its column is not DBNull, so it
    ''' otherwise keeps whatever text it already had.
    ''' </summary>
    Private Sub cargar_panelDatos()
        Dim idproveedor As Integer = 0
        Dim cmdDatafecha As New SqlCommand("select fecha_emision, fecha_revision, fecha_autorizacion," +
                                          " fecha_validacion, fecha_concretada, id_usuario FROM REQUISICION " +
                                          "INNER JOIN fechas_requisicion on requisicion.id_requi= fechas_requisicion.id_requi " +
                                          " WHERE requisicion.id_requi=@idRequi ", conexion)
        cmdDatafecha.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dtreaderfechas As SqlDataReader
        dtreaderfechas = cmdDatafecha.ExecuteReader
        While dtreaderfechas.Read

            lblFolio.Text = idRequi

            If Not TypeOf dtreaderfechas(0) Is DBNull Then
                lblFechaSolic.Text = Format(dtreaderfechas(0), "dd/MM/yyyy HH:mm:ss")
            End If

            If Not TypeOf dtreaderfechas(1) Is DBNull Then
                lblFechaRevi.Text = Format(dtreaderfechas(1), "dd/MM/yyyy HH:mm:ss")
            End If

            If Not TypeOf dtreaderfechas(2) Is DBNull Then
                lblFechaAutoriza.Text = Format(dtreaderfechas(2), "dd/MM/yyyy HH:mm:ss")
            End If

            If Not TypeOf dtreaderfechas(3) Is DBNull Then
                lblFechaCompras.Text = Format(dtreaderfechas(3), "dd/MM/yyyy HH:mm:ss")
            End If

            If Not TypeOf dtreaderfechas(4) Is DBNull Then
                lblFechaConcretada.Text = Format(dtreaderfechas(4), "dd/MM/yyyy HH:mm:ss")
            End If


            ' The requester id read here is needed by the next query, which looks up the
            ' requester's department and full name.
            usuarioRequi = dtreaderfechas(5)

        End While
        dtreaderfechas.Close()

        'buscamos el nombre, departamento  y firma del solicitante
        Dim cmddatosUsuario As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO," +
                                              " nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento" +
                                              " where id_usuario=@idUsuario ", conexion)
        cmddatosUsuario.Parameters.AddWithValue("@idUsuario", usuarioRequi)
        Dim dtreaderUsuario As SqlDataReader
        dtreaderUsuario = cmddatosUsuario.ExecuteReader
        dtreaderUsuario.Read()

        lblDepartamento.Text = dtreaderUsuario(0)
        lblSolicita.Text = dtreaderUsuario(2)

        dtreaderUsuario.Close()


        ' INNER JOIN on id_validacion means no row comes back while the requisition has no
        ' validator, and lblCompras then keeps its previous text.
        Dim cmdUsuarios As New SqlCommand("SELECT nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
        cmdUsuarios.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dtreaderUsuarios As SqlDataReader
        dtreaderUsuarios = cmdUsuarios.ExecuteReader
        While dtreaderUsuarios.Read
            If Not TypeOf dtreaderUsuarios(0) Is DBNull Then
                lblCompras.Text = dtreaderUsuarios(0)
            End If

        End While
        dtreaderUsuarios.Close()


        ' Same pattern for the authorizer via id_autorizante; obtener_FirmaAutorizante later
        ' writes this label again.
        Dim cmdUsuarios2 As New SqlCommand("SELECT nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
        cmdUsuarios2.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dtreaderUsuarios2 As SqlDataReader
        dtreaderUsuarios2 = cmdUsuarios2.ExecuteReader


        While dtreaderUsuarios2.Read
            If Not TypeOf dtreaderUsuarios2(0) Is DBNull Then
                lblAutoriza.Text = dtreaderUsuarios2(0)
            End If
        End While
        dtreaderUsuarios2.Close()
    End Sub
    ''' <summary>
    ''' Alternative header loader that reads the dates from the REQUISICION row itself and also sets
    ''' the shared usuarioRequi and idProveedor. The three date labels are reset to "-" first, so a
    ''' DBNull date shows a dash.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()
        Try
            lblFechaSolic.Text = "-"
            lblFechaRevi.Text = "-"
            lblFechaAutoriza.Text = "-"
            ' The INNER JOIN to the provider table returns a row only when the requisition's
            ' id_proveedor exists there.
            Dim cmd_requicabecera As New SqlCommand("select fecha_solicita, observacion_solicita, id_usuario, " +
                                                    "observacion_autoriza, fecha_revision, monto_aprobado, " +
                                                    "ProviderName, requisicion.id_proveedor, fecha_autorizacion, " +
                                                    "fecha_validacion " +
                                                    "FROM REQUISICION INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] PR ON requisicion.id_proveedor = PR.id_proveedor " +
                                                    "WHERE ID_REQUI=@idRequi ", conexion)
            cmd_requicabecera.Parameters.AddWithValue("@idRequi", idRequi)
            Dim dtrRequi As SqlDataReader
            dtrRequi = cmd_requicabecera.ExecuteReader

            dtrRequi.Read()

            If Not TypeOf dtrRequi(0) Is DBNull Then
                lblFechaSolic.Text = Format(dtrRequi(0), "dd/MM/yyyy HH:mm:ss")
            End If

            If Not TypeOf dtrRequi(4) Is DBNull Then
                lblFechaRevi.Text = Format(dtrRequi(4), "dd/MM/yyyy HH:mm:ss")
            End If

            If Not TypeOf dtrRequi(8) Is DBNull Then
                lblFechaAutoriza.Text = Format(dtrRequi(8), "dd/MM/yyyy HH:mm:ss")
            End If

            If Not TypeOf dtrRequi(9) Is DBNull Then
                lblFechaCompras.Text = Format(dtrRequi(9), "dd/MM/yyyy HH:mm:ss")
            End If

            usuarioRequi = dtrRequi(2)
            idProveedor = dtrRequi(7)

            dtrRequi.Close()

            Dim cmddatosUsuario As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
            cmddatosUsuario.Parameters.AddWithValue("@idUsuario", usuarioRequi)
            Dim dtreaderUsuario As SqlDataReader
            dtreaderUsuario = cmddatosUsuario.ExecuteReader
            dtreaderUsuario.Read()

            lblDepartamento.Text = dtreaderUsuario(0)

            lblSolicita.Text = dtreaderUsuario(2)
            dtreaderUsuario.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Lists the principal files with a non-empty name for the list in IId_ListaCompra, so the
    ''' caller must set that shared id first. For each file it runs two more lookups, for provider
    ''' name and file type, before adding a grid row.
    ''' </summary>
    Private Sub cargar_dgvArchivos()

        Dim idarchivo As Integer = 0
        Dim idTipoArchivo As Integer = 0
        Dim nombrearchivo As String = ""
        Dim idproveedor As Integer = 0
        Dim NombreProveedor As String = ""
        Dim rutafoto As String = ""
        Dim TipoArchivo As String = ""
        Dim importe As Double = "0.0"

        'archivo de la requisicion
        Dim cmdArchivos As New SqlCommand("select id_archivo, id_tipoArchivo, nombre_archivo" +
                                          ", ruta_archivo, id_proveedor, importe from Archivos where " +
                                          "id_ListaCompra= @idListaCompra" +
                                          " and opc_principal= 1 and nombre_archivo != '' ", conexion)
        cmdArchivos.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
        Dim dtreaderArchivos As SqlDataReader
        dtreaderArchivos = cmdArchivos.ExecuteReader
        While dtreaderArchivos.Read
            idarchivo = dtreaderArchivos(0)
            idTipoArchivo = dtreaderArchivos(1)
            nombrearchivo = dtreaderArchivos(2)
            ' The stored path is relative; the FilePath app setting is put in front of it, so the
            ' grid holds a full path that Process.Start can open.
            rutafoto = System.Configuration.ConfigurationManager.AppSettings("FilePath") & dtreaderArchivos(3)
            idproveedor = dtreaderArchivos(4)
            importe = dtreaderArchivos(5)

            Dim cmdProveedor As New SqlCommand("select ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_ID= @idProveedor", conexion)
            cmdProveedor.Parameters.AddWithValue("@idProveedor", idproveedor)
            Dim dtreaderproveedor As SqlDataReader = cmdProveedor.ExecuteReader
            If dtreaderproveedor.Read() Then
                NombreProveedor = dtreaderproveedor(0)

            End If
            dtreaderproveedor.Close()

            cmdProveedor = New SqlCommand("select tipo_archivo from TipoArchivo where id_tipoARchivo=@idTipoArchivo", conexion)
            cmdProveedor.Parameters.AddWithValue("@idTipoArchivo", idTipoArchivo)
            Dim dtreaderTipoArchivo As SqlDataReader = cmdProveedor.ExecuteReader
            If dtreaderTipoArchivo.Read() Then
                TipoArchivo = dtreaderTipoArchivo(0)
            End If
            dtreaderTipoArchivo.Close()

            ' Only id, type name, file name and full path reach the grid; column 3 (the path) is
            ' hidden.
            dgv_Archivos.Rows.Add(idarchivo, TipoArchivo, nombrearchivo, rutafoto)
        End While
        dtreaderArchivos.Close()
    End Sub

    ''' <summary>
    ''' Runs last in Load and overwrites lblAutoriza and lblCompras with the authorizer's and
    ''' validator's full names (column 1 of each query).
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Try
            Dim cmdUsuarios As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            cmdUsuarios.Parameters.AddWithValue("@idRequi", idRequi)
            Dim dtreaderUsuarios As SqlDataReader
            dtreaderUsuarios = cmdUsuarios.ExecuteReader
            If dtreaderUsuarios.Read Then
                lblAutoriza.Text = dtreaderUsuarios(1)
            End If
            dtreaderUsuarios.Close()

            Dim cmdUsuarios2 As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            cmdUsuarios2.Parameters.AddWithValue("@idRequi", idRequi)
            Dim dtreaderUsuarios2 As SqlDataReader
            dtreaderUsuarios2 = cmdUsuarios2.ExecuteReader
            ' The Finally closes the second reader even when Read finds no row and indexing it
            ' throws; the outer Catch then shows the message.
            Try
                dtreaderUsuarios2.Read()

                lblCompras.Text = dtreaderUsuarios2(1)
            Finally
                dtreaderUsuarios2.Close()
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Columns 1 (list id), 6 (requisition id) and 8 (percentage) are hidden but are read back by
    ''' index in the click handler, so their order must not change.
    ''' </summary>
    Private Sub formato_DgvListaCompra()
        dgvListaCompra.Columns.Clear()
        dgvListaCompra.Columns.Add("0", "No.")
        dgvListaCompra.Columns.Add("1", "ID LISTA")
        dgvListaCompra.Columns.Add("2", "PROVEEDOR")
        dgvListaCompra.Columns.Add("3", "MONTO TOTAL")
        dgvListaCompra.Columns.Add("4", "FECHA ENTREGA ESTIMADA")
        dgvListaCompra.Columns.Add("5", "DIAS RESTANTES")
        dgvListaCompra.Columns.Add("6", "ID REQUI")
        dgvListaCompra.Columns.Add("7", "ESTADO")
        dgvListaCompra.Columns.Add("8", "Porcentaje")

        GB1.DataPropertyName = "OrdenCompra"
        GB1.Text = GB1.DataPropertyName
        GB1.HeaderText = "ORDEN DE COMPRA"
        GB1.Text = "Generar"
        GB1.UseColumnTextForButtonValue = True
        dgvListaCompra.Columns.Add(GB1)

        dgvListaCompra.Columns(1).Visible = False
        dgvListaCompra.Columns(6).Visible = False
        dgvListaCompra.Columns(8).Visible = False
        dgvListaCompra.Columns("0").Width = 40
    End Sub

    ''' <summary>
    ''' Adds one grid row per purchase list of the requisition with status_lista 5. For each list, a
    ''' nested query reads the principal quote file (id_tipoArchivo 1) to get the provider name and
    ''' delivery date. When several such files exist, the last one read sets the row's values.
    ''' IId_ListaCompra is left holding the id of the last list read.
    ''' </summary>
    Private Sub cargar_ListaCompra()

        'cargamos la lista de compra
        IId_ListaCompra = 0
        Dim idListaCompra As Integer = 0
        Dim nombre_proveedor As String = "NO ASIGNADO"
        Dim total_cotizacion As Double = 0.0
        Dim SumMontoAprobado As Double = 0
        Dim fecha_entrega_taller As String = "NO ASIGNADO"
        Dim idstatus As Integer = 0
        Dim contadorRow As Integer = 0
        Dim dias_restantes As String = ""
        Dim statusCompleta As String = ""
        Dim porcentaje As Double = 0

        Dim cmdListaCompra As New SqlCommand("select id_ListaCompra, monto_total, estatus, porcentaje FROM ListaCompra where id_requisicion= @idRequi and status_lista=5", conexion)
        cmdListaCompra.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dtreaderLista As SqlDataReader
        dtreaderLista = cmdListaCompra.ExecuteReader
        While dtreaderLista.Read
            IId_ListaCompra = dtreaderLista(0)
            total_cotizacion = dtreaderLista(1)
            'BUSCO SI LA COMPRA ESTA COMPLETA UNA COMPRA PUEDE TENER UN ESTATUS COMPLETA O INCOMPLETA
            If dtreaderLista(2) = 1 Then
                statusCompleta = "COMPLETA"
            End If

            If dtreaderLista(2) = 0 Then
                statusCompleta = "INCOMPLETA"
            End If
            porcentaje = dtreaderLista(3)

            Dim Cmd_Archivos As New SqlCommand("select ProviderName, fecha_entrega from archivos ARCH INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] AS PROV ON ARCH.ID_PROVEEDOR=PROV.Provider_ID " &
                                                              " where ID_LISTACOMPRA= @idListaCompra and opc_principal=1 and id_tipoArchivo=1", conexion)
            Cmd_Archivos.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
            Dim dtreaderArchivos As SqlDataReader = Cmd_Archivos.ExecuteReader
            While dtreaderArchivos.Read
                nombre_proveedor = dtreaderArchivos(0)

                fecha_entrega_taller = dtreaderArchivos(1)
                ' Whole days from today to the delivery date; a date five days ahead gives "5",
                ' and a past date gives a negative number.
                dias_restantes = DateDiff(DateInterval.Day, Today, dtreaderArchivos(1))


            End While
            dtreaderArchivos.Close()

            contadorRow = contadorRow + 1


            ' A complete list is already received, so its countdown is replaced by EN ALMACEN.
            If statusCompleta = "COMPLETA" Then
                dias_restantes = "EN ALMACEN"
            End If

            ' The amount is formatted with a custom pattern that shows up to two decimals; for
            ' example 1234.5 becomes "$1,234.5".
            dgvListaCompra.Rows.Add(contadorRow, IId_ListaCompra, nombre_proveedor, Format(total_cotizacion, "$###,###,###.##"), fecha_entrega_taller, dias_restantes, idRequi, statusCompleta, porcentaje)

            ' The defaults are restored after each row, so a list with no principal quote file
            ' shows NO ASIGNADO rather than the previous list's provider and date.
            nombre_proveedor = "NO ASIGNADO"
            SumMontoAprobado = SumMontoAprobado + total_cotizacion
            total_cotizacion = 0.0
            fecha_entrega_taller = "NO ASIGNADO"
            dias_restantes = ""

        End While
        dtreaderLista.Close()
    End Sub

    Private Sub formato_circuloPorcentaje()
        CirculoBar.Value = 0 : CirculoBar.Text = "0 %"

    End Sub
    ''' <summary>
    ''' Order matters: each grid's columns are built before rows are added to it. formato_DgvDetalle
    ''' also creates m_sf for cell painting, and obtener_FirmaAutorizante runs after
    ''' cargar_panelDatos so its names are the ones left on the labels.
    ''' </summary>
    Private Sub requiValidadaV_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblFolio.Text = idRequi

        formato_circuloPorcentaje()

        formato_DgvListaCompra()
        cargar_ListaCompra()

        formato_DgvDetalle()
        cargar_panelDatos()
        cargar_dgvDetalle()
        formato_DgvArchivos()

        obtener_FirmaAutorizante()
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)



    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        ' Opens frmConsultaProveedor as a modal dialog; nothing is done with its result.
        If frmConsultaProveedor.ShowDialog = DialogResult.OK Then
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Setting DialogResult on a form shown with ShowDialog closes it and returns Cancel to the
        ' caller.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Header clicks (RowIndex -1) are ignored. Any cell click, including the Generar button,
    ''' reloads the detail and file grids for the clicked list. It resets the gauge and rebuilds the
    ''' detail columns first, so nothing from the previous selection remains.
    ''' </summary>
    Private Sub dgvListaCompra_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellClick
        If (e.RowIndex < 0) Then Return

        formato_circuloPorcentaje()
        formato_DgvDetalle()

        Dim cantidadSolicitada As Decimal = 0.0
        Dim idProducto As Integer = 0
        Dim idDetalle As Integer = 0
        Dim precioInsumo As Double = 0
        Dim recibido As Double = 0.0
        Dim total As Double = 0.0

        Dim unidad As String = ""
        Dim producto As String = ""
        Dim foto As String = ""

        ' The list id and percentage come from hidden columns 1 and 8 of the current row, which
        ' were filled by cargar_ListaCompra.
        IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value

        Dim porcentaje As Double = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(8).Value
        Dim fecha_entrega As Nullable(Of Date)

        Dim cmdAutoriza As New SqlCommand("select id_detalle, cantidad, producto, precio_unitario, cantidad_recibida, FechaEntrega from requisicion_detalle where id_listaCompra= @idListaCompra ", conexion)
        cmdAutoriza.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
        Dim dtreaderAutoriza As SqlDataReader
        dtreaderAutoriza = cmdAutoriza.ExecuteReader
        While dtreaderAutoriza.Read
            idDetalle = dtreaderAutoriza(0)
            cantidadSolicitada = dtreaderAutoriza(1)
            idProducto = dtreaderAutoriza(2)

            precioInsumo = dtreaderAutoriza(3)
            recibido = dtreaderAutoriza(4)
            ' Reset on each row so a DBNull delivery date gives an empty cell and does not repeat
            ' the previous line's date.
            fecha_entrega = Nothing

            If Not IsDBNull(dtreaderAutoriza(5)) Then


                fecha_entrega = dtreaderAutoriza(5)

            End If

            Dim cmd04 As New SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
            cmd04.Parameters.AddWithValue("@idProducto", idProducto)
            Dim dtr_prod As SqlDataReader = cmd04.ExecuteReader
            If dtr_prod.Read Then
                producto = dtr_prod(0)
                unidad = dtr_prod(1)
                foto = System.Configuration.ConfigurationManager.AppSettings("FilePath") & dtr_prod(2)


                ' A detail line is added only when its product is found. The visible quantity
                ' reads "received/requested", for example "3/4". The raw numbers also go into the
                ' hidden recibido and solicitado columns for the percentage bar.
                dgv_Detalle.Rows.Add(idDetalle, recibido & "/" & cantidadSolicitada, producto, unidad, foto, Format(precioInsumo, "$###,###,###.##"), recibido, cantidadSolicitada, If(fecha_entrega.HasValue, fecha_entrega.Value.ToString("dd/MM/yyyy HH:mm:ss"), ""))
            End If
            dtr_prod.Close()

        End While
        dtreaderAutoriza.Close()

        formato_DgvArchivos()
        ' The file grid uses IId_ListaCompra, which was set above to the clicked list.
        cargar_dgvArchivos()

        'Damos formato al circulo de porcentaje
        If porcentaje < 30 Then
            ' Below 30 the gauge is orange-red; the value is rounded with CInt, so 29.6 shows as
            ' 30 but keeps this colour because the test uses the unrounded figure.
            CirculoBar.Value = CInt(porcentaje) : CirculoBar.Text = porcentaje & " %" : CirculoBar.ProgressColor = Color.OrangeRed

        End If
        ' From 30 up to but not including 90 the gauge is olive; for example 45 gives value 45 and
        ' text "45 %".
        If porcentaje >= 30 And porcentaje < 90 Then
            CirculoBar.Value = CInt(porcentaje) : CirculoBar.Text = porcentaje & " %" : CirculoBar.ProgressColor = Color.OliveDrab
        End If

        If porcentaje >= 90 Then
            CirculoBar.Value = CInt(porcentaje) : CirculoBar.Text = porcentaje & " %" : CirculoBar.ProgressColor = Color.DarkOliveGreen
        End If
        ' Index 9 is the GB1 button column, so only a click on Generar passes the selected list id
        ' to ReportesHelper, after the grids above have been reloaded.
        If (dgvListaCompra.CurrentCell.ColumnIndex = 9) Then
            Dim F1 As New ReportesHelper
            F1.AgregarOrdenCompra(IId_ListaCompra)
        End If
    End Sub

    Private Sub dgvListaCompra_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellContentClick

    End Sub

    'fin dgvListaCompra
    Private Sub dgv_Detalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellContentClick


    End Sub

    Private Sub dgv_Detalle_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellEndEdit
        ' Repaints the whole grid so the custom pct cells are drawn again after an edit.
        dgv_Detalle.Refresh()
    End Sub


    ''' <summary>
    ''' Draws each pct cell by hand as a gradient bar whose width is the received share of the
    ''' requested amount, capped at the full cell. The bar is red while less has been received than
    ''' requested, otherwise green. A percentage label is drawn over it.
    ''' </summary>
    Private Sub dgv_Detalle_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgv_Detalle.CellPainting
        If (e.RowIndex < 0) Then Return
        If (e.ColumnIndex < 0) Then Return
        If (dgv_Detalle.Rows(e.RowIndex).IsNewRow) Then Return
        Dim row As DataGridViewRow = dgv_Detalle.Rows(e.RowIndex)
        If (row.IsNewRow) Then Return

        If (dgv_Detalle.Columns(e.ColumnIndex).Name = "pct") Then

            ' Marked handled before the zero check, so a line whose requested amount is 0 leaves
            ' the cell unpainted instead of dividing by zero.
            e.Handled = True
            Dim gbrush As LinearGradientBrush
            Dim recibido As Decimal = dgv_Detalle.Rows(e.RowIndex).Cells("recibido").Value
            Dim solicitado As Decimal = dgv_Detalle.Rows(e.RowIndex).Cells("solicitado").Value

            Dim rect As Rectangle = e.CellBounds

            If (solicitado = 0.0) Then Return

            ' Worked example: received 3, requested 4 gives CInt(300)/4 = 75, so the bar covers
            ' 75% of the cell width; received 5 of 4 gives 125, capped here to 100.
            Dim pct As Decimal = CInt(recibido * 100) / solicitado
            If (pct > 100) Then
                pct = 100
            End If
            rect.Width = rect.Width * pct / 100

            If (rect.Width > 0) Then
                gbrush = New LinearGradientBrush(rect, Color.WhiteSmoke, If(recibido < solicitado, Color.Red, Color.Green), 90.0F)
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CellBounds)
                e.Graphics.FillRectangle(gbrush, rect)
            Else
                ' With nothing received the width would be 0, and LinearGradientBrush rejects an
                ' empty rectangle, so a one-pixel sliver is drawn instead.
                rect.Width = 1
                gbrush = New LinearGradientBrush(rect, Color.WhiteSmoke, If(recibido < solicitado, Color.Red, Color.Green), 90.0F)
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CellBounds)
                e.Graphics.FillRectangle(gbrush, rect)
            End If
            gbrush.Dispose()

            ' The label is computed from the raw ratio and is not capped, so 5 received of 4 shows
            ' a full bar labelled "125%".
            e.Graphics.DrawString((CInt(((recibido * 100) / solicitado)).ToString & "%"), Me.Font, Brushes.Black, e.CellBounds, m_sf)
        End If
    End Sub

    Private Sub dgv_Archivos_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick1(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick

    End Sub

    ''' <summary>
    ''' Opens the selected file's full path from hidden column 3 with the program registered for its
    ''' type; an empty grid is skipped.
    ''' </summary>
    Private Sub dgv_Archivos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Archivos.DoubleClick

        If Not dgv_Archivos.RowCount() = 0 Then
            Process.Start(dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(3).Value)
        End If

    End Sub
End Class
