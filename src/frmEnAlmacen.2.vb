' Shows the line items of one requisition and lets the user mark it as delivered. On load,
' formato_DgvDetalle builds the grid columns and CargarDgvDetalle fills one row per
' requisition_detalle record, looking up the provider name, product description and unit for each
' row. CargarDgvDetalle then shows the photo of the first row, and a cell click shows the photo of
' the clicked row. Both photo lookups read the product id from hidden column 4. Every query runs
' on the shared conexion and is filtered by idRequi. Button3 writes the delivery status and dates,
' then closes the form with OK.
Imports System.Configuration
Imports System.Data.SqlClient

Public Class frmEnAlmacen

    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "CODIGO PRODUCTO")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD / PIEZAS")
        dgv_Detalle.Columns.Add("descripcion", "DESCRIPCION PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("IDPRODUCTO", "IDPRODUCTO")
        dgv_Detalle.Columns.Add("PROVE", "PROVEEDOR")
        dgv_Detalle.Columns.Add("FECHARECEP", "FECHA RECEPCION")
        ' Index 4 is IDPRODUCTO. It stays hidden but holds the product id that both photo lookups
        ' read back.
        dgv_Detalle.Columns(4).Visible = False
    End Sub

    Private Sub CargarDgvDetalle()
        Try
            ' Clears any earlier photo so a stale image is not shown while the grid reloads.
            pctFotoProducto.Image = Nothing

            ' Crear el comando SQL para obtener los detalles de la requisición
            Dim command As New SqlCommand("SELECT id_detalle, cantidad, producto, motivo, id_proveedor FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            command.Parameters.AddWithValue("@idRequi", idRequi)

            ' Ejecutar el comando y obtener los detalles de la requisición
            Using detalleRequisicion As SqlDataReader = command.ExecuteReader()

            ' Recorrer los detalles y agregarlos al DataGridView
            While detalleRequisicion.Read()
                ' Reader columns by index are 0 id_detalle (not used), 1 cantidad, 2 producto (a
                ' product id), 3 motivo and 4 id_proveedor.
                Dim cantidad As Integer = detalleRequisicion(1)

                ' Obtener el id del producto desde los detalles de requisición
                Dim idProducto As Integer = detalleRequisicion(2)

                ' Obtener el cve de proveedor
                Dim idProveedor As Integer = detalleRequisicion(4)

                ' Obtener el nombre del proveedor desde la tabla UTIL_Provider
                Dim nombreProveedor As String = ""
                ' Looks up the provider name by id. If no provider matches, nombreProveedor stays
                ' empty and the row is still added.
                Dim comandoProveedor As New SqlCommand("SELECT ProviderName FROM [BD_AgroExport].[dbo].[UTIL_Provider] WHERE Provider_ID = @proveedorID", conexion)
                comandoProveedor.Parameters.AddWithValue("@proveedorID", idProveedor)
                Dim readerProveedor As SqlDataReader = comandoProveedor.ExecuteReader()
                If readerProveedor.Read() Then
                    nombreProveedor = readerProveedor(0)
                End If
                ' Each lookup reader is closed before the next command runs on the same
                ' connection.
                readerProveedor.Close()

                ' Obtener la descripción del producto desde la tabla productos
                Dim comandoProducto As New SqlCommand("SELECT prod_nombre, prod_foto, id_unidad, prod_codigo FROM productos WHERE id_producto = @productoId", conexion)
                comandoProducto.Parameters.AddWithValue("@productoId", idProducto)
                Dim readerProducto As SqlDataReader = comandoProducto.ExecuteReader()
                ' The grid row is added only inside this branch, so a detail whose product id has
                ' no match in productos gets no row at all.
                If readerProducto.Read() Then
                    Dim descripcionProducto As String = readerProducto(0)
                    Dim idUnidad As Integer = readerProducto(2)
                    Dim cve_producto As String = readerProducto(3)

                    ' Obtener el tipo de unidad desde la tabla unidades
                    Dim comandoUnidad As New SqlCommand("SELECT unidad_tipo FROM unidades WHERE id_unidad = @unidadId", conexion)
                    comandoUnidad.Parameters.AddWithValue("@unidadId", idUnidad)
                    Dim readerUnidad As SqlDataReader = comandoUnidad.ExecuteReader()
                    ' The unit name is appended to the quantity for display. For example, cantidad
                    ' 5 with unidad_tipo "PZA" gives "5 PZA", and with no matching unit it gives
                    ' "5 " followed by nothing.
                    Dim tipoUnidad As String = ""
                    If readerUnidad.Read() Then
                        tipoUnidad = readerUnidad(0)
                    End If
                    readerUnidad.Close()

                    ' Agregar la fila al DataGridView
                    dgv_Detalle.Rows.Add(cve_producto, cantidad & " " & tipoUnidad, descripcionProducto, detalleRequisicion(3), idProducto, nombreProveedor)
                End If
                ' Runs whether or not a grid row was added for this detail.
                readerProducto.Close()
            End While

            detalleRequisicion.Close()
            End Using

            ' After loading, the first row is selected and its photo is loaded, using the same
            ' logic as the cell-click handler.
            If dgv_Detalle.RowCount > 0 Then
                dgv_Detalle.Rows(0).Selected = True

                ' Después de cargar los detalles en el DataGridView
                If dgv_Detalle.CurrentRow IsNot Nothing AndAlso dgv_Detalle.CurrentRow.Cells.Count > 4 AndAlso dgv_Detalle.CurrentRow.Cells(4).Value IsNot Nothing Then
                    ' Obtener el idProducto de la fila actual
                    Dim idProductoSeleccionado As Integer = CInt(dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(4).Value)

                    ' Consultar la tabla productos para obtener la ruta de la foto
                    Dim rutaFotoProducto As String = ""
                    Dim comandoFotoProducto As New SqlCommand("SELECT prod_foto FROM productos WHERE id_producto = @productoIdSeleccionado", conexion)
                    comandoFotoProducto.Parameters.AddWithValue("@productoIdSeleccionado", idProductoSeleccionado)
                    Dim readerFotoProducto As SqlDataReader = comandoFotoProducto.ExecuteReader()
                    If readerFotoProducto.Read() Then
                        ' The path is the FilePath app setting joined directly to prod_foto, with
                        ' no separator added. For example, "C:\fotos\" and "a.jpg" give
                        ' "C:\fotos\a.jpg".
                        rutaFotoProducto = ConfigurationManager.AppSettings("FilePath") & readerFotoProducto(0)
                    End If
                    readerFotoProducto.Close()

                    ' Mostrar la foto del producto
                    If Not String.IsNullOrEmpty(rutaFotoProducto) Then
                        ' ImageLocation makes the PictureBox load the file from this path. An
                        ' empty path leaves the box cleared.
                        pctFotoProducto.ImageLocation = rutaFotoProducto
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any failure is shown as a message, and rows added before the failure stay in the
            ' grid.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub entregar_pedido()
        ' One timestamp, formatted as day/month/year with a 24-hour clock, is stored as text in
        ' both updates.
        Dim fecha_recole As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
        ' Sets the requisition to status 7, records the time in fecha_revision and resets
        ' requi_leida to 0.
        Dim command5 As New SqlCommand("UPDATE REQUISICION SET status_requi=7, fecha_revision=@fecha, requi_leida=0 WHERE id_requi = @idRequi ", conexion)
        command5.Parameters.AddWithValue("@fecha", fecha_recole)
        command5.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim readerCompras As Integer = command5.ExecuteNonQuery()
        ' Sets reception and delivery to the same moment for this requisition.
        Dim command6 As New SqlCommand("UPDATE FECHAS_REQUISICION SET fecha_recepcion=@fecha, fecha_entrega=@fecha WHERE id_requi = @idRequi ", conexion)
        command6.Parameters.AddWithValue("@fecha", fecha_recole)
        command6.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim readerCompras2 As Integer = command6.ExecuteNonQuery()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Nothing is written unless the user confirms with OK. Setting DialogResult closes the
        ' modal form and returns OK to the caller.
        If MsgBox("¿Entregar pedido requisición?", MsgBoxStyle.OkCancel, "Requisiciones") = MsgBoxResult.Ok Then
            entregar_pedido()
            DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' The columns must exist before CargarDgvDetalle adds rows. The seventh column, FECHARECEP, is
    ''' left blank by those rows.
    ''' </summary>
    Private Sub frmEnAlmacen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        formato_DgvDetalle()

        'cargar detalles requisicion
        CargarDgvDetalle()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Closes the form and returns Cancel without writing anything.
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub dgv_Detalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellClick
        ' The image is cleared first, so a product with no photo path shows an empty box.
        pctFotoProducto.Image = Nothing

        If dgv_Detalle.RowCount > 0 Then
            If dgv_Detalle.CurrentRow IsNot Nothing AndAlso dgv_Detalle.CurrentRow.Cells.Count > 4 AndAlso dgv_Detalle.CurrentRow.Cells(4).Value IsNot Nothing Then
                ' Obtener el idProducto de la fila seleccionada
                Dim idProductoSeleccionado As Integer = CInt(dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(4).Value)

                ' Consultar la tabla productos para obtener la ruta de la foto
                Dim rutaFotoProducto As String = ""
                Dim comandoFotoProducto As New SqlCommand("SELECT prod_foto FROM productos WHERE id_producto = @productoIdSeleccionado", conexion)
                comandoFotoProducto.Parameters.AddWithValue("@productoIdSeleccionado", idProductoSeleccionado)
                Dim readerFotoProducto As SqlDataReader = comandoFotoProducto.ExecuteReader()
                If readerFotoProducto.Read() Then
                    rutaFotoProducto = ConfigurationManager.AppSettings("FilePath") & readerFotoProducto(0)
                End If
                readerFotoProducto.Close()

                ' Mostrar la foto del producto
                If Not String.IsNullOrEmpty(rutaFotoProducto) Then
                    pctFotoProducto.ImageLocation = rutaFotoProducto
                End If
            End If
        End If
    End Sub

    Private Sub dgv_Detalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellContentClick

    End Sub
End Class
