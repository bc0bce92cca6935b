Imports System.Configuration
Imports System.Data.SqlClient
Public Class frmEnAlmacen

    ''' <summary>
    ''' Builds the seven grid columns by position. Column 4 holds the product id and is hidden; the
    ''' photo lookups read it back by index 4, so reordering these columns breaks them. The grid
    ''' needs these columns before rows can be added.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "CODIGO PRODUCTO")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD / PIEZAS")
        dgv_Detalle.Columns.Add("descripcion", "DESCRIPCION PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("IDPRODUCTO", "IDPRODUCTO")
        dgv_Detalle.Columns.Add("PROVE", "PROVEEDOR")
        dgv_Detalle.Columns.Add("FECHARECEP", "FECHA RECEPCION")
        dgv_Detalle.Columns(4).Visible = False
    End Sub
    ''' <summary>
    ''' Fills the grid with the detail lines of requisition idRequi and then shows the photo of the
    ''' first row. Every query runs on the shared conexion, which must already be open. A second
    ''' reader is opened while DtReader1 is still open, which ADO.NET only allows on a connection
    ''' with multiple active result sets.
    ''' </summary>
    Private Sub CargarDgvDetalle()
        Dim DtReader1, DtReader2, DtReader3, DtereaderUnidad, DataReader4 As SqlDataReader
        Try
            pctFotoProducto.Image = Nothing 'limpiamos

            ' The producto column is read below as an integer product id, and id_detalle is
            ' fetched but never used.
            Dim CommandoDetalle As SqlCommand = New SqlCommand("SELECT id_detalle, cantidad, producto, motivo, id_proveedor FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            CommandoDetalle.Parameters.AddWithValue("@idRequi", idRequi)

            DtReader1 = CommandoDetalle.ExecuteReader()

            While DtReader1.Read()
                Dim cant As Integer = CInt(DtReader1(1))
                Dim idproducto As Integer = CInt(DtReader1(2))
                Dim idproveedor As Integer = CInt(DtReader1(4))
                ' Stays empty when the supplier id has no match in the provider table, so the row
                ' is still added with a blank supplier.
                Dim proveedor As String = ""


                'PROVEEDOR
                Dim CommandoProveedor As SqlCommand = New SqlCommand("SELECT ProviderName FROM [BD_RenveMex].[dbo].[UTIL_Provider] WHERE Provider_ID = @proveedorID", conexion)
                CommandoProveedor.Parameters.AddWithValue("@proveedorID", idproveedor)

                DtReader2 = CommandoProveedor.ExecuteReader()

                If DtReader2.Read() Then
                    proveedor = CStr(DtReader2(0))
                End If
                DtReader2.Close()

                'AGREGAMOS LA FILA AL DATAGRID
                Dim nombreProducto As String
                ' If the product id is not found, nothing is added for this detail line, so the
                ' grid can show fewer rows than the requisition has.
                Dim CommandoProducto As SqlCommand = New SqlCommand("SELECT prod_nombre, prod_foto, id_unidad, prod_codigo FROM productos WHERE id_producto = @productoId", conexion)
                CommandoProducto.Parameters.AddWithValue("@productoId", idproducto)

                DtReader3 = CommandoProducto.ExecuteReader()

                If DtReader3.Read() Then
                    nombreProducto = CStr(DtReader3(0))
                    Dim idUnidad As Integer = CInt(DtReader3(2))
                    Dim codprod As String = CStr(DtReader3(3))

                    Dim CommandoUnidad As SqlCommand = New SqlCommand("SELECT unidad_tipo FROM unidades WHERE id_unidad = @unidadId", conexion)
                    CommandoUnidad.Parameters.AddWithValue("@unidadId", idUnidad)

                    DtereaderUnidad = CommandoUnidad.ExecuteReader()
                    Dim unidad As String = ""

                    If DtereaderUnidad.Read() Then
                        unidad = CStr(DtereaderUnidad(0))
                    End If
                    DtereaderUnidad.Close()
                    ' The quantity and the unit name are joined into one cell. For example, a
                    ' quantity of 12 with unit_tipo "CAJA" shows "12 CAJA", and a unit that is not
                    ' found gives "12 ". Six values fill the first six columns by position.
                    dgv_Detalle.Rows.Add(codprod, cant & " " & unidad, nombreProducto, DtReader1(3), idproducto, proveedor)
                End If
                DtReader3.Close()

            End While
            DtReader1.Close()

            'seleccionamos el primer registro 
            If dgv_Detalle.RowCount > 0 Then
                dgv_Detalle.Rows(0).Selected = True

                'mostramos la imagen del producto seleccionado
                If dgv_Detalle.CurrentRow IsNot Nothing AndAlso dgv_Detalle.CurrentRow.Cells.Count > 4 AndAlso dgv_Detalle.CurrentRow.Cells(4).Value IsNot Nothing Then
                    Dim productoId As Integer = CInt(dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(4).Value)
                    Dim rutaImagen As String = ""

                    Dim CommandoImg As SqlCommand = New SqlCommand("SELECT prod_foto FROM productos WHERE id_producto = @productoIdSeleccionado", conexion)
                    CommandoImg.Parameters.AddWithValue("@productoIdSeleccionado", productoId)

                    ' Ejecutar la consulta y leer el resultado
                    DataReader4 = CommandoImg.ExecuteReader()

                    If DataReader4.Read() Then
                        ' The image path is the FilePath app setting followed directly by
                        ' prod_foto, with no separator added. The setting must therefore end in
                        ' whatever separator the stored names need.
                        rutaImagen = CStr(ConfigurationManager.AppSettings("FilePath") & DataReader4(0))
                    End If
                    DataReader4.Close()

                    If Not String.IsNullOrEmpty(rutaImagen) Then
                        pctFotoProducto.ImageLocation = rutaImagen 'mandamos el PictureBox
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure only shows its message. Rows added before it stay in the grid, and
            ' readers opened before it are closed in the Finally block.
            MessageBox.Show(ex.Message)
        Finally
            For Each lector As SqlDataReader In {DataReader4, DtereaderUnidad, DtReader3, DtReader2, DtReader1}
                If lector IsNot Nothing AndAlso Not lector.IsClosed Then lector.Close()
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Marks the requisition delivered by setting status 7 and requi_leida 0. It stamps the current
    ''' time as the revision date and as both the receipt and delivery dates. It has no error
    ''' handling, so exceptions reach Button3_Click.
    ''' </summary>
    Private Sub entregar_pedido()
        ' The time is sent as text, with day first, then month, four-digit year and 24-hour time.
        ' The database has to parse it in that order.
        Dim date_actual As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
        Dim comandoUpdate As SqlCommand = New SqlCommand("UPDATE REQUISICION SET status_requi=7, fecha_revision=@fecha, requi_leida=0 WHERE id_requi = @idRequi ", conexion)
        comandoUpdate.Parameters.AddWithValue("@fecha", date_actual)
        comandoUpdate.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        comandoUpdate.ExecuteNonQuery()

        ' This second update runs on its own. If it throws, the status change above has already
        ' been written.
        Dim comandoUpdate2 As SqlCommand = New SqlCommand("UPDATE FECHAS_REQUISICION SET fecha_recepcion=@fecha, fecha_entrega=@fecha WHERE id_requi = @idRequi ", conexion)
        comandoUpdate2.Parameters.AddWithValue("@fecha", date_actual)
        comandoUpdate2.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        comandoUpdate2.ExecuteNonQuery()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim validamensaje As Integer
        ' MsgBox returns a MsgBoxResult, which is stored as an Integer and compared with its Ok
        ' value.
        validamensaje = MsgBox("¿Entregar pedido requisición?", MsgBoxStyle.OkCancel, "Requisiciones")

        If validamensaje = MsgBoxResult.Ok Then
            entregar_pedido()

            ' Setting DialogResult closes the modal form and tells the caller the order was
            ' delivered. Choosing Cancel leaves the form open.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub frmEnAlmacen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The columns must exist before CargarDgvDetalle adds rows.
        formato_DgvDetalle()
        CargarDgvDetalle()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'salirnos sin proceso
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Shows the photo of the current row. It reads CurrentRow rather than e.RowIndex, so clicking
    ''' a header reloads the photo of the row that is already current.
    ''' </summary>
    Private Sub dgv_Detalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellClick
        ' The old photo is cleared first, so that a product with no stored photo does not keep
        ' showing the previous one.
        pctFotoProducto.Image = Nothing 'limpiar

        If dgv_Detalle.RowCount > 0 Then 'mandamos la imagen del producto seleccionado
            If dgv_Detalle.CurrentRow IsNot Nothing AndAlso dgv_Detalle.CurrentRow.Cells.Count > 4 AndAlso dgv_Detalle.CurrentRow.Cells(4).Value IsNot Nothing Then
                Dim productoId As Integer = CInt(dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(4).Value)
                Dim rutaImagen As String = ""

                Dim CommandoImg As SqlCommand = New SqlCommand("SELECT prod_foto FROM productos WHERE id_producto = @productoIdSeleccionado", conexion)
                CommandoImg.Parameters.AddWithValue("@productoIdSeleccionado", productoId)

                Dim DataReader1 As SqlDataReader = CommandoImg.ExecuteReader()

                If DataReader1.Read() Then
                    rutaImagen = CStr(ConfigurationManager.AppSettings("FilePath") & DataReader1(0))
                End If
                DataReader1.Close()

                If Not String.IsNullOrEmpty(rutaImagen) Then
                    pctFotoProducto.ImageLocation = rutaImagen
                End If
            End If
        End If

    End Sub

    Private Sub dgv_Detalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellContentClick

    End Sub
End Class
