' Lets a user record supplier quotations for one purchase list and pick the one that fixes the
' list's prices. The shared connection `conexion`, with `IId_ListaCompra` and `idRequi`, selects
' the list and its requisition. On load the grids get their columns and the combos are bound;
' `DgvDetalle` lists the requisition items and `DgvHistorico` shows each supplier's latest price
' per item. Button3 uploads a file, and Button4 stores a quotation in `Archivos` with per-item
' prices in `cotizacion_detalle`. btnGuardar copies the quotation checked as principal into
' `requisicion_detalle` and updates the list and requisition. Every grid is cleared and rebuilt by
' a `formato_` method before each reload, so cell indexes used across the form depend on those
' column orders.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Printing
Imports System.Resources
Imports Microsoft.SqlServer
Imports System.Threading
Imports System.Text.RegularExpressions
Imports System.Configuration
Public Class frmLlenarListaCompra

    ''' <summary>
    ''' Strips every character that is not a decimal digit, so "12.5-a3" becomes "1253" and a string
    ''' with no digits becomes an empty string. Regex.Replace throws ArgumentNullException when
    ''' input is Nothing.
    ''' </summary>
    Public Function LimpiarNumeros(input As String) As String
        ' Reemplaza todos los caracteres que no son numéricos con una cadena vacía
        Dim pattern As String = "[^\d]"
        Dim replacement As String = ""
        Dim regex As New Regex(pattern)
        Return regex.Replace(input, replacement)

    End Function

    ''' <summary>
    ''' These are set by Button3_Click and read by Button4_Click. They are cleared after an
    ''' insert, so a second quotation inserted without a new upload stores no file name or path.
    ''' </summary>
    Dim SRutaFinal As String = ""
    Dim SnombreFinal As String = ""

    ''' <summary>
    ''' Overwritten with each row's `opc_Principal` while `cargar_dgvArchivos` reads, so afterwards
    ''' it holds the flag of the last quotation read.
    ''' </summary>
    Dim BOpcPrincipal As Boolean = False
    ''' <summary>
    ''' A single check box column instance kept for the form's life. `formato_DgvArchivos` clears
    ''' the grid's columns before adding it again, which detaches it from the grid first so it can
    ''' be re-added on every rebuild.
    ''' </summary>
    Dim CHKBOX As New DataGridViewCheckBoxColumn()
    ''' <summary>
    ''' Id of the exchange-rate row read by `cargar_cbMoneda` (the newest by date), written into
    ''' every quotation inserted by Button4 so its peso amount can later be traced to that rate.
    ''' </summary>
    Dim IidTipoCambio As Integer = 0

    ''' <summary>
    ''' Column order is relied on elsewhere by index: 0 is the quotation id, 7 the full file path,
    ''' and 8 the principal check box read by btnGuardar and `dgv_Archivos_CellContentClick`. Only
    ''' columns 1 and 3 to 6 and the check box are visible.
    ''' </summary>
    Private Sub formato_DgvArchivos()

        CHKBOX.HeaderText = "PRINCIPAL"
        CHKBOX.Name = "check"

        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("0", "ID")
        dgv_Archivos.Columns.Add("1", "TIPO DE ARCHIVO")
        dgv_Archivos.Columns.Add("2", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("3", "PROVEEDOR")
        dgv_Archivos.Columns.Add("4", "MONTO")
        dgv_Archivos.Columns.Add("5", "MONEDA")
        dgv_Archivos.Columns.Add("6", "FECHA DE ENTREGA")
        dgv_Archivos.Columns.Add("7", "RUTA DE ARCHIVO")
        dgv_Archivos.Columns.Add(CHKBOX)

        dgv_Archivos.Columns.Item(0).Visible = False
        dgv_Archivos.Columns.Item(2).Visible = False
        dgv_Archivos.Columns.Item(7).Visible = False
        dgv_Archivos.Columns("check").Width = 90
        dgv_Archivos.ReadOnly = False

        ' Locks columns 0 to 6 so the user can change only the check box; the hidden path column 7
        ' stays editable but is never shown.
        Dim i As Integer = 0
        Do While i <= 6
            dgv_Archivos.Columns(i).ReadOnly = True
            i += 1
        Loop

    End Sub

    ''' <summary>
    ''' Rebuilds the item grid from scratch; the default ReadOnly flags come back with the new
    ''' columns, which is why `formato_importe` is called after reloads. Other methods read cells by
    ''' index: 0 item id, 1 quantity, 5 unit price, 6 line amount, 8 delivery date, 9 description.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        DgvDetalle.Columns.Clear()

        DgvDetalle.Columns.Add("0", "ID DETALLE REQ")
        DgvDetalle.Columns.Add("1", "CANT.")
        DgvDetalle.Columns.Add("2", "PRODUCTO")
        DgvDetalle.Columns.Add("3", "UNIDAD")
        DgvDetalle.Columns.Add("4", "FOTOPRODUCTO")
        DgvDetalle.Columns.Add("5", "PRECIO U.")
        DgvDetalle.Columns.Add("6", "IMPORTE")
        DgvDetalle.Columns.Add("7", "IDPRODUCTO")
        Dim FechaEntregac1 As New DataGridViewDateTimePickerColumn()
        FechaEntregac1.HeaderText = "FECHAENTREGA"
        FechaEntregac1.Name = "8"
        ' Column "8" uses a date-picker column type, so its editing control is not a TextBox and
        ' the key filter in `DgvDetalle2_EditingControlShowing` is detached for it.
        DgvDetalle.Columns.Add(FechaEntregac1)
        DgvDetalle.Columns.Add("9", "DESCRIPCION")

        DgvDetalle.Columns.Item(0).Visible = False
        DgvDetalle.Columns.Item(4).Visible = False
        DgvDetalle.Columns.Item(7).Visible = False
        DgvDetalle.Columns("1").Width = 60
        DgvDetalle.Columns("3").Width = 60
        DgvDetalle.Columns("5").Width = 60
        DgvDetalle.Columns("6").Width = 60
        DgvDetalle.Columns("8").Width = 90
        DgvDetalle.Columns("9").Width = 300

        AddHandler DgvDetalle.EditingControlShowing, AddressOf DgvDetalle_EditingControlShowing

    End Sub

    ''' <summary>
    ''' Column 4 holds the supplier id that `DgvHistorico_CellClick` reads to reprice the items; it
    ''' is hidden because only the supplier name is meant for display.
    ''' </summary>
    Private Sub formato_DgvHistorico()

        DgvHistorico.Columns.Clear()

        DgvHistorico.Columns.Add("0", "FECHA")
        DgvHistorico.Columns.Add("1", "PRECIO UNITARIO")
        DgvHistorico.Columns.Add("2", "PRODUCTO")
        DgvHistorico.Columns.Add("3", "PROVEEDOR")
        DgvHistorico.Columns.Add("4", "ID PROVEEDOR")
        DgvHistorico.Columns.Add("5", "FOLIO REQUISICION")


        DgvHistorico.Columns.Item(4).Visible = False

    End Sub

    ''' <summary>
    ''' Attaches the numeric key filter only while the unit price column (name "5") is being edited.
    ''' The grid reuses one TextBox editing control across cells, so the handler is removed before
    ''' being added to avoid stacking duplicates, and removed when any other column is edited.
    ''' </summary>
    Private Sub DgvDetalle_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
        If DgvDetalle.CurrentCell.ColumnIndex = Me.DgvDetalle.Columns("5").Index Then
            If TypeOf e.Control Is TextBox Then
                Dim tb As TextBox = CType(e.Control, TextBox)
                RemoveHandler tb.KeyPress, AddressOf cellTextBox_KeyPress
                AddHandler tb.KeyPress, AddressOf cellTextBox_KeyPress
            End If
        Else
            If TypeOf e.Control Is TextBox Then
                Dim tb As TextBox = CType(e.Control, TextBox)
                RemoveHandler tb.KeyPress, AddressOf cellTextBox_KeyPress
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills `dgv_Archivos` with every quotation of the current list. For each row it opens extra
    ''' readers for the supplier name, file type and currency symbol while the outer reader is still
    ''' open, which SqlClient allows only on a connection with multiple active result sets enabled.
    ''' </summary>
    Private Sub cargar_dgvArchivos() 'carga tabla de archivos

        Dim ids As Integer = 0
        Dim idTipoArchivo As Integer = 0
        Dim nombre_archivo As String = ""
        Dim idProveedor As Integer = 0
        Dim proveedor As String = ""
        Dim importe As Double = 0
        Dim fecha_entrega As Date
        Dim ruta_archivo As String = ""
        Dim idMoneda As Integer = 0
        Dim tipo_archivo As Integer = 0
        Dim nombre_moneda As String = ""


        Dim comando As New SqlCommand("select id_archivo, id_tipoArchivo, nombre_archivo, ruta_archivo, fecha_entrega, importe, id_proveedor, opc_Principal, id_Moneda from Archivos where id_ListaCompra= @IdListaCompra", conexion)
        comando.Parameters.AddWithValue("@IdListaCompra", IId_ListaCompra)
        Dim reader As SqlDataReader = comando.ExecuteReader
        Do While reader.Read
            ids = reader.Item(0)
            idTipoArchivo = reader.Item(1)
            nombre_archivo = reader.Item(2)
            ' Stored paths are relative; prefixing the FilePath app setting gives the full path
            ' that Button5 deletes and the double-click opens.
            ruta_archivo = System.Configuration.ConfigurationManager.AppSettings("FilePath") & reader.Item(3)
            fecha_entrega = reader.Item(4)
            importe = reader.Item(5)
            idProveedor = reader.Item(6)
            BOpcPrincipal = reader.Item(7)
            idMoneda = reader.Item(8)
            Dim comando2 As New SqlCommand("select ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_Id= @IdProveedor", conexion)
            comando2.Parameters.AddWithValue("@IdProveedor", idProveedor)
            Dim reader2 As SqlDataReader = comando2.ExecuteReader
            ' When no supplier row matches, `proveedor` keeps the name from the previous quotation
            ' in the loop, or stays empty for the first one.
            If reader2.Read Then
                proveedor = reader2.Item(0)
            End If
            reader2.Close()

            ' Selects the same id it filters by, so column 1 receives the numeric type id when the
            ' type exists, or the previous row's value otherwise.
            Dim comando3 As New SqlCommand("select id_tipoArchivo from TipoArchivo where id_tipoARchivo=@IdTipoArchivo", conexion)
            comando3.Parameters.AddWithValue("@IdTipoArchivo", idTipoArchivo)
            Dim reader3 As SqlDataReader = comando3.ExecuteReader
            If reader3.Read Then
                tipo_archivo = reader3.Item(0)
            End If
            reader3.Close()

            Dim comando4 As New SqlCommand("select simbologia from Moneda where id_moneda=@IdMoneda", conexion)
            comando4.Parameters.AddWithValue("@IdMoneda", idMoneda)
            Dim reader4 As SqlDataReader = comando4.ExecuteReader
            If reader4.Read Then
                nombre_moneda = reader4.Item(0)
            End If
            reader4.Close()

            ' The amount is shown with a "$ " prefix and group separators, for example 12345.5
            ' shows as "$ 12,345.5" under a culture using comma groups and a dot decimal, while
            ' the check box column receives the stored principal flag.
            dgv_Archivos.Rows.Add(ids, tipo_archivo, nombre_archivo, proveedor, "$ " & Format(importe, "###,###.##"), nombre_moneda, fecha_entrega.ToString("dd/MM/yyyy HH:mm:ss"), ruta_archivo, BOpcPrincipal)

        Loop
        reader.Close()

    End Sub

    ''' <summary>
    ''' Binds the document type combo to every row of `TipoArchivo`, showing the name and keeping
    ''' the id as value. On failure the exception text is shown, followed by a second fixed message.
    ''' </summary>
    Private Sub cargar_Tipodocumentos()
        Try
            Dim query As String = "SELECT id_tipoArchivo, tipo_Archivo FROM TipoArchivo"
            Dim adapter As New SqlDataAdapter(query, conexion)
            Dim tblDocumentos As New DataTable("Documentos")

            adapter.Fill(tblDocumentos)

            With cmbTipoDocumento
                .DataSource = tblDocumentos
                .DisplayMember = "tipo_Archivo"
                .ValueMember = "id_TipoArchivo"
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MsgBox("Llenar Estado de requsicion")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both item and history grids. Every requisition item of the list is added with unit
    ''' price and amount 0, so a new quotation starts blank. For each item it also adds to
    ''' `DgvHistorico` the latest price each supplier charged, optionally limited to the supplier
    ''' chosen in `cbProveedores`.
    ''' </summary>
    Private Sub cargar_ListaDetalleCompra()
        Try
            formato_DgvDetalle()
            formato_DgvHistorico()
            DgvHistorico.Rows.Clear()

            Dim cantidad As Decimal = Decimal.Zero
            Dim ID_DETALLE As Integer = 0
            Dim ID_PRODUCTO As Integer = 0
            Dim precio_unitario As Double = 0
            Dim importe As Double = 0
            Dim total As Double = 0
            Dim fechaentregaproducto As Date
            Dim unidad As String = ""
            Dim producto As String = ""
            Dim producto_foto As String = ""
            Dim fechamodificacion As Date
            Dim idproveedor As Integer = 0
            Dim proveedor As String = ""
            Dim Descripcionproducto As String = ""
            Dim fechaentregacotizada As Date
            Dim fechainsert As Date

            ' The delivery date prefers the requested date, then the stored delivery date, and
            ' falls back to the server's current date, so column 7 always has a value.
            Dim comando As New SqlCommand("
            SELECT id_detalle, 
            cantidad, 
            producto, 
            precio_unitario, 
            importe, 
            fecha_modificacion,
            id_proveedor,
            CASE WHEN FechaEntregaSolicitada IS NOT NULL THEN FechaEntregaSolicitada ELSE ISNULL(FechaEntrega, GETDATE()) END AS FechaEntrega,
            Descripcion
            FROM requisicion_detalle WHERE id_listaCompra= @IdListaCompra ", conexion)
            comando.Parameters.AddWithValue("@IdListaCompra", IId_ListaCompra)
            Dim reader As SqlDataReader = comando.ExecuteReader
            Do While reader.Read
                ID_DETALLE = reader.Item(0)
                cantidad = reader.Item(1)
                ID_PRODUCTO = reader.Item(2)
                If Not IsDBNull(reader.Item(7)) Then
                    fechaentregaproducto = reader.Item(7)
                End If
                Descripcionproducto = reader.Item(8)
                ' Reset per item so each row starts at a price and amount of zero; the amount the
                ' user enters later is computed by the cell change handlers.
                precio_unitario = 0
                total = 0

                Dim comando2 As New SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto 
                from productos 
                INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@IdProducto", conexion)
                comando2.Parameters.AddWithValue("@IdProducto", ID_PRODUCTO)
                Dim reader2 As SqlDataReader = comando2.ExecuteReader
                If reader2.Read Then
                    producto = reader2.Item(0)
                    unidad = reader2.Item(1)
                    producto_foto = System.Configuration.ConfigurationManager.AppSettings("FilePath") & reader2.Item(2)
                End If
                reader2.Close()

                ' Quantity in column 1 and price in column 5 feed the amount recalculation in
                ' `DgvDetalle_CellValueChanged`, which runs for each row added here.
                DgvDetalle.Rows.Add(ID_DETALLE, cantidad, producto, unidad, producto_foto, precio_unitario, total, ID_PRODUCTO, fechaentregaproducto.ToShortDateString(), Descripcionproducto)


                importe = importe + total
                Dim idProveedorSeleccionado As Integer = 0

                ' The supplier ID is taken only while "Precios proveedor seleccionado" is checked.
                If cbProveedores.SelectedValue IsNot Nothing And rdBtnProviderPrices.Checked Then
                    idProveedorSeleccionado = Convert.ToInt32(cbProveedores.SelectedValue)
                End If

                ' ROW_NUMBER restarts for each product and supplier pair and counts from the
                ' newest `fecha_modificacion`, so rn = 1 keeps one row per supplier. Example: if
                ' supplier A quoted this product at 10 and later at 12, only the 12 row survives.
                Dim query As String = "WITH CTE AS (
                    SELECT 
                        rd.producto, 
                        p.prod_nombre AS nombre_producto,
                        pr.ProviderName AS ProviderName,
                        rd.precio_unitario, 
                        rd.fecha_modificacion AS fecha_modificacion,
                        rd.ID_REQUI AS id_requi, 
                        rd.ID_PROVEEDOR AS id_proveedor, 
                        ROW_NUMBER() OVER (
                            PARTITION BY rd.producto, rd.id_proveedor
                            ORDER BY rd.fecha_modificacion DESC
                        ) AS rn
                    FROM requisicion_detalle rd
                    JOIN [BD_RenveMex].[dbo].[UTIL_Provider] pr ON rd.id_proveedor = pr.Provider_ID
                    JOIN productos p ON rd.producto = p.id_producto
                    WHERE rd.producto = @IIDProducto
                )
                SELECT 
                    producto, nombre_producto, ProviderName, 
                    precio_unitario, fecha_modificacion, id_proveedor, id_requi
                FROM CTE
                WHERE rn = 1"

                ' Appended after "WHERE rn = 1", so the supplier filter applies to the outer
                ' select of the CTE result. The parameter below is added under the same condition
                ' so the SQL text and its parameters always match.
                If idProveedorSeleccionado > 0 Then
                    query += " AND id_proveedor = @ProviderId"
                End If

                ' The ORDER BY must come last, after the optional supplier filter, so it is
                ' appended only now.
                query += " ORDER BY ProviderName ASC;"


                Dim Command As New SqlCommand(query, conexion)
                Command.Parameters.AddWithValue("@IIDProducto", ID_PRODUCTO)

                If idProveedorSeleccionado > 0 Then
                    Command.Parameters.AddWithValue("@ProviderId", idProveedorSeleccionado)
                End If


                Dim reader2Price As SqlDataReader = Command.ExecuteReader()
                While reader2Price.Read()
                    producto = reader2Price("nombre_producto").ToString()
                    proveedor = reader2Price("ProviderName").ToString()
                    ' Read as Decimal and stored in a Double, then formatted with a "$" prefix for
                    ' display; for example 1234.5 becomes "$1,234.5".
                    precio_unitario = Convert.ToDecimal(reader2Price("precio_unitario"))
                    fechainsert = Convert.ToDateTime(reader2Price("fecha_modificacion"))
                    idproveedor = Convert.ToInt32(reader2Price("id_proveedor"))
                    ' The requisition id of the historical row, shown in the last history column
                    ' as the requisition folio.
                    Dim res = Convert.ToInt32(reader2Price("id_requi"))


                    DgvHistorico.Rows.Add(fechainsert.ToString("dd/MM/yyyy"), precio_unitario.ToString("$###,###,###.##"), producto, proveedor, idproveedor, res)
                End While
                reader2Price.Close()
            Loop
            reader.Close()
            lblImporte.Text = "$ " & Format(importe, "###,###,###.##")


        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim paramErrorLog As String = $"-- Cargar listas -- {vbNewLine} {ex.Message}"
            Dim loggerHelper As New ErrorLoggerHelper
            loggerHelper.LogError(paramErrorLog)
        End Try

    End Sub
    ''' <summary>
    ''' Binds every currency to `cbTipoMoneda` and reads the single newest exchange rate by date.
    ''' Its rate feeds `lblTasaCambio`, which the currency conversions parse, and its id goes to
    ''' `IidTipoCambio`. With no rate rows the label reads "No hay registros" and `IidTipoCambio`
    ''' keeps its previous value.
    ''' </summary>
    Private Sub cargar_cbMoneda()

        Dim query As String = "SELECT * FROM moneda"
        Dim adapter As New SqlDataAdapter(query, conexion)
        Dim dataTable As New DataTable("moneda")

        ' Llenar el DataTable con los datos de la consulta
        adapter.Fill(dataTable)

        With cbTipoMoneda
            .DataSource = dataTable
            .ValueMember = "id_moneda"
            .DisplayMember = "nombre_moneda"
        End With

        Dim comando As New SqlCommand("SELECT TOP 1 TasaCambio, id_tipoCambio, fecha_tipoCambio FROM TipoCambio ORDER BY fecha_tipoCambio DESC", conexion)
        Dim reader As SqlDataReader = comando.ExecuteReader()
        If reader.Read Then
            lblTasaCambio.Text = reader.Item(0)
            IidTipoCambio = reader.Item(1)
            Label11.Text = "Tipo de Cambio al " & reader.Item(2)
        Else
            lblTasaCambio.Text = "No hay registros"
        End If
    End Sub

    ''' <summary>
    ''' Binds the supplier combo only when `db._result` is true; otherwise the combo keeps whatever
    ''' source it already had. Autocomplete over the list items lets the user type part of a name.
    ''' </summary>
    Private Sub cargar_cbProveedores()
        Try
            Dim db As New DbManager()
            db.GetProviders(Nothing, "")
            If db._result Then

                With cbProveedores
                    .DataSource = db._dataTable
                    .ValueMember = "Provider_ID"
                    .DisplayMember = "ProviderName"
                    ' DropDown style makes the text editable, which the autocomplete and
                    ' `cbProveedores_TextUpdate` rely on.
                    .DropDownStyle = ComboBoxStyle.DropDown
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteSource = AutoCompleteSource.ListItems

                End With
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            Dim paramErrorLog As String = $"-- Cargar proveedores -- {vbNewLine} {ex.Message}"
            Dim loggerHelper As New ErrorLoggerHelper
            loggerHelper.LogError(paramErrorLog)
        End Try



    End Sub

    ''' <summary>
    ''' Reads the received items (`recibido` = '1') of the list and resolves each row's supplier
    ''' name with a second reader opened inside the loop.
    ''' </summary>
    Private Sub cargar_dgvHistorico()
        Dim fecha As Date
        Dim precio_unitario As Double = 0
        Dim idproveedor As Integer = 0
        Dim proveedor As String = ""
        Dim cantidad As Double = 0
        Dim comando As New SqlCommand("select fecha_modificacion, precio_unitario, id_proveedor, id_requi from requisicion_detalle where id_listaCompra = @IdListaCompra and recibido = '1'", conexion)
        comando.Parameters.AddWithValue("@IdListaCompra", IId_ListaCompra)
        Dim reader As SqlDataReader = comando.ExecuteReader
        Do While reader.Read
            fecha = reader.Item(0)
            precio_unitario = reader.Item(1)
            idproveedor = reader.Item(2)
            Dim comando2 As New SqlCommand("select ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_ID=@IdProveedor", conexion)
            comando2.Parameters.AddWithValue("@IdProveedor", idproveedor)
            Dim reader2 As SqlDataReader = comando2.ExecuteReader
            If reader2.Read Then
                proveedor = reader2.Item(0)
            End If
            reader2.Close()
        Loop

        reader.Close()


    End Sub

    ''' <summary>
    ''' Locks quantity, product, unit and the hidden columns 0 to 4 plus the computed amount in
    ''' column 6, leaving unit price, delivery date and description editable. It must run after
    ''' `formato_DgvDetalle`, since rebuilding the columns resets these flags.
    ''' </summary>
    Private Sub formato_importe()
        DgvDetalle.ReadOnly = False
        Dim i As Integer = 0
        Do While i <= 4
            DgvDetalle.Columns(i).ReadOnly = True
            i += 1
        Loop

        DgvDetalle.Columns(9).ReadOnly = False
        DgvDetalle.Columns(6).ReadOnly = True
    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        ' Setting DialogResult on a form shown with ShowDialog closes it and returns Cancel to the
        ' caller.
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' After a modal supplier search, the id in `idProveedor` is looked up and both the combo's
        ' value and its text are set, so the name shows even when the autocomplete text differs.
        Dim newform As New frmBuscarProveedor
        Dim Rest As DialogResult = newform.ShowDialog()
        If Rest = DialogResult.OK Then
            Dim comando As New SqlCommand("select Provider_ID, ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_ID= @IdProveedor", conexion)
            comando.Parameters.AddWithValue("@IdProveedor", idProveedor)
            Dim reader As SqlDataReader = comando.ExecuteReader
            If reader.Read Then
                cbProveedores.SelectedValue = reader.Item(0)
                cbProveedores.Text = reader.Item(1)
            End If
            reader.Close()

        End If
    End Sub

    ''' <summary>
    ''' Order matters: the archive grid gets its columns before it is filled, and `cbProveedores` is
    ''' bound before `cargar_ListaDetalleCompra` reads its selected value. `formato_importe` follows
    ''' the item load, and `cargar_cbMoneda` sets the rate label that later conversions parse. An
    ''' exception skips every later step and is shown and logged.
    ''' </summary>
    Private Sub frmLlenarListaCompra_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            formato_DgvArchivos()
            cargar_cbProveedores()

            lblFolio.Text = idRequi
            lblFolioLista.Text = IId_ListaCompra
            lblImporte.Text = "$ 0"
            txtImporte.Text = "0"


            cargar_Tipodocumentos()
            cargar_dgvArchivos()
            formato_DgvHistorico()
            cargar_ListaDetalleCompra()
            formato_importe()
            cargar_cbMoneda()
            cargar_dgvHistorico()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim paramErrorLog As String = $"-- Cargar listas -- {vbNewLine} {ex.Message}"
            Dim loggerHelper As New ErrorLoggerHelper
            loggerHelper.LogError(paramErrorLog)
        End Try

    End Sub


    ''' <summary>
    ''' Uploads a chosen quotation file over FTP and remembers its generated name and path for the
    ''' next Button4 insert. The FTP target is the FTPHost app setting followed by `SRutaFinal`.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            OpenFileDialog1.Title = "Seleccione archivo"
            OpenFileDialog1.Filter = "Image files (*.PDF, *.xlsx) | *.pdf; *.xlsx; *.xml |All files (*.*)|*.*"


            If OpenFileDialog1.ShowDialog = DialogResult.OK Then

                Dim SExtensionFinal As String = IO.Path.GetExtension(OpenFileDialog1.FileName)


                ' Millisecond is 0 to 999, so the mask leaves it unchanged. Example: `idRequi` 15,
                ' `usuarioID` 7, millisecond 42 and a ".pdf" file give "COT15-742.pdf".
                Dim randomNumber As Integer = DateTime.Now.Millisecond And Int32.MaxValue

                SnombreFinal = "COT" & idRequi & "-" & usuarioID & randomNumber & SExtensionFinal
                ' The shared prefix `SRuta` plus the generated name is the relative path stored in
                ' `Archivos.ruta_archivo` and later joined with the FilePath setting.
                SRutaFinal = SRuta & SnombreFinal
                Try
                    Dim ftpHelper As New FTP_Helper()
                    ' An upload failure is reported and its file name is not kept for the next
                    ' insert.
                    ftpHelper.SaveFile(OpenFileDialog1.FileName, ConfigurationManager.AppSettings("FTPHost") & SRutaFinal)
                Catch ex As Exception
                    MessageBox.Show("Ocurrió un error al guardar el archivo, favor de intentarlo mas tarde.")
                    SnombreFinal = ""
                    SRutaFinal = ""
                    txtTipoArchivo.Text = ""
                    Return
                End Try
                ' Shows the generated name only after a successful upload, so a non-empty
                ' `txtTipoArchivo` means the stored name matches an uploaded file.
                txtTipoArchivo.Text = SnombreFinal
            Else
                MsgBox("No seleccionaste nada")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim paramErrorLog As String = $"-- Cargar listas -- {vbNewLine} {ex.Message}"
            Dim loggerHelper As New ErrorLoggerHelper
            loggerHelper.LogError(paramErrorLog)
        End Try

    End Sub


    ''' <summary>
    ''' Selects the whole amount text so the next keystroke replaces it.
    ''' </summary>
    Private Sub txtMonto_GotFocus(sender As Object, e As EventArgs)
        txtImporte.SelectionStart = 0
        txtImporte.SelectionLength = txtImporte.Text.Length
    End Sub

    ''' <summary>
    ''' Rejects every key except digits, the dot and Backspace. More than one dot is not rejected
    ''' here.
    ''' </summary>
    Private Sub txtMonto_KeyPress(sender As Object, e As KeyPressEventArgs)
        If (e.KeyChar < "0" OrElse e.KeyChar > "9") AndAlso (e.KeyChar <> ".") AndAlso (e.KeyChar <> ControlChars.Back) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Makes the checked quotation the list's principal one. Its per-item prices, amounts, dates
    ''' and descriptions are copied from `cotizacion_detalle` into `requisicion_detalle`, the list
    ''' and requisition are marked, and a purchase order is added. The statements run one by one
    ''' without a transaction, so a failure part way leaves the earlier updates in place.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Try
            Dim check_principal As Boolean = False
            Dim id_archivo As Integer = 0
            Dim id_detalle As Integer = 0

            Dim precio_unitario As Double = 0.0
            Dim importe As Double = 0.0
            Dim importetotal As Double = 0.0

            Dim fecha_modificacion As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")

            Dim selecionadosCheck As Integer = 0
            Dim idproveedor As Integer = 0
            Dim precio_lista As Double = 0.0
            Dim fecha_entrega As Date
            Dim tipoCambio As Integer = 0
            Dim tipoMoneda As Integer = 0
            Dim importemx As Double = 0
            Dim fechaEntregaPartida As Date
            Dim Descripcionproducto As String = ""

            ' Counts checked rows; an unset check box value converts to False, so rows never
            ' clicked count as unchecked.
            For Each dr As DataGridViewRow In dgv_Archivos.Rows
                check_principal = dgv_Archivos.Item(8, dr.Index).Value
                If check_principal = True Then
                    selecionadosCheck = selecionadosCheck + 1
                End If
            Next

            If selecionadosCheck > 0 Then
                Dim row As DataGridViewRow
                ' If several rows are checked, the loop keeps the id of the last checked row.
                For Each row In dgv_Archivos.Rows


                    Dim checkCell As DataGridViewCheckBoxCell = TryCast(row.Cells(8), DataGridViewCheckBoxCell)

                    If checkCell IsNot Nothing AndAlso checkCell.Value IsNot Nothing AndAlso CBool(checkCell.Value) = True Then
                        ' Acceder al valor de la primera columna (índice 0)
                        id_archivo = row.Cells(0).Value.ToString()
                    End If
                Next

                ' Loads the chosen quotation's supplier, total and exchange-rate id;
                ' `precio_lista` becomes the list's `monto_total` below.
                Dim comando As New SqlCommand("select id_proveedor, importe, fecha_entrega, id_tipoCambio from archivos where id_archivo=@IdArchivo", conexion)
                comando.Parameters.AddWithValue("@IdArchivo", id_archivo)
                Dim reader As SqlDataReader = comando.ExecuteReader
                If reader.Read Then
                    idproveedor = reader.Item(0)
                    precio_lista = reader.Item(1)
                    fecha_entrega = Format(reader.Item(2), "dd/MM/yyyyy HH:mm:ss")
                    tipoCambio = reader.Item(3)
                End If
                reader.Close()

                ' A missing quotation delivery date falls back to the server's current date, so
                ' `fechaEntregaPartida` always gets a value.
                Dim comando2 As New SqlCommand("select id_detalle, precio_temporal, importe_temporal,  ISNULL(FechaEntrega, GETDATE()) AS FechaEntrega, Descripcion from cotizacion_detalle where id_archivo=@IdArchivo", conexion)
                comando2.Parameters.AddWithValue("@IdArchivo", id_archivo)
                Dim reader2 As SqlDataReader = comando2.ExecuteReader
                Do While reader2.Read
                    id_detalle = reader2.Item(0)
                    precio_unitario = reader2.Item(1)
                    importe = reader2.Item(2)
                    fechaEntregaPartida = reader2.Item(3)
                    Descripcionproducto = reader2.Item(4)
                    ' Converts each amount to the peso field by currency id: id 2 multiplies by
                    ' the quotation's own stored rate, id 1 copies it. Example: amount 100 at rate
                    ' 17.5 gives 1750. Any other currency id leaves `importemx` with the previous
                    ' item's value.
                    Dim comandoTipoCambio As New SqlCommand("SELECT tipoCambio.tasaCambio, archivos.id_moneda FROM archivos INNER JOIN tipoCambio ON archivos.id_tipoCambio = tipoCambio.id_tipoCambio WHERE archivos.id_archivo = @IdArchivo", conexion)
                    comandoTipoCambio.Parameters.AddWithValue("@IdArchivo", id_archivo)
                    Dim readertipoCambio As SqlDataReader = comandoTipoCambio.ExecuteReader
                    If readertipoCambio.Read Then
                        If readertipoCambio.Item(1) = 2 Then
                            importemx = readertipoCambio.Item(0) * importe
                        ElseIf readertipoCambio.Item(1) = 1 Then
                            importemx = importe
                        End If

                    End If

                    ' Each item of the quotation gets `status_partida` 5 and the quotation's
                    ' supplier, price and amounts, keyed by `id_detalle`, so items without a
                    ' quotation row are left unchanged.
                    Dim comando3 As New SqlCommand("UPDATE requisicion_detalle 
                    SET status_partida=5, precio_unitario=@PrecioUnitario, importe=@Importe, fecha_modificacion=@FechaModificacion, id_proveedor=@IdProveedor, importemx=@ImporteMX, FechaEntrega=@FechaEntrega, Descripcion=@Descripcion WHERE id_detalle = @IdDetalle ", conexion)
                    comando3.Parameters.AddWithValue("@PrecioUnitario", precio_unitario)
                    comando3.Parameters.AddWithValue("@Importe", importe)
                    comando3.Parameters.AddWithValue("@FechaModificacion", fecha_modificacion)
                    comando3.Parameters.AddWithValue("@IdProveedor", idproveedor)
                    comando3.Parameters.AddWithValue("@ImporteMX", importemx)
                    ' Removes the " a. m." and " p. m." markers that the current culture's default
                    ' date text can contain before the value is sent as a string.
                    comando3.Parameters.AddWithValue("@FechaEntrega", fechaEntregaPartida.ToString().Replace(" a. m.", "").Replace(" p. m.", ""))
                    comando3.Parameters.AddWithValue("@Descripcion", Descripcionproducto)
                    comando3.Parameters.AddWithValue("@IdDetalle", id_detalle)
                    comando3.ExecuteNonQuery()
                Loop

                reader2.Close()
                ' First clears the principal flag on every quotation of the list, then sets it on
                ' the chosen one, so the list ends with exactly that one principal.
                Dim comandoUpdateCotizacion As New SqlCommand("UPDATE Archivos SET opc_Principal=0 WHERE id_listaCompra = @IdListaCompra ", conexion)
                comandoUpdateCotizacion.Parameters.AddWithValue("@IdListaCompra", IId_ListaCompra)
                comandoUpdateCotizacion.ExecuteNonQuery()

                comandoUpdateCotizacion = New SqlCommand("UPDATE Archivos SET opc_Principal=1 WHERE id_archivo = @IdArchivo ", conexion)
                comandoUpdateCotizacion.Parameters.AddWithValue("@IdArchivo", id_archivo)
                comandoUpdateCotizacion.ExecuteNonQuery()


                ' The list takes the quotation's stored total and delivery date, with
                ' `status_lista` 5 and `estatus` and `porcentaje` reset to 0.
                Dim comando4 As New SqlCommand("UPDATE ListaCompra SET status_lista=5, monto_total=@MontoTotal, fecha=@Fecha, estatus= 0, porcentaje=0, fecha_entrega= @FechaEntrega WHERE id_ListaCompra= @IdListaCompra", conexion)
                comando4.Parameters.AddWithValue("@MontoTotal", precio_lista)
                comando4.Parameters.AddWithValue("@Fecha", Today.ToString("dd/MM/yyyy HH:mm:ss"))
                comando4.Parameters.AddWithValue("@FechaEntrega", fecha_entrega.ToString("dd/MM/yyyy HH:mm:ss"))
                comando4.Parameters.AddWithValue("@IdListaCompra", IId_ListaCompra)
                comando4.ExecuteNonQuery()


                ' Reloads the quotation and item grids so they show the new principal flag and the
                ' zeroed entry rows.
                formato_DgvArchivos()
                cargar_dgvArchivos()
                cargar_ListaDetalleCompra()
                ' vbOK equals DialogResult.OK, so the form closes with OK once this handler
                ' finishes and the remaining database updates have run.
                DialogResult = vbOK
                MsgBox("Se guardo correctamente")

                Dim countRecibido As Integer
                Using sqlCountRecibido As New SqlCommand("SELECT COUNT(id_detalle) FROM requisicion_detalle WHERE id_requi = @idRequi and (status_partida = 4 or status_partida = 3)", conexion)
                    sqlCountRecibido.Parameters.AddWithValue("@idRequi", idRequi)
                    countRecibido = CInt(sqlCountRecibido.ExecuteScalar())
                End Using

                Dim controlLlena As Boolean = False

                Dim Fecha As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
                Dim importetotallista As Double = 0.0

                ' The requisition's approved amount is the sum of `monto_total` over all its
                ' lists; for example lists of 1000 and 250.5 give 1250.5.
                Dim comandolistatotal As New SqlCommand("select monto_total FROM ListaCompra where id_requisicion= @IdRequi", conexion)
                comandolistatotal.Parameters.AddWithValue("@IdRequi", idRequi)
                Dim readerlistatotal As SqlDataReader = comandolistatotal.ExecuteReader
                Do While readerlistatotal.Read
                    importetotallista = importetotallista + readerlistatotal.Item(0)
                Loop

                readerlistatotal.Close()

                ' Marks the requisition with `status_requi` 4 and `llena_full`, and records the
                ' current user as its validator.
                comandolistatotal = New SqlCommand("UPDATE REQUISICION SET status_requi=4, llena_full=1, monto_aprobado=@MontoAprobado, id_validacion=@IdValidacion, check_valida='true', porcentaje=0 WHERE id_requi = @IdRequi ", conexion)
                comandolistatotal.Parameters.AddWithValue("@MontoAprobado", importetotallista)
                comandolistatotal.Parameters.AddWithValue("@IdValidacion", usuarioID)
                comandolistatotal.Parameters.AddWithValue("@IdRequi", idRequi)
                comandolistatotal.ExecuteNonQuery()

                ' Both the validation and revision dates receive the same timestamp string.
                comandolistatotal = New SqlCommand("UPDATE fechas_requisicion SET fecha_validacion=@Fecha, fecha_revision=@Fecha WHERE id_requi = @IdRequi", conexion)
                comandolistatotal.Parameters.AddWithValue("@Fecha", Fecha)
                comandolistatotal.Parameters.AddWithValue("@IdRequi", idRequi)
                comandolistatotal.ExecuteNonQuery()

                Dim report As ReportesHelper = New ReportesHelper()
                report.AgregarOrdenCompra(IId_ListaCompra)

            Else
                MsgBox("Revisar Cotizacion principal")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim paramErrorLog As String = $"-- Autorizar compra -- {vbNewLine} {ex.Message}"
            Dim loggerHelper As New ErrorLoggerHelper
            loggerHelper.LogError(paramErrorLog)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the amounts typed into `DgvDetalle` as a new, non-principal quotation. One `Archivos`
    ''' row is inserted and its new id is used for one `cotizacion_detalle` row per item. The form
    ''' is then reset for the next quotation. Rows inserted before a failure stay in the database.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            Dim id_detalle As Integer = 0
            Dim precio_unitario As Double = 0
            Dim importe As Double = 0
            Dim total As Double = 0
            Dim fecha_entrega As Date = (Format(Today, " HH:mm:ss"))
            Dim cotizacion As Date
            Dim id_archivo As Integer = 0
            Dim importemx As Double = 0.0
            Dim Descripcionproducto As String = ""

            ' Only an empty amount is refused; a value of "0" passes.
            If txtImporte.Text = "" Then
                MsgBox("AGREGAR DATOS NECESARIOS")
            Else
                ' The parse result is ignored, so a label that does not parse stores 0 in
                ' `importemx`.
                If Double.TryParse(lblImporteMXN.Text, importemx) Then

                End If


                ' A pre-check over all items before any database write: a blank price or amount
                ' counts as 0, and any cell that does not convert aborts the whole insert.
                For Each dr As DataGridViewRow In DgvDetalle.Rows
                    Try
                        Dim precioCell = DgvDetalle.Item(5, dr.Index).Value
                        If IsDBNull(precioCell) OrElse String.IsNullOrWhiteSpace(precioCell.ToString()) Then
                            precio_unitario = 0
                        Else
                            precio_unitario = Convert.ToDouble(precioCell)
                        End If

                        Dim importeCell = DgvDetalle.Item(6, dr.Index).Value
                        If IsDBNull(importeCell) OrElse String.IsNullOrWhiteSpace(importeCell.ToString()) Then
                            importe = 0
                        Else
                            importe = Convert.ToDouble(importeCell)
                        End If

                    Catch ex As Exception
                        MessageBox.Show("Debe haber un precio unitario por cada partida.")
                        Exit Sub
                    End Try

                Next


                ' The file type is always written as 1 and the principal flag as 0, whatever
                ' `cmbTipoDocumento` shows; only btnGuardar sets a principal. SCOPE_IDENTITY
                ' returns the new id as a numeric value that converts to Integer on assignment.
                Dim query As String = "INSERT INTO archivos (nombre_archivo, ruta_archivo, terminado_archivos, id_tipoArchivo, id_requi, id_listaCompra, opc_Principal, fecha_entrega, importe, id_proveedor, id_TipoCambio, id_Moneda, importemx) " &
    "VALUES (@NombreArchivo, @RutaArchivo, 0, 1, @IdRequi, @IdListaCompra, 0, @FechaEntrega, @Importe, @IdProveedor, @idTipoCambio, @idMoneda, @importemx); SELECT SCOPE_IDENTITY();"

                Using comando As New SqlClient.SqlCommand(query, conexion)
                    ' SnombreFinal and SRutaFinal come from this quotation's upload in Button3_Click,
                    ' or are empty without one.
                    comando.Parameters.AddWithValue("@NombreArchivo", SnombreFinal)
                    comando.Parameters.AddWithValue("@RutaArchivo", SRutaFinal)
                    comando.Parameters.AddWithValue("@IdRequi", idRequi)
                    comando.Parameters.AddWithValue("@IdListaCompra", IId_ListaCompra)
                    comando.Parameters.AddWithValue("@FechaEntrega", dtpEntregaEstimada.Value)
                    ' The amount is passed as the textbox string, so SQL Server converts it to the
                    ' column type.
                    comando.Parameters.AddWithValue("@Importe", txtImporte.Text)
                    comando.Parameters.AddWithValue("@IdProveedor", cbProveedores.SelectedValue)
                    comando.Parameters.AddWithValue("@idTipoCambio", IidTipoCambio)
                    comando.Parameters.AddWithValue("@idMoneda", cbTipoMoneda.SelectedValue)
                    comando.Parameters.AddWithValue("@importemx", importemx)

                    id_archivo = comando.ExecuteScalar()
                End Using

                For Each dr As DataGridViewRow In DgvDetalle.Rows
                    Dim precioCell = DgvDetalle.Item(5, dr.Index).Value
                    If IsDBNull(precioCell) OrElse String.IsNullOrWhiteSpace(precioCell.ToString()) Then
                        precio_unitario = 0
                    Else
                        precio_unitario = DgvDetalle.Item(5, dr.Index).Value
                    End If

                    ' Column 6 holds the text formatted by the recalculation handlers, for example
                    ' "1,250.5", which is converted back to Double here under the current culture.
                    importe = DgvDetalle.Item(6, dr.Index).Value
                    id_detalle = DgvDetalle.Item(0, dr.Index).Value
                    fecha_entrega = DgvDetalle.Item(8, dr.Index).Value
                    fecha_entrega = DgvDetalle.Item(8, dr.Index).Value
                    Descripcionproducto = DgvDetalle.Item(9, dr.Index).Value


                    Dim query2 As String = "INSERT INTO cotizacion_detalle (id_listaCompra, id_archivo, precio_temporal, importe_temporal ,id_detalle, FechaEntrega, Descripcion) VALUES (@id_listaCompra, @id_archivo, @precio_temporal, @importe_temporal, @id_Detalle, @fechaEntrega, @descripcion)"

                    Using comando As New SqlClient.SqlCommand(query2, conexion)
                        comando.Parameters.AddWithValue("@id_listaCompra", IId_ListaCompra)
                        comando.Parameters.AddWithValue("@id_archivo", id_archivo)
                        comando.Parameters.AddWithValue("@precio_temporal", precio_unitario)
                        comando.Parameters.AddWithValue("@importe_temporal", importe)
                        comando.Parameters.AddWithValue("@id_detalle", id_detalle)
                        comando.Parameters.AddWithValue("@fechaEntrega", fecha_entrega.ToString("dd/MM/yyyy HH:mm:ss"))
                        comando.Parameters.AddWithValue("@descripcion", Descripcionproducto)

                        comando.ExecuteNonQuery()
                    End Using

                Next

                ' Clears the entry controls and the uploaded file name, so a further insert
                ' without a new upload stores an empty name and path.
                cbProveedores.SelectedIndex = -1
                txtImporte.Text = 0
                dtpEntregaEstimada.Value = Today
                txtTipoArchivo.Text = ""
                SnombreFinal = ""
                SRutaFinal = ""

                ' Reloading the item grid also zeroes the prices, ready for another supplier's
                ' quotation.
                formato_DgvArchivos()
                cargar_dgvArchivos()
                formato_DgvDetalle()
                cargar_ListaDetalleCompra()
                cargar_cbProveedores()

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim paramErrorLog As String = $"--Insertar cotizacion -- {vbNewLine} {ex.Message}"
            Dim loggerHelper As New ErrorLoggerHelper
            loggerHelper.LogError(paramErrorLog)
        End Try

    End Sub


    ''' <summary>
    ''' After an edit, each line amount is recomputed as unit price times quantity and the sum goes
    ''' to both amount fields. Example: rows 3 × 12.5 = 37.5 and 2 × 5 = 10 give 47.5. With currency
    ''' id 2 and a rate of 17 the peso label shows 807.5.
    ''' </summary>
    Private Sub DgvDetalle2_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DgvDetalle.CellEndEdit
        Try
            Dim TotalPartida As Double = 0
            Dim Total As Double = 0
            Dim cantidad As Double = 0
            For Each dr As DataGridViewRow In DgvDetalle.Rows
                cantidad = DgvDetalle.Item(1, dr.Index).Value
                TotalPartida = DgvDetalle.Item(5, dr.Index).Value * cantidad
                DgvDetalle.Item(6, dr.Index).Value = Format(TotalPartida, "###,###,###.##")

                Total = Total + TotalPartida
            Next
            txtImporte.Text = Total
            lblImporte.Text = "$ " & Format(Total, "###,###,###.##")
            ' Currency id 1 copies the total; id 2 multiplies by the parsed rate label, so a label
            ' reading "No hay registros" raises an exception that is shown and logged.
            If cbTipoMoneda.SelectedValue = 1 Then
                lblImporteMXN.Text = Total
            ElseIf cbTipoMoneda.SelectedValue = 2 Then
                lblImporteMXN.Text = Total * Double.Parse(lblTasaCambio.Text)
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim paramErrorLog As String = $"-- Editar partidas en lista -- {vbNewLine} {ex.Message}"
            Dim loggerHelper As New ErrorLoggerHelper
            loggerHelper.LogError(paramErrorLog)
        End Try

    End Sub
    Private Sub DgvDetalle_Click(sender As Object, e As EventArgs) Handles DgvDetalle.Click

    End Sub

    ''' <summary>
    ''' Keeps the grid's current text editor in the WithEvents field so `cellTextBox_KeyPress`
    ''' follows it. Non-text editors, such as the date column's, give Nothing and detach the
    ''' handler.
    ''' </summary>
    Private Sub DgvDetalle2_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles DgvDetalle.EditingControlShowing
        ' Setting the cellTextBox variable
        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
    End Sub


    ''' <summary>
    ''' Declared WithEvents so assigning a new editor moves the `Handles cellTextBox.KeyPress`
    ''' subscription to it automatically.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl
    ''' <summary>
    ''' Shows a stored quotation. Each item is priced from the `cotizacion_detalle` row of the
    ''' clicked quotation, and its supplier, currency, document type, file name, date and stored
    ''' peso amount fill the entry controls. Button4 is disabled so the shown quotation cannot be
    ''' inserted again until Button1_Click_4 or Button5 re-enables it.
    ''' </summary>
    Private Sub dgv_Archivos_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellClick
        Try
            If Me.dgv_Archivos.RowCount = 0 Then
                Exit Sub

            End If
            Button4.Enabled = False
            formato_DgvDetalle()
            Dim cantidad As Decimal = Decimal.Zero
            Dim ID_DETALLE As Integer = 0
            Dim ID_PRODUCTO As Integer = 0
            Dim precio_unitario As Double = 0
            Dim importe As Double = 0
            Dim total As Double = 0
            Dim unidad As String = ""
            Dim producto As String = ""
            Dim producto_foto As String = ""
            ' The quotation id comes from the hidden column 0 of the current row, not from the
            ' clicked cell's column.
            Dim id_archivo As Integer = dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(0).Value
            Dim importetotal As Double

            Dim fechaentregaproducto As Date
            Dim Descripcionproducto As String = ""

            dgv_Archivos.BeginEdit(True)
            Dim comando As New SqlCommand("select id_detalle, cantidad, producto, precio_unitario, importe, ISNULL(FechaEntrega, GETDATE()) AS FechaEntrega, Descripcion from requisicion_detalle where id_listaCompra= @IdListaCompra ", conexion)
            comando.Parameters.AddWithValue("@IdListaCompra", IId_ListaCompra)
            Dim reader As SqlDataReader = comando.ExecuteReader
            Do While reader.Read
                ID_DETALLE = reader.Item(0)
                cantidad = reader.Item(1)
                ID_PRODUCTO = reader.Item(2)

                Dim comando2 As New SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@IdProducto", conexion)
                comando2.Parameters.AddWithValue("@IdProducto", ID_PRODUCTO)
                Dim reader2 As SqlDataReader = comando2.ExecuteReader
                If reader2.Read Then
                    producto = reader2.Item(0)
                    unidad = reader2.Item(1)
                    producto_foto = System.Configuration.ConfigurationManager.AppSettings("FilePath") & reader2.Item(2)
                End If
                reader2.Close()

                Dim comando3 As New SqlCommand("select precio_temporal, importe_temporal, ISNULL(FechaEntrega, GETDATE()) AS FechaEntrega, Descripcion from cotizacion_detalle where id_Detalle=@IdDetalle and id_archivo= @IdArchivo", conexion)
                comando3.Parameters.AddWithValue("@IdDetalle", ID_DETALLE)
                comando3.Parameters.AddWithValue("@IdArchivo", id_archivo)
                Dim reader3 As SqlDataReader = comando3.ExecuteReader
                ' When an item has no row for this quotation, price, total, date and description
                ' keep the values from the previous item in the loop.
                If reader3.Read Then
                    precio_unitario = reader3.Item(0)
                    total = reader3.Item(1)
                    fechaentregaproducto = reader3.Item(2)
                    Descripcionproducto = reader3.Item(3)
                End If
                reader3.Close()

                importetotal += total

                DgvDetalle.Rows.Add(ID_DETALLE, cantidad, producto, unidad, producto_foto, precio_unitario, total, ID_PRODUCTO, fechaentregaproducto, Descripcionproducto)

            Loop
            reader.Close()
            lblImporte.Text = "$ " & Format(importetotal, "###,###,###.##")

            Dim comando4 As New SqlCommand("select id_moneda, importe, importemx, id_proveedor, id_tipoArchivo, nombre_archivo, fecha_entrega, id_tipoCambio from Archivos where id_archivo= @IdArchivo", conexion)
            comando4.Parameters.AddWithValue("@IdArchivo", id_archivo)
            Dim reader4 As SqlDataReader = comando4.ExecuteReader
            Dim idtipoCambio As Double = 0

            Do While reader4.Read
                cbTipoMoneda.SelectedValue = reader4.Item(0)
                ' The amount box receives the sum of the item totals just read, while the peso
                ' label takes the stored `importemx`.
                txtImporte.Text = importetotal
                lblImporteMXN.Text = reader4.Item(2)
                cbProveedores.SelectedValue = reader4.Item(3)
                cmbTipoDocumento.SelectedValue = reader4.Item(4)
                txtTipoArchivo.Text = reader4.Item(5)
                dtpEntregaEstimada.Value = reader4.Item(6)
                idtipoCambio = reader4.Item(7)

            Loop

            reader4.Close()
            ' Uses the rate stored with this quotation, not the newest one, so the rate shown
            ' matches the peso amount saved with it.
            Dim comando5 As New SqlCommand("SELECT TasaCambio, fecha_tipoCambio FROM TipoCambio WHERE id_tipoCambio= @IdTipoCambio", conexion)
            comando5.Parameters.AddWithValue("@IdTipoCambio", idtipoCambio)
            Dim reader5 As SqlDataReader = comando5.ExecuteReader()
            If reader5.Read Then
                lblTasaCambio.Text = reader5.Item(0)
                Label11.Text = "Tipo de Cambio al " & reader5.Item(1)
            Else
                lblTasaCambio.Text = "No hay registros"
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim paramErrorLog As String = $"-- Archivos click -- {vbNewLine} {ex.Message}"
            Dim loggerHelper As New ErrorLoggerHelper
            loggerHelper.LogError(paramErrorLog)
        End Try


    End Sub


    ''' <summary>
    ''' A click on the check box column sets every row's stored value to False; the clicked cell,
    ''' already in edit mode, then decides which single row ends up checked.
    ''' </summary>
    Private Sub dgv_Archivos_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

        If dgv_Archivos.RowCount > 0 Then
            For Each row2 As DataGridViewRow In dgv_Archivos.Rows
                Dim column As Integer = dgv_Archivos.CurrentCell.ColumnIndex
                If column = 8 Then
                    dgv_Archivos.BeginEdit(True)
                    row2.Cells(8).Value = False
                End If
            Next
        End If
    End Sub
    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cellTextBox.KeyPress
        '----------------------------------------
        ' only accept this keys in this textBox
        '----------------------------------------
        Dim txt As TextBox = TryCast(sender, TextBox)
        If txt Is Nothing Then
            e.Handled = True
            Return
        End If
        '----------------------------------------------------------------------------
        ' A numeric decimal value:
        '           without thousand separators
        '           accepts both current culture decimal separator and dot
        ' example:
        '           12345678
        '           12345678.90
        '           12345678,90
        '----------------------------------------------------------------------------

        ' get current TextBox decimal separator
        Dim decimalSeparator As String = Nothing
        ' declare flags
        Dim decimalSeparatorFlag As Boolean = Nothing
        Dim flagMinusPlusSign As Boolean = Nothing
        ' is valid input flag
        Dim validKey As Boolean

        ' separate entry cases
        Select Case e.KeyChar
            ' Both keys are turned into the culture's own separator; on a culture that uses a
            ' comma, typing "." enters ",".
            Case ","c, "."c
                ' get current decimal separator
                decimalSeparator = Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator
                ' change entered separator by the current one
                e.KeyChar = CChar(decimalSeparator)

                ' when the textBox is empty, all its text is selected or it only has a sign,
                ' a zero and the decimal separator are entered instead
                If Not (txt.TextLength <> 0 AndAlso txt.SelectionLength <> txt.TextLength) OrElse
                    (txt.TextLength = 1 AndAlso (txt.Text.Contains("-") OrElse Me.Text.Contains("+"))) Then
                    ' KEY ENTRY IS NOT ACCEPTED
                    ' send "{0}" string
                    ' this prevents other characters are entered in its place of decimal separator
                    ' E.G. when user select the full text of textBox and press the comma to enter a decimal separator
                    SendKeys.Send("{0}")
                    ' The separator key sent here comes back through this handler; the box then
                    ' already holds "0", so it is accepted and an empty box ends up as "0" plus
                    ' the separator.
                    SendKeys.Send("{" & decimalSeparator & "}")
                    e.Handled = True
                    Return
                Else
                    ' set flag to validate decimal separator
                    decimalSeparatorFlag = True
                End If

                ' Marks the separator as acceptable so the check below can still reject a second
                ' one.
                validKey = True

            ' Signs are accepted provisionally; the position and duplicate checks below decide.
            Case "+"c, "-"c
                ' minus (-) or plus (+) sign entry case
                ' set flag to validate minus or plus
                flagMinusPlusSign = True
                validKey = True

            ' Digits and control keys such as Backspace pass; any other character is swallowed.
            Case Else
                ' Check if entry key is number (0..9)
                Dim digit As Boolean = Char.IsDigit(e.KeyChar)
                ' Check if entry key is control key (Backspace, delete, escape, enter, return, home, end, del )
                Dim control As Boolean = Char.IsControl(e.KeyChar)
                ' Validate number and control character  (01234567890 and back space & delete key)
                If digit OrElse control Then
                    validKey = True
                Else
                    ' reject if some non valid key is entered
                    e.Handled = True
                    Return
                End If
        End Select

        ' if textBox has selected all characters and some one is validated
        If validKey And (txt.SelectionLength = txt.TextLength) Then
            ' clear textBox selected text
            txt.Text = String.Empty
        End If

        ' minus of plus sign
        If flagMinusPlusSign Then
            ' only accepted at the start and when the text has no sign yet
            If Not (txt.SelectionStart = 0 AndAlso txt.Text.IndexOf("-") < 0) OrElse
               Not (txt.Text.IndexOf("+") < 0) Then
                ' A sign is rejected unless the caret is at position 0 and the text has neither
                ' "-" nor "+" yet; for example "-" typed into "12" at the start gives "-12", but a
                ' second "-" is refused.
                e.Handled = True
                Return
            End If
        End If

        ' decimal separator
        If decimalSeparatorFlag Then
            ' Only one decimal separator may exist; the key is swallowed when the text already has
            ' one.
            If Not (txt.Text.IndexOf(decimalSeparator) < 0) Then
                ' reject decimal separator entry because text has one
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' On the unit price column, key and double-click events start edit mode at once so typing goes
    ''' into the filtered text editor.
    ''' </summary>
    Private Sub DgvDetalle_KeyUp(sender As Object, e As KeyEventArgs) Handles DgvDetalle.KeyUp
        If DgvDetalle.CurrentCell.ColumnIndex = 5 Then
            DgvDetalle.BeginEdit(True)
        End If
    End Sub
    Private Sub DgvDetalle_KeyDown(sender As Object, e As KeyEventArgs) Handles DgvDetalle.KeyDown
        If DgvDetalle.CurrentCell.ColumnIndex = 5 Then
            DgvDetalle.BeginEdit(True)
        End If
    End Sub
    Private Sub DgvDetalle_DoubleClick(sender As Object, e As EventArgs) Handles DgvDetalle.DoubleClick
        If DgvDetalle.CurrentCell.ColumnIndex = 5 Then
            DgvDetalle.BeginEdit(True)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected quotation unless it is the principal one, after confirmation. The
    ''' `Archivos` row is deleted and the local file is removed when its full path exists. The form
    ''' is then reset the same way as Button1_Click_4.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Try
            ' A local `SRuta` that hides the shared upload prefix; here it holds the full path
            ' from hidden column 7.
            Dim SRuta As String = ""
            Dim id_archivo As Integer = 0

            If dgv_Archivos.RowCount < 1 Then
                MsgBox("NO HAY ARCHIVOS PARA ELIMINAR")
            Else

                id_archivo = dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(0).Value
                Dim comando As New SqlCommand("select opc_principal from archivos where id_archivo= @IdArchivo ", conexion)
                comando.Parameters.AddWithValue("@IdArchivo", id_archivo)
                Dim reader As SqlDataReader = comando.ExecuteReader
                Do While reader.Read
                    ' A principal quotation cannot be deleted, since btnGuardar's copy into the
                    ' requisition depends on it.
                    If reader.Item(0) = True Then
                        MsgBox("No puedes eliminar este archivo, es Cotizacion principal")
                        Exit Sub

                    End If
                Loop
                reader.Close()


                'PARA SABER SI SI QUIERE ELIMINAR EL ARCHIVO
                If (MsgBox("¿Desea Eliminar Archivo seleccionado?", vbOKCancel, "Requisiciones") = vbOK) Then
                    Dim comando2 As New SqlCommand("delete archivos WHERE id_archivo = @IdArchivo ", conexion)
                    comando2.Parameters.AddWithValue("@IdArchivo", id_archivo)
                    comando2.ExecuteNonQuery()

                    ' Read after the delete but from the grid, which still holds the row until it
                    ' is reloaded below.
                    SRuta = dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(7).Value

                    If File.Exists(SRuta) Then
                        File.Delete(SRuta)
                    End If
                End If

                formato_DgvArchivos()
                cargar_dgvArchivos()
            End If

            ' Runs after either branch, so Button4 is enabled again even when there was nothing to
            ' delete.
            Button4.Enabled = True

            cargar_cbProveedores()
            cargar_Tipodocumentos()
            lblFolio.Text = idRequi
            lblFolioLista.Text = IId_ListaCompra
            lblImporte.Text = "$0"
            txtImporte.Text = "0"
            txtTipoArchivo.Text = ""
            cargar_ListaDetalleCompra()
            formato_importe()
            cargar_cbMoneda()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim paramErrorLog As String = $"-- Eliminar cotizacion -- {vbNewLine} {ex.Message}"
            Dim loggerHelper As New ErrorLoggerHelper
            loggerHelper.LogError(paramErrorLog)
        End Try


    End Sub

    ''' <summary>
    ''' Opens the quotation file with the program the operating system associates with its
    ''' extension.
    ''' </summary>
    Private Sub dgv_Archivos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Archivos.DoubleClick
        If dgv_Archivos.RowCount = 0 Then
            Exit Sub
        End If

        If dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(7).Value Is DBNull.Value Then
            MsgBox("NO SE ENCONTRO ARCHIVO DEL PRODUCTO SELECCIONADO")
        Else
            System.Diagnostics.Process.Start(dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(7).Value)
        End If

    End Sub

    Private Sub Button1_Click_2(sender As Object, e As EventArgs)
        For Each row As DataGridViewRow In dgv_Archivos.Rows
            Dim checkCell As DataGridViewCheckBoxCell = TryCast(row.Cells(7), DataGridViewCheckBoxCell)

            If checkCell IsNot Nothing AndAlso checkCell.Value IsNot Nothing AndAlso CBool(checkCell.Value) = True Then
                ' Acceder al valor de la primera columna (índice 0)
                Dim cellValue As String = row.Cells(0).Value.ToString()

                MsgBox(cellValue)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reprices every item at the clicked supplier's latest price, taken from the row with the
    ''' highest `id_detalle` for that product and supplier, or 0 when the supplier never priced the
    ''' item. That supplier is selected in the combo. Example: quantity 4 at 2.5 gives a line of 10,
    ''' added into the running total.
    ''' </summary>
    Private Sub DgvHistorico_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvHistorico.CellClick
        formato_DgvDetalle()
        Dim cantidad As Decimal = Decimal.Zero
        Dim ID_DETALLE As Integer = 0
        Dim ID_PRODUCTO As Integer = 0
        Dim precio_unitario As Double = 0
        Dim importe As Double = 0
        Dim total As Double = 0
        Dim unidad As String = ""
        Dim producto As String = ""
        Dim producto_foto As String = ""
        Dim fechaentregaproducto As Date
        Dim Descripcionproducto As String = ""
        ' The item grid is already cleared before this check, so clicking an empty history grid
        ' leaves the items grid empty.
        If DgvHistorico.RowCount = 0 Then
            Exit Sub
        End If
        ' Hidden column 4 holds the supplier id, passed unchanged as the query parameter.
        Dim idproveedorhistorico As Object = DgvHistorico.Rows(DgvHistorico.CurrentRow.Index).Cells(4).Value

        Dim comando As New SqlCommand("select id_detalle, cantidad, producto, precio_unitario, importe, ISNULL(FechaEntrega, GETDATE()) AS FechaEntrega, Descripcion from requisicion_detalle where id_listaCompra= @IdListaCompra ", conexion)
        comando.Parameters.AddWithValue("@IdListaCompra", IId_ListaCompra)
        Dim reader As SqlDataReader = comando.ExecuteReader
        Do While reader.Read
            ID_DETALLE = reader.Item(0)
            cantidad = reader.Item(1)
            ID_PRODUCTO = reader.Item(2)
            fechaentregaproducto = reader.Item(5)
            Descripcionproducto = reader.Item(6)

            Dim comando2 As New SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@IdProducto", conexion)
            comando2.Parameters.AddWithValue("@IdProducto", ID_PRODUCTO)
            Dim reader2 As SqlDataReader = comando2.ExecuteReader
            If reader2.Read Then
                producto = reader2.Item(0)
                unidad = reader2.Item(1)
                producto_foto = System.Configuration.ConfigurationManager.AppSettings("FilePath") & reader2.Item(2)
            End If
            reader2.Close()

            Dim comando4 As New SqlCommand("SELECT TOP 1 Precio_unitario, cantidad FROM requisicion_detalle where producto=@IdProducto and id_proveedor= @IdProveedor ORDER BY id_detalle desc", conexion)
            comando4.Parameters.AddWithValue("@IdProducto", ID_PRODUCTO)
            comando4.Parameters.AddWithValue("@IdProveedor", idproveedorhistorico)
            Dim reader4 As SqlDataReader = comando4.ExecuteReader
            If reader4.Read Then
                precio_unitario = reader4.Item(0)
            Else
                precio_unitario = 0
            End If
            reader4.Close()


            Dim comando3 As New SqlCommand("SELECT ProviderName FROM [BD_RenveMex].[dbo].[UTIL_Provider] where  Provider_ID= @IdProveedor ", conexion)
            comando3.Parameters.AddWithValue("@IdProveedor", idproveedorhistorico)
            Dim readr3 As SqlDataReader = comando3.ExecuteReader
            If readr3.Read Then
                cbProveedores.SelectedValue = idproveedorhistorico
                cbProveedores.Text = readr3.Item(0)
            End If
            readr3.Close()


            Dim comando2Prove As New SqlCommand("SELECT ProviderName FROM [BD_RenveMex].[dbo].[UTIL_Provider] where  Provider_ID= @IdProveedor ", conexion)
            comando2Prove.Parameters.AddWithValue("@IdProveedor", idproveedorhistorico)
            Dim readr2Prove As SqlDataReader = comando2Prove.ExecuteReader
            If readr2Prove.Read Then
            End If
            readr2Prove.Close()

            ' Unlike the loaders, this handler computes the line total itself, and the amount box
            ' is updated after every item so it ends with the full sum.
            total = (precio_unitario * cantidad)
            importe = importe + total
            DgvDetalle.Rows.Add(ID_DETALLE, cantidad, producto, unidad, producto_foto, precio_unitario, total, ID_PRODUCTO, fechaentregaproducto, Descripcionproducto)

            txtImporte.Text = importe

        Loop
        reader.Close()

        ' Converts the final total for the peso label: currency id 2 multiplies by the rate label,
        ' id 1 copies the total.
        If cbTipoMoneda.SelectedValue = 2 Then
            lblImporteMXN.Text = CDbl(lblTasaCambio.Text) * importe
        ElseIf cbTipoMoneda.SelectedValue = 1 Then
            lblImporteMXN.Text = importe
        End If


        lblImporte.Text = "$ " & Format(importe, "###,###,###.##")
    End Sub

    Private Sub DgvDetalle_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DgvDetalle.CellValueChanged
        ' The amounts this handler writes (column 6) need no recount. Mono raises the event again
        ' even for an unchanged value, so without this the handler would call itself without end.
        If e.ColumnIndex = 6 Then Exit Sub
        ' Runs for every cell change, including the rows added by the loaders, and recomputes all
        ' line amounts and the total from quantity and unit price.
        Dim TotalPartida As Double = 0.0
        Dim Total As Double = 0.0
        Dim cantidad As Double = 0.0

        For Each dr As DataGridViewRow In DgvDetalle.Rows
            cantidad = DgvDetalle.Item(1, dr.Index).Value
            TotalPartida = DgvDetalle.Item(5, dr.Index).Value * cantidad
            ' Writing column 6 raises this event again; the column 6 exit above ends that round.
            DgvDetalle.Item(6, dr.Index).Value = Format(TotalPartida, "###,###,###.##")
            Total = Total + TotalPartida
        Next
        txtImporte.Text = Total
        lblImporte.Text = "$ " & Format(Total, "###,###,###.##")
    End Sub
    ''' <summary>
    ''' Recomputes the peso label when the user picks a currency: id 2 multiplies the typed amount
    ''' by the rate label, for example 50 at 17 gives 850, and id 1 copies it. An amount that does
    ''' not parse only shows a message.
    ''' </summary>
    Private Sub cbTipoMoneda_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbTipoMoneda.SelectionChangeCommitted

        Dim tipoMoneda As Object = cbTipoMoneda.SelectedValue
        Dim importe As Double = 0.0
        Dim lblTasaCambioDeble As Double = 0.0
        If String.IsNullOrEmpty(txtImporte.Text) Then

        Else
            If Double.TryParse(txtImporte.Text, importe) Then

                lblTasaCambioDeble = Convert.ToDouble(lblTasaCambio.Text)
                If tipoMoneda = 2 Then
                    lblImporteMXN.Text = (importe * lblTasaCambioDeble).ToString()
                ElseIf tipoMoneda = 1 Then
                    lblImporteMXN.Text = importe.ToString()
                End If
            Else
                MessageBox.Show("El valor en el campo de importe no es válido.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change of the amount box, including those made by the recalculation handlers.
    ''' A rate label that does not parse, such as "No hay registros", shows a message on each
    ''' change.
    ''' </summary>
    Private Sub txtImporte_TextChanged(sender As Object, e As EventArgs) Handles txtImporte.TextChanged


        Dim tipoMoneda As Object = cbTipoMoneda.SelectedValue
        Dim importe As Double = 0.0
        Dim lblTasaCambioDeble As Double = 0.0
        If String.IsNullOrEmpty(txtImporte.Text) Then

        Else


            If Double.TryParse(lblTasaCambio.Text, lblTasaCambioDeble) Then
                If tipoMoneda = 1 Then
                    lblImporteMXN.Text = (importe * lblTasaCambioDeble).ToString()
                ElseIf tipoMoneda = 0 Then
                    lblImporteMXN.Text = importe.ToString()
                End If
            Else
                MessageBox.Show("El valor de la tasa de cambio no es válido.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a new quotation: Button4 is enabled again, the combos are rebound, and the items are
    ''' reloaded with zero prices and their editable columns restored.
    ''' </summary>
    Private Sub Button1_Click_4(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Button4.Enabled = True

            cargar_cbProveedores()
            cargar_Tipodocumentos()
            lblFolio.Text = idRequi
            lblFolioLista.Text = IId_ListaCompra
            lblImporte.Text = "$0"
            txtImporte.Text = "0"
            txtTipoArchivo.Text = ""
            cargar_ListaDetalleCompra()
            formato_importe()
            cargar_cbMoneda()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim paramErrorLog As String = $"-- Nueva cotizacion -- {vbNewLine} {ex.Message}"
            Dim loggerHelper As New ErrorLoggerHelper
            loggerHelper.LogError(paramErrorLog)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the quotation's estimated delivery date into every item row as a short date string,
    ''' overwriting per-item dates; the new-row placeholder is skipped.
    ''' </summary>
    Private Sub dtpEntregaEstimada_ValueChanged(sender As Object, e As EventArgs) Handles dtpEntregaEstimada.ValueChanged
        Try
            Dim nuevaFechaEntrega As Date = dtpEntregaEstimada.Value

            For Each row As DataGridViewRow In DgvDetalle.Rows
                If Not row.IsNewRow Then
                    row.Cells("8").Value = nuevaFechaEntrega.ToShortDateString()
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim paramErrorLog As String = $"-- Editar fechaEntrega -- {vbNewLine} {ex.Message}"
            Dim loggerHelper As New ErrorLoggerHelper
            loggerHelper.LogError(paramErrorLog)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the open list while the user types and puts the caret at the end, so typing continues
    ''' and autocomplete suggests from the text.
    ''' </summary>
    Private Sub cbProveedores_TextUpdate(sender As Object, e As EventArgs) Handles cbProveedores.TextUpdate
        If cbProveedores.DroppedDown Then
            cbProveedores.DroppedDown = False
            cbProveedores.SelectionStart = cbProveedores.Text.Length
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when the option is checked and when it is cleared, so the history
    ''' is reloaded in both cases and follows the supplier filter rule in
    ''' `cargar_ListaDetalleCompra`.
    ''' </summary>
    Private Sub rdBtnProviderPrices_CheckedChanged(sender As Object, e As EventArgs) Handles rdBtnProviderPrices.CheckedChanged
        cargar_ListaDetalleCompra()
    End Sub

End Class
