Imports System.Configuration
Imports System.Drawing.Drawing2D

Partial Public Class frmRecepcionPedido
    Dim m_meta As Decimal = 0
    ''' <summary>
    ''' Layout format passed to DrawString when the percentage text is painted over the bar in
    ''' dgvListaCompra_CellPainting.
    ''' </summary>
    Dim m_sf As StringFormat
    ''' <summary>
    ''' Button columns are kept as fields so the format routines can add the same instances again on
    ''' every rebuild. GB becomes the Insertar column of DgvDetalle, and GB2 and GB4 the invoice and
    ''' history buttons of dgvListaCompra. Columns.Clear detaches them first, because a column can
    ''' sit in only one grid's collection at a time.
    ''' </summary>
    Dim GB As New DataGridViewButtonColumn()
    Dim GB1 As New DataGridViewButtonColumn()
    Dim GB2 As New DataGridViewButtonColumn()
    Dim GB3 As New DataGridViewButtonColumn()
    Dim GB4 As New DataGridViewButtonColumn()
    Dim GB5 As New DataGridViewButtonColumn()
    Dim SRutaFinal As String = ""
    Dim SnombreFinal As String = ""
    ''' <summary>
    ''' validarEntregaCompleta sets this to 1 when the order reaches 100 percent. The invoice and
    ''' quantity handlers read it after reloading the grids and close the form when it is 1.
    ''' </summary>
    Dim shouldClose As Integer = 0
    ''' <summary>
    ''' Group id for the PDF lookup in Button2_Click_2. Any value of 0 or below makes that lookup
    ''' report that no PDF is loaded.
    ''' </summary>
    Dim groupFileId As Integer = 0

    ''' <summary>
    ''' Rebuilds the order grid's columns from scratch. The resulting indexes are: 0 row number, 1
    ''' hidden order id, 2 supplier, 3 total, 4 delivery date, 5 days left, 6 hidden requisition id,
    ''' 7 hidden status, 8 'pct', 9 invoice button and 10 history button. dgvListaCompra_CellClick
    ''' dispatches on 9 and 10, and every loader reads the order id from cell 1, so inserting or
    ''' reordering columns breaks them.
    ''' </summary>
    Private Sub formato_DgvListaCompra()
        dgvListaCompra.CurrentCell = Nothing ' leave the clicked cell before its column goes (Mono's grid fails otherwise)
        dgvListaCompra.Columns.Clear()
        dgvListaCompra.Columns.Add("0", "No.")
        dgvListaCompra.Columns.Add("1", "ID LISTA")
        dgvListaCompra.Columns.Add("2", "PROVEEDOR")
        dgvListaCompra.Columns.Add("3", "MONTO TOTAL")
        dgvListaCompra.Columns.Add("4", "FECHA ENT. ESTIMADA")
        dgvListaCompra.Columns.Add("5", "DIAS RESTANTES")
        dgvListaCompra.Columns.Add("6", "ID REQUI")
        dgvListaCompra.Columns.Add("7", "ESTADO")
        ' Named 'pct' because CellPainting finds the column by name and draws a bar instead of the
        ' number stored in the cell.
        dgvListaCompra.Columns.Add("pct", "PORCENTAJE ENTREGA")
        dgvListaCompra.Columns("pct").ReadOnly = True

        GB2.DataPropertyName = "ID"
        GB2.Text = GB2.DataPropertyName
        GB2.HeaderText = ""
        GB2.Name = "btnInsertar"
        ' This second Text assignment wins. With UseColumnTextForButtonValue, every row shows this
        ' caption whatever value the row supplies.
        GB2.Text = "Insertar Factura"
        GB2.UseColumnTextForButtonValue = True
        dgvListaCompra.Columns.Add(GB2)

        GB4.DataPropertyName = "9"
        GB4.Text = GB4.DataPropertyName
        GB4.HeaderText = ""
        GB4.Name = "btnVerHistorial"
        GB4.Text = "Historial Entrega"
        GB4.UseColumnTextForButtonValue = True
        dgvListaCompra.Columns.Add(GB4)


        dgvListaCompra.Columns(1).Visible = False
        dgvListaCompra.Columns(6).Visible = False
        dgvListaCompra.Columns(7).Visible = False

        dgvListaCompra.Columns("0").Width = 40
        dgvListaCompra.Columns(7).Width = 70
        dgvListaCompra.Columns("btnInsertar").Width = 90
        dgvListaCompra.Columns("btnVerHistorial").Width = 90

    End Sub
    ''' <summary>
    ''' Clearing the columns also removes every row, which is how each reload of the attachments
    ''' grid starts empty. Both loaders add rows by position. llenar_ArchivosAdjuntos puts the full
    ''' path in the 'RUTA' column, which the click and double-click handlers read by name.
    ''' </summary>
    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("TIPO", "TIPO DE ARCHIVO")
        dgv_Archivos.Columns.Add("NOMBRE", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("CANTIDAD", "CANTIDAD ENTREGADA")
        dgv_Archivos.Columns.Add("IMPORTE", "IMPORTE")
        dgv_Archivos.Columns.Add("RUTA", "RUTA DE ARCHIVO")
        dgv_Archivos.Columns("ID").Visible = False
        dgv_Archivos.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        dgv_Archivos.AllowUserToAddRows = False
    End Sub


    ''' <summary>
    ''' Column layout: 0 is the 'chckPartida' check box read by Button3_Click, 1 the hidden detail
    ''' id, 2 the received/requested text, 3 product, 4 unit, 5 the hidden image path, 6 price, and
    ''' 7 the 'btn' button that DgvDetalle_CellClick detects by index 7. Called on its own, this
    ''' leaves the grid with headers and no rows.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        DgvDetalle.CurrentCell = Nothing ' leave the clicked cell before its column goes (Mono's grid fails otherwise)
        DgvDetalle.Columns.Clear()
        Dim chk As New DataGridViewCheckBoxColumn
        chk.HeaderText = "ChkPartida"
        chk.Name = "chckPartida"
        DgvDetalle.Columns.Add(chk)
        DgvDetalle.Columns.Add("1", "ID DETALLE REQ")
        DgvDetalle.Columns.Add("2", "CANT. REC/SOLIC")
        DgvDetalle.Columns.Add("3", "PRODUCTO")
        DgvDetalle.Columns.Add("4", "UNIDAD")
        DgvDetalle.Columns.Add("5", "FOTOPRODUCTO")
        DgvDetalle.Columns.Add("6", "PRECIO UNITARIO")

        GB.DataPropertyName = "ID"
        GB.Text = GB.DataPropertyName
        GB.HeaderText = "ACCION"
        GB.Name = "btn"
        GB.Text = "Insertar"
        GB.UseColumnTextForButtonValue = True
        DgvDetalle.Columns.Add(GB)
        DgvDetalle.Columns(1).Visible = False
        DgvDetalle.Columns(5).Visible = False
        DgvDetalle.Columns("4").Width = 90
        DgvDetalle.Columns("btn").Width = 90

    End Sub

    ''' <summary>
    ''' Fills the item grid for the order selected in dgvListaCompra. It takes the hidden order id
    ''' from cell 1 of the current row and stores it in IId_ListaCompra. Then it reads every
    ''' requisicion_detalle line of that order, with one product/unit lookup per line. It relies on
    ''' CurrentRow being set after the list reload; with no current row the index access throws. It
    ''' calls formato_DgvDetalle itself.
    ''' </summary>
    Private Sub Cargar_DgvDetalle()

        formato_DgvDetalle()

        Dim i_cantidad As Decimal = 0
        Dim i_producto As Integer = 0
        Dim i_iddetalle As Integer = 0
        Dim i_precio_unitario As Double = 0
        Dim i_cant_recibida As Double = 0
        Dim d_cant_Recibida As Double = 0
        Dim i_imgProducto As Double = 0

        Dim S_UnidadManejo As String = ""
        Dim S_NombreProducto As String = ""
        Dim S_NombreImagen As String = ""

        IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value

        Dim comando As New SqlClient.SqlCommand("select id_detalle, cantidad, producto, precio_unitario, cantidad_recibida" &
                                        " from requisicion_detalle " &
                                        "where id_listaCompra= @id_listaCompra ", conexion)
        comando.Parameters.AddWithValue("@id_listaCompra", IId_ListaCompra)

        Dim Resultado As SqlClient.SqlDataReader
        ' The outer reader stays open while comando2 runs on the same connection for each line.
        ' SqlClient allows this only when the connection has multiple active result sets enabled.
        Resultado = comando.ExecuteReader()
        Using Resultado

        While Resultado.Read()
            i_iddetalle = Resultado(0)
            i_cantidad = Resultado(1)
            i_producto = Resultado(2)
            i_precio_unitario = Resultado(3)
            i_cant_recibida = Resultado(4)

            Dim comando2 As New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto" &
                                             " from productos INNER JOIN unidades  ON " &
                                             " productos.id_unidad=unidades.id_unidad " &
                                             "where id_producto=@id_producto",
                                             conexion)
            comando2.Parameters.AddWithValue("@id_producto", i_producto)
            Dim Resultado2 As SqlClient.SqlDataReader
            Resultado2 = comando2.ExecuteReader()
            Using Resultado2

            ' The INNER JOIN means a product with no matching unit row returns no row here, and
            ' the column reads below then throw, ending the load.
            Resultado2.Read()
            S_NombreProducto = Resultado2(0)
            S_UnidadManejo = Resultado2(1)
            S_NombreImagen = ""
            If Resultado2(2) IsNot Nothing Then
                S_NombreImagen = ConfigurationManager.AppSettings("FilePath") & Resultado2(2)
            End If
            ' Quantity is shown as received/requested, so 3 received of 10 gives '3/10'. The price
            ' format turns 1234.5 into '$1,234.5'. The eighth value lands in the button column,
            ' whose cells still show 'Insertar'.
            DgvDetalle.Rows.Add(False, i_iddetalle, i_cant_recibida & "/" & i_cantidad, S_NombreProducto, S_UnidadManejo, S_NombreImagen, Format(i_precio_unitario, "$###,###,###.##"), S_NombreImagen)
            Resultado2.Close()
            End Using
        End While
        Resultado.Close()
        End Using


    End Sub


    ''' <summary>
    ''' Loads the order whose id is IId_ListaCompraRecepcion into the list grid. As a side effect it
    ''' leaves IId_ListaCompra set to that order's id, or 0 when no row matches; later loaders and
    ''' updates in this form use that value. Rows are appended, not replaced, so callers clear the
    ''' columns first with formato_DgvListaCompra. Any exception is shown in a message box, and the
    ''' grid keeps the rows added so far.
    ''' </summary>
    Private Sub cargar_dgvListaCompra()

        IId_ListaCompra = 0
        Try

            Dim IId_DetalleReq As Integer = 0
            Dim proveedor As String = "NO ASIGNADO"
            Dim dmontoTotal As Double = 0
            Dim dMontoTotalGeneral As Double = 0
            Dim fechaEntrega As String = "NO ASIGNADO"
            Dim diasRestantes As String = ""
            Dim porcentaje As Integer = 0

            Dim Icontador As Integer = 0
            Dim scompleta As String = ""
            Dim Ipct As Decimal = 0

            Dim comando2 As New SqlClient.SqlCommand("select id_ListaCompra, monto_total, estatus, PORCENTAJE FROM ListaCompra where id_ListaCompra= @id_ListaCompra", conexion)
            comando2.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompraRecepcion)
            Dim Resultado2 As SqlClient.SqlDataReader

            Resultado2 = comando2.ExecuteReader()
            Using Resultado2
            While Resultado2.Read()
                IId_ListaCompra = Resultado2(0)
                dmontoTotal = Resultado2(1)

                ' Status 1 shows COMPLETA and 0 shows INCOMPLETA. Any other value keeps the text
                ' from the previous row, or empty text on the first row.
                If Resultado2(2) = 1 Then
                    scompleta = "COMPLETA"
                End If
                If Resultado2(2) = 0 Then
                    scompleta = "INCOMPLETA"
                End If

                Ipct = Resultado2(3)


                ' Supplier and promised date come from the order's main type-1 file record joined
                ' to the provider table. With no such file the 'NO ASIGNADO' defaults stay. If
                ' several records match, the last row read wins. This reader is also nested inside
                ' the open outer one.
                Dim comando3 As New SqlClient.SqlCommand("select ProviderName, fecha_entrega from archivos ARCH" &
                                                 " INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] AS PROV ON ARCH.ID_PROVEEDOR=PROV.Provider_ID " &
                                                 " where ID_LISTACOMPRA= @id_ListaCompra and opc_principal=1 AND id_tipoArchivo=1", conexion)
                comando3.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
                Dim resultado3 As SqlClient.SqlDataReader
                resultado3 = comando3.ExecuteReader()
                Using resultado3
                While resultado3.Read()
                    proveedor = resultado3(0)
                    fechaEntrega = resultado3(1)
                    ' Days from today to the promised date, stored as text: a date 10 days ahead
                    ' gives '10', and one 3 days past gives '-3'.
                    diasRestantes = DateDiff(DateInterval.Day, Today(), resultado3(1))
                End While
                resultado3.Close()
                End Using

                Icontador = Icontador + 1
                ' A completed order shows this text instead of a day count.
                If scompleta = "COMPLETA" Then diasRestantes = "Entrega Almacen"

                ' Column 6 receives the requisition id idRequi, not a value from this order's row.
                ' The stored percentage goes to 'pct' for the painted bar.
                dgvListaCompra.Rows.Add(Icontador, IId_ListaCompra, proveedor, Format(dmontoTotal, "$###,###,###.##"), fechaEntrega, diasRestantes, idRequi, scompleta, Ipct)
                ' Defaults are restored so the next order row does not inherit this one's supplier
                ' and date.
                proveedor = "NO ASIGNADO"
                dMontoTotalGeneral = dMontoTotalGeneral + dmontoTotal
                dmontoTotal = 0
                fechaEntrega = "NO ASIGNADO"
            End While
            Resultado2.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Lists every type-2 file of requisition idRequi across all of its orders. For each file it
    ''' runs two more queries on the same connection, one for the provider name and one for the type
    ''' name. A provider or type id with no match returns no row on Read, and the column access then
    ''' throws. This method has no handler of its own, so that exception reaches its caller.
    ''' </summary>
    Private Sub cargar_dgvArchivos()
        Dim Iid_Archivo As Integer = 0
        Dim id_tipoRchivo As Integer = 0
        Dim stipoArchivo As String = ""
        Dim Id_proveedor As Integer = 0
        Dim s_NombreProveedor As String = ""
        Dim sNombreArchivo As String = ""
        Dim s_rutaArchivo As String = ""
        Dim d_importe As Double = "0.0"
        Dim i_ListaCompra As Integer

        Dim comando As New SqlClient.SqlCommand("select id_archivo, id_tipoArchivo, nombre_archivo, ruta_archivo, id_proveedor, importe, id_ListaCompra" &
                                                " from Archivos where id_requi= @id_requi and id_tipoArchivo='2'", conexion)
        comando.Parameters.AddWithValue("@id_requi", idRequi)
        Dim Resultado As SqlClient.SqlDataReader
        Resultado = comando.ExecuteReader()
        Using Resultado

        While Resultado.Read()

            Iid_Archivo = Resultado(0)
            id_tipoRchivo = Resultado(1)
            sNombreArchivo = Resultado(2)
            s_rutaArchivo = ConfigurationManager.AppSettings("FilePath") & Resultado(3)
            Id_proveedor = Resultado(4)
            d_importe = Resultado(5)
            i_ListaCompra = Resultado(6)

            Dim comando2 As New SqlClient.SqlCommand("select ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_ID= @Provider_ID", conexion)
            comando2.Parameters.AddWithValue("@Provider_ID", Id_proveedor)
            Dim Resultado2 As SqlClient.SqlDataReader
            Resultado2 = comando2.ExecuteReader()
            Using Resultado2

            Resultado2.Read()
            s_NombreProveedor = Resultado2(0)
            Resultado2.Close()
            End Using

            comando2 = New SqlClient.SqlCommand("select tipo_archivo from TipoArchivo where id_tipoARchivo=@id_tipoArchivo", conexion)
            comando2.Parameters.AddWithValue("@id_tipoArchivo", id_tipoRchivo)
            Resultado2 = comando2.ExecuteReader()
            Using Resultado2

            Resultado2.Read()
            stipoArchivo = Resultado2(0)
            Resultado2.Close()
            End Using

            ' Values go in by position. Here the provider name lands in the CANTIDAD column and
            ' the path lands in the RUTA column, which is the cell Button5_Click reads as the path
            ' to delete.
            dgv_Archivos.Rows.Add(Iid_Archivo, stipoArchivo, sNombreArchivo, s_NombreProveedor, Format(d_importe, "$ ###,###,###.##"), s_rutaArchivo)
        End While

        Resultado.Close()
        End Using


    End Sub

    ''' <summary>
    ''' Checks whether the current order IId_ListaCompra is still open (estatus 0) and has reached
    ''' 100 percent. If so, it closes the order: sets estatus 1, stamps today's date as
    ''' fecha_recepcion on each detail line, and sets fecha_concretada on their date rows. It also
    ''' sets shouldClose and Button3's enabled state, which callers read right after. An order
    ''' already at estatus 1 returns no row, so i_pct stays 0 and the order is treated as
    ''' incomplete.
    ''' </summary>
    Private Sub validarEntregaCompleta(Optional ByVal transaction As SqlClient.SqlTransaction = Nothing)
        Dim query As String = "SELECT porcentaje FROM ListaCompra WHERE id_ListaCompra = @id_ListaCompra AND estatus = 0"

        ' Asocia la transacción al comando si se proporciona
        Dim comandoPorcentaje As SqlClient.SqlCommand
        ' The optional transaction is attached to this read only; the updates below run on the
        ' connection without it.
        If transaction IsNot Nothing Then
            comandoPorcentaje = New SqlClient.SqlCommand(query, conexion, transaction)
        Else
            comandoPorcentaje = New SqlClient.SqlCommand(query, conexion)
        End If

        Dim i_pct As Integer = 0
        comandoPorcentaje.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)

        ' The reader is disposed before the updates, so the connection is free when they run.
        Using resultadoPorcentaje As SqlClient.SqlDataReader = comandoPorcentaje.ExecuteReader()
            If resultadoPorcentaje.Read() Then
                i_pct = CInt(resultadoPorcentaje(0))
            End If
        End Using

        shouldClose = 0
        ' Only exactly 100 counts. A stored 99 leaves the order open and Button3 enabled.
        If i_pct = 100 Then

            shouldClose = 1
            Button3.Enabled = False
            MsgBox("LISTA DE COMPRAS ENTREGADA COMPLETA")
            ' Actualiza el estatus de la ListaCompra a 1
            Dim queryUpdateEstatus As String = "UPDATE ListaCompra SET estatus = 1 WHERE id_ListaCompra = @id_ListaCompra"
            Dim comandoUpdateEstatus As New SqlClient.SqlCommand(queryUpdateEstatus, conexion)
            comandoUpdateEstatus.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
            comandoUpdateEstatus.ExecuteNonQuery()


            ' Actualiza fecha_recepcion en requisicion_detalle para cada id_detalle
            Dim queryUpdateFechaRecepcion As String = "UPDATE requisicion_detalle SET fecha_recepcion = @fecha_recepcion WHERE id_detalle = @id_detalle"
            Dim comandoUpdateFechaRecepcion As New SqlClient.SqlCommand(queryUpdateFechaRecepcion, conexion)
            ' The date parameter is added once and reused for every line; only @id_detalle changes
            ' on each pass.
            comandoUpdateFechaRecepcion.Parameters.AddWithValue("@fecha_recepcion", Today())



            Dim queryGetIdDetalle As String = "SELECT id_detalle FROM requisicion_detalle WHERE id_ListaCompra = @id_ListaCompra"
            Dim comandoGetIdDetalle As New SqlClient.SqlCommand(queryGetIdDetalle, conexion)
            comandoGetIdDetalle.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
            ' The updates run while this reader is still open on the same connection, which needs
            ' multiple active result sets on that connection.
            Using resultadoIdDetalle As SqlClient.SqlDataReader = comandoGetIdDetalle.ExecuteReader()
                While resultadoIdDetalle.Read()

                    comandoUpdateFechaRecepcion.Parameters.AddWithValue("@id_detalle", resultadoIdDetalle(0))
                    comandoUpdateFechaRecepcion.ExecuteNonQuery()

                    ' The parameter must be removed after each execution. Otherwise AddWithValue
                    ' on the next pass would add a second @id_detalle, and the server rejects a
                    ' command with duplicate parameter names.
                    comandoUpdateFechaRecepcion.Parameters.RemoveAt("@id_detalle")
                End While
            End Using

            ' One set-based update stamps the server's current time on every date row tied to this
            ' order's lines.
            Dim sCapturaEntrega As New SqlClient.SqlCommand("UPDATE fechas_requisicion SET fecha_concretada = GETDATE() FROM fechas_requisicion FR INNER JOIN requisicion_detalle RD ON RD.id_detalle = FR.id_requiDetalle WHERE RD.id_ListaCompra = @id_ListaCompra", conexion)
            sCapturaEntrega.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
            sCapturaEntrega.ExecuteNonQuery()

        Else
            Button3.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Order matters here. LLenar_Partidas sets IId_ListaCompra from the loaded order.
    ''' llenar_ArchivosAdjuntos then rebuilds the attachments grid for that order, replacing what
    ''' LLenar_Partidas put into it.
    ''' </summary>
    Private Sub frmRecepcionPedido_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MaximizeBox = False
        LLenar_Partidas()
        llenar_ArchivosAdjuntos()
    End Sub

    ''' <summary>
    ''' Forces the current order to estatus 1 and porcentaje 100 in one update. It writes none of
    ''' the detail and date stamps that validarEntregaCompleta writes.
    ''' </summary>
    Private Sub completarOrdenCompra()
        Dim slafecha As String = Format(Today(), "dd/MM/yyyy HH:mm:ss")

        Dim Comando As New SqlClient.SqlCommand("UPDATE ListaCompra SET estatus=1, porcentaje =100 WHERE id_ListaCompra = @id_ListaCompra ", conexion)
        Comando.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
        Comando.ExecuteNonQuery()

    End Sub

    ''' <summary>
    ''' Fills the attachments grid for IId_ListaCompra from two sources. Delivery history rows are
    ''' shown as EVIDENCIA with their delivered quantity. The order's main file records are shown
    ''' with their type name, amount and a quantity of '0'. Paths are prefixed with the FilePath app
    ''' setting so the preview and double-click handlers can open them. Any failure shows one
    ''' message and keeps the rows already added.
    ''' </summary>
    Private Sub llenar_ArchivosAdjuntos()
        imagenProducto.Image = Nothing ' Limpiar la imagen al cargar los archivos
        Try
            ' formato DataGridView
            formato_DgvArchivos()

            ' Variables a utilizar
            Dim id_detalleRequisicion As Integer
            Dim idHistorialEntrega As Integer
            Dim IidArchivo As Integer
            Dim stipoArchivo As String = "EVIDENCIA"
            Dim sNombreArchivo As String
            Dim dCantidadEntrega As Double
            Dim dImporte As Double
            Dim sRutaArchivo As String = ""

            ' Consulta para obtener datos de HistorialRecibaSolicitante
            Using comando As New SqlClient.SqlCommand("SELECT id_HistorialEntrega, id_DetalleRequsicion, id_Lista, Historial_Cantidad, Historial_Fecha, Comentarios, Ruta_Archivo FROM HistorialRecibaSolicitante WHERE id_lista = @idLista", conexion)
                comando.Parameters.AddWithValue("@idLista", IId_ListaCompra)
                Using resultado As SqlClient.SqlDataReader = comando.ExecuteReader()
                    While resultado.Read()
                        idHistorialEntrega = Convert.ToInt32(resultado("id_HistorialEntrega"))
                        id_detalleRequisicion = Convert.ToInt32(resultado("id_DetalleRequsicion"))
                        dCantidadEntrega = Convert.ToDouble(resultado("Historial_Cantidad"))
                        sNombreArchivo = resultado("Comentarios").ToString()
                        sRutaArchivo = ConfigurationManager.AppSettings("FilePath") & resultado("Ruta_Archivo").ToString()

                        ' History rows carry the detail line id in the hidden ID cell and an
                        ' amount of 0, because dImporte is only assigned in the second loop.
                        dgv_Archivos.Rows.Add(id_detalleRequisicion, stipoArchivo, sNombreArchivo, dCantidadEntrega, dImporte, sRutaArchivo)
                    End While
                End Using
            End Using

            ' Consulta para obtener datos de Archivos
            Using comando2 As New SqlClient.SqlCommand("SELECT id_archivo, id_tipoArchivo, nombre_archivo, ruta_archivo, importe FROM Archivos WHERE id_ListaCompra = @idListaCompra And opc_Principal=1", conexion)
                comando2.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
                Using resultado2 As SqlClient.SqlDataReader = comando2.ExecuteReader()
                    While resultado2.Read()
                        IidArchivo = Convert.ToInt32(resultado2("id_archivo"))
                        ' A null or zero type id is mapped to -1, which skips the lookup below and
                        ' labels the row 'ID no válido'.
                        stipoArchivo = If(IsDBNull(resultado2("id_tipoArchivo")) OrElse Convert.ToInt32(resultado2("id_tipoArchivo")) = 0, -1, Convert.ToInt32(resultado2("id_tipoArchivo")))

                        Dim stipoArchivoNombre As String = String.Empty ' Inicializamos una variable vacía para el nombre del archivo
                        If stipoArchivo <> -1 Then
                            Using comando3 As New SqlClient.SqlCommand("SELECT tipo_archivo FROM TipoArchivo WHERE id_tipoArchivo = @id_tipoArchivo", conexion)
                                comando3.Parameters.AddWithValue("@id_tipoArchivo", stipoArchivo)
                                Using resultado3 As SqlClient.SqlDataReader = comando3.ExecuteReader()
                                    If resultado3.Read() Then
                                        ' The fallback labels keep the row listable: an empty type
                                        ' name gives 'Tipo desconocido' and an unknown id gives
                                        ' 'Tipo no encontrado'.
                                        stipoArchivoNombre = If(IsDBNull(resultado3("tipo_archivo")) OrElse String.IsNullOrEmpty(resultado3("tipo_archivo").ToString()), "Tipo desconocido", resultado3("tipo_archivo").ToString())
                                    Else
                                        stipoArchivoNombre = "Tipo no encontrado"
                                    End If
                                End Using
                            End Using
                        Else
                            stipoArchivoNombre = "ID no válido"
                        End If


                        sNombreArchivo = If(IsDBNull(resultado2("nombre_archivo")) OrElse String.IsNullOrEmpty(resultado2("nombre_archivo").ToString()), "No disponible", resultado2("nombre_archivo").ToString())
                        ' A null or empty path becomes Nothing. The check below then drops the
                        ' row, so a file record without a path never appears.
                        sRutaArchivo = If(IsDBNull(resultado2("ruta_archivo")) OrElse String.IsNullOrEmpty(resultado2("ruta_archivo").ToString()), Nothing, ConfigurationManager.AppSettings("FilePath") & Convert.ToString(resultado2("ruta_archivo")))
                        dImporte = If(IsDBNull(resultado2("importe")), 0, Convert.ToDouble(resultado2("importe")))

                        ' Solo agregar si la ruta de archivo es válida
                        If Not String.IsNullOrEmpty(sRutaArchivo) Then
                            dgv_Archivos.Rows.Add(IidArchivo, stipoArchivoNombre, sNombreArchivo, "0", dImporte, sRutaArchivo)
                        End If
                    End While
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error al cargar los datos: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Public entry point that loads the whole screen for the current requisition: folio label,
    ''' order list and requisition files. If an order was loaded, it selects the first row and fills
    ''' the item grid the same way Cargar_DgvDetalle does. Finally it disables Button3 when that
    ''' order is at 100 percent; it never re-enables the button.
    ''' </summary>
    Public Sub LLenar_Partidas()
        Label8.Text = idRequi

        'carga los datos del proveedor en el datagridview
        formato_DgvListaCompra()
        cargar_dgvListaCompra()
        'carga los datos de archivos en el datagridview
        formato_DgvArchivos()
        cargar_dgvArchivos()

        If dgvListaCompra.Rows.Count > 0 Then
            ' Selecting row 0 only highlights it. The order id below is read from CurrentRow, not
            ' from this selection.
            dgvListaCompra.Rows(0).Selected = True
            Dim cantidad As Decimal = 0
            Dim producto As Integer = 0
            Dim iddetalle As Integer = 0
            Dim precio_unitario As Double = 0
            Dim cant_recibida As Double = 0


            Dim unidadManejo As String = ""
            Dim nombreProducto As String = ""
            Dim nombreImagen As String = ""

            IId_ListaCompra = 0

            IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value
            'Calculación de la LISTA
            formato_DgvDetalle()

            Dim comando As New SqlClient.SqlCommand("select id_detalle, cantidad, producto, precio_unitario, cantidad_recibida" &
                                        " from requisicion_detalle " &
                                        "where id_listaCompra= @id_listaCompra ", conexion)
            comando.Parameters.AddWithValue("@id_listaCompra", IId_ListaCompra)

            Dim Resultado As SqlClient.SqlDataReader
            Resultado = comando.ExecuteReader()
            Using Resultado

            While Resultado.Read()
                iddetalle = Resultado(0)
                cantidad = Resultado(1)
                producto = Resultado(2)
                precio_unitario = Resultado(3)
                cant_recibida = Resultado(4)

                Dim comando2 As New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto" &
                                             " from productos INNER JOIN unidades  ON " &
                                             " productos.id_unidad=unidades.id_unidad where id_producto=@id_producto",
                                             conexion)
                comando2.Parameters.AddWithValue("@id_producto", producto)

                Dim Resultado2 As SqlClient.SqlDataReader
                Resultado2 = comando2.ExecuteReader()
                Using Resultado2

                Resultado2.Read()
                nombreProducto = Resultado2(0)
                unidadManejo = Resultado2(1)
                nombreImagen = ""
                If Resultado2(2) IsNot Nothing Then
                    nombreImagen = ConfigurationManager.AppSettings("FilePath") & Resultado2(2)
                End If
                DgvDetalle.Rows.Add(False, iddetalle, cant_recibida & "/" & cantidad, nombreProducto, unidadManejo, nombreImagen, Format(precio_unitario, "$###,###,###.##"), nombreImagen)
                Resultado2.Close()
                End Using
            End While
            Resultado.Close()
            End Using

            ' This read has no estatus filter, unlike validarEntregaCompleta, so a closed order at
            ' 100 also disables Button3 here.
            Dim sSqlPorcentaje As String = "SELECT porcentaje FROM ListaCompra WHERE id_ListaCompra = @id_ListaCompra"
            Dim cPorcentaje As New SqlClient.SqlCommand(sSqlPorcentaje, conexion)
            cPorcentaje.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)

            Dim iPorcentaje As Integer = 0
            Using dr As SqlClient.SqlDataReader = cPorcentaje.ExecuteReader()
                If dr.Read() Then
                    iPorcentaje = CInt(dr(0))
                End If
            End Using

            If iPorcentaje = 100 Then
                Button3.Enabled = False
            End If


        End If


    End Sub

    Private Sub dgvListaCompra_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellContentClick

    End Sub

    ''' <summary>
    ''' Every click on an order row makes it the current order. The id in hidden cell 1 goes to
    ''' IId_ListaCompra, the buttons in columns 9 and 10 open their dialogs, and the item grid is
    ''' then rebuilt for that order. Header clicks also run this handler and use whatever row is
    ''' current. Errors are shown in a message box.
    ''' </summary>
    Private Sub dgvListaCompra_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellClick
        Try
            Dim cantidad As Decimal = 0
            Dim producto As Integer = 0
            Dim iddetalle As Integer = 0
            Dim precio_unitario As Double = 0
            Dim cant_recibida As Double = 0
            Dim d_cant_Recibida As Double = 0
            Dim imgProducto As Double = 0

            Dim unidadManejo As String = ""
            Dim nombreProducto As String = ""
            Dim nombreImagen As String = ""

            IId_ListaCompra = 0
            IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value


            ' Column 9 is the invoice button; the dialog receives the order id and this form. On
            ' OK the completion check runs first, so shouldClose is current before the grids
            ' reload and the form may close.
            If dgvListaCompra.CurrentCell.ColumnIndex = 9 Then    'boton de insertar factura
                dgvListaCompra.BeginEdit(True)
                Dim frm_InsertarFactura As New frmInsertarFactura_v3(IId_ListaCompra, Me)

                Dim result As DialogResult = frm_InsertarFactura.ShowDialog()

                If result = DialogResult.OK Then
                    validarEntregaCompleta()
                    'carga los datos del proveedor en el datagridview
                    formato_DgvListaCompra()
                    cargar_dgvListaCompra()
                    'carga los datos en el datagridview
                    formato_DgvArchivos()
                    cargar_dgvArchivos()
                    ' Close does not end this method, so the item grid below is still rebuilt
                    ' before the form goes away.
                    If shouldClose = 1 Then Me.Close()
                End If

            End If

            ' Column 10 opens the delivery history dialog through its default instance; nothing is
            ' done with its result.
            If dgvListaCompra.CurrentCell.ColumnIndex = 10 Then    'boton de historial de entregas
                dgvListaCompra.BeginEdit(True)
                Dim historial As DialogResult = frmHistorialEntregas.ShowDialog()
                If historial = DialogResult.OK Then
                End If
            End If
            'Calculación de la LISTA
            formato_DgvDetalle()

            Dim comando As New SqlClient.SqlCommand("select id_detalle, cantidad, producto, precio_unitario, cantidad_recibida" &
                                        " from requisicion_detalle " &
                                        "where id_listaCompra= @id_listaCompra ", conexion)
            comando.Parameters.AddWithValue("@id_listaCompra", IId_ListaCompra)

            Dim Resultado As SqlClient.SqlDataReader
            Resultado = comando.ExecuteReader()
            Using Resultado

            While Resultado.Read()
                iddetalle = Resultado(0)
                cantidad = Resultado(1)
                producto = Resultado(2)
                precio_unitario = Resultado(3)
                cant_recibida = Resultado(4)

                Dim comando2 As New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto" &
                                             " from productos INNER JOIN unidades  ON " &
                                             " productos.id_unidad=unidades.id_unidad where id_producto=@id_producto",
                                             conexion)
                comando2.Parameters.AddWithValue("@id_producto", producto)

                Dim Resultado2 As SqlClient.SqlDataReader
                Resultado2 = comando2.ExecuteReader()
                Using Resultado2

                Resultado2.Read()
                nombreProducto = Resultado2(0)
                unidadManejo = Resultado2(1)
                nombreImagen = ConfigurationManager.AppSettings("FilePath") & Resultado2(2)
                DgvDetalle.Rows.Add(False, iddetalle, cant_recibida & "/" & cantidad, nombreProducto, unidadManejo, nombreImagen, Format(precio_unitario, "$###,###,###.##"), nombreImagen)
                Resultado2.Close()
                End Using
            End While
            Resultado.Close()
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the 'pct' column as a horizontal bar. e.Handled suppresses the default painting. The
    ''' cell is filled WhiteSmoke, then a gradient rectangle is drawn with width proportional to the
    ''' stored percentage, then the value as text. Values above 100 are clamped to 100.
    ''' </summary>
    Private Sub dgvListaCompra_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvListaCompra.CellPainting
        If e.RowIndex < 0 Then Return
        If e.ColumnIndex < 0 Then Return
        Dim row As DataGridViewRow = dgvListaCompra.Rows(e.RowIndex)
        If row.IsNewRow Then Return

        If dgvListaCompra.Columns(e.ColumnIndex).Name = "pct" Then


            e.Handled = True
            Dim rect As Rectangle = e.CellBounds
            Dim scale As Decimal = (dgvListaCompra.Rows(e.RowIndex).Cells("pct").Value)


            If scale > 100 Then scale = 100
            ' For example, a 200-pixel cell at 45 percent gives a 90-pixel bar.
            rect.Width = (rect.Width * scale) / 100
            Dim br As LinearGradientBrush
            If rect.Width > 0 Then
                ' The end color depends on the percentage: below 90 percent the bar ends red,
                ' otherwise green, whatever the column width.
                br = New LinearGradientBrush(rect, Color.WhiteSmoke, If(scale < 90, Color.Red, Color.Green), 90.0F)
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CellBounds)
                e.Graphics.FillRectangle(br, rect)
            Else
                ' LinearGradientBrush rejects a zero-width rectangle, so a 0 percent value is
                ' drawn as a 1-pixel red sliver instead.
                rect.Width = 1
                br = New LinearGradientBrush(rect, Color.WhiteSmoke, If(rect.Width < 90, Color.Red, Color.Green), 90.0F)
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CellBounds)
                e.Graphics.FillRectangle(br, rect)
            End If
            br.Dispose()
            ' CInt uses banker's rounding, so 45.5 shows as 46 and 44.5 as 44.
            e.Graphics.DrawString(CInt(scale).ToString() + "%", Me.Font, Brushes.Black, e.CellBounds, m_sf)


        End If

    End Sub

    ''' <summary>
    ''' Column 7 is the Insertar button of an item line; its detail id goes to IIdRequisicionDetalle
    ''' for the quantity dialog, shown through its default instance. The selected order row index is
    ''' saved first, because formato_DgvListaCompra clears the columns and so drops the selection.
    ''' After OK, the completion check, reload and possible close run as in the invoice path.
    ''' </summary>
    Private Sub DgvDetalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvDetalle.CellClick
        Dim selectedIndex As Integer = 0
        If DgvDetalle.CurrentCell.ColumnIndex = 7 Then    'boton de insertar cantidad 
            IIdRequisicionDetalle = DgvDetalle.CurrentRow.Cells(1).Value

            If dgvListaCompra.SelectedRows.Count > 0 Then
                selectedIndex = dgvListaCompra.SelectedRows(0).Index
            End If

            Dim Result As DialogResult = frmInsertarCantidad.ShowDialog()

            If Result = DialogResult.OK Then

                validarEntregaCompleta()
                'carga los datos del proveedor en el datagridview
                formato_DgvListaCompra()
                cargar_dgvListaCompra()
                formato_DgvDetalle()
                Cargar_DgvDetalle()

                If shouldClose = 1 Then Me.Close()

                ' The bounds check matters because the reloaded list may hold fewer rows than
                ' before.
                If selectedIndex >= 0 AndAlso selectedIndex < dgvListaCompra.Rows.Count Then
                    dgvListaCompra.Rows(selectedIndex).Selected = True
                End If

            End If
        End If
    End Sub
    Private Sub DgvDetalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvDetalle.CellContentClick
        If (Me.DgvDetalle.CurrentCell.Value.Equals("ChkPartida")) Then

        End If
    End Sub
    ''' <summary>
    ''' Setting DialogResult closes the form when it was opened with ShowDialog and hands Abort to
    ''' the caller.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DialogResult = Windows.Forms.DialogResult.Abort
    End Sub
    ''' <summary>
    ''' Creates a new purchase order for the checked item lines. Only user type 3 may do this; other
    ''' users get a message. Each checked row's detail id from hidden column '1' goes into a
    ''' one-column DataTable, which is passed to
    ''' RequisicionesManager.CreateOrderWithMissingMaterial, and the screen is then reloaded. With
    ''' no box checked, a table with zero rows is passed. The item grid is left with columns only
    ''' until an order row is clicked.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If Not ConsultarTipoUsuario(usuarioID) = 3 Then
            MessageBox.Show("Esta función solo esta esta habilitada para usuarios compras.")
        Else
            Dim idList As New List(Of String)
            Dim table As New DataTable
            table.Columns.Add("Id", GetType(Integer))

            For Each row As DataGridViewRow In DgvDetalle.Rows
                If Not row.IsNewRow Then

                    ' The id is read as text and converted to Integer when stored in the typed Id
                    ' column.
                    Dim Id As String = row.Cells("1").Value.ToString()
                    Dim chk As Boolean = Convert.ToBoolean(row.Cells("chckPartida").Value)
                    If chk Then


                        Dim dtRow As DataRow = table.NewRow
                        dtRow("Id") = Id
                        table.Rows.Add(dtRow)
                    End If
                End If
            Next


            Dim rm As New RequisicionesManager
            rm.CreateOrderWithMissingMaterial(table)
            ' The success message depends only on the manager's _result flag; when it is false,
            ' nothing is shown.
            If rm._result Then MessageBox.Show("Nueva lista con material faltante creada!")

            Label8.Text = idRequi

            formato_DgvListaCompra()
            cargar_dgvListaCompra()

            formato_DgvDetalle()


            'carga los datos de archivos en el datagridview
            formato_DgvArchivos()
            cargar_dgvArchivos()
        End If

    End Sub

    ''' <summary>
    ''' Releases the requisition to the warehouse after confirmation. It proceeds only when the
    ''' requisition's overall percentage, not the order's, is exactly 100; a null or missing value
    ''' counts as 0. The updates target the lines of the current order IId_ListaCompra and then
    ''' requisition idRequi. Each is a separate statement without a transaction, so if one fails,
    ''' the earlier ones stay applied.
    ''' </summary>
    Private Sub BtnLiberarPedido_Click(sender As Object, e As EventArgs) Handles BtnLiberarPedido.Click
        Dim porcentaje As Integer = 0
        Dim confirmation As Integer = MsgBox("¿Quieres continuar?", vbYesNo, "Mensaje de Confirmación")

        If confirmation = vbYes Then

            ' Button5_Click is one writer of this percentage: it stores the average over the
            ' requisition's orders.
            Dim comando As New SqlClient.SqlCommand("SELECT porcentaje FROM requisicion WHERE id_requi= @id_requi", conexion)
            comando.Parameters.AddWithValue("@id_requi", idRequi)
            Dim Resultado As SqlClient.SqlDataReader
            Resultado = comando.ExecuteReader()
            If Resultado.Read() Then
                If Not IsDBNull(Resultado(0)) Then
                    porcentaje = Resultado(0)
                Else
                    porcentaje = 0
                End If
            End If
            Resultado.Close()

            If porcentaje = 100 Then

                Dim sCapturaEntrega As New SqlClient.SqlCommand("UPDATE fechas_requisicion SET fecha_concretada = GETDATE() FROM fechas_requisicion FR INNER JOIN requisicion_detalle RD ON RD.id_detalle = FR.id_requiDetalle WHERE RD.id_ListaCompra = @id_ListaCompra", conexion)
                sCapturaEntrega.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
                sCapturaEntrega.ExecuteNonQuery()

                ' Every line of the order is first set to status 6. The next statement moves to 7
                ' only the lines whose received quantity equals cantidadEntrega_solicitante, so
                ' the order of these two statements decides which value each line keeps.
                sCapturaEntrega = New SqlClient.SqlCommand("UPDATE  requisicion_detalle
                                                        SET status_partida = 6                                                                                                                                                                   
                                                        WHERE id_ListaCompra = @id_ListaCompra", conexion)
                sCapturaEntrega.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
                sCapturaEntrega.ExecuteNonQuery()

                sCapturaEntrega = New SqlClient.SqlCommand("UPDATE  requisicion_detalle
                                                        SET status_partida = 7                                                                                                                                                                   
                                                        WHERE id_ListaCompra = @id_ListaCompra AND cantidad_recibida = cantidadEntrega_solicitante", conexion)
                sCapturaEntrega.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
                sCapturaEntrega.ExecuteNonQuery()

                sCapturaEntrega = New SqlClient.SqlCommand("UPDATE requisicion SET status_requi= 6 , check_almacen= 1  WHERE id_requi = @id_requi ", conexion)
                sCapturaEntrega.Parameters.AddWithValue("@id_requi", idRequi)


                ' Ejecutar el comando y verificar si se actualizó algún registro
                Dim rowsAffected As Integer = sCapturaEntrega.ExecuteNonQuery()

                ' The dialog closes with OK only if the requisition row was updated. With zero
                ' rows affected the form stays open, and the line updates already made are kept.
                If rowsAffected <> 0 Then
                    ' Mostrar el mensaje solo si se actualizó al menos un registro
                    MsgBox("Requisión Liberada, favor de revisar estatus en ALMACEN")
                    DialogResult = Windows.Forms.DialogResult.OK
                End If

                ' After the release, the item grid is left with headers only.
                formato_DgvDetalle()

            Else
                MsgBox("No se puede liberar pedido, favor de revisar el porcentaje de entrega")
            End If

        Else
            ' El usuario seleccionó "No", mostrar un mensaje de cancelación
            MsgBox("Operación cancelada.")
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected file record and its file on disk, then recomputes the current order's
    ''' delivery percentage and the requisition's average. The delete cannot be undone and runs
    ''' before the recount. The order percentage is up to 90 points for received quantity, plus 10
    ''' if any type-2 file remains for the order. If none remains, FacturaRecibida is also reset to
    ''' 0.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs)
        Dim i_cant As Double = 0
        Dim i_cant_recib As Double = 0
        Dim i_cant_recib_acumulada As Double = 0
        Dim i_cant_acumilada As Double = 0
        Dim i_porcentajeOrden As Double = 0
        Dim i_porcentajeRequi As Double = 0
        Dim s_rutaArchivo As String = ""
        Dim i_idArchivo As Integer = 0

        If dgv_Archivos.RowCount < 1 Then
            MsgBox("NO HAY ARCHIVOS PARA ELIMINAR")
            Exit Sub
        End If

        ' Cell 0 holds the record id in both loaders of this grid.
        i_idArchivo = dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(0).Value

        Dim confirmation As Integer = MsgBox("¿Desea Eliminar Archivo seleccionado?", vbOKCancel, "Requisiciones")

        If confirmation = vbOK Then

            Dim ComandoEliminar As New SqlClient.SqlCommand("delete archivos WHERE id_archivo = @id_archivo ", conexion)
            ComandoEliminar.Parameters.AddWithValue("@id_archivo", i_idArchivo)
            ComandoEliminar.ExecuteNonQuery()
            ' The path is read from the 'RUTA' cell, where both loaders put it. A path that does not
            ' exist on disk is skipped without a message.
            s_rutaArchivo = dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells("RUTA").Value
            If System.IO.File.Exists(s_rutaArchivo) Then
                ' Eliminar el archivo
                System.IO.File.Delete(s_rutaArchivo)
            End If

            i_porcentajeOrden = 0
            Dim comandoCantidad As New SqlClient.SqlCommand("select cantidad, cantidad_recibida" &
                                        " from requisicion_detalle " &
                                        "where id_listaCompra= @id_listaCompra", conexion)
            comandoCantidad.Parameters.AddWithValue("@id_listaCompra", IId_ListaCompra)
            Dim ResultadoCantidad As SqlClient.SqlDataReader
            ResultadoCantidad = comandoCantidad.ExecuteReader()

            ' Sums requested and received quantities over all lines of the order.
            While ResultadoCantidad.Read()
                i_cant_acumilada = i_cant_acumilada + ResultadoCantidad(0)
                i_cant_recib_acumulada = i_cant_recib_acumulada + ResultadoCantidad(1)
            End While
            ResultadoCantidad.Close()

            Dim comandoFacturaRecibida As New SqlClient.SqlCommand("Select count(*) from archivos where id_requi= @id_requi and id_listaCompra=@id_listaCompra and id_tipoARchivo=2", conexion)
            comandoFacturaRecibida.Parameters.AddWithValue("@id_requi", idRequi)
            comandoFacturaRecibida.Parameters.AddWithValue("@id_listaCompra", IId_ListaCompra)
            Dim factRecibida As Integer = comandoFacturaRecibida.ExecuteScalar.ToString
            If factRecibida > 0 Then
                i_cant_recib = 10
            Else
                i_cant_recib = 0
                comando = New SqlClient.SqlCommand("UPDATE ListaCompra SET FacturaRecibida=0 where id_listaCompra= @id_listaCompra", conexion)
                comando.Parameters.AddWithValue("@id_listaCompra", IId_ListaCompra)
                comando.ExecuteNonQuery()
            End If

            ' Example: 40 requested and 20 received with an invoice gives CInt(20*90/40) + 10 = 45
            ' + 10 = 55. Everything received but no invoice gives 90.
            i_porcentajeOrden = CInt(i_cant_recib_acumulada * 90 / i_cant_acumilada) + i_cant_recib

            comando = New SqlClient.SqlCommand("UPDATE ListaCompra SET porcentaje=@porcentaje where id_listaCompra= @id_listaCompra", conexion)
            comando.Parameters.AddWithValue("@porcentaje", i_porcentajeOrden)
            comando.Parameters.AddWithValue("@id_listaCompra", IId_ListaCompra)
            comando.ExecuteNonQuery()

            Dim comandoPorcentajes As New SqlClient.SqlCommand("select porcentaje from ListaCompra where id_requisicion= @id_requisicion", conexion)
            comandoPorcentajes.Parameters.AddWithValue("@id_requisicion", idRequi)
            Dim ResultadoPorcentajes As SqlClient.SqlDataReader
            ResultadoPorcentajes = comandoPorcentajes.ExecuteReader()

            Dim contadorPct As Double = 0
            While ResultadoPorcentajes.Read()
                i_porcentajeRequi = i_porcentajeRequi + ResultadoPorcentajes(0)
                contadorPct = contadorPct + 1
            End While
            ResultadoPorcentajes.Close()

            ' The requisition percentage is the plain average over all its orders, so orders at 55
            ' and 100 give 77.5.
            i_porcentajeRequi = i_porcentajeRequi / contadorPct
            comando = New SqlClient.SqlCommand("UPDATE requisicion SET porcentaje=@porcentaje where id_requi= @id_requi", conexion)
            comando.Parameters.AddWithValue("@porcentaje", i_porcentajeRequi)
            comando.Parameters.AddWithValue("@id_requi", idRequi)
            comando.ExecuteNonQuery()

            formato_DgvArchivos()
            cargar_dgvArchivos()
            formato_DgvListaCompra()
            cargar_dgvListaCompra()
        End If

        ' This runs whether or not the delete was confirmed. An empty attachments grid reopens the
        ' order by setting estatus to 0.
        If dgv_Archivos.RowCount < 1 Then
            Dim estatus_cero As New SqlClient.SqlCommand("UPDATE ListaCompra SET estatus=0 WHERE id_ListaCompra = @id_ListaCompra ", conexion)
            estatus_cero.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
            estatus_cero.ExecuteNonQuery()
        End If

    End Sub
    Private Sub cmbProveedores_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' Shows the hidden order id of the current list row, and stores it in IId_ListaCompra as a
    ''' side effect.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs)
        IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value
        MsgBox(IId_ListaCompra)

    End Sub
    ''' <summary>
    ''' Previews the clicked attachment. The path is read from the 'RUTA' cell by name with
    ''' null-conditional access, so a missing row or empty cell yields Nothing and clears the
    ''' picture instead of throwing. Only files that exist on disk are loaded, through
    ''' ImageLocation. A load error shows a message and clears the picture.
    ''' </summary>
    Private Sub dgv_Archivos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellClick
        Try
            ' Obtener la ruta de la imagen
            Dim rutaImagen As String = dgv_Archivos.CurrentRow?.Cells("RUTA")?.Value?.ToString()

            ' Verificar que rutaImagen no sea nula o vacío
            If Not String.IsNullOrEmpty(rutaImagen) AndAlso System.IO.File.Exists(rutaImagen) Then
                ' Si el archivo existe, asignar la imagen al PictureBox
                imagenProducto.ImageLocation = rutaImagen
            Else
                ' Si la ruta de la imagen es inválida o el archivo no existe, limpiar el PictureBox
                imagenProducto.Image = Nothing
            End If
        Catch ex As Exception
            ' Capturar cualquier error y mostrarlo al usuario
            MessageBox.Show($"Ocurrió un error al cargar la imagen: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            imagenProducto.Image = Nothing ' Asegurarse de limpiar el control de imagen en caso de error
        End Try
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    Private Sub dgvListaCompra_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvListaCompra.CellFormatting

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Opens the double-clicked attachment's RUTA path with the program the shell associates with
    ''' it; an empty grid or a header exits early.
    ''' </summary>
    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick
        If dgv_Archivos.RowCount = 0 OrElse e.RowIndex < 0 Then Exit Sub
        Process.Start(dgv_Archivos.Rows(e.RowIndex).Cells("RUTA").Value)
    End Sub

    ''' <summary>
    ''' Opens the current PDF of file group groupFileId. It takes one active row whose extension is
    ''' '.pdf' in either case and inserts that file name into the FacturasPath app setting at {0}.
    ''' With no group id or no match, the user is told no PDF is loaded.
    ''' </summary>
    Private Sub Button2_Click_2(sender As Object, e As EventArgs)
        ' Verificar si se ha encontrado un groupFileId válido
        If groupFileId > 0 Then
            ' Consulta para buscar el archivo con extensión .pdf vigente
            Dim sSqlGetFileActive As String = "SELECT TOP 1 [FileName]
            FROM [BD_RenveMex].[dbo].UTIL_File 
            WHERE GroupFile_ID = @idGroupFile AND (Extension = '.pdf' OR Extension = '.PDF') AND IsActual = 1"

            Dim cInsert12 As New SqlClient.SqlCommand(sSqlGetFileActive, conexion)
            cInsert12.Parameters.AddWithValue("@idGroupFile", groupFileId)

            Dim pdfFileName As String = "" ' Variable para almacenar el nombre del archivo

            ' Ejecutar la consulta y procesar el resultado
            Using reader12 As SqlClient.SqlDataReader = cInsert12.ExecuteReader()
                If reader12.Read() Then
                    ' Asignar el nombre del archivo
                    pdfFileName = reader12(0)
                    ' Abrir el archivo PDF encontrado
                    Process.Start(String.Format(ConfigurationManager.AppSettings("FacturasPath"), pdfFileName))
                Else
                    MessageBox.Show("No se a cargado el PDF de esta orden de compra.")
                End If
            End Using
        Else
            MessageBox.Show("No se a cargado el PDF de esta orden de compra.")
        End If
    End Sub

    ''' <summary>
    ''' Takes the current list row as the order. It opens the sync dialog, with IISingleLista set to
    ''' True, only when the order's sync flag is false and every detail line's product is in
    ''' category 28. Because of the LEFT JOINs, an order with no lines counts 0 of 0 and also
    ''' passes. If the query returns no row at all, the default values pass the same way.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try

            IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value
            Dim comando As New SqlClient.SqlCommand("
                SELECT  
                    LC.IsCompraSyncContpaq,
                    COUNT(CASE WHEN P.id_categoriaProducto = 28 THEN 1 END) AS MaterialCount, 
                    COUNT(RD.id_detalle) AS PartidasCount
                FROM ListaCompra LC
                LEFT JOIN requisicion_detalle RD ON RD.id_ListaCompra = LC.id_ListaCompra
                LEFT JOIN Productos P ON P.id_producto = RD.producto
                WHERE LC.id_ListaCompra = @IdListaCompra
                GROUP BY LC.IsCompraSyncContpaq
            ", conexion)

            comando.Parameters.AddWithValue("@IdListaCompra", IId_ListaCompra)

            Dim Resultado As SqlClient.SqlDataReader
            Resultado = comando.ExecuteReader()

            ' Inicializar variables
            Dim isCompraSyncContpaq As Boolean = False
            Dim materialCount As Integer = 0
            Dim partidasCount As Integer = 0

            Using Resultado
            If Resultado.Read() Then
                ' Inicializar variables con los valores obtenidos de la consulta
                If Not IsDBNull(Resultado("IsCompraSyncContpaq")) Then
                    isCompraSyncContpaq = Convert.ToBoolean(Resultado("IsCompraSyncContpaq"))
                End If
                If Not IsDBNull(Resultado("MaterialCount")) Then
                    materialCount = Convert.ToInt32(Resultado("MaterialCount"))
                End If
                If Not IsDBNull(Resultado("PartidasCount")) Then
                    partidasCount = Convert.ToInt32(Resultado("PartidasCount"))
                End If
            End If
            End Using

            ' Verificar si no se ha sincronizado con Contpaq y si el material corresponde a las partidas
            If Not isCompraSyncContpaq And (materialCount - partidasCount) = 0 Then
                IISingleLista = True
                frmSynContpaq.ShowDialog()
            End If

            Resultado.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
