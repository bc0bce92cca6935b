' Runs a form for receiving one purchase list: it shows the list's detail rows and invoice files,
' and it updates progress percentages. On load it builds the layouts of dgv_detalle and
' dgv_Archivos, then fills them, the two combos and the header labels through the shared conexion,
' keyed by IId_ListaCompra and idRequi. Clicking the button column stores the row id in
' IIdRequisicionDetalle, opens frmInsertarCantidad and reloads both grids when it returns OK.
' Attaching a file takes two steps: Button2 copies the file under Modulo.SRuta, then Button4
' inserts its archivos row and recomputes the list and requisition percentages. Button5 deletes a
' file and repeats the recomputation, and Button3 compares received rows with the grid before
' closing with OK.
Imports System.Data.SqlClient
Imports System.Configuration
Public Class RecepcionOrdenesCompra

    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl
    ''' <summary>
    ''' Button column created once per form instance; every formato_DgvDetalle call clears the
    ''' columns and adds this same object back as the ninth column, index 8, which is the index
    ''' dgv_detalle_CellClick tests.
    ''' </summary>
    Dim GB As New DataGridViewButtonColumn
    ''' <summary>
    ''' Full destination path of the file last copied by Button2_Click; Button4_Click writes it to
    ''' archivos.ruta_archivo, so it must be set by a pick before a save.
    ''' </summary>
    Dim SRutaFinal As String = ""
    ''' <summary>
    ''' Generated file name from the last Button2_Click; it keeps its value across saves, so a
    ''' second save without a new pick reuses it.
    ''' </summary>
    Dim SnombreFinal As String = ""

    ''' <summary>
    ''' Rebuilds the detail grid from scratch: the column names "0" to "7" are the keys used for
    ''' widths below, and the column order must match the argument order of Rows.Add in
    ''' cargar_dgvDetalle.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_detalle.Columns.Clear()
        dgv_detalle.Columns.Add("0", "ID")
        dgv_detalle.Columns.Add("1", "CANT. PEDIDA")
        dgv_detalle.Columns.Add("2", "CANT. RECIBIDA")
        dgv_detalle.Columns.Add("3", "P. UNITARIO")
        dgv_detalle.Columns.Add("4", "PRODUCTO")
        dgv_detalle.Columns.Add("5", "UNIDAD")
        dgv_detalle.Columns.Add("6", "PARA/MOTIVO")
        dgv_detalle.Columns.Add("7", "PROVEEDOR")

        ' Text is assigned twice; the final value "Insertar" plus UseColumnTextForButtonValue
        ' makes every row's button show that caption instead of a cell value.
        GB.DataPropertyName = "ID"
        GB.Text = GB.DataPropertyName
        GB.HeaderText = ""
        GB.Name = "btn"
        GB.Text = "Insertar"
        GB.UseColumnTextForButtonValue = True

        dgv_detalle.Columns.Add(GB)

        ' The ID column is hidden but still holds requisicion_detalle.id_detalle, which the
        ' CellClick handler reads from Cells(0).
        dgv_detalle.Columns(0).Visible = False

        dgv_detalle.ReadOnly = False
        dgv_detalle.Columns(0).ReadOnly = True
        ' The loop covers all nine columns, 0 to 8, the button column included, so no cell can be
        ' typed into even though the grid itself is not read-only; shown values change only when
        ' the grid is reloaded.
        For i = 0 To 8
            dgv_detalle.Columns(i).ReadOnly = True

        Next

        dgv_detalle.Columns("1").Width = 60
        dgv_detalle.Columns("2").Width = 60
        dgv_detalle.Columns("3").Width = 60
        dgv_detalle.Columns("btn").Width = 70

    End Sub
    ''' <summary>
    ''' Six columns; column 0 carries id_archivo and column 4 the full file path, both hidden but
    ''' read by Button5_Click to delete the record and the file on disk.
    ''' </summary>
    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()

        dgv_Archivos.Columns.Add("0", "ID")
        dgv_Archivos.Columns.Add("1", "TIPO DE ARCHIVO")
        dgv_Archivos.Columns.Add("2", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("3", "PROVEEDOR")
        dgv_Archivos.Columns.Add("4", "RUTA DE ARCHIVO")
        dgv_Archivos.Columns.Add("5", "MONTO")

        dgv_Archivos.Columns(0).Visible = False
        dgv_Archivos.Columns(4).Visible = False

    End Sub
    ''' <summary>
    ''' For each requisicion_detalle row of IId_ListaCompra it runs three more lookups: product name
    ''' and unit id, unit text, and provider name. It then adds one grid row. Each lookup reads just
    ''' its first row and expects one to exist; Item(0) after a Read that found nothing throws.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Dim IID_product = 0
        Dim IID_requi = 0
        Dim Sunidad As String = ""
        Dim Sproducto = ""
        Dim ID_detalle = 0
        Dim cantidad = 0.0
        Dim producto = 0
        Dim motivo As String = ""
        Dim recibido As Boolean
        Dim Iproveedor_id As Integer, Iproveedor_name As String
        Dim cantidad_recibida, precioUnitario, precioAlmacen, PrecioEditado, IId_unidad, IId_Unidad_ As Double
        Dim SunidadCompuesta = ""

        ' The column order in this SELECT is the index order used by leer.Item(0) to Item(8)
        ' below.
        Dim comando As New SqlCommand("select id_detalle, cantidad, producto, motivo, recibido, id_proveedor, cantidad_recibida, precio_unitario, precio_unitario_almacen from requisicion_detalle where id_ListaCompra= @id_ListaCompra", conexion)
        comando.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
        Dim leer As SqlDataReader = comando.ExecuteReader
        While leer.Read
            ID_detalle = leer.Item(0)
            cantidad = leer.Item(1)
            producto = leer.Item(2)
            motivo = leer.Item(3)
            recibido = leer.Item(4)
            Iproveedor_id = leer.Item(5)
            cantidad_recibida = leer.Item(6)
            precioUnitario = leer.Item(7)
            precioAlmacen = leer.Item(8)


            ' The product lookup supplies both the display name and the id_unidad used by the next
            ' query, so it must run first.
            Dim comando2 As New SqlCommand("Select prod_nombre, id_unidad from productos where id_producto=@id_producto", conexion)
            comando2.Parameters.AddWithValue("@id_producto", producto)
            Dim leer2 As SqlDataReader = comando2.ExecuteReader

            leer2.Read()
            Sproducto = leer2.Item(0)
            IId_Unidad_ = leer2.Item(1)
            leer2.Close()

            comando2 = New SqlCommand("Select unidad_tipo from unidades where id_unidad=@id_unidad", conexion)
            comando2.Parameters.AddWithValue("@id_unidad", IId_Unidad_)
            Dim leer5 As SqlDataReader = comando2.ExecuteReader
            leer5.Read()
            SunidadCompuesta = leer5.Item(0)
            leer5.Close()
            comando2 = New SqlCommand("Select ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_ID=@Provider_ID", conexion)
            comando2.Parameters.AddWithValue("@Provider_ID", Iproveedor_id)
            Dim leer3 As SqlDataReader = comando2.ExecuteReader
            leer3.Read()
            Iproveedor_name = leer3.Item(0)

            leer3.Close()
            ' The price column shows precio_unitario when precio_unitario_almacen is 0 and the
            ' almacen price when it is positive. Example: 12.5 and 0 gives 12.5, while 12.5 and 14
            ' gives 14. A negative almacen price matches neither branch, so that row is not added.
            If precioAlmacen = 0 Then
                Me.dgv_detalle.Rows.Add(ID_detalle, cantidad, cantidad_recibida, precioUnitario, Sproducto, SunidadCompuesta, motivo, Iproveedor_name, recibido, precioAlmacen)
            End If
            If precioAlmacen > 0 Then
                Me.dgv_detalle.Rows.Add(ID_detalle, cantidad, cantidad_recibida, precioAlmacen, Sproducto, SunidadCompuesta, motivo, Iproveedor_name, recibido, precioAlmacen)
            End If
        End While
        ' Closed only after the loop, once every row has had its lookups.
        leer.Close()

    End Sub
    ''' <summary>
    ''' Fills the provider combo with the distinct providers that have detail rows in this list;
    ''' SelectedValue is the id_proveedor that Button4_Click stores with an attached file.
    ''' </summary>
    Private Sub cargar_CmbProveedor()
        Dim sqlp As String = "SELECT  DISTINCT(det.id_proveedor), ProviderName FROM requisicion_detalle as Det inner join [BD_RenveMex].[dbo].[UTIL_Provider] as Prov on det.id_proveedor= prov.Provider_ID where id_ListaCompra=@id_ListaCompra "
        Dim SqlAdapterP As SqlDataAdapter
        SqlAdapterP = New SqlDataAdapter(sqlp, conexion)
        SqlAdapterP.SelectCommand.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
        Dim dtProve As DataTable = New DataTable("Proveedores")
        SqlAdapterP.Fill(dtProve)
        With cmbProveedores
            .DataSource = dtProve
            .DisplayMember = "ProviderName"
            .ValueMember = "id_proveedor"
        End With
    End Sub

    ''' <summary>
    ''' Loads every file type into cmbTipoDocumento; on any error it shows the exception text and
    ''' then a second fixed message, and the combo stays unbound.
    ''' </summary>
    Private Sub cargar_Tipodocumentos()
        Try
            Dim sql As String = "SELECT id_tipoArchivo, tipo_Archivo FROM tipoArchivo"
            Dim SqlAdapter As SqlDataAdapter
            SqlAdapter = New SqlDataAdapter(sql, conexion)
            Dim dt As DataTable = New DataTable("Documentos")
            SqlAdapter.Fill(dt)
            With cmbTipoDocumento
                .DataSource = dt
                .DisplayMember = "tipo_Archivo"
                .ValueMember = "id_TipoArchivo"

            End With
            ' Preselects type id 2. It is the only type cargar_dgvArchivos lists and the type for
            ' which Button4_Click sets FacturaRecibida.
            cmbTipoDocumento.SelectedValue = 2
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MsgBox("Llenar Estado de requsicion")
        End Try

    End Sub
    ''' <summary>
    ''' Fills the header labels for requisition idRequi. A date label is written only when its
    ''' column is not NULL, so dates not yet reached keep whatever text the label already had.
    ''' </summary>
    Private Sub cargar_panelDatos()
        Dim iControl As Integer = 0

        ' One row is expected for the join on id_requi; with several, the loop leaves the last
        ' row's dates on the labels.
        Dim comando As New SqlCommand("select fecha_emision, fecha_revision, fecha_autorizacion, fecha_validacion, fecha_concretada, id_usuario FROM REQUISICION INNER JOIN fechas_requisicion on requisicion.id_requi= fechas_requisicion.id_requi  WHERE requisicion.id_requi=@id_requi ", conexion)
        comando.Parameters.AddWithValue("@id_requi", idRequi)
        Dim leer As SqlDataReader = comando.ExecuteReader
        While leer.Read

            lblFolio.Text = idRequi
            If leer.Item(0) IsNot System.DBNull.Value Then
                ' Each date is shown day first with a 24-hour time, in the dd/MM/yyyy HH:mm:ss
                ' pattern used for all five labels.
                lblFechaSolic.Text = Format(leer.Item(0), "dd/MM/yyyy HH:mm:ss")
            End If

            If leer.Item(1) IsNot System.DBNull.Value Then
                lblFechaRevi.Text = Format(leer.Item(1), "dd/MM/yyyy HH:mm:ss")
            End If

            If leer.Item(2) IsNot System.DBNull.Value Then
                lblFechaAutoriza.Text = Format(leer.Item(2), "dd/MM/yyyy HH:mm:ss")
            End If
            If leer.Item(3) IsNot System.DBNull.Value Then
                lblFechaCompras.Text = Format(leer.Item(3), "dd/MM/yyyy HH:mm:ss")
            End If
            If leer.Item(4) IsNot System.DBNull.Value Then
                lblFechaConcretada.Text = Format(leer.Item(4), "dd/MM/yyyy HH:mm:ss")
            End If
        End While
        leer.Close()


        'SOLICITANTE
        Dim comando1 As New SqlCommand("SELECT nombre_completo, requisicion.id_usuario FROM requisicion INNER JOIN Usuarios ON requisicion.id_usuario = usuarios.id_usuario where id_REQUI=@id_requi ", conexion)
        comando1.Parameters.AddWithValue("@id_requi", idRequi)
        Dim leer1 As SqlDataReader = comando1.ExecuteReader

        ' Only the first row is read; usuarioRequi is set here as a side effect, and if the
        ' requisition has no matching user, Item(0) throws.
        leer1.Read()
        If leer1.Item(0) IsNot System.DBNull.Value Then
            lblSolicita.Text = leer1.Item(0)
            usuarioRequi = leer1.Item(1)
        End If

        leer1.Close()


        'COMPRAS

        Dim comando2 As New SqlCommand("SELECT nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@id_requi ", conexion)
        comando2.Parameters.AddWithValue("@id_requi", idRequi)
        Dim leer2 As SqlDataReader = comando2.ExecuteReader

        ' Validator name; the label changes only when the join returns a non-NULL name.
        While leer2.Read
            If leer2.Item(0) IsNot System.DBNull.Value Then
                lblCompras.Text = leer2.Item(0)

            End If
        End While
        leer2.Close()

        'AUTORIZA
        Dim comando3 As New SqlCommand("SELECT nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@id_requi ", conexion)
        comando3.Parameters.AddWithValue("@id_requi", idRequi)
        Dim leer3 As SqlDataReader = comando3.ExecuteReader

        ' Same pattern for the authoriser, joined through requisicion.id_autorizante.
        While leer3.Read
            If leer3.Item(0) IsNot System.DBNull.Value Then
                lblAutoriza.Text = leer3.Item(0)

            End If
        End While
        leer3.Close()


    End Sub

    ''' <summary>
    ''' Lists only the archivos rows of type 2 for this list. Files of other types are stored but
    ''' never shown, so dgv_Archivos.RowCount is the count of type 2 files that Button3_Click and
    ''' Button5_Click rely on.
    ''' </summary>
    Private Sub cargar_dgvArchivos()
        Dim idArchivo As Integer = 0
        Dim idTipo As Integer = 0
        Dim sTipo As String = ""

        Dim nombre As String = ""
        Dim sProveedor As String = ""
        Dim iProveedor As Integer = 0
        Dim rutaArchivo As String = ""
        Dim Montos_Factura As Double = "0.0"

        ' The type filter is written as the string '2' and compared against id_tipoArchivo in SQL.
        Dim command As New SqlCommand("select id_archivo, id_tipoArchivo, nombre_archivo, ruta_archivo, id_proveedor, importe from Archivos where id_ListaCompra= @id_ListaCompra and id_tipoArchivo='2'", conexion)
        command.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
        Dim read As SqlDataReader = command.ExecuteReader

        While read.Read

            idArchivo = read(0)
            idTipo = read(1)
            nombre = read(2)
            ' The displayed path is the FilePath app setting prefixed to the stored ruta_archivo;
            ' Button5_Click later deletes whatever file sits at this combined path.
            rutaArchivo = ConfigurationManager.AppSettings("FilePath") & read(3)
            iProveedor = read(4)
            Montos_Factura = read(5)
            ' Provider name and type name are looked up per file row, each expecting exactly one
            ' match.
            Dim command2 As New SqlCommand("select ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_ID= @Provider_ID", conexion)
            command2.Parameters.AddWithValue("@Provider_ID", iProveedor)
            Dim read2 As SqlDataReader = command2.ExecuteReader
            read2.Read()
            sProveedor = read2.Item(0)
            read2.Close()

            Dim command3 As New SqlCommand("select tipo_archivo from TipoArchivo where id_tipoARchivo=@id_tipoArchivo", conexion)
            command3.Parameters.AddWithValue("@id_tipoArchivo", idTipo)
            Dim read3 As SqlDataReader = command3.ExecuteReader
            read3.Read()
            sTipo = read3.Item(0)
            read3.Close()

            ' The amount is formatted with "$ ###,###,###.##". Under a culture using comma groups
            ' and a dot, 1234.5 shows as "$ 1,234.5", and 0 shows as just "$ " because # prints no
            ' insignificant zeros.
            Me.dgv_Archivos.Rows.Add(idArchivo, sTipo, nombre, sProveedor, rutaArchivo, Format(Montos_Factura, "$ ###,###,###.##"))

        End While
        read.Close()
    End Sub

    ''' <summary>
    ''' Marks the list finished by forcing estatus 1 and porcentaje 100, whatever the computed
    ''' percentage was.
    ''' </summary>
    Private Sub completarOrdenCompra()

        Dim fechaRecepcion = Format(Today, "dd/MM/yyyy HH:mm:ss")

        Dim comando As New SqlCommand("UPDATE ListaCompra SET estatus=1, porcentaje =100 WHERE id_ListaCompra = @id_ListaCompra ", conexion)
        comando.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)

        comando.ExecuteNonQuery()

    End Sub
    ''' <summary>
    ''' Each formato_ call must run before its cargar_ call, because the cargar_ methods add rows by
    ''' position into the columns the formato_ methods create; all loads depend on IId_ListaCompra
    ''' and idRequi being set before the form is shown.
    ''' </summary>
    Private Sub RecepcionOrdenesCompra_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.MaximizeBox = False
        ' The folio label is set here and set again inside cargar_panelDatos, which writes it only
        ' when the date query returns a row.
        lblFolio.Text = idRequi
        formato_DgvDetalle()
        cargar_dgvDetalle()
        cargar_CmbProveedor()
        cargar_Tipodocumentos()

        ' Clears the file name and amount so that Button4_Click refuses to save until a file is
        ' picked and an amount typed.
        txtTipoArchivo.Text = ""
        txtMonto.Text = ""
        cargar_panelDatos()

        formato_DgvArchivos()
        cargar_dgvArchivos()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Returning Cancel closes the form when it is shown modally, without writing anything.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Needs at least one invoice file in dgv_Archivos. It counts detail rows with recibido true in
    ''' the database and compares the count with the grid's row count. Example: 4 grid rows with 3
    ''' received gives the incomplete message; OK there returns DialogResult.OK without calling
    ''' completarOrdenCompra, so the list keeps its estatus and percentage.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If dgv_Archivos.RowCount >= 1 Then
            Dim comando2 As New SqlCommand("select recibido from requisicion_detalle where id_listaCompra= @id_ListaCompra", conexion)
            comando2.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
            Dim leer As SqlDataReader = comando2.ExecuteReader
            Dim numeroRegistro As Integer
            While leer.Read
                ' The count is built from the database rather than from the grid, so it includes
                ' changes saved by frmInsertarCantidad even before a reload.
                If leer.Item(0) = True Then
                    numeroRegistro = numeroRegistro + 1
                End If

            End While
            leer.Close()

            ' Reaching or exceeding the grid's row count counts as complete; only this branch
            ' calls completarOrdenCompra before returning OK.
            If numeroRegistro >= dgv_detalle.RowCount Then
                If MsgBox("¿Desea confirmar recepcion requisición?", MsgBoxStyle.OkCancel, "Requisiciones") = MsgBoxResult.Ok Then
                    completarOrdenCompra()
                    Me.DialogResult = DialogResult.OK
                End If
            ElseIf (numeroRegistro < dgv_detalle.RowCount) Then
                If MsgBox("Pedido incompleto, se va a generar una requisicion nueva con los articulos faltantes, ¿Desea confirmar recepcion requisición?", MsgBoxStyle.OkCancel, "Requisiciones") = MsgBoxResult.Ok Then
                    Me.DialogResult = DialogResult.OK
                End If
            End If

        Else
            MsgBox("Adjuntar archivos, No es posible completar sin factura adjunta")
        End If


    End Sub

    ''' <summary>
    ''' Copies the chosen file into Modulo.SRuta under a generated name and shows that name in
    ''' txtTipoArchivo. No database row is written until Button4_Click.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        OpenFileDialog1.Title = ("Seleccione archivo")
        ' The filter's first entry accepts pdf, xlsx and xml, and the second allows any file.
        OpenFileDialog1.Filter = "Image files (*.PDF, *.xlsx) | *.pdf; *.xlsx; *.xml |All files (*.*)|*.*"

        '--------------------------------------------------------------
        ' Vamos a agregar el archivo
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then

            Dim SFecha As String = Format(Date.Today, "ddMMyy")

            ' Vamos a renombrar el documento
            Dim SExtension As String = System.IO.Path.GetExtension(OpenFileDialog1.FileName)
            ' Vamos a hacer que el documento sea único por reintegro
            Dim I As Integer = System.DateTime.Now.Millisecond And Integer.MaxValue

            ' Vamos a realizar el nombre final
            SnombreFinal = SFecha & "_" & idRequi & "_" & usuarioID & "_" & I & SExtension

            ' The name has the form ddMMyy_idRequi_usuarioID_millisecond plus the original
            ' extension, for example 15_3_427.pdf after the date part. File.Copy here does not
            ' overwrite, so it throws if that exact name already exists in the folder.
            SRutaFinal = Modulo.SRuta & SnombreFinal

            ' Vamos a crear la ruta con el modificador de apertura
            System.IO.File.Copy(OpenFileDialog1.FileName, SRutaFinal)
            ' txtTipoArchivo acts as the "file picked" flag that Button4_Click checks before
            ' inserting.
            txtTipoArchivo.Text = SnombreFinal
        Else
            ' Cancelling the dialog leaves SnombreFinal and SRutaFinal at their previous values.
            MsgBox("No seleccionaste nada")

        End If


    End Sub
    ''' <summary>
    ''' Reacts only to clicks in column 8, the GB button column. It passes the hidden id_detalle
    ''' through IIdRequisicionDetalle and opens frmInsertarCantidad modally; on OK both grids are
    ''' rebuilt so the new quantities and files show.
    ''' </summary>
    Private Sub dgv_detalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_detalle.CellClick
        '-----------------------------------------------------------------
        If (dgv_detalle.CurrentCell.ColumnIndex = 8) Then
            dgv_detalle.BeginEdit(True)
            ' CurrentRow is the clicked row at this point, so Cells(0) is that row's hidden
            ' id_detalle.
            IIdRequisicionDetalle = dgv_detalle.CurrentRow.Cells(0).Value

            If (frmInsertarCantidad.ShowDialog() = DialogResult.OK) Then


                formato_DgvDetalle()
                cargar_dgvDetalle()
                formato_DgvArchivos()
                cargar_dgvArchivos()
            End If

        End If

    End Sub

    Private Sub dgv_detalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_detalle.CellContentClick

    End Sub

    Private Sub dgv_detalle_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_detalle.CellDoubleClick

    End Sub
    Private Sub dgv_detalle_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_detalle.CellEndEdit

    End Sub

    Private Sub dgv_detalle_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_detalle.EditingControlShowing

    End Sub

    Private Sub dgv_detalle_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_detalle.KeyDown

    End Sub

    Private Sub dgv_detalle_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_detalle.KeyUp
    End Sub

    ''' <summary>
    ''' Saves the picked file as an archivos row and then recomputes percentages. The list's
    ''' percentage is received quantity out of 90 plus 10 for an invoice, and the requisition's
    ''' percentage is the average over all of its lists. Both checks below must pass before anything
    ''' is written.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim SFactura_Status As Boolean = False
        Dim cantidadRecibidaSumatoria As Double = 0.0
        Dim cantidadSumatoria As Double = 0.0
        Dim porcentaje As Double = 0.0
        Dim porcentajeFactura As Double = 0.0
        Dim porcentaje_Requi As Double = 0.0
        Dim porcentaje_Suma As Double = 0.0
        Dim cont As Double = 0.0

        ' A file must have been picked in Button2_Click and an amount typed; otherwise nothing is
        ' written.
        If (txtTipoArchivo.Text = "" Or txtMonto.Text = "") Then
            MsgBox("AGREGAR DATOS NECESARIOS U OBLIGATORIOS")
        Else

            'Insertando el archivo a la BD.
            Dim cmdInsertArchivoCOM As New SqlCommand("INSERT INTO archivos (nombre_archivo, ruta_archivo, terminado_archivos, id_tipoArchivo, id_requi, id_listaCompra, opc_Principal,  importe, id_proveedor) VALUES (@nombre_archivo, @ruta_archivo, '0', @id_tipoArchivo, @id_requi, @id_listaCompra, '0', @importe, @id_proveedor)", conexion)
            cmdInsertArchivoCOM.Parameters.AddWithValue("@nombre_archivo", SnombreFinal)
            cmdInsertArchivoCOM.Parameters.AddWithValue("@ruta_archivo", SRutaFinal)
            cmdInsertArchivoCOM.Parameters.AddWithValue("@id_tipoArchivo", cmbTipoDocumento.SelectedValue)
            cmdInsertArchivoCOM.Parameters.AddWithValue("@id_requi", idRequi)
            cmdInsertArchivoCOM.Parameters.AddWithValue("@id_listaCompra", IId_ListaCompra)
            ' The amount is passed as the text typed in txtMonto, which the KeyPress handler
            ' limits to digits and at most one dot.
            cmdInsertArchivoCOM.Parameters.AddWithValue("@importe", txtMonto.Text)
            ' The provider is whichever entry is selected in cmbProveedores, not one derived from
            ' the file.
            cmdInsertArchivoCOM.Parameters.AddWithValue("@id_proveedor", cmbProveedores.SelectedValue)

            ' ExecuteNonQuery returns the affected row count, which is converted to Boolean here,
            ' so one inserted row counts as success.
            If cmdInsertArchivoCOM.ExecuteNonQuery() Then
                ' Clearing the name forces a new pick before the next save; txtMonto keeps its
                ' value.
                txtTipoArchivo.Text = ""
                ' Only an invoice, type 2, flips FacturaRecibida; saving another type leaves it as
                ' it was.
                If CInt(cmbTipoDocumento.SelectedValue) = 2 Then


                Dim cmdFacturaStatus As New SqlCommand("UPDATE ListaCompra SET FacturaRecibida = 1 WHERE id_ListaCompra = @id_ListaCompra ", conexion)
                cmdFacturaStatus.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)

                cmdFacturaStatus.ExecuteNonQuery()
                End If


            End If


            ' The totals cover every detail row of the list, not only the rows visible in the
            ' grid.
            cantidadRecibidaSumatoria = 0.0


            ' Both sums are read from the database so they reflect quantities saved elsewhere.
            Dim comando As New SqlCommand("select cantidad, cantidad_recibida from requisicion_detalle where id_listaCompra= @id_ListaCompra", conexion)
            comando.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
            Dim leer As SqlDataReader = comando.ExecuteReader
            While leer.Read
                cantidadSumatoria = cantidadSumatoria + leer(0)
                cantidadRecibidaSumatoria = cantidadRecibidaSumatoria + leer(1)
            End While
            leer.Close()

            Dim comando2 As New SqlCommand("Select count(*) from Listacompra where id_requisicion= @id_requi and id_listaCompra=@id_ListaCompra and FacturaRecibida=1", conexion)
            comando2.Parameters.AddWithValue("@id_requi", idRequi)
            comando2.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
            ' FacturaRecibida was set to 1 just above when an invoice of type 2 was inserted, so in
            ' that case this count is at least 1 and the 10 is added.
            Dim Flag_FacturaPago As Integer = comando2.ExecuteScalar.ToString
            If Flag_FacturaPago > 0 Then
                porcentajeFactura = 10
            Else
                porcentajeFactura = 0
            End If

            ' Received quantity earns up to 90 points and an invoice earns the other 10. Example:
            ' ordered 10 and 10, received 5 and 10, so 15 * 90 / 20 = 67.5. CInt rounds half to
            ' even, giving 68, plus 10 is 78. With no ordered quantity only the invoice points count.
            If cantidadSumatoria <> 0 Then
                porcentaje = CInt((cantidadRecibidaSumatoria * 90) / cantidadSumatoria) + porcentajeFactura
            Else
                porcentaje = porcentajeFactura
            End If


            ' Stores the list's new percentage before it is read back below, so the average
            ' includes this update.
            Dim cmdNewPorcent As New SqlCommand("UPDATE ListaCompra SET porcentaje=@porcentaje where id_listaCompra= @id_ListaCompra", conexion)
            cmdNewPorcent.Parameters.AddWithValue("@porcentaje", porcentaje)
            cmdNewPorcent.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
            cmdNewPorcent.ExecuteNonQuery()

            ' Averages the porcentaje of every ListaCompra of the requisition. Example: lists at
            ' 78 and 100 give 178 / 2 = 89 for the requisition.
            Dim cmdNewPorcentRequi As New SqlCommand("select porcentaje from ListaCompra where id_requisicion= @id_requi", conexion)
            cmdNewPorcentRequi.Parameters.AddWithValue("@id_requi", idRequi)
            Dim readerRequi As SqlDataReader = cmdNewPorcentRequi.ExecuteReader
            While readerRequi.Read()
                porcentaje_Suma += readerRequi(0)
                cont += 1
            End While
            readerRequi.Close()

            porcentaje_Requi = porcentaje_Suma / cont

            Dim cmdNewPorcentRequiUPDATE As New SqlCommand("UPDATE requisicion SET porcentaje=@porcentaje where id_requi= @id_requi", conexion)
            cmdNewPorcentRequiUPDATE.Parameters.AddWithValue("@porcentaje", porcentaje_Requi)
            cmdNewPorcentRequiUPDATE.Parameters.AddWithValue("@id_requi", idRequi)
            cmdNewPorcentRequiUPDATE.ExecuteNonQuery()

            ' Reloads the file grid so the new file appears if it is of type 2.
            formato_DgvArchivos()
            cargar_dgvArchivos()

        End If


    End Sub

    ''' <summary>
    ''' Deletes the selected file's record and its file on disk, then redoes the Button4_Click
    ''' percentage calculation. Here the invoice flag comes from counting the type 2 archivos rows
    ''' still present, and FacturaRecibida is reset to 0 when none remain.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim cantidadRecibidaSumatoria As Double = 0.0
        Dim cantidadSumatoria As Double = 0.0
        Dim porcentaje As Double = 0.0
        Dim path As String = ""
        Dim porcentajeFactura As Double = 0.0

        Dim porcentaje_Requi As Double = 0.0
        Dim porcentaje_Suma As Double = 0.0
        Dim cont As Double = 0.0
        Dim idArchivoDelete As Integer = 0

        If dgv_Archivos.RowCount < 1 Then
            MsgBox("NO HAY ARCHIVOS PARA ELIMINAR")


        Else
            ' The id comes from the hidden column 0 of the current row, read before the
            ' confirmation so the row is fixed before anything changes.
            idArchivoDelete = dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(0).Value


            If MsgBox("¿Desea Eliminar Archivo seleccionado?", MsgBoxStyle.OkCancel, "Requisiciones") = MsgBoxResult.Ok Then
                Dim comandoEliminar As New SqlCommand("delete archivos WHERE id_archivo = @id_archivo ", conexion)
                comandoEliminar.Parameters.AddWithValue("@id_archivo", idArchivoDelete)
                comandoEliminar.ExecuteNonQuery()


                ' The path is read after the delete but before any reload, so the grid still shows
                ' the same row.
                path = dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(4).Value

                ' Checking existence first means a file already gone from disk does not stop the
                ' recalculation.
                If System.IO.File.Exists(path) Then
                    System.IO.File.Delete(path)
                End If

                cantidadRecibidaSumatoria = 0.0
                Dim cmdRecalculoPorcentaje As New SqlCommand("select cantidad, cantidad_recibida from requisicion_detalle where id_listaCompra= @id_ListaCompra", conexion)
                cmdRecalculoPorcentaje.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
                Dim readerRecalculoPorct As SqlDataReader = cmdRecalculoPorcentaje.ExecuteReader
                While readerRecalculoPorct.Read
                    cantidadSumatoria = cantidadSumatoria + readerRecalculoPorct.Item(0)
                    cantidadRecibidaSumatoria = cantidadRecibidaSumatoria + readerRecalculoPorct.Item(1)
                End While
                readerRecalculoPorct.Close()
                ' Counting the remaining invoice files replaces the FacturaRecibida lookup used by
                ' Button4_Click. Example: deleting the only invoice gives 0, clears
                ' FacturaRecibida and drops the list's percentage by 10.
                Dim cmdVerificacionCount As New SqlCommand("Select count(*) from archivos where id_requi= @id_requi and id_listaCompra=@id_ListaCompra and id_tipoARchivo=2", conexion)
                cmdVerificacionCount.Parameters.AddWithValue("@id_requi", idRequi)
                cmdVerificacionCount.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
                Dim Flag_FacturaPago As Integer = cmdVerificacionCount.ExecuteScalar.ToString
                Dim comando As SqlCommand
                If Flag_FacturaPago > 0 Then
                    porcentajeFactura = 10
                Else
                    porcentajeFactura = 0
                    comando = New SqlCommand("UPDATE ListaCompra SET FacturaRecibida=0 where id_listaCompra= @id_ListaCompra", conexion)
                    comando.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
                    comando.ExecuteNonQuery()
                End If
                ' Same formula as in Button4_Click; with an ordered total of zero only the invoice
                ' points remain.
                If cantidadSumatoria <> 0 Then
                    porcentaje = CInt((cantidadRecibidaSumatoria * 90) / cantidadSumatoria) + porcentajeFactura
                Else
                    porcentaje = porcentajeFactura
                End If

                comando = New SqlCommand("UPDATE ListaCompra SET porcentaje=@porcentaje where id_listaCompra= @id_ListaCompra", conexion)
                comando.Parameters.AddWithValue("@porcentaje", porcentaje)
                comando.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
                comando.ExecuteNonQuery()

                Dim cmdNewCalPorcentReq As New SqlCommand("select porcentaje from ListaCompra where id_requisicion= @id_requi", conexion)
                cmdNewCalPorcentReq.Parameters.AddWithValue("@id_requi", idRequi)
                Dim readerPorcentReq As SqlDataReader = cmdNewCalPorcentReq.ExecuteReader
                While readerPorcentReq.Read()
                    porcentaje_Suma += readerPorcentReq.Item(0)
                    cont += 1
                End While
                readerPorcentReq.Close()

                ' Same requisition average as in Button4_Click, taken after this list's new
                ' percentage has been written.
                porcentaje_Requi = porcentaje_Suma / cont
                comando = New SqlCommand("UPDATE requisicion SET porcentaje=@porcentaje where id_requi= @id_requi", conexion)
                comando.Parameters.AddWithValue("@porcentaje", porcentaje_Requi)
                comando.Parameters.AddWithValue("@id_requi", idRequi)
                comando.ExecuteNonQuery()

                formato_DgvArchivos()
                cargar_dgvArchivos()

            End If
            ' This reload also runs when the deletion is cancelled, so the grid count checked next
            ' is always current.
            formato_DgvArchivos()
            cargar_dgvArchivos()
            ' With no invoice file left in the grid, the list's estatus is set back to 0.
            If dgv_Archivos.RowCount < 1 Then
                Dim comando As New SqlCommand("UPDATE ListaCompra SET estatus=0 WHERE id_ListaCompra = @id_ListaCompra ", conexion)
                comando.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)

                comando.ExecuteNonQuery()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Selecting all text on focus makes the next keystroke replace the whole amount instead of
    ''' being appended to it.
    ''' </summary>
    Private Sub txtMonto_GotFocus(sender As Object, e As EventArgs) Handles txtMonto.GotFocus
        Me.txtMonto.SelectionStart = 0
        Me.txtMonto.SelectionLength = Me.txtMonto.Text.Length
    End Sub

    ''' <summary>
    ''' Filters typed characters so txtMonto holds a plain decimal number that Button4_Click can
    ''' pass as importe.
    ''' </summary>
    Private Sub txtMonto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMonto.KeyPress
        ' Only digits, control keys such as Backspace, and the decimal point get through.
        If ((Not Char.IsDigit(e.KeyChar)) And (Not Char.IsControl(e.KeyChar)) And (Not e.KeyChar = "."c)) Then

            ' Marking the event handled discards the key, so it never reaches the text box.
            e.Handled = True
        Else

            If e.KeyChar = "."c Then
                ' A "." is rejected when the text already holds one.
                ' Example: in "12." or "." a second "." is refused.
                If ((sender.Text.IndexOf(".")) >= 0) Then
                    e.Handled = True
                Else
                    e.Handled = False
                End If
            End If

        End If

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub
End Class
