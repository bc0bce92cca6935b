' Builds a purchase list (a ListaCompra row) from the items of one requisition, using two grids.
' dgvDetalle1 holds the requisition's items that belong to no list, and DgvDetalle2 holds the
' items chosen for the list. On load, IOpcListaCompras selects the mode: 1 creates a new list and
' 2 edits the list in IId_ListaCompra. The columns are defined before any rows are loaded from the
' database. The add and remove buttons move selected rows between the grids. Saving links the
' DgvDetalle2 items to the list, and in mode 2 it also releases the dgvDetalle1 items.
Imports System.Configuration
Imports System.Data.SqlClient

Public Class frmListaProductos
    ''' <summary>
    ''' Gives both grids the same seven columns in the same order, because every loader and button
    ''' reads and writes cells by position (0 id, 1 quantity, 2 name, 3 unit, 4 photo path, 5 and 6
    ''' prices). The photo column stays hidden, but its value still travels with each row.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgvDetalle1.Columns.Clear()
        dgvDetalle1.Columns.Add("ID", "ID")
        dgvDetalle1.Columns.Add("cantidad", "CANTIDAD")
        dgvDetalle1.Columns.Add("descripcion", "PRODUCTO")
        dgvDetalle1.Columns.Add("unidad", "UNIDAD")
        dgvDetalle1.Columns.Add("foto", "FOTOPRODUCTO")
        dgvDetalle1.Columns.Add("precio1", "ÚLTIMO PRECIO")
        dgvDetalle1.Columns.Add("precio2", "PENULTIMO PRECIO")
        dgvDetalle1.Columns(0).Width = 50
        dgvDetalle1.Columns(1).Width = 50
        dgvDetalle1.Columns(2).Width = 250
        dgvDetalle1.Columns(3).Width = 50
        dgvDetalle1.Columns(5).Width = 250
        dgvDetalle1.Columns(6).Width = 250
        dgvDetalle1.Columns(4).Visible = False

        DgvDetalle2.Columns.Clear()
        DgvDetalle2.Columns.Add("ID", "ID")
        DgvDetalle2.Columns.Add("cantidad", "CANTIDAD")
        DgvDetalle2.Columns.Add("descripcion", "PRODUCTO")
        DgvDetalle2.Columns.Add("unidad", "UNIDAD")
        DgvDetalle2.Columns.Add("foto", "FOTOPRODUCTO")
        DgvDetalle2.Columns.Add("precio1", "ÚLTIMO PRECIO")
        DgvDetalle2.Columns.Add("precio2", "PENULTIMO PRECIO")
        DgvDetalle2.Columns(0).Width = 50
        DgvDetalle2.Columns(1).Width = 50
        DgvDetalle2.Columns(2).Width = 250
        DgvDetalle2.Columns(3).Width = 50
        DgvDetalle2.Columns(5).Width = 250
        DgvDetalle2.Columns(6).Width = 250
        DgvDetalle2.Columns(4).Visible = False
    End Sub
    ''' <summary>
    ''' Fills the upper grid with each item of requisition idRequi whose id_ListaCompra is '0'. For
    ''' each item it looks up the product's name, unit and photo, and its two most recent prices.
    ''' </summary>
    Private Sub cargar_dgvDetalle1()
        Dim dr As SqlDataReader = Nothing
        Dim drow As SqlDataReader = Nothing
        Try
            Dim UltimoPrecio$ = ""
            Dim UltimoPrecio2$ = ""

            ' Column 2 (producto) holds the product id used by both per-item queries below.
            Dim cmd As New SqlCommand("select id_detalle, cantidad, producto from requisicion_detalle where id_requi= @id_requi AND id_ListaCompra='0'", conexion)
            cmd.Parameters.AddWithValue("@id_requi", CStr(idRequi))
            dr = cmd.ExecuteReader
            While (dr.Read())
                Dim dt As New DataTable

                ' These are reset for every item so that a product with no price history shows
                ' blanks instead of the previous item's prices.
                UltimoPrecio$ = ""
                UltimoPrecio2$ = ""


                Dim cmd2 As New SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto " &
                                           "from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@id_producto",
                                           conexion)
                cmd2.Parameters.AddWithValue("@id_producto", dr(2).ToString())
                ' Only items with status_partida above 5 count as price history. Newest
                ' FechaEntrega comes first, so row 0 is the last price and row 1 the one before
                ' it.
                Dim cmd4 As New SqlDataAdapter("SELECT TOP 2
                         CAST(precio_unitario AS varchar(20)) + ' MXN$' + ' - '+ P.ProviderName AS UltimoPrecio
                        FROM requisicion_detalle RD
                        INNER JOIN BD_AgroExport.dbo.UTIL_Provider P ON P.Provider_ID = RD.id_proveedor
                        WHERE 
	                        status_partida > 5
	                        AND producto = @producto
                        ORDER BY FechaEntrega DESC", conexion)
                cmd4.SelectCommand.Parameters.AddWithValue("@producto", dr(2).ToString())

                cmd4.Fill(dt)

                'OBTIENE LA CADENA DEL PRECIO Y EL PROVEEDOR EJ:1500 MXN$ - PROVEEDOR
                If dt.Rows.Count > 0 Then
                    Dim dr1 As DataRow = dt.Rows(0)
                    UltimoPrecio = dr1("UltimoPrecio")


                    'OBTIENE LA CADENA DEL PRECIO ANTERIOR Y EL PROVEEDOR EJ:1500 MXN$ - PROVEEDOR
                    If dt.Rows.Count > 1 Then
                        Dim dr2 As DataRow = dt.Rows(1)
                        UltimoPrecio2 = dr2("UltimoPrecio")
                    End If
                End If

                ' This second reader opens while dr is still open on the same connection, so the
                ' connection must allow more than one active reader at a time.
                drow = cmd2.ExecuteReader
                ' The result of Read is not checked. If no product matches, reading drow(0)
                ' throws, and the Catch shows the message and stops the load.
                drow.Read()
                ' The photo cell is the FilePath app setting followed by prod_foto. For example, a
                ' setting of "C:\img\" and a file "a.jpg" give "C:\img\a.jpg".
                dgvDetalle1.Rows.Add(dr(0), dr(1), drow(0), drow(1), ConfigurationManager.AppSettings("FilePath") & drow(2), UltimoPrecio, UltimoPrecio2)
                drow.Close()
            End While
            dgvDetalle1.Columns(0).Width = 50
            dgvDetalle1.Columns(1).Width = 50
            dgvDetalle1.Columns(2).Width = 250
            dgvDetalle1.Columns(3).Width = 50
            dgvDetalle1.Columns(5).Width = 250
            dgvDetalle1.Columns(6).Width = 250
            dr.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' If an exception left either reader open, the Finally closes it so the shared
            ' connection can run later commands.
            If drow IsNot Nothing AndAlso Not drow.IsClosed Then drow.Close()
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the lower grid with the items already linked to list IId_ListaCompra. The price cells
    ''' are left empty because only five values are added.
    ''' </summary>
    Private Sub cargar_dgvDetalle2()
        Dim cantidad As Double = 0
        Dim id_producto As Integer = 0
        Dim cmd As New SqlCommand("select id_detalle, cantidad, producto from requisicion_detalle where id_listaCompra= @id_listaCompra ", conexion)
        cmd.Parameters.AddWithValue("@id_listaCompra", CStr(IId_ListaCompra))
        Dim dr As SqlDataReader = cmd.ExecuteReader
        Dim drAsignado As SqlDataReader = Nothing
        Try
        While (dr.Read())
            ' The quantity and product columns are converted to Double and Integer here. A value
            ' that cannot convert throws, and with no Catch the exception reaches the caller.
            cantidad = dr(1)
            id_producto = dr(2)
            Dim cmd2 As New SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_foto " &
                                       "from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@id_producto",
                                       conexion)
            cmd2.Parameters.AddWithValue("@id_producto", CStr(id_producto))
            drAsignado = cmd2.ExecuteReader
            ' As in the upper loader, a missing product makes drAsignado(0) throw.
            drAsignado.Read()
            DgvDetalle2.Rows.Add(dr(0), cantidad, drAsignado(0), drAsignado(1), ConfigurationManager.AppSettings("FilePath") & drAsignado(2))
            drAsignado.Close()
        End While
        DgvDetalle2.Columns(0).Width = 50
        DgvDetalle2.Columns(1).Width = 50
        DgvDetalle2.Columns(2).Width = 250
        DgvDetalle2.Columns(3).Width = 50
        DgvDetalle2.Columns(5).Width = 250
        DgvDetalle2.Columns(6).Width = 250
        dr.Close()
        Finally
            If drAsignado IsNot Nothing AndAlso Not drAsignado.IsClosed Then drAsignado.Close()
            If Not dr.IsClosed Then dr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Moves every selected row from the upper grid to the lower one, copying all seven cells,
    ''' including the hidden photo path and both price strings.
    ''' </summary>
    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
        For Each fila As DataGridViewRow In dgvDetalle1.SelectedRows
            Dim id As Integer = 0
            Dim cantidad As Double = 0
            Dim producto As String = ""
            Dim unidad As String = ""
            Dim foto As String = ""
            Dim precio1 As String = ""
            Dim precio2 As String = ""

            id = dgvDetalle1(0, fila.Index).Value
            cantidad = dgvDetalle1(1, fila.Index).Value
            producto = dgvDetalle1(2, fila.Index).Value
            unidad = dgvDetalle1(3, fila.Index).Value
            foto = dgvDetalle1(4, fila.Index).Value
            precio1 = dgvDetalle1(5, fila.Index).Value
            precio2 = dgvDetalle1(6, fila.Index).Value


            DgvDetalle2.Rows.Add(id, cantidad, producto, unidad, foto, precio1, precio2)
            ' The source row is removed only after its copy has been added, so a row is never in
            ' neither grid.
            dgvDetalle1.Rows.RemoveAt(fila.Index)
        Next
    End Sub

    ''' <summary>
    ''' Mirrors btnAgregar in the other direction, returning selected rows to the upper grid with
    ''' the same seven cells.
    ''' </summary>
    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        For Each fila As DataGridViewRow In DgvDetalle2.SelectedRows
            Dim id As Integer = 0
            Dim cantidad As Double = 0
            Dim producto As String = ""
            Dim unidad As String = ""
            Dim foto As String = ""
            Dim precio1 As String = ""
            Dim precio2 As String = ""

            id = DgvDetalle2(0, fila.Index).Value
            cantidad = DgvDetalle2(1, fila.Index).Value
            producto = DgvDetalle2(2, fila.Index).Value
            unidad = DgvDetalle2(3, fila.Index).Value
            foto = DgvDetalle2(4, fila.Index).Value

            precio1 = DgvDetalle2(5, fila.Index).Value
            precio2 = DgvDetalle2(6, fila.Index).Value

            dgvDetalle1.Rows.Add(id, cantidad, producto, unidad, foto, precio1, precio2)
            DgvDetalle2.Rows.RemoveAt(fila.Index)
        Next
    End Sub

    ''' <summary>
    ''' Saves the lower grid according to the mode. Both modes refuse to save when the lower grid is
    ''' empty, and they show "AGREGAR ELEMENTOS" instead.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnGuardarLista.Click

        If IOpcListaCompras = 1 Then
            Dim cantidad As Double = 0
            Dim importe As Double = 0
            Dim precio_unitario As Double = 0
            Dim id_detalle As Integer = 0
            Dim StatusCompra As Integer = 0
            Dim id_lista As Integer = 0

            Dim Fecha = Date.Now.ToString("dd/MM/yyyy HH:mm:ss")
            If DgvDetalle2.Rows.Count > 0 Then
                ' The new list's id comes back from the insert itself.
                Dim cmd As New SqlCommand("INSERT INTO ListaCompra (id_requisicion, monto_total, fecha, status_lista) VALUES (@id_requisicion, '0' ,@fecha, 4); SELECT SCOPE_IDENTITY()", conexion)
                cmd.Parameters.AddWithValue("@id_requisicion", CStr(idRequi))
                cmd.Parameters.AddWithValue("@fecha", Fecha)
                id_lista = CInt(cmd.ExecuteScalar())

                For Each row As DataGridViewRow In DgvDetalle2.Rows
                    If row IsNot Nothing Then
                        id_detalle = DgvDetalle2(0, row.Index).Value
                        cantidad = DgvDetalle2(1, row.Index).Value
                        importe = 0

                        precio_unitario = 0



                        ' Each chosen item is linked to the new list with status_partida 4, and
                        ' its unit price, amount and provider are reset to 0.
                        Dim cmd3 As New SqlCommand("UPDATE requisicion_detalle SET status_partida=4, id_ListaCompra=@id_lista" &
                                               ", precio_unitario= 0, importe= 0, id_proveedor=0  WHERE id_detalle = @id_detalle ", conexion)
                        cmd3.Parameters.AddWithValue("@id_lista", CStr(id_lista))
                        cmd3.Parameters.AddWithValue("@id_detalle", CStr(id_detalle))
                        cmd3.ExecuteNonQuery()
                    End If

                Next

                ' Setting DialogResult closes the form when it was opened with ShowDialog and
                ' tells the caller the save succeeded.
                DialogResult = DialogResult.OK
                MsgBox("LISTA GUARDADA CON EXITO")
            Else
                MsgBox("AGREGAR ELEMENTOS")
            End If

        ElseIf IOpcListaCompras = 2 Then
            Dim cantidad As Double = 0
            Dim importe As Double = 0
            Dim precio_unitario As Double = 0
            Dim id_detalle As Integer = 0

            If DgvDetalle2.Rows.Count > 0 Then
                ' In edit mode, every item still in the upper grid is detached: id_ListaCompra
                ' goes back to '0' and status_partida to 3. This covers items the user removed
                ' from the list, which then show up again in the next mode-1 load.
                For Each row As DataGridViewRow In dgvDetalle1.Rows
                    If row IsNot Nothing Then
                        id_detalle = dgvDetalle1(0, row.Index).Value
                        cantidad = dgvDetalle1(1, row.Index).Value
                        importe = 0
                        precio_unitario = 0


                        Dim cmd3 As New SqlCommand("UPDATE requisicion_detalle SET status_partida=3, id_ListaCompra='0'  WHERE id_detalle = @id_detalle ", conexion)
                        cmd3.Parameters.AddWithValue("@id_detalle", CStr(id_detalle))
                        cmd3.ExecuteNonQuery()
                    End If
                Next

                ' Every item in the lower grid is (re)linked to the existing list with
                ' status_partida 4. Items that were already linked are simply updated again.
                For Each row As DataGridViewRow In DgvDetalle2.Rows
                    If row IsNot Nothing Then
                        id_detalle = DgvDetalle2(0, row.Index).Value
                        cantidad = DgvDetalle2(1, row.Index).Value
                        importe = 0
                        precio_unitario = 0


                        Dim cmd3 As New SqlCommand("UPDATE requisicion_detalle SET status_partida=4, id_ListaCompra=@id_lista  WHERE id_detalle = @id_detalle ", conexion)
                        cmd3.Parameters.AddWithValue("@id_lista", CStr(IId_ListaCompra))
                        cmd3.Parameters.AddWithValue("@id_detalle", CStr(id_detalle))
                        cmd3.ExecuteNonQuery()
                    End If

                Next

                DialogResult = DialogResult.OK
                MsgBox("LISTA modificada CON EXITO")
            Else
                MsgBox("AGREGAR ELEMENTOS")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Closes a modal form with Cancel and writes nothing.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' lblFolio shows idRequi. The format step must come before either loader, because the loaders
    ''' add rows by column position. Mode 2 also loads the list's current items, so the user can
    ''' move them out again. Any other option value leaves both grids without columns.
    ''' </summary>
    Private Sub frmListaProductos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblFolio.Text = idRequi

        If IOpcListaCompras = 1 Then
            formato_DgvDetalle()
            cargar_dgvDetalle1()

        ElseIf IOpcListaCompras = 2 Then
            formato_DgvDetalle()
            cargar_dgvDetalle1()
            cargar_dgvDetalle2()
        End If

    End Sub

    Private Sub dgvDetalle1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDetalle1.CellContentClick

    End Sub
End Class
