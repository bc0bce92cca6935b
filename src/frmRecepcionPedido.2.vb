' Runs the goods-receipt screen for one purchase list of a requisition. It loads the list row into
' dgvListaCompra, that list's line items into DgvDetalle, and its attached files and delivery
' evidence into dgv_Archivos, all read from SQL Server through the shared conexion. Almost every
' query and update reads the current list id from the shared IId_ListaCompra value, so the load
' and row-click paths set it before they query. Invoices and received quantities are entered in
' other dialogs. When one of those returns OK, validarEntregaCompleta checks the stored
' percentage, closes the list at 100 and sets shouldClose so the calling handler can close this
' form. Other buttons do the following: release the requisition; move checked lines into a new
' list; delete an attachment and recompute percentages; open the list's PDF or its sync dialog.
Imports System.Configuration
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Windows.Interop
Imports System.Xaml.Permissions
Imports LiveCharts.Definitions.Charts

''' <summary>
''' Several methods keep a data reader open while they run further commands on the same conexion.
''' SqlClient allows that only when multiple active result sets are enabled on that connection.
''' </summary>
Public Class frmRecepcionPedido
    Private m_meta As Decimal = 0
    Private m_sf As StringFormat
    ''' <summary>
    ''' The button columns are created once per form instance. The formato_ methods re-add them
    ''' after each Columns.Clear, so their Name, Text and width are simply reapplied. GB2 and GB4 go
    ''' to the list grid and GB to the detail grid.
    ''' </summary>
    Private GB As New DataGridViewButtonColumn()
    Private GB1 As New DataGridViewButtonColumn()
    Private GB2 As New DataGridViewButtonColumn()
    Private GB3 As New DataGridViewButtonColumn()
    Private GB4 As New DataGridViewButtonColumn()
    Private GB5 As New DataGridViewButtonColumn()
    Private SRutaFinal As String = ""
    Private SnombreFinal As String = ""
    ''' <summary>
    ''' validarEntregaCompleta sets this to 1 when a list reaches 100 percent and resets it to 0 on
    ''' every call. The insert handlers read it right after that call and close the form on 1.
    ''' </summary>
    Private shouldClose As Integer = 0
    ''' <summary>
    ''' The PDF button looks up a file group only when this id is above zero. Otherwise it reports
    ''' that no PDF has been loaded.
    ''' </summary>
    Private groupFileId As Integer = 0

    ''' <summary>
    ''' Rebuilds the list grid from scratch, so column positions are fixed: 0 counter, 1 list id, 2
    ''' provider, 3 amount, 4 date, 5 days left, 6 requisition id, 7 status, 8 pct, 9 insert button,
    ''' 10 history button. Other methods read Cells(1) for the list id and compare ColumnIndex with
    ''' 9 and 10, so adding a column earlier would shift all of these.
    ''' </summary>
    Private Sub formato_DgvListaCompra()
        dgvListaCompra.Columns.Clear()
        dgvListaCompra.Columns.Add("0", "No.")
        dgvListaCompra.Columns.Add("1", "ID LISTA")
        dgvListaCompra.Columns.Add("2", "PROVEEDOR")
        dgvListaCompra.Columns.Add("3", "MONTO TOTAL")
        dgvListaCompra.Columns.Add("4", "FECHA ENT. ESTIMADA")
        dgvListaCompra.Columns.Add("5", "DIAS RESTANTES")
        dgvListaCompra.Columns.Add("6", "ID REQUI")
        dgvListaCompra.Columns.Add("7", "ESTADO")
        ' dgvListaCompra_CellPainting finds this column by the name pct and paints it as a
        ' progress bar instead of text.
        dgvListaCompra.Columns.Add("pct", "PORCENTAJE ENTREGA")
        dgvListaCompra.Columns("pct").ReadOnly = True


        GB2.DataPropertyName = "ID"
        GB2.Text = GB2.DataPropertyName
        GB2.HeaderText = ""
        GB2.Name = "btnInsertar"
        GB2.Text = "Insertar Factura"
        ' With UseColumnTextForButtonValue, every row shows this Text as its caption whatever
        ' value the cell holds. The earlier Text assignment is overwritten here.
        GB2.UseColumnTextForButtonValue = True
        dgvListaCompra.Columns.Add(GB2)


        GB4.DataPropertyName = "9"
        GB4.Text = GB4.DataPropertyName
        GB4.HeaderText = ""
        GB4.Name = "btnVerHistorial"
        GB4.Text = "Historial Entrega"
        GB4.UseColumnTextForButtonValue = True
        dgvListaCompra.Columns.Add(GB4)


        ' The list id, requisition id and status stay in hidden columns, so handlers can read them
        ' from the row without showing them.
        dgvListaCompra.Columns(1).Visible = False
        dgvListaCompra.Columns(6).Visible = False
        dgvListaCompra.Columns(7).Visible = False

        dgvListaCompra.Columns("0").Width = 40
        dgvListaCompra.Columns(7).Width = 70
        dgvListaCompra.Columns("btnInsertar").Width = 90
        dgvListaCompra.Columns("btnVerHistorial").Width = 90

    End Sub
    ''' <summary>
    ''' Six columns are created. ID is hidden, and RUTA holds the full file path that the preview,
    ''' double-click and delete handlers read by name.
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
    ''' Column positions are: 0 the checkbox chckPartida, 1 the hidden detail id, 2 received over
    ''' requested, 3 product, 4 unit, 5 the hidden photo path, 6 price, 7 the Insertar button.
    ''' DgvDetalle_CellClick tests index 7, and Button3_Click reads the cells named 1 and
    ''' chckPartida.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        DgvDetalle.Columns.Clear()

        Dim col As New DataGridViewCheckBoxColumn
        col.HeaderText = "ChkPartida"
        col.Name = "chckPartida"


        DgvDetalle.Columns.Add(col)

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
    ''' Reloads the line items of the list that is current in dgvListaCompra. For each
    ''' requisicion_detalle row it runs a second query for the product name, unit and photo, then
    ''' adds one grid row. The quantity cell shows received over requested: 3 received of 10 gives
    ''' "3/10". A price of 1234.567 formats as "$1,234.57".
    ''' </summary>
    Private Sub Cargar_DgvDetalle()
        formato_DgvDetalle()
        Dim cantidadSolicitud As Decimal = 0
        Dim idRequiDetalle As Integer = 0
        Dim partidaId As Integer = 0
        Dim precioUnitario As Double = 0
        Dim cantidadEntrega As Double = 0
        Dim Ccantidades As Double = 0
        Dim unidad As String = ""
        Dim producto As String = ""
        Dim imagenRuta As String = ""

        ' Takes the list id from hidden column 1 of the current row, so a current row must exist.
        ' The value also becomes the shared IId_ListaCompra that later updates use.
        IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value

        Dim CmdDetallesAbiertas As SqlClient.SqlCommand
        CmdDetallesAbiertas = New SqlClient.SqlCommand("select id_detalle, cantidad, producto, precio_unitario, cantidad_recibida from requisicion_detalle where id_listaCompra= @idListaCompra ", conexion)
        CmdDetallesAbiertas.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
        Using DtrDetallesAbiertas As SqlClient.SqlDataReader = CmdDetallesAbiertas.ExecuteReader()
        While DtrDetallesAbiertas.Read
            partidaId = DtrDetallesAbiertas.Item(0)
            cantidadSolicitud = DtrDetallesAbiertas.Item(1)
            idRequiDetalle = DtrDetallesAbiertas.Item(2)
            precioUnitario = DtrDetallesAbiertas.Item(3)
            cantidadEntrega = DtrDetallesAbiertas.Item(4)
            Dim cmd As SqlClient.SqlCommand
            cmd = New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
            ' The id passed to the product lookup is the detail row's producto column, which was
            ' read into idRequiDetalle.
            cmd.Parameters.AddWithValue("@idProducto", idRequiDetalle)
            Using dtr As SqlClient.SqlDataReader = cmd.ExecuteReader()
            dtr.Read()
            producto = dtr.Item(0)
            unidad = dtr.Item(1)
            imagenRuta = ""
            If dtr.Item(2) IsNot Nothing Then
                ' Photo paths are stored relative to a base folder. Prefixing the FilePath app
                ' setting gives the location that the hidden photo column keeps.
                imagenRuta = ConfigurationManager.AppSettings("FilePath") & dtr.Item(2)
            End If

            ' The eight values fill the eight columns in order. The last one lands in the button
            ' column, whose caption stays Insertar.
            DgvDetalle.Rows.Add(False, partidaId, cantidadEntrega & "/" & cantidadSolicitud, producto, unidad, imagenRuta, Format(precioUnitario, "$###,###,###.##"), imagenRuta)
            End Using
        End While
        End Using
    End Sub
    ''' <summary>
    ''' Fills dgvListaCompra with the ListaCompra rows whose id equals IId_ListaCompraRecepcion.
    ''' IId_ListaCompra is reset to 0 first, so it stays 0 when nothing matches. For each row the
    ''' method does four things: maps estatus to text; fetches the provider and promised date from
    ''' the principal type-1 file; computes the days left; adds a numbered row. Any error is only
    ''' shown in a message box.
    ''' </summary>
    Private Sub cargar_dgvListaCompra()
        IId_ListaCompra = 0
        Try
            Dim idProv As Integer = 0
            Dim NombreProveedor As String = "NO ASIGNADO"
            Dim ImporteFactura As Double = 0
            Dim TotalImportes As Double = 0
            Dim FechaEntrega As String = "NO ASIGNADO"
            Dim diasRestantes As String = ""
            Dim estado As String = ""
            Dim contador As Integer = 0
            Dim estad As String = ""
            Dim pct As Decimal = 0
            Dim cmdListaCompra As SqlClient.SqlCommand
            cmdListaCompra = New SqlClient.SqlCommand("select id_ListaCompra, monto_total, estatus, PORCENTAJE FROM ListaCompra where id_ListaCompra= @idListaCompraRecepcion", conexion)
            cmdListaCompra.Parameters.AddWithValue("@idListaCompraRecepcion", IId_ListaCompraRecepcion)
            Using DtrListaCompra As SqlClient.SqlDataReader = cmdListaCompra.ExecuteReader()
            While DtrListaCompra.Read
                IId_ListaCompra = DtrListaCompra.Item(0)
                ImporteFactura = DtrListaCompra.Item(1)
                ' estatus 1 maps to COMPLETA and 0 to INCOMPLETA. Any other value leaves estad as
                ' it was, because estad is declared once outside the loop.
                If DtrListaCompra.Item(2) = 1 Then
                    estad = "COMPLETA"
                End If

                If DtrListaCompra.Item(2) = 0 Then
                    estad = "INCOMPLETA"
                End If
                pct = DtrListaCompra.Item(3)

                Dim cmd As SqlClient.SqlCommand
                ' If several principal files match, the values from the last one read are kept. If
                ' none match, the provider and date keep their NO ASIGNADO defaults.
                cmd = New SqlClient.SqlCommand("select ProviderName, fecha_entrega from archivos ARCH INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] AS PROV ON ARCH.ID_PROVEEDOR=PROV.Provider_ID  where ID_LISTACOMPRA= @idListaCompra and opc_principal=1 AND id_tipoArchivo=1", conexion)
                cmd.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
                Using dtr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                While dtr.Read()

                    FechaEntrega = dtr.Item(1)
                    ' Counts days from today to the promised date and stores the number as text. A
                    ' date 5 days ahead gives 5, and one 3 days past gives -3.
                    diasRestantes = DateDiff(DateInterval.Day, Today, CDate(dtr.Item(1)))
                    NombreProveedor = dtr.Item(0)

                End While
                End Using

                contador += 1
                ' A completed list shows Entrega Almacen in place of the day count.
                If estad = "COMPLETA" Then
                    diasRestantes = "Entrega Almacen"
                End If
                ' idRequi, the shared requisition id, goes into hidden column 6. The amount is
                ' added as formatted currency text, so column 3 no longer holds a number.
                dgvListaCompra.Rows.Add(contador, IId_ListaCompra, NombreProveedor, Format(ImporteFactura, "$###,###,###.##"), FechaEntrega, diasRestantes, idRequi, estad, pct)

                TotalImportes += ImporteFactura
                ' The defaults are restored after each row. Otherwise a following row with no
                ' principal file would inherit this row's provider, amount and date.
                NombreProveedor = "NO ASIGNADO"
                ImporteFactura = 0
                FechaEntrega = "NO ASIGNADO"
            End While
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the type-2 files of the current requisition into dgv_Archivos, matched by idRequi
    ''' rather than by list. For each file it runs two more lookups, the provider name and the file
    ''' type name. It then adds a row whose ID cell holds id_archivo and whose quantity is the fixed
    ''' text 0.
    ''' </summary>
    Private Sub cargar_dgvArchivos()
        Dim contador As Integer = 0
        Dim IDTipoArchivo As Integer = 0
        Dim NomArchivo As String = ""
        Dim IDProveedor As Integer = 0
        Dim NomProveedor As String = ""
        Dim NombreFactura As String = ""
        Dim TipoArchivo As String = ""
        Dim Importe As Double = "0.0"
        Dim IDListaCompra As Integer = 0

        Dim cmd As SqlClient.SqlCommand
        cmd = New SqlClient.SqlCommand("select id_archivo, id_tipoArchivo, nombre_archivo, ruta_archivo, id_proveedor, importe, id_ListaCompra from Archivos where id_requi= @idRequi and id_tipoArchivo='2'", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Using dtr As SqlClient.SqlDataReader = cmd.ExecuteReader()
        While dtr.Read()
            contador = dtr.Item(0)
            IDTipoArchivo = dtr.Item(1)
            NomArchivo = dtr.Item(2)
            ' Stored paths are relative, so prefixing FilePath gives the full path that the RUTA
            ' column needs for preview, opening and deletion.
            NombreFactura = ConfigurationManager.AppSettings("FilePath") & dtr.Item(3)
            IDProveedor = dtr.Item(4)
            Importe = dtr.Item(5)
            IDListaCompra = dtr.Item(6)

            Dim cmd2 As SqlClient.SqlCommand
            cmd2 = New SqlClient.SqlCommand("select ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_ID= @idProveedor", conexion)
            cmd2.Parameters.AddWithValue("@idProveedor", IDProveedor)
            Using dtr2 As SqlClient.SqlDataReader = cmd2.ExecuteReader()
            dtr2.Read()
            NomProveedor = dtr2.Item(0)
            End Using

            Dim cmd3 As SqlClient.SqlCommand
            cmd3 = New SqlClient.SqlCommand("select tipo_archivo from TipoArchivo where id_tipoARchivo=@idTipoArchivo", conexion)
            cmd3.Parameters.AddWithValue("@idTipoArchivo", IDTipoArchivo)
            Using dtr3 As SqlClient.SqlDataReader = cmd3.ExecuteReader()
            dtr3.Read()
            TipoArchivo = dtr3.Item(0)
            End Using

            ' This currency format puts a space after the sign: 1500 shows as "$ 1,500".
            dgv_Archivos.Rows.Add(contador, TipoArchivo, NomArchivo, "0", Format(Importe, "$ ###,###,###.##"), NombreFactura)
        End While
        End Using
    End Sub

    ''' <summary>
    ''' Checks whether the current list, while still open (estatus 0), has reached 100 percent. At
    ''' 100 it sets shouldClose and disables Button3. It then marks the list complete, stamps
    ''' today's date as fecha_recepcion on each detail row, and sets fecha_concretada on their date
    ''' records. Below 100, or when the list is already closed and the SELECT returns no row, it
    ''' re-enables Button3. Only the SELECT uses the optional transaction.
    ''' </summary>
    Private Sub validarEntregaCompleta(Optional transaction As SqlClient.SqlTransaction = Nothing)
        Dim sqlSelect = "SELECT porcentaje FROM ListaCompra WHERE id_ListaCompra = @id_ListaCompra AND estatus = 0"
        Dim cmdSelect As SqlClient.SqlCommand
        If transaction IsNot Nothing Then
            cmdSelect = New SqlClient.SqlCommand(sqlSelect, conexion, transaction)
        Else
            cmdSelect = New SqlClient.SqlCommand(sqlSelect, conexion)
        End If
        cmdSelect.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
        ' The stored percentage is converted to Integer before the exact comparison with 100.
        Dim porcentajeEntrega As Integer = 0
        Using dtrEntrega As SqlClient.SqlDataReader = cmdSelect.ExecuteReader()
            If dtrEntrega.Read() Then
                porcentajeEntrega = dtrEntrega.Item(0)
            End If
        End Using
        ' Reset on every call so that a flag left by an earlier completion cannot close the form
        ' later.
        shouldClose = 0
        If porcentajeEntrega = 100 Then
            shouldClose = 1 ' Marca que debe cerrarse
            Button3.Enabled = False
            MsgBox("LISTA DE COMPRAS ENTREGADA COMPLETA")
            Dim sqlUpdateEstatus = "UPDATE ListaCompra SET estatus = 1 WHERE id_ListaCompra = @id_ListaCompra"
            Dim cmdUpdateEstatus As New SqlClient.SqlCommand(sqlUpdateEstatus, conexion)
            cmdUpdateEstatus.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
            cmdUpdateEstatus.ExecuteNonQuery()
            Dim sqlUpdateFechaRecepcion = "UPDATE requisicion_detalle SET fecha_recepcion = @fecha_recepcion WHERE id_detalle = @id_detalle"
            Dim cmdUpdateFechaRecepcion = New SqlClient.SqlCommand(sqlUpdateFechaRecepcion, conexion)
            cmdUpdateFechaRecepcion.Parameters.AddWithValue("@fecha_recepcion", Today)
            ' Detail ids come from a separate query and are updated one at a time while that
            ' reader stays open.
            Dim ssq As String = "SELECT id_detalle FROM requisicion_detalle WHERE id_ListaCompra = @id_ListaCompra"
            Dim SCmd As New SqlClient.SqlCommand(ssq, conexion)
            SCmd.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
            Using SDtr = SCmd.ExecuteReader()
                While SDtr.Read()
                    cmdUpdateFechaRecepcion.Parameters.AddWithValue("@id_detalle", SDtr.Item(0))
                    cmdUpdateFechaRecepcion.ExecuteNonQuery()
                    ' The id parameter is removed after each execution, so the next AddWithValue
                    ' does not put a second @id_detalle on the same reused command.
                    cmdUpdateFechaRecepcion.Parameters.RemoveAt("@id_detalle")
                End While
            End Using

            ' Stamps completion on the date records of every detail row in this list in one
            ' statement. It uses the database server's clock rather than the client's Today.
            Dim CmdUp = New SqlClient.SqlCommand("UPDATE fechas_requisicion SET fecha_concretada = GETDATE() FROM fechas_requisicion FR INNER JOIN requisicion_detalle RD ON RD.id_detalle = FR.id_requiDetalle WHERE RD.id_ListaCompra = @id_ListaCompra", conexion)
            CmdUp.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
            CmdUp.ExecuteNonQuery()
        Else
            Button3.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Load calls LLenar_Partidas before llenar_ArchivosAdjuntos. The second call reformats
    ''' dgv_Archivos, so after load the file grid shows the selected list's evidence rows and
    ''' principal files. These replace the requisition-wide type-2 files loaded first.
    ''' </summary>
    Private Sub frmRecepcionPedido_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.MaximizeBox = False
        LLenar_Partidas()
        llenar_ArchivosAdjuntos()
    End Sub

    ''' <summary>
    ''' Sets the current list to complete and 100 percent directly. It skips the percentage check
    ''' and date stamps that validarEntregaCompleta performs.
    ''' </summary>
    Private Sub completarOrdenCompra()
        Dim actualtoday = Format(Today, "dd/MM/yyyy HH:mm:ss")
        Dim cmd As New SqlClient.SqlCommand("UPDATE ListaCompra SET estatus=1, porcentaje =100 WHERE id_ListaCompra = @idListaCompra ", conexion)
        cmd.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
        cmd.ExecuteNonQuery()

    End Sub

    ''' <summary>
    ''' Lists what is attached to the current list in dgv_Archivos, from two tables. First come the
    ''' HistorialRecibaSolicitante records, each as an EVIDENCIA row with its delivered quantity.
    ''' Then come the principal files from Archivos, each with its type name and amount. The ID cell
    ''' holds the detail id for evidence rows and the file id for file rows. A failure shows one
    ''' message and keeps the rows already added.
    ''' </summary>
    Private Sub llenar_ArchivosAdjuntos()
        ' Clears the preview so it does not keep showing a file from the previously loaded list.
        imagenProducto.Image = Nothing
        Try
            formato_DgvArchivos()

            Dim SnombreFactura = "EVIDENCIA"
            Dim idHistorialEntrega As Integer
            Dim idDetalleRequisicion As Integer
            Dim cantidadEntregada As Double
            Dim NombreFactura As String
            Dim RutaArchivos As String = ""
            Dim importeFactura As Double
            Dim NombreArchivoFisico As String

            Using SCmd = New SqlClient.SqlCommand("SELECT id_HistorialEntrega, id_DetalleRequsicion, id_Lista, Historial_Cantidad, Historial_Fecha, Comentarios, Ruta_Archivo FROM HistorialRecibaSolicitante WHERE id_lista = @idLista", conexion)

                SCmd.Parameters.AddWithValue("@idLista", IId_ListaCompra)

                Using SDtr = SCmd.ExecuteReader()
                    While SDtr.Read()

                        idHistorialEntrega = Convert.ToInt32(SDtr("id_HistorialEntrega"))
                        idDetalleRequisicion = Convert.ToInt32(SDtr("id_DetalleRequsicion"))
                        cantidadEntregada = Convert.ToDouble(SDtr("Historial_Cantidad"))
                        ' The Comentarios text is what appears in the file name column for
                        ' evidence rows.
                        NombreArchivoFisico = SDtr("Comentarios").ToString()

                        RutaArchivos = ConfigurationManager.AppSettings("FilePath") & SDtr("Ruta_Archivo").ToString()

                        ' importeFactura has not been assigned yet at this point, so every
                        ' evidence row shows an amount of 0.
                        dgv_Archivos.Rows.Add(idDetalleRequisicion, SnombreFactura, NombreArchivoFisico, cantidadEntregada, importeFactura, RutaArchivos)
                    End While
                End Using

            End Using

            Using sCmd = New SqlClient.SqlCommand("SELECT id_archivo, id_tipoArchivo, nombre_archivo, ruta_archivo, importe FROM Archivos WHERE id_ListaCompra = @idListaCompra And opc_Principal=1", conexion)
                sCmd.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
                Using sDtrArchivos = sCmd.ExecuteReader()
                    While sDtrArchivos.Read()
                        idDetalleRequisicion = Convert.ToInt32(sDtrArchivos("id_archivo"))
                        ' A null or zero type id becomes -1. Because SnombreFactura is a String
                        ' variable, the number is stored as text and compared back to -1 below.
                        ' For example, type 2 becomes "2" and is looked up, while null becomes
                        ' "-1" and is labelled ID no válido.
                        SnombreFactura = If(Not IsDBNull(sDtrArchivos("id_tipoArchivo")) AndAlso Convert.ToInt32(sDtrArchivos("id_tipoArchivo")) <> 0, Convert.ToInt32(sDtrArchivos("id_tipoArchivo")), -1)
                        Dim tipoArchivoNombre As String = String.Empty
                        If SnombreFactura <> -1 Then
                            Using sCmd1 = New SqlClient.SqlCommand("SELECT tipo_archivo FROM TipoArchivo WHERE id_tipoArchivo = @id_tipoArchivo", conexion)
                                sCmd1.Parameters.AddWithValue("@id_tipoArchivo", SnombreFactura)
                                Using sDtrTipoArchivo = sCmd1.ExecuteReader()
                                    If sDtrTipoArchivo.Read() Then
                                        ' Three fallback labels keep the cases apart: an empty
                                        ' type name, a type id with no TipoArchivo row, and an
                                        ' invalid id.
                                        tipoArchivoNombre = If(Not IsDBNull(sDtrTipoArchivo("tipo_archivo")) AndAlso Not String.IsNullOrEmpty(sDtrTipoArchivo("tipo_archivo").ToString()), sDtrTipoArchivo("tipo_archivo").ToString(), "Tipo desconocido")
                                    Else
                                        tipoArchivoNombre = "Tipo no encontrado"
                                    End If
                                End Using
                            End Using
                        Else
                            tipoArchivoNombre = "ID no válido"
                        End If
                        NombreFactura = If(Not IsDBNull(sDtrArchivos("nombre_archivo")) AndAlso Not String.IsNullOrEmpty(sDtrArchivos("nombre_archivo").ToString()), sDtrArchivos("nombre_archivo").ToString(), "No disponible")
                        ' A null or empty stored path yields Nothing. Such files are skipped
                        ' below, so only files that have a path reach the grid.
                        RutaArchivos = If(Not IsDBNull(sDtrArchivos("ruta_archivo")) AndAlso Not String.IsNullOrEmpty(sDtrArchivos("ruta_archivo").ToString()), ConfigurationManager.AppSettings("FilePath") & Convert.ToString(sDtrArchivos("ruta_archivo")), Nothing)
                        ' A null amount is shown as 0.
                        importeFactura = If(IsDBNull(sDtrArchivos("importe")), 0, Convert.ToDouble(sDtrArchivos("importe")))
                        If Not String.IsNullOrEmpty(RutaArchivos) Then
                            dgv_Archivos.Rows.Add(idDetalleRequisicion, tipoArchivoNombre, NombreFactura, "0", importeFactura, RutaArchivos)
                        End If
                    End While
                End Using
            End Using

        Catch ex As Exception
            MessageBox.Show("Error al cargar los datos: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Public entry point that reloads the whole form in order: the requisition label, the list
    ''' grid, and the type-2 files. Then, when at least one list row exists, it selects the first
    ''' row and loads that list's line items and stored percentage. Button3 is disabled at exactly
    ''' 100 and is never re-enabled here, so an earlier disabled state stays.
    ''' </summary>
    Public Sub LLenar_Partidas()
        Label8.Text = idRequi
        formato_DgvListaCompra()
        cargar_dgvListaCompra()
        formato_DgvArchivos()
        cargar_dgvArchivos()

        If dgvListaCompra.Rows.Count > 0 Then
            dgvListaCompra.Rows(0).Selected = True

            Dim cantidadSolicitud As Decimal = 0
            Dim partidaId As Integer = 0
            Dim idRequiDetalle As Integer = 0
            Dim precioUnitario As Double = 0
            Dim cantidadEntrega As Double = 0
            Dim unidad As String = ""
            Dim producto As String = ""
            Dim imagenRuta As String = ""

            IId_ListaCompra = 0
            ' Reads the hidden list id of the current row. With an empty list grid this whole
            ' block is skipped and the detail grid is left as it was.
            IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value
            formato_DgvDetalle()
            Dim CmdDetallesAbiertas As SqlClient.SqlCommand
            CmdDetallesAbiertas = New SqlClient.SqlCommand("select id_detalle, cantidad, producto, precio_unitario, cantidad_recibida from requisicion_detalle where id_listaCompra= @idListaCompra ", conexion)
            CmdDetallesAbiertas.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
            Using DtrDetallesAbiertas As SqlClient.SqlDataReader = CmdDetallesAbiertas.ExecuteReader()
            While DtrDetallesAbiertas.Read
                partidaId = DtrDetallesAbiertas.Item(0)
                cantidadSolicitud = DtrDetallesAbiertas.Item(1)
                idRequiDetalle = DtrDetallesAbiertas.Item(2)
                precioUnitario = DtrDetallesAbiertas.Item(3)
                cantidadEntrega = DtrDetallesAbiertas.Item(4)
                Dim cmd As SqlClient.SqlCommand
                cmd = New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
                cmd.Parameters.AddWithValue("@idProducto", idRequiDetalle)
                Using dtr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                dtr.Read()
                producto = dtr.Item(0)
                unidad = dtr.Item(1)
                imagenRuta = ""
                If dtr.Item(2) IsNot Nothing Then
                    imagenRuta = ConfigurationManager.AppSettings("FilePath") & dtr.Item(2)
                End If

                DgvDetalle.Rows.Add(False, partidaId, cantidadEntrega & "/" & cantidadSolicitud, producto, unidad, imagenRuta, Format(precioUnitario, "$###,###,###.##"), imagenRuta)
                End Using
            End While
            End Using
            ' Unlike validarEntregaCompleta, this reads the percentage whatever the status, so a
            ' list already closed also disables Button3.
            Dim sqlSelect = "SELECT porcentaje FROM ListaCompra WHERE id_ListaCompra = @id_ListaCompra"
            Dim cmdSelect As New SqlClient.SqlCommand(sqlSelect, conexion)
            cmdSelect.Parameters.AddWithValue("@id_ListaCompra", IId_ListaCompra)
            Dim porcentajeEntrega As Integer = 0
            Using dtrEntrega As SqlClient.SqlDataReader = cmdSelect.ExecuteReader()
                If dtrEntrega.Read() Then
                    porcentajeEntrega = dtrEntrega.Item(0)
                End If
            End Using
            If porcentajeEntrega = 100 Then
                Button3.Enabled = False
            End If
        End If
    End Sub
    Private Sub dgvListaCompra_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellContentClick
    End Sub

    ''' <summary>
    ''' Any click on a list row makes that row's list current and reloads its line items into
    ''' DgvDetalle. Columns 9 and 10 are the button columns. Column 9 opens the invoice dialog for
    ''' that list; on OK it revalidates completion, reloads the lists and files, and closes the form
    ''' if the list just completed. Column 10 opens the delivery history dialog. Errors, including a
    ''' click with no current row, end in a message box.
    ''' </summary>
    Private Sub dgvListaCompra_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListaCompra.CellClick
        Try
            Dim cantidadSolicitud As Decimal = 0
            Dim partidaId As Integer = 0
            Dim idRequiDetalle As Integer = 0
            Dim precioUnitario As Double = 0
            Dim cantidadEntrega As Double = 0
            Dim Ccantidades As Double = 0
            Dim unidad As String = ""
            Dim producto As String = ""
            Dim imagenRuta As String = ""

            IId_ListaCompra = 0
            IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value

            If dgvListaCompra.CurrentCell.ColumnIndex = 9 Then 'CARGAR FACTURA
                dgvListaCompra.BeginEdit(True)
                ' The invoice dialog receives the list id and this form instance.
                Dim objfrmInsertarFactura_v3 As New frmInsertarFactura_v3(IId_ListaCompra, Me)

                If objfrmInsertarFactura_v3.ShowDialog() = DialogResult.OK Then
                    validarEntregaCompleta()
                    formato_DgvListaCompra()
                    cargar_dgvListaCompra()
                    formato_DgvArchivos()
                    cargar_dgvArchivos()
                    ' validarEntregaCompleta has just set shouldClose, so a value of 1 here means
                    ' this list became fully delivered through the invoice just entered.
                    If shouldClose = 1 Then
                        Me.Close()
                    End If
                End If
            End If
            If dgvListaCompra.CurrentCell.ColumnIndex = 10 Then 'VER HISTORIAL DE ENTREGAS'

                dgvListaCompra.BeginEdit(True)
                If frmHistorialEntregas.ShowDialog = DialogResult.OK Then

                End If
            End If

            ' Runs on every click, including button clicks, so the detail grid always matches the
            ' list id read above.
            formato_DgvDetalle()
            Dim CmdDetallesAbiertas As SqlClient.SqlCommand
            CmdDetallesAbiertas = New SqlClient.SqlCommand("select id_detalle, cantidad, producto, precio_unitario, cantidad_recibida from requisicion_detalle where id_listaCompra= @idListaCompra ", conexion)
            CmdDetallesAbiertas.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
            Using DtrDetallesAbiertas As SqlClient.SqlDataReader = CmdDetallesAbiertas.ExecuteReader()
            While DtrDetallesAbiertas.Read

                partidaId = DtrDetallesAbiertas.Item(0)
                cantidadSolicitud = DtrDetallesAbiertas.Item(1)
                idRequiDetalle = DtrDetallesAbiertas.Item(2)
                precioUnitario = DtrDetallesAbiertas.Item(3)
                cantidadEntrega = DtrDetallesAbiertas.Item(4)

                Dim cmd As SqlClient.SqlCommand
                cmd = New SqlClient.SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
                cmd.Parameters.AddWithValue("@idProducto", idRequiDetalle)
                Using dtr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                dtr.Read()
                producto = dtr.Item(0)
                unidad = dtr.Item(1)
                imagenRuta = ConfigurationManager.AppSettings("FilePath") & dtr.Item(2)

                DgvDetalle.Rows.Add(False, partidaId, cantidadEntrega & "/" & cantidadSolicitud, producto, unidad, imagenRuta, Format(precioUnitario, "$###,###,###.##"), imagenRuta)

                End Using
            End While
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Paints the pct column as a horizontal bar. Header cells and the row header column are
    ''' skipped, the stored percentage is capped at 100, and the filled width is the cell width
    ''' scaled by that value. For example, a 200-pixel cell at 45 percent draws a 90-pixel red bar.
    ''' A value of 120 is capped to 100 and fills the cell in green.
    ''' </summary>
    Private Sub dgvListaCompra_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvListaCompra.CellPainting
        If e.RowIndex < 0 Then
            Return
        End If
        If e.ColumnIndex < 0 Then
            Return
        End If

        Dim row = dgvListaCompra.Rows(e.RowIndex)

        If row.IsNewRow Then Return

        If dgvListaCompra.Columns(e.ColumnIndex).Name = "pct" Then
            ' Setting Handled stops the grid from painting its default content, so the background,
            ' bar and text must all be drawn here.
            e.Handled = True

            Dim Bounds = e.CellBounds


            Dim Val = CDec(dgvListaCompra.Rows(e.RowIndex).Cells("pct").Value)


            If Val > 100 Then
                Val = 100
            End If

            ' Width is an Integer, so the scaled value is rounded when assigned. For example, 0.2
            ' percent of a 200-pixel cell gives 0.4, which becomes 0 and falls to the branch
            ' below.
            Bounds.Width = Bounds.Width * Val / 100
            If Bounds.Width > 0 Then
                ' The colour is picked from the percentage: below 90% draws red, otherwise green,
                ' whatever the cell width.
                Using lgb = New LinearGradientBrush(Bounds, Color.WhiteSmoke, If(Val < 90, Color.Red, Color.Green), 90!)
                    e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CellBounds)
                    e.Graphics.FillRectangle(lgb, Bounds)
                End Using

            Else
                ' With no fill width, a 1-pixel bar is drawn. The colour test here checks that
                ' width, 1, which is below 90, so the bar is red.
                Bounds.Width = 1
                Using lgb = New LinearGradientBrush(Bounds, Color.WhiteSmoke, If(Bounds.Width < 90, Color.Red, Color.Green), 90!)
                    e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CellBounds)
                    e.Graphics.FillRectangle(lgb, Bounds)
                End Using

            End If

            ' The label uses the capped value rounded to Integer, so 45.6 shows as 46%.
            e.Graphics.DrawString(CInt(Val).ToString() + "%", Font, Brushes.Black, e.CellBounds, m_sf)
        End If
    End Sub
    ''' <summary>
    ''' Column 7 is the Insertar button. A click there stores the line's detail id in the shared
    ''' IIdRequisicionDetalle for the quantity dialog and remembers which list row was selected.
    ''' After an OK result it revalidates completion, reloads the list and detail grids, closes the
    ''' form if the list completed, and reselects the remembered list row.
    ''' </summary>
    Private Sub DgvDetalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvDetalle.CellClick
        Dim selectedRow As Integer = 0 ' Variable para almacenar la fila seleccionada
        If DgvDetalle.CurrentCell.ColumnIndex = 7 Then 'CARGAR FACTURA

            IIdRequisicionDetalle = DgvDetalle.CurrentRow.Cells(1).Value

            ' selectedRow stays 0 when no list row is selected, so in that case the first list row
            ' is reselected.
            If dgvListaCompra.SelectedRows.Count > 0 Then
                selectedRow = dgvListaCompra.SelectedRows(0).Index
            End If

            ' Abrir el formulario y verificar el resultado
            If frmInsertarCantidad.ShowDialog() = DialogResult.OK Then
                validarEntregaCompleta()
                formato_DgvListaCompra()
                cargar_dgvListaCompra()
                formato_DgvDetalle()
                ' Cargar_DgvDetalle reads the list id from dgvListaCompra's current row, which is
                ' why the list grid is reloaded first.
                Cargar_DgvDetalle()
                If shouldClose = 1 Then
                    Me.Close()
                End If

                ' The bounds check guards against the list grid having fewer rows after the
                ' reload.
                If selectedRow >= 0 AndAlso selectedRow < dgvListaCompra.Rows.Count Then
                    dgvListaCompra.Rows(selectedRow).Selected = True ' Seleccionar la misma fila nuevamente
                End If
            End If
        End If
    End Sub

    Private Sub DgvDetalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvDetalle.CellContentClick
        If DgvDetalle.CurrentCell.Value.Equals("ChkPartida") Then

        End If
    End Sub
    ''' <summary>
    ''' Setting DialogResult on a form shown with ShowDialog closes it and returns Abort to the
    ''' caller.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.DialogResult = DialogResult.Abort
    End Sub

    ''' <summary>
    ''' Only users for whom Modulo.ConsultarTipoUsuario returns 3 may run this. It gathers the ids
    ''' of checked line items into a one-column DataTable and passes them to
    ''' RequisicionesManager.CreateOrderWithMissingMaterial. The manager's _result flag decides
    ''' whether the success message appears. The list and file grids are then reloaded, but the
    ''' detail grid is only reformatted, so it is left empty.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If Modulo.ConsultarTipoUsuario(Modulo.usuarioID) <> 3 Then
            MessageBox.Show("Esta función solo esta esta habilitada para usuarios compras.")
        Else
            Dim selectedIds As New List(Of String)
            Dim partidasTable As New DataTable()
            partidasTable.Columns.Add("Id", GetType(Integer))

            For Each fila As DataGridViewRow In DgvDetalle.Rows
                If Not fila.IsNewRow Then
                    ' Cells are read by column name: 1 is the hidden detail id and chckPartida is
                    ' the checkbox. An untouched box still holds the False placed there when the
                    ' row was added.
                    Dim idItem As String = fila.Cells("1").Value.ToString()
                    Dim isChecked As Boolean = CBool(fila.Cells("chckPartida").Value)

                    If isChecked Then
                        Dim newRow As DataRow = partidasTable.NewRow()
                        ' The id text is converted to Integer when it is stored in the Integer
                        ' column.
                        newRow("Id") = idItem
                        partidasTable.Rows.Add(newRow)
                    End If
                End If
            Next

            Dim requisicionesManger As New RequisicionesManager()

            requisicionesManger.CreateOrderWithMissingMaterial(partidasTable)

            If requisicionesManger._result Then
                MessageBox.Show("Nueva lista con material faltante creada!")
            End If
            Label8.Text = Modulo.idRequi
            formato_DgvListaCompra()
            cargar_dgvListaCompra()

            formato_DgvDetalle()
            formato_DgvArchivos()
            cargar_dgvArchivos()
        End If
    End Sub
    ''' <summary>
    ''' After a Yes confirmation, releases the requisition, but only when requisicion.porcentaje is
    ''' exactly 100; a null counts as 0. It first stamps fecha_concretada on the current list's
    ''' detail date records. Next it sets every detail of that list to status_partida 6, and then
    ''' sets those whose cantidad_recibida equals cantidadEntrega_solicitante to 7. Finally it
    ''' updates status_requi and check_almacen on the requisition.
    ''' </summary>
    Private Sub BtnLiberarPedido_Click(sender As Object, e As EventArgs) Handles BtnLiberarPedido.Click
        Dim porcentaje As Integer = 0
        Dim opcion As Integer = MsgBox("¿Quieres continuar?", vbYesNo, "Mensaje de Confirmación")
        If opcion = vbYes Then

            Dim cmd As New SqlClient.SqlCommand("SELECT porcentaje FROM requisicion WHERE id_requi= @idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)

            ' This reader is closed explicitly before the updates run on the same connection.
            Dim dtrFechasrequi As SqlClient.SqlDataReader = cmd.ExecuteReader()
            If dtrFechasrequi.Read() Then
                If Not IsDBNull(dtrFechasrequi.Item(0)) Then
                    porcentaje = dtrFechasrequi.Item(0)
                Else
                    porcentaje = 0
                End If


            End If
            dtrFechasrequi.Close()
            If porcentaje = 100 Then
                Dim cmdfech As New SqlClient.SqlCommand("UPDATE fechas_requisicion SET fecha_concretada = GETDATE() FROM fechas_requisicion FR INNER JOIN requisicion_detalle RD ON RD.id_detalle = FR.id_requiDetalle WHERE RD.id_ListaCompra = @idListaCompra", conexion)
                cmdfech.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
                cmdfech.ExecuteNonQuery()
                ' The order matters: the blanket update to 6 runs first, and the update to 7
                ' overrides it only for matching lines. For example, 10 received against 10 ends
                ' at 7, while 8 against 10 stays at 6.
                cmdfech = New SqlClient.SqlCommand("UPDATE  requisicion_detalle
                                                        SET status_partida = 6                                                                                                                                                                   
                                                        WHERE id_ListaCompra = @idListaCompra", conexion)
                cmdfech.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
                cmdfech.ExecuteNonQuery()

                cmdfech = New SqlClient.SqlCommand("UPDATE  requisicion_detalle
                                                        SET status_partida = 7                                                                                                                                                                   
                                                        WHERE id_ListaCompra = @idListaCompra AND cantidad_recibida = cantidadEntrega_solicitante", conexion)
                cmdfech.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
                cmdfech.ExecuteNonQuery()

                cmdfech = New SqlClient.SqlCommand("UPDATE requisicion SET status_requi= 6 , check_almacen= 1  WHERE id_requi = @idRequi ", conexion)
                cmdfech.Parameters.AddWithValue("@idRequi", idRequi)
                ' OK is returned to the caller only when the requisition row was actually updated.
                ' Setting DialogResult also closes a modally shown form.
                If cmdfech.ExecuteNonQuery() <> 0 Then
                    MsgBox("Requisión Liberada, favor de revisar estatus en ALMACEN")
                    Me.DialogResult = DialogResult.OK

                End If
                ' The detail grid is reset to its empty layout whether or not the requisition
                ' update matched a row.
                formato_DgvDetalle()
            Else
                MsgBox("No se puede liberar pedido, favor de revisar el porcentaje de entrega")
            End If

        Else
            MsgBox("Operación cancelada.")
        End If


    End Sub

    ''' <summary>
    ''' Deletes the selected attachment and recalculates progress. After confirmation it removes the
    ''' Archivos row and the file on disk. It then recomputes the list percentage from received
    ''' versus requested quantities, adding 10 points when the list still has a type-2 file, and
    ''' stores it. Next it sets the requisition percentage to the average over all its lists and
    ''' reloads the grids. If the file grid ends up empty, the list is reopened with estatus 0.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs)
        Dim totalPartidas As Double = 0.0
        Dim partidasEntregadas As Double = 0.0
        Dim complementoEntregas As Double = 0.0
        Dim sumPartidas As Double = 0.0
        Dim sumEntregas As Double = 0.0
        Dim PctTotal As Double = 0.0
        Dim rutaArchivo As String = ""
        Dim idArchivo As Integer = 0

        If dgv_Archivos.RowCount < 1 Then
            MsgBox("NO HAY ARCHIVOS PARA ELIMINAR")
            Exit Sub
        End If
        ' Cells(0) is the hidden ID column, whose value is used here as the Archivos id to delete.
        idArchivo = dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(0).Value

        If MsgBox("¿Desea Eliminar Archivo seleccionado?", MsgBoxStyle.OkCancel, "Requisiciones") = MsgBoxResult.Ok Then


            'BORRAR ARCHIVO
            Dim cmdBorrar As New SqlClient.SqlCommand("delete archivos WHERE id_archivo = @idArchivo ", conexion)
            cmdBorrar.Parameters.AddWithValue("@idArchivo", idArchivo)
            cmdBorrar.ExecuteNonQuery()

            'BORRAR ARCHIVO
            rutaArchivo = dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells("RUTA").Value
            ' RUTA holds the full path built from FilePath, so the existence check skips the
            ' delete when the file is already gone.
            If IO.File.Exists(rutaArchivo) Then
                ' Borrar el archivo
                System.IO.File.Delete(rutaArchivo)
            End If

            partidasEntregadas = 0.0

            Dim cmdPartidasAbiertas As New SqlClient.SqlCommand("select cantidad, cantidad_recibida from requisicion_detalle where id_listaCompra= @idListaCompra", conexion)
            cmdPartidasAbiertas.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
            Dim dtrPartidasAbiertas As SqlClient.SqlDataReader = cmdPartidasAbiertas.ExecuteReader()
            While dtrPartidasAbiertas.Read

                ' totalPartidas accumulates received quantities (column 1), and partidasEntregadas
                ' accumulates requested quantities (column 0).
                totalPartidas += dtrPartidasAbiertas.Item(1)
                partidasEntregadas += dtrPartidasAbiertas.Item(0)

            End While

            dtrPartidasAbiertas.Close()


            Dim cmdliston As New SqlClient.SqlCommand("Select count(*) from archivos where id_requi= @idRequi and id_listaCompra=@idListaCompra and id_tipoARchivo=2", conexion)
            cmdliston.Parameters.AddWithValue("@idRequi", idRequi)
            cmdliston.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)

            Dim existslist = cmdliston.ExecuteScalar()
            ' The scalar count is turned into text and then back into an Integer by implicit
            ' conversion.
            Dim existList2 As Integer = existslist.ToString()

            ' If no type-2 file remains for this requisition and list, FacturaRecibida is set to 0
            ' and no extra points are added.
            If existList2 > 0 Then
                complementoEntregas = 10
            Else
                complementoEntregas = 0
                Modulo.comando = New SqlClient.SqlCommand("UPDATE ListaCompra SET FacturaRecibida=0 where id_listaCompra= @idListaCompra", conexion)
                Modulo.comando.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
                Modulo.comando.ExecuteNonQuery()
            End If

            ' Quantities give up to 90 points and a remaining type-2 file adds 10. For example, 30
            ' received of 60 requested gives CInt(30*90/60) = 45, plus 10 = 55.
            sumPartidas = CInt((totalPartidas * 90) / partidasEntregadas) + complementoEntregas

            'ACTUALIZAR PORCENTAJE EN LA LISTA DE COMPRA
            Modulo.comando = New SqlClient.SqlCommand("UPDATE ListaCompra SET porcentaje=@porcentaje where id_listaCompra= @idListaCompra", conexion)
            Modulo.comando.Parameters.AddWithValue("@porcentaje", sumPartidas)
            Modulo.comando.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
            Modulo.comando.ExecuteNonQuery()

            Dim cmd As New SqlClient.SqlCommand("select porcentaje from ListaCompra where id_requisicion= @idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            Dim dtr As SqlClient.SqlDataReader = cmd.ExecuteReader()

            Dim cuentapct As Double = 0

            While dtr.Read()
                sumEntregas += dtr.Item(0)

                cuentapct += 1

            End While
            dtr.Close()

            ' The requisition percentage is the plain average over its lists, so lists at 55 and
            ' 100 give 77.5.
            PctTotal = sumEntregas / cuentapct

            'ACTUALIZAR PORCENTAJE TOTAL EN REQUISICION
            Modulo.comando = New SqlClient.SqlCommand("UPDATE requisicion SET porcentaje=@porcentaje where id_requi= @idRequi", conexion)
            Modulo.comando.Parameters.AddWithValue("@porcentaje", PctTotal)
            Modulo.comando.Parameters.AddWithValue("@idRequi", idRequi)
            Modulo.comando.ExecuteNonQuery()

            'CARGAR DATAGRIDS
            formato_DgvArchivos()
            cargar_dgvArchivos()
            formato_DgvListaCompra()
            cargar_dgvListaCompra()
        End If
        ' This runs even when the deletion was cancelled, reopening the list whenever the file
        ' grid is empty.
        If dgv_Archivos.RowCount < 1 Then
            Dim cmd As New SqlClient.SqlCommand("UPDATE ListaCompra SET estatus=0 WHERE id_ListaCompra = @idListaCompra ", conexion)
            cmd.Parameters.AddWithValue("@idListaCompra", IId_ListaCompra)
            cmd.ExecuteNonQuery()

        End If

    End Sub

    Private Sub cmbProveedores_SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Shows the current list row's id in a message box and leaves it as the shared current list.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs)
        IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value
        MsgBox(IId_ListaCompra)
    End Sub

    ''' <summary>
    ''' Shows the clicked file in the preview only when RUTA holds a path that exists. The
    ''' null-conditional chain turns a missing row, cell or value into Nothing, which clears the
    ''' preview.
    ''' </summary>
    Private Sub dgv_Archivos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellClick
        Try
            Dim filePath As String = dgv_Archivos.CurrentRow?.Cells("RUTA")?.Value?.ToString()
            If Not String.IsNullOrEmpty(filePath) AndAlso System.IO.File.Exists(filePath) Then
                imagenProducto.ImageLocation = filePath
            Else
                imagenProducto.Image = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show($"Ocurrió un error al cargar la imagen: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            imagenProducto.Image = Nothing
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
    ''' Opens the file with the program associated with its extension. Clicks on the header row,
    ''' index -1, are ignored.
    ''' </summary>
    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick
        If dgv_Archivos.RowCount <> 0 AndAlso e.RowIndex >= 0 Then
            System.Diagnostics.Process.Start(dgv_Archivos.Rows(e.RowIndex).Cells("RUTA").Value)
        End If

    End Sub

    ''' <summary>
    ''' Finds one current PDF of the file group in UTIL_File: IsActual = 1, extension .pdf or .PDF,
    ''' first row only. It opens that file through the FacturasPath setting, which is used as a
    ''' format string whose {0} receives the file name.
    ''' </summary>
    Private Sub Button2_Click_2(sender As Object, e As EventArgs)

        If groupFileId > 0 Then
            Dim querygroupFile As String = "SELECT TOP 1 [FileName]
            FROM [BD_RenveMex].[dbo].UTIL_File 
            WHERE GroupFile_ID = @idGroupFile AND (Extension = '.pdf' OR Extension = '.PDF') AND IsActual = 1"
            Dim cmd As New SqlClient.SqlCommand(querygroupFile, conexion)
            cmd.Parameters.AddWithValue("@idGroupFile", groupFileId)
            Dim Ffactura = ""

            Using dtr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                If dtr.Read() Then
                    Ffactura = dtr.Item(0)
                    Process.Start(String.Format(ConfigurationManager.AppSettings("FacturasPath"), Ffactura))
                Else
                    MessageBox.Show("No se a cargado el PDF de esta orden de compra.")
                End If
            End Using
        Else
            MessageBox.Show("No se a cargado el PDF de esta orden de compra.")
        End If

    End Sub

    ''' <summary>
    ''' Makes the current list row's id current. It opens the sync dialog only for a list that is
    ''' not yet flagged as synced and whose line items all belong to product category 28. A single
    ''' grouped query reads the flag and counts category-28 lines against all lines. For example, 5
    ''' lines with 5 in category 28 open the dialog, but 5 lines with 4 do not.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            IId_ListaCompra = dgvListaCompra.Rows(dgvListaCompra.CurrentRow.Index).Cells(1).Value

            Dim cmdValidateQuantity As New SqlClient.SqlCommand("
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


            cmdValidateQuantity.Parameters.AddWithValue("@IdListaCompra", IId_ListaCompra)
            Dim dtrValidate As SqlClient.SqlDataReader = cmdValidateQuantity.ExecuteReader()

            Dim IsCompraSyncContpaq As Boolean = False
            Dim materialCount As Integer = 0
            Dim partidasCount As Integer = 0


            ' When the list id matches nothing, no row is read, and the defaults (not synced, 0
            ' and 0) still satisfy the check below, so the dialog opens. A list with no line items
            ' also gives 0 and 0 through the left joins.
            If dtrValidate.Read() Then
                If Not IsDBNull(dtrValidate("IsCompraSyncContpaq")) Then
                    IsCompraSyncContpaq = Convert.ToBoolean(dtrValidate("IsCompraSyncContpaq"))
                End If
                If Not IsDBNull(dtrValidate("MaterialCount")) Then
                    materialCount = Convert.ToInt32(dtrValidate("MaterialCount"))
                End If
                If Not IsDBNull(dtrValidate("PartidasCount")) Then
                    partidasCount = Convert.ToInt32(dtrValidate("PartidasCount"))
                End If
            End If

            If Not IsCompraSyncContpaq And materialCount - partidasCount = 0 Then
                ' The shared IISingleLista flag is set to True just before the dialog opens.
                IISingleLista = True
                frmSynContpaq.ShowDialog()
            End If

            ' The reader is closed only after the dialog returns, so it stays open on the
            ' connection while the dialog runs.
            dtrValidate.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


End Class
