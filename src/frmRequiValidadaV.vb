Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

''' <summary>
''' Screen for one requisition, keyed by the shared idRequi. Load fills the header panel and the
''' purchase-order grid. Clicking an order stores its id in the shared IId_ListaCompra, then reloads
''' the product grid, the document grid and the completion circle from it.
''' </summary>
Public Class frmRequiValidadaV
    Dim m_meta As Decimal = 0

    ''' <summary>
    ''' Rebuilds the product grid's columns, which also drops its old rows. The CellClick handler
    ''' calls it before adding an order's products so rows from an earlier selection don't stay
    ''' behind.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("0", "ID DETALLE REQ")
        dgv_Detalle.Columns.Add("1", "CANT. REC/SOLIC")
        dgv_Detalle.Columns.Add("2", "PRODUCTO")
        dgv_Detalle.Columns.Add("3", "UNIDAD")
        dgv_Detalle.Columns.Add("4", "FOTOPRODUCTO")
        dgv_Detalle.Columns.Add("5", "PRECIO UNITARIO")
        ' "recibido" and "solicitado" hold the raw quantities as Decimal and stay hidden;
        ' dgv_Detalle_CellPainting reads them by name to draw the "pct" column.
        dgv_Detalle.Columns.Add("recibido", "Recibido")
        dgv_Detalle.Columns("recibido").ValueType = GetType(Decimal)
        dgv_Detalle.Columns.Add("solicitado", "solicitado")
        dgv_Detalle.Columns("solicitado").ValueType = GetType(Decimal)
        dgv_Detalle.Columns.Add("8", "FECHA ENTREGA")
        ' No row value is ever written into "pct": rows are added with nine values that fill
        ' columns 0 to 8, and the cell's content is drawn by dgv_Detalle_CellPainting.
        dgv_Detalle.Columns.Add("pct", "Porcentaje")
        dgv_Detalle.Columns("pct").ReadOnly = True
        dgv_Detalle.Columns(0).Visible = False
        dgv_Detalle.Columns(4).Visible = False
        dgv_Detalle.Columns("recibido").Visible = False
        dgv_Detalle.Columns("solicitado").Visible = False
        dgv_Detalle.Columns("3").Width = 90
        ' Right-aligned and vertically centred format used by dgv_Detalle_CellPainting for the
        ' percentage text, so this method has to run before the grid paints its first "pct" cell.
        m_sf = New StringFormat() With {
            .Alignment = StringAlignment.Far,
            .LineAlignment = StringAlignment.Center
        }
    End Sub

    ''' <summary>
    ''' Column "3" keeps the full file path hidden; dgv_Archivos_DoubleClick opens the value in that
    ''' cell.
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
    ''' Fills the header panel through four queries run one after another on the shared conexion.
    ''' Since ExecuteReader is used without opening anything, the connection must already be open. A
    ''' date that is DBNull leaves its label at the designer's "-".
    ''' </summary>
    Private Sub cargar_panelDatos()
        Dim consulta As SqlCommand
        Dim lectura As SqlDataReader
        Dim idCompras As Integer = 0

        consulta = New SqlCommand("select fecha_emision, fecha_revision, fecha_autorizacion, fecha_validacion, fecha_concretada, id_usuario FROM REQUISICION INNER JOIN fechas_requisicion on requisicion.id_requi= fechas_requisicion.id_requi  WHERE requisicion.id_requi=@idRequi ", conexion)
        consulta.Parameters.AddWithValue("@idRequi", idRequi)
        lectura = consulta.ExecuteReader()

        ' If the join returns several rows, the last row's values are the ones left in the labels
        ' and in usuarioRequi.
        While lectura.Read()
            lblFolio.Text = idRequi
            If lectura(0) IsNot System.DBNull.Value Then
                lblFechaSolic.Text = Format(lectura(0), "dd/MM/yyyy HH:mm:ss")
            End If
            If lectura(1) IsNot System.DBNull.Value Then
                lblFechaRevi.Text = Format(lectura(1), "dd/MM/yyyy HH:mm:ss")
            End If
            If lectura(2) IsNot System.DBNull.Value Then
                lblFechaAutoriza.Text = Format(lectura(2), "dd/MM/yyyy HH:mm:ss")
            End If
            If lectura(3) IsNot System.DBNull.Value Then
                lblFechaCompras.Text = Format(lectura(3), "dd/MM/yyyy HH:mm:ss")
            End If
            If lectura(4) IsNot System.DBNull.Value Then
                lblFechaConcretada.Text = Format(lectura(4), "dd/MM/yyyy HH:mm:ss")
            End If
            ' Stores the requester in the shared usuarioRequi, which the department query below
            ' filters by, so this read has to come first.
            usuarioRequi = lectura(5)
        End While
        lectura.Close()

        consulta = New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
        consulta.Parameters.AddWithValue("@idUsuario", usuarioRequi)
        lectura = consulta.ExecuteReader()
        ' Only the first matching user row is read; it supplies the department name (column 0) and
        ' the full name (column 2).
        lectura.Read()
        lblDepartamento.Text = lectura(0)
        lblSolicita.Text = lectura(2)

        lectura.Close()

        ' Validator's name, joined through requisicion.id_validacion; a DBNull name keeps the
        ' label's previous text.
        consulta = New SqlCommand("SELECT nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
        consulta.Parameters.AddWithValue("@idRequi", idRequi)
        lectura = consulta.ExecuteReader()
        While lectura.Read()
            If lectura(0) IsNot System.DBNull.Value Then
                lblCompras.Text = lectura(0)
            End If
        End While

        lectura.Close()

        ' Authorizer's name, joined through requisicion.id_autorizante; obtener_FirmaAutorizante
        ' later writes the same label again during Load.
        consulta = New SqlCommand("SELECT nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
        consulta.Parameters.AddWithValue("@idRequi", idRequi)
        lectura = consulta.ExecuteReader()
        While lectura.Read()
            If lectura(0) IsNot System.DBNull.Value Then
                lblAutoriza.Text = lectura(0)
            End If
        End While

        lectura.Close()

    End Sub
    Private Sub CARGAR_REQUISICION()
        Try
            Dim consulta As SqlCommand
            Dim lectura As SqlDataReader

            lblFechaSolic.Text = "-"
            lblFechaRevi.Text = "-"
            lblFechaAutoriza.Text = "-"

            consulta = New SqlCommand("select fecha_solicita, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, ProviderName, requisicion.id_proveedor, fecha_autorizacion, fecha_validacion FROM REQUISICION INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] PR ON requisicion.id_proveedor = PR.id_proveedor WHERE ID_REQUI=@idRequi ", conexion)
            consulta.Parameters.AddWithValue("@idRequi", idRequi)
            lectura = consulta.ExecuteReader()
            lectura.Read()
            If lectura(0) IsNot System.DBNull.Value Then
                lblFechaSolic.Text = Format(lectura(0), "dd/MM/yyyy HH:mm:ss")
            End If
            If lectura(4) IsNot System.DBNull.Value Then
                lblFechaRevi.Text = Format(lectura(4), "dd/MM/yyyy HH:mm:ss")
            End If
            If lectura(8) IsNot System.DBNull.Value Then
                lblFechaAutoriza.Text = Format(lectura(8), "dd/MM/yyyy HH:mm:ss")
            End If
            If lectura(9) IsNot System.DBNull.Value Then
                lblFechaCompras.Text = Format(lectura(9), "dd/MM/yyyy HH:mm:ss")
            End If

            usuarioRequi = lectura(2)
            idProveedor = lectura(7)

            lectura.Close()

            consulta = New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
            consulta.Parameters.AddWithValue("@idUsuario", usuarioRequi)
            lectura = consulta.ExecuteReader()
            lectura.Read()
            lblDepartamento.Text = lectura(0)
            lblSolicita.Text = lectura(2)

            lectura.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Appends one row per main document (opc_principal = 1, non-empty name) of the order held in
    ''' IId_ListaCompra, so that field must be set first. Because it only appends,
    ''' formato_DgvArchivos must rebuild the grid before each call.
    ''' </summary>
    Private Sub cargar_dgvArchivos()
        Dim idArchivo As Integer = 0
        Dim tipoArchivo As Integer = 0
        Dim nombrearchivo As String = ""
        Dim idProveedorArchivo As Integer = 0
        Dim provedor As String = ""
        Dim ruta As String = ""
        Dim nombreTipo As String = ""
        Dim importe As Double = "0.0"

        Dim consulta As SqlCommand
        Dim lectura As SqlDataReader
        Dim lectura2 As SqlDataReader

        consulta = New SqlCommand("select id_archivo, id_tipoArchivo, nombre_archivo, ruta_archivo, id_proveedor, importe from Archivos where id_ListaCompra= @idListaCompra and opc_principal= 1 and nombre_archivo != '' ", conexion)
        consulta.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
        lectura = consulta.ExecuteReader()
        ' The lookups inside this loop run while lectura is still open on the same conexion.
        ' ADO.NET allows that only when the connection string enables MultipleActiveResultSets.
        While lectura.Read()
            idArchivo = lectura(0)
            tipoArchivo = lectura(1)
            nombrearchivo = lectura(2)
            ' The stored path is relative. Prefixing it with the FilePath app setting gives the
            ' full path that the double-click handler opens.
            ruta = ConfigurationManager.AppSettings("FilePath") & lectura(3)
            idProveedorArchivo = lectura(4)
            importe = lectura(5)

            consulta = New SqlCommand("select ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_ID= @idProveedor", conexion)
            consulta.Parameters.AddWithValue("@idProveedor", idProveedorArchivo)
            lectura2 = consulta.ExecuteReader()
            If lectura2.Read() Then
                provedor = lectura2(0)
            End If
            lectura2.Close()

            consulta = New SqlCommand("select tipo_archivo from TipoArchivo where id_tipoARchivo=@idTipoArchivo", conexion)
            consulta.Parameters.AddWithValue("@idTipoArchivo", tipoArchivo)
            lectura2 = consulta.ExecuteReader()
            If lectura2.Read() Then
                nombreTipo = lectura2(0)
            End If
            lectura2.Close()
            dgv_Archivos.Rows.Add(New Object() {idArchivo, nombreTipo, nombrearchivo, ruta})
        End While
        lectura.Close()
    End Sub
    ''' <summary>
    ''' Runs during Load after cargar_panelDatos and overwrites lblAutoriza and lblCompras with the
    ''' same names. Any failure, such as a missing row, is caught and shown in a message box.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Try
            Dim consulta As SqlCommand
            Dim lectura As SqlDataReader

            consulta = New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            consulta.Parameters.AddWithValue("@idRequi", idRequi)
            lectura = consulta.ExecuteReader()
            If lectura.Read() Then
                lblAutoriza.Text = lectura(1)
            End If
            lectura.Close()

            consulta = New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            consulta.Parameters.AddWithValue("@idRequi", idRequi)
            lectura = consulta.ExecuteReader()
            Try
                lectura.Read()
                lblCompras.Text = lectura(1)
            Finally
                lectura.Close()
            End Try

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Nine text columns at indexes 0 to 8, then the GB1 button column at index 9.
    ''' dgvListaCompra_CellClick checks for index 9 to tell a click on the button, and reads the
    ''' hidden cells 1 (order id) and 8 (percentage).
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

        ' DataPropertyName matters only for data binding; here rows are added by hand, and
        ' UseColumnTextForButtonValue makes every button show the final Text, "Generar".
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
    ''' Adds one row per order of the requisition whose status_lista is 5. Afterwards
    ''' IId_ListaCompra holds the last order's id, or 0 when there are none.
    ''' </summary>
    Private Sub cargar_ListaCompra()
        IId_ListaCompra = 0
        Dim idProveedor As Integer = 0
        Dim proveedor As String = "NO ASIGNADO"
        Dim montoTotal As Double = 0
        Dim Montototal1 As Double = 0

        Dim fechaEntregaEstimada As String = "NO ASIGNADO"

        Dim estadoLista As Integer = 0
        Dim num As Integer = 0

        Dim dias As String = ""
        Dim estad As String = ""

        Dim consulta As SqlCommand
        Dim lectura As SqlDataReader
        Dim lectura2 As SqlDataReader
        Dim porcentaje As Double = 0.0

        consulta = New SqlCommand("select id_ListaCompra, monto_total, estatus, porcentaje FROM ListaCompra where id_requisicion= @idRequi and status_lista=5", conexion)
        consulta.Parameters.AddWithValue("@idRequi", idRequi)
        lectura = consulta.ExecuteReader()

        While lectura.Read()
            IId_ListaCompra = lectura(0)
            montoTotal = lectura(1)

            ' estatus 1 shows "COMPLETA" and 0 shows "INCOMPLETA".
            If lectura(2) = 1 Then
                estad = "COMPLETA"
            End If
            If lectura(2) = 0 Then
                estad = "INCOMPLETA"
            End If


            porcentaje = lectura(3)

            ' Supplier and delivery date come from the order's main documents of type 1. If
            ' several match, the last one wins. If none match, both cells keep "NO ASIGNADO".
            consulta = New SqlCommand("select ProviderName, fecha_entrega from archivos ARCH INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] AS PROV ON ARCH.ID_PROVEEDOR=PROV.Provider_ID  where ID_LISTACOMPRA= @idListaCompra and opc_principal=1 and id_tipoArchivo=1", conexion)
            consulta.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
            lectura2 = consulta.ExecuteReader()
            While lectura2.Read()
                proveedor = lectura2(0)
                fechaEntregaEstimada = lectura2(1)
                ' Days from today to the delivery date. With delivery on the 15th and today the
                ' 10th this is "5"; past dates give negative numbers.
                dias = CStr(DateDiff(DateInterval.Day, Today, CDate(lectura2(1))))
            End While
            lectura2.Close()

            num = num + 1
            ' A complete order shows "EN ALMACEN" in the days column instead of a count.
            If estad = "COMPLETA" Then
                dias = "EN ALMACEN"
            End If
            ' Cell order must match the columns built in formato_DgvListaCompra. The format drops
            ' trailing zeros and uses the current culture's separators, so 1234.5 becomes
            ' "$1,234.5".
            dgvListaCompra.Rows.Add(New Object() {num, IId_ListaCompra, proveedor, Format(montoTotal, "$###,###,###.##"), fechaEntregaEstimada, dias, idRequi, estad, porcentaje}) 'llenando dgvListaCompra

            ' Reset so the next order does not inherit this one's supplier or date.
            proveedor = "NO ASIGNADO"
            Montototal1 = Montototal1 + montoTotal
            montoTotal = 0
            fechaEntregaEstimada = "NO ASIGNADO"
            dias = ""
        End While

        lectura.Close()
    End Sub

    ''' <summary>
    ''' Clears the circle back to an empty state. Load calls it to replace the designer's sample
    ''' value, and each order click calls it before the new value is set.
    ''' </summary>
    Private Sub formato_circuloPorcentaje()
        CirculoBar.Value = 0
        CirculoBar.Text = "0 %"
    End Sub


    ''' <summary>
    ''' Order matters. Each grid's columns are built before rows are added to it, formato_DgvDetalle
    ''' creates m_sf before any painting, and obtener_FirmaAutorizante runs last so its names are
    ''' the ones shown.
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

    Private Sub dgv_Archivos_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub lblProveedor_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        If frmConsultaProveedor.ShowDialog() = DialogResult.OK Then

        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Setting DialogResult closes a form that was shown with ShowDialog.
        Me.DialogResult = DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Single button column instance; formato_DgvListaCompra clears the columns before adding it
    ''' again, so it is never in the grid twice.
    ''' </summary>
    Private GB1 As DataGridViewButtonColumn = New DataGridViewButtonColumn()
    ''' <summary>
    ''' Handles a click on any row cell, including the "Generar" button. It reads the order from the
    ''' current row rather than from e.RowIndex, then reloads the products, the documents and the
    ''' completion circle for that order.
    ''' </summary>
    Private Sub dgvListaCompra_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellClick
        If e.RowIndex < 0 Then Return
        formato_circuloPorcentaje()
        formato_DgvDetalle()

        Dim consulta As SqlCommand
        Dim lectura As SqlDataReader
        Dim cantidad As Decimal = 0
        Dim idProducto As Integer = 0
        Dim idDetalleReq As Integer = 0
        Dim precio_unitario As Double = 0.0
        Dim cantidadRecibida As Double = 0.0
        Dim synFactura As Double = 0.0
        Dim producto As String = ""
        Dim unidad As String = ""
        Dim foto As String = ""
        Dim preunit As Double = 0
        Dim fechaEntrega As Date? = Nothing 'CAMPO DE TIPO NULL
        Dim porcentaje As Double = 0.0


        ' Hidden cell 1 holds the order id and cell 8 its percentage, both placed there by
        ' cargar_ListaCompra.
        IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value
        porcentaje = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(8).Value

        consulta = New SqlCommand("select id_detalle, cantidad, producto, precio_unitario, cantidad_recibida, FechaEntrega from requisicion_detalle where id_listaCompra= @idListaCompra ", conexion)
        consulta.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
        ' Each detail row's producto column holds a product id, which is looked up below while
        ' this reader stays open; that needs MultipleActiveResultSets on conexion.
        lectura = consulta.ExecuteReader

        While lectura.Read()
            idDetalleReq = lectura(0)
            cantidad = lectura(1)
            idProducto = lectura(2)
            precio_unitario = lectura(3)
            cantidadRecibida = lectura(4)

            If Not IsDBNull(lectura(5)) Then
                fechaEntrega = lectura(5) 'CAMPO DE TIPO NULL
            Else
                fechaEntrega = Nothing
            End If

            Dim con2 As New SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
            con2.Parameters.AddWithValue("@idProducto", idProducto)
            Dim lector As SqlDataReader
            lector = con2.ExecuteReader()
            ' A detail whose product id has no match in productos is not added to the grid.
            If lector.Read() Then
                producto = lector(0)
                unidad = lector(1)
                foto = ConfigurationManager.AppSettings("FilePath") & lector(2)
                ' Column 1 shows received over requested, for example "3/5". The raw numbers also
                ' go into the hidden recibido and solicitado columns, and a missing delivery date
                ' becomes an empty string.
                dgv_Detalle.Rows.Add(New Object() {idDetalleReq, cantidadRecibida & "/" & cantidad, producto, unidad, foto, Format(precio_unitario, "$###,###,###.##"), cantidadRecibida, cantidad, If(fechaEntrega.HasValue, fechaEntrega.Value.ToString("dd/MM/yyyy HH:mm:ss"), "")})
            End If
            lector.Close()
        End While
        lectura.Close()

        ' Rebuilding the document grid clears the previous order's files before cargar_dgvArchivos
        ' appends the ones for IId_ListaCompra.
        formato_DgvArchivos()
        cargar_dgvArchivos()

        ' Colour bands are under 30 OrangeRed, 30 up to 90 OliveDrab, and 90 or more
        ' DarkOliveGreen; for example 45 shows "45 %" in OliveDrab. Value is an integer limited to
        ' the bar's Minimum to Maximum range, 0 to 100 by default.
        If porcentaje < 30 Then
            CirculoBar.Value = porcentaje
            CirculoBar.Text = porcentaje & " %"
            CirculoBar.ProgressColor = System.Drawing.Color.OrangeRed
        End If

        If porcentaje >= 30 And porcentaje < 90 Then
            CirculoBar.Value = porcentaje
            CirculoBar.Text = porcentaje & " %"
            CirculoBar.ProgressColor = System.Drawing.Color.OliveDrab
        End If
        If porcentaje >= 90 Then
            CirculoBar.Value = porcentaje
            CirculoBar.Text = porcentaje & " %"
            CirculoBar.ProgressColor = System.Drawing.Color.DarkOliveGreen
        End If

        ' Column 9 is the GB1 "Generar" button. The selected order's id is passed to
        ' ReportesHelper only after the order's products and documents have been reloaded.
        If dgvListaCompra.CurrentCell.ColumnIndex = 9 Then
            Dim obj As New ReportesHelper
            obj.AgregarOrdenCompra(IId_ListaCompra)
        End If
    End Sub

    Private Sub dgvListaCompra_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellContentClick


    End Sub

    Private Sub dgv_Detalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellContentClick

    End Sub

    Private Sub dgv_Detalle_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellEndEdit
        dgv_Detalle.Refresh()
    End Sub

    Private m_sf As StringFormat
    ''' <summary>
    ''' Draws the "pct" column as a horizontal bar of received against requested; every other cell
    ''' is left to default painting.
    ''' </summary>
    Private Sub dgv_Detalle_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgv_Detalle.CellPainting
        If e.RowIndex < 0 Then Return
        If e.ColumnIndex < 0 Then Return
        If dgv_Detalle.Rows(e.RowIndex).IsNewRow Then Return
        Dim row As DataGridViewRow = dgv_Detalle.Rows(e.RowIndex)
        If row.IsNewRow Then Return

        If dgv_Detalle.Columns(e.ColumnIndex).Name = "pct" Then
            ' Handled suppresses the default cell painting. It is set before the zero check, so a
            ' row whose requested quantity is 0 gets neither default nor custom painting.
            e.Handled = True
            Dim br As LinearGradientBrush
            Dim recibido As Decimal = dgv_Detalle.Rows(e.RowIndex).Cells("recibido").Value
            Dim solicitado As Decimal = dgv_Detalle.Rows(e.RowIndex).Cells("solicitado").Value
            Dim rect As Rectangle = e.CellBounds
            Dim pct As Decimal

            If solicitado = 0 Then Return

            ' Percentage of the request received, used for the bar width. For 3 received of 4
            ' requested this gives 300 / 4 = 75.
            pct = CInt(recibido * 100) / solicitado
            ' Over-delivery is capped for the bar width only; the text drawn below still shows the
            ' uncapped value, such as 150%.
            If pct > 100 Then pct = 100
            ' Scales the bar to the cell. A 200-pixel cell at 75 gives a 150-pixel bar.
            rect.Width = (rect.Width * pct) / 100

            If rect.Width > 0 Then
                ' Vertical gradient (angle 90) from WhiteSmoke to red while the order is short, or
                ' to green once received reaches the request.
                br = New LinearGradientBrush(rect, Color.WhiteSmoke, If(recibido < solicitado, Color.Red, Color.Green), 90)
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CellBounds)
                e.Graphics.FillRectangle(br, rect)

            Else
                ' LinearGradientBrush rejects a rectangle of zero width, so a 0% row gets a
                ' 1-pixel bar.
                rect.Width = 1
                br = New LinearGradientBrush(rect, Color.WhiteSmoke, If(recibido < solicitado, Color.Red, Color.Green), 90)
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CellBounds)
                e.Graphics.FillRectangle(br, rect)
            End If
            br.Dispose()

            ' Text is right-aligned and vertically centred by m_sf, rounded to an integer; 3 of 4
            ' prints "75%".
            e.Graphics.DrawString(CInt(recibido * 100 / solicitado).ToString + "%", Me.Font, Brushes.Black, e.CellBounds, m_sf)

        End If
    End Sub

    Private Sub dgv_Archivos_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick1(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick

    End Sub

    ''' <summary>
    ''' Opens the double-clicked document's full path from hidden column 3 through the shell, which
    ''' launches the program associated with the file type. The row-count check keeps an empty grid
    ''' from reaching CurrentRow.
    ''' </summary>
    Private Sub dgv_Archivos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Archivos.DoubleClick
        If dgv_Archivos.RowCount <> 0 Then
            Process.Start(dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(3).Value)
        End If
    End Sub
End Class
