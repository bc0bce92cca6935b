' Builds the column layouts of the validation form's three grids and runs several row actions
' reached from the partidas grid's context menu. Formato_dgvPartidas creates the columns that
' other code looks up by name or by fixed index. It also decides whether the authorization
' checkbox column shows, and it rebuilds the context menu whose entries call the action methods.
' Each action reads ids from the grid's current row, checks or updates requisicion_detalle over
' the shared open connection conexion, and most end with RefreshPage to reload the grid.
' SaveCurrentSelection and RestorePreviousSelection let a caller keep the current cell across such
' reloads.
Imports System.Data.SqlClient
Imports System.Windows

Partial Public Class frmMainValida
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Records the current cell's row and column in the form-level previous index fields. With no
    ''' current cell the old values are kept, so a later restore returns to the last recorded cell.
    ''' </summary>
    Private Sub SaveCurrentSelection()
        If dgvPartidas.CurrentCell IsNot Nothing Then
            previousRowIndex = dgvPartidas.CurrentCell.RowIndex
            previousColumnIndex = dgvPartidas.CurrentCell.ColumnIndex
        End If
    End Sub
    ''' <summary>
    ''' Checks the saved indices against the grid as it is now, because a reload may leave fewer
    ''' rows or columns. For example, a saved row 10 after a reload to 8 rows fails the test, and
    ''' the selection stays where the reload put it.
    ''' </summary>
    Private Sub RestorePreviousSelection()
        If previousRowIndex >= 0 AndAlso previousRowIndex < dgvPartidas.Rows.Count AndAlso previousColumnIndex >= 0 AndAlso previousColumnIndex < dgvPartidas.Columns.Count Then
            dgvPartidas.CurrentCell = dgvPartidas.Rows(previousRowIndex).Cells(previousColumnIndex)
        End If
    End Sub

    Private Sub Formato_dgvListas()
        ' Removing every column also drops all rows, so this both resets the layout and empties
        ' the list grid. The detail label and the three observation boxes are blanked with it, so
        ' no text from the previously clicked row remains.
        dgvListas.Columns.Clear()

        lblProductoCompra.Text = ""
        txtObservacionSolicitante.Text = ""
        txtObservacionesCompras.Text = ""
        txtObservacionesAlmacen.Text = ""

        ' Item1 becomes the column Name used for lookups and Item2 the header text. The order must
        ' match the eleven values DataGridClick passes to Rows.Add, because those are placed by
        ' position.
        Dim headers As New List(Of Tuple(Of String, String)) From {
            Tuple.Create("folio_compras", "Folio Partida"),
            Tuple.Create("FOLIOOC", "Folio / OC"),
            Tuple.Create("id_partida", "id partida"),
            Tuple.Create("Producto", "Producto"),
            Tuple.Create("id_lista", "id lista"),
            Tuple.Create("cantidad", "Cantidad Solicitada"),
            Tuple.Create("preciounitarioactual", "Precio Unitario Actual"),
            Tuple.Create("PrecioFinal", "PrecioFinal"),
            Tuple.Create("tipoMoneda", "Tipo de moneda"),
            Tuple.Create("precioFinalmx", "Precio Final Mx"),
            Tuple.Create("FechaEntregaProg", "Fecha de Entrega programada")
        }

        For Each col In headers
            dgvListas.Columns.Add(col.Item1, col.Item2)
        Next

        ' The ids and the folio stay in hidden columns so code can still read them from a row, as
        ' DataGridClick does with id_partida.
        dgvListas.Columns("id_lista").Visible = False
        dgvListas.Columns("id_partida").Visible = False
        dgvListas.Columns("FOLIOOC").Visible = False
    End Sub
    ''' <summary>
    ''' Rebuilds the partidas grid from scratch. Only showRequote and showReception change the
    ''' layout. They are typed Object and go through CBool, so callers may pass True/False or any
    ''' value CBool accepts.
    ''' </summary>
    Private Sub Formato_dgvPartidas(Optional showListaCompra As Object = False, Optional showRequote As Object = False, Optional showReception As Object = False, Optional showEditRequi As Object = False)
        dgvPartidas.Columns.Clear()

        ' If any user has the current user as first or second authorizer, the current user counts
        ' as an authorizer. The flag is only ever set to True here, never back to False, so a True
        ' left by an earlier call stays.
        Dim sql As String = "SELECT id_usuario FROM USUARIOS WHERE id_autorizante1 = @usuarioID OR id_autorizante2 = @usuarioID"
        Using cmd As New SqlCommand(sql, conexion)
            cmd.Parameters.AddWithValue("@usuarioID", usuarioID)
            Using dr As SqlDataReader = cmd.ExecuteReader()
                Dim dt As New DataTable()
                dt.Load(dr)
                If dt.Rows.Count > 0 Then showAllRequis = True
            End Using
        End Using

        ' Column order fixes the numeric indices used below. This checkbox is 0, then Detalles 1,
        ' Modificar 2, Lista compra 3 and Imprimir 4, so the header list starts at index 5.
        Dim chckVerified As New DataGridViewCheckBoxColumn()
        chckVerified.HeaderText = "Aut Compras"
        chckVerified.Name = "chckVerified"
        dgvPartidas.Columns.Add(chckVerified)
        dgvPartidas.Columns("chckVerified").Visible = showAllRequis

        ' UseColumnTextForButtonValue makes every cell show Text instead of a bound value, so each
        ' row carries the same caption.
        Dim btnDet As New DataGridViewButtonColumn With {
            .DataPropertyName = "ID",
            .HeaderText = "Detalles",
            .Name = "btnDetails",
            .Text = "Detalles",
            .UseColumnTextForButtonValue = True,
            .Visible = True
        }
        dgvPartidas.Columns.Add(btnDet)

        Dim btnChangeArticulo As New DataGridViewButtonColumn With {
            .DataPropertyName = "ID",
            .HeaderText = "Modificar",
            .Name = "btnChangeArticulo",
            .Text = "Modificar",
            .UseColumnTextForButtonValue = True,
            .Visible = False
        }
        dgvPartidas.Columns.Add(btnChangeArticulo)

        Dim btn As New DataGridViewButtonColumn With {
            .DataPropertyName = "ID",
            .HeaderText = "ACCION",
            .Name = "btn",
            .Text = "Lista compra",
            .UseColumnTextForButtonValue = True
        }
        dgvPartidas.Columns.Add(btn)

        Dim btnImprimir As New DataGridViewButtonColumn With {
            .DataPropertyName = "ID",
            .HeaderText = "Imprimir",
            .Name = "btnImprimir",
            .Text = "Imprimir",
            .UseColumnTextForButtonValue = True
        }
        dgvPartidas.Columns.Add(btnImprimir)

        ' Entries with an empty name can only be reached by index, which is why the settings below
        ' mix names and numbers. Counting from 5: index 6 is Unidad de Negocio, 7 FOLIOOC, 17
        ' Material, 19 ProductoDescripcion, 20 Cantidad, 21 Unidades, and 25 to 27 the
        ' supplier-send, delivery and response-days columns. Adding, removing or reordering any
        ' earlier column shifts all of these.
        Dim headers As New List(Of Tuple(Of String, String)) From {
            Tuple.Create("Estatus", "Estatus"),
            Tuple.Create("", "Unidad de Negocio"),
            Tuple.Create("FOLIOOC", "Folio / OC"),
            Tuple.Create("folio_compras", "Folio Partida"),
            Tuple.Create("orden_compra", "O.C"),
            Tuple.Create("FechaEntregaSolicitada", "F. Entrega Solic."),
            Tuple.Create("Solicitante", "Solicitante"),
            Tuple.Create("Departamento", "Dpt. Solicitante"),
            Tuple.Create("Segmento", "Dpt. Dirigido"),
            Tuple.Create("fecharequisicion", "Fecha Requisicion"),
            Tuple.Create("fechaautorizacion", "Fecha Autorizacion"),
            Tuple.Create("Prioridad", "Prioridad"),
            Tuple.Create("Material", "Material"),
            Tuple.Create("Modelo", "Modelo"),
            Tuple.Create("ProductoDescripcion", "Descripcion"),
            Tuple.Create("", "Cantidad"),
            Tuple.Create("", "Unidades"),
            Tuple.Create("codigo_producto", "Codigo Producto"),
            Tuple.Create("Proveedor", "Proveedor"),
            Tuple.Create("", "Categoria"),
            Tuple.Create("", "Envio a Proveedor"),
            Tuple.Create("", "Entrega partida"),
            Tuple.Create("", "Dias de respueta"),
            Tuple.Create("id_lista", "id Lista"),
            Tuple.Create("id_partida", "id Partida"),
            Tuple.Create("id_prioridad", "id Prioridad"),
            Tuple.Create("Modificacion", "Modificacion"),
            Tuple.Create("idOrdenServicio", "Orden Servicio")
        }

        For Each col In headers
            dgvPartidas.Columns.Add(col.Item1, col.Item2)
        Next

        dgvPartidas.Columns("ProductoDescripcion").Width = 620
        dgvPartidas.Columns("Material").Width = 300
        ' Index 17 is Material, so this replaces the 300 set just above with 200.
        dgvPartidas.Columns(17).Width = 200

        dgvPartidas.Columns("Estatus").ReadOnly = True
        dgvPartidas.Columns(7).ReadOnly = True
        dgvPartidas.Columns(6).ReadOnly = True
        dgvPartidas.Columns("FOLIOOC").ReadOnly = True
        dgvPartidas.Columns("folio_compras").ReadOnly = True
        dgvPartidas.Columns("orden_compra").ReadOnly = True
        dgvPartidas.Columns("FechaEntregaSolicitada").ReadOnly = True
        dgvPartidas.Columns("Solicitante").ReadOnly = True
        dgvPartidas.Columns("Departamento").ReadOnly = True
        dgvPartidas.Columns("Segmento").ReadOnly = True
        dgvPartidas.Columns("fecharequisicion").ReadOnly = True
        dgvPartidas.Columns("fechaautorizacion").ReadOnly = True
        dgvPartidas.Columns(17).ReadOnly = True
        dgvPartidas.Columns(19).ReadOnly = True
        dgvPartidas.Columns("Material").ReadOnly = True
        dgvPartidas.Columns("Modelo").ReadOnly = True
        dgvPartidas.Columns("ProductoDescripcion").ReadOnly = True
        ' Cantidad, index 20, is the only column this method explicitly leaves editable. Every
        ' other column listed here is locked against in-grid edits.
        dgvPartidas.Columns(20).ReadOnly = False
        dgvPartidas.Columns(21).ReadOnly = True
        dgvPartidas.Columns("codigo_producto").ReadOnly = True
        dgvPartidas.Columns("Proveedor").ReadOnly = True
        dgvPartidas.Columns(25).ReadOnly = True
        dgvPartidas.Columns(26).ReadOnly = True
        dgvPartidas.Columns(27).ReadOnly = True
        dgvPartidas.Columns("id_lista").ReadOnly = True
        dgvPartidas.Columns("id_partida").ReadOnly = True
        dgvPartidas.Columns("idOrdenServicio").ReadOnly = True


        ' This column is appended after the header columns, so it does not disturb the numeric
        ' indices used above.
        Dim btnEliminar As New DataGridViewButtonColumn With {
            .DataPropertyName = "ID",
            .HeaderText = "Eliminar",
            .Name = "btnEliminar",
            .Text = "Eliminar",
            .UseColumnTextForButtonValue = True,
            .Visible = False
        }
        dgvPartidas.Columns.Add(btnEliminar)

        ' The optional buttons exist only when the caller asks for them, so code that looks them
        ' up by name must expect them to be absent.
        If CBool(showRequote) Then
            Dim btnRequote As New DataGridViewButtonColumn With {
                .DataPropertyName = "ID",
                .HeaderText = "Recotizar",
                .Name = "btnRequote",
                .Text = "Recotizar",
                .UseColumnTextForButtonValue = True,
                .Visible = False
            }
            dgvPartidas.Columns.Add(btnRequote)
        End If
        If CBool(showReception) Then
            ' This column reuses the Name "btn" of the Lista compra column, with a different
            ' caption, and comes after btnEliminar.
            Dim btnReception As New DataGridViewButtonColumn With {
                .DataPropertyName = "ID",
                .HeaderText = "ACCION",
                .Name = "btn",
                .Text = "Recepcion",
                .UseColumnTextForButtonValue = True,
                .Visible = True
            }
            dgvPartidas.Columns.Add(btnReception)
        End If

        dgvPartidas.Columns("id_lista").Visible = False
        dgvPartidas.Columns("id_partida").Visible = False
        dgvPartidas.Columns("FOLIOOC").Visible = False
        dgvPartidas.Columns("Modificacion").Visible = False
        dgvPartidas.Columns("id_prioridad").Visible = False

        ' The old strip is disposed before being replaced, so repeated formatting does not leave
        ' earlier menus and their handlers behind.
        If contextMenu IsNot Nothing Then contextMenu.Dispose()
        contextMenu = New ContextMenuStrip()
        contextMenu.Items.Add("Recepcion", Nothing, AddressOf Reception)
        contextMenu.Items.Add("Editar requisicion", Nothing, AddressOf EditRequi)
        contextMenu.Items.Add("Cambiar articulo", Nothing, AddressOf ModifyArticle)
        contextMenu.Items.Add("Historial articulo", Nothing, AddressOf HistoryProduct)
        contextMenu.Items.Add("Añadir observación", Nothing, AddressOf AgregarObservCompras)
        contextMenu.Items.Add("Cancelar Pendientes", Nothing, AddressOf CancelPendings)
        ' CambiarPrioridad and CambiarFechaRecepcion take no parameters, so lambdas adapt them to
        ' the click-handler signature that the other entries match directly.
        contextMenu.Items.Add("Cambiar prioridad", Nothing, Sub(sender, e) CambiarPrioridad())
        contextMenu.Items.Add("Cambiar Fecha de Recepción", Nothing, Sub(sender, e) CambiarFechaRecepcion())
        contextMenu.Items.Add("Recotizar", Nothing, AddressOf Requotation)
        contextMenu.Items.Add("Eliminar", Nothing, AddressOf DeletePartida)

    End Sub

    ''' <summary>
    ''' Passes the current row's partida id to the date dialog and reloads only when the dialog
    ''' returns OK, so a cancel leaves the grid untouched.
    ''' </summary>
    Private Sub CambiarFechaRecepcion()
        If dgvPartidas.RowCount > 0 Then
            Dim selectedRow As DataGridViewRow = dgvPartidas.CurrentRow

            If selectedRow IsNot Nothing Then
                Dim idPartida As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value

                Dim frmFecha As New frmChangeFechaRecepcion(CInt(idPartida))
                If frmFecha.ShowDialog() = DialogResult.OK Then
                    RefreshPage()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Toggles priority between 1 and 2 for the current row's partida: a stored 1 becomes 2, and a
    ''' 2 becomes 1.
    ''' </summary>
    Private Sub CambiarPrioridad()
        If dgvPartidas.RowCount > 0 Then
            Dim selectedRow As DataGridViewRow = dgvPartidas.CurrentRow

            If selectedRow IsNot Nothing Then
                Dim idPrioridadActual As Object = dgvPartidas.CurrentRow.Cells("id_prioridad").Value
                Dim nuevaPrioridad As Integer
                ' Convert.ToString turns DBNull or Nothing into an empty string. So a missing
                ' value, or any value other than 1 or 2, falls to the Else branch and the method
                ' exits without a message.
                If Convert.ToString(idPrioridadActual) = "1" Then
                    nuevaPrioridad = 2
                ElseIf Convert.ToString(idPrioridadActual) = "2" Then
                    nuevaPrioridad = 1
                Else
                    Exit Sub
                End If

                Dim idPartida As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value

                Dim queryUpdate As String = "
                UPDATE requisicion_detalle 
                SET id_prioridad = @id_prioridad
                WHERE id_detalle = @idPartida"


                ' Writes the toggled value to requisicion_detalle, keyed by id_detalle, which the
                ' grid holds as id_partida.
                Using cmd As New SqlCommand(queryUpdate, conexion)
                    cmd.Parameters.AddWithValue("@id_prioridad", nuevaPrioridad)
                    cmd.Parameters.AddWithValue("@idPartida", idPartida)
                    Dim rowsAffected As Integer = cmd.ExecuteNonQuery()

                End Using

                MessageBox.Show("Prioridad cambiada exitosamente")

                RefreshPage()

            Else
                MessageBox.Show("No se ha seleccionado ninguna fila.", "Advertencia", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            End If
        Else
            MessageBox.Show("No hay productos disponibles en la lista.", "Información", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub
    ''' <summary>
    ''' Closes out a partially received partida. Once a line is in transit and at least one unit has
    ''' arrived, the ordered quantity is cut down to what was received, so nothing remains pending.
    ''' </summary>
    Private Sub CancelPendings(sender As Object, e As EventArgs)
        If dgvPartidas.RowCount > 0 Then
            Dim selectedRow As DataGridViewRow = dgvPartidas.CurrentRow

            If selectedRow IsNot Nothing Then
                Dim idPartida As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value
                Dim folioOC As Object = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value
                Dim idLista As Object = dgvPartidas.CurrentRow.Cells("id_lista").Value
                Dim resStatus As Integer
                Dim resRecibido As Double

                ' If no row matches, both values keep their default of 0, and the checks below
                ' reject the request.
                Dim cmdGeneric As String = "SELECT status_partida, cantidad_recibida FROM requisicion_detalle WHERE id_Detalle = @id_detalle"
                Using command As New SqlCommand(cmdGeneric, conexion)
                    command.Parameters.AddWithValue("@id_detalle", idPartida)
                    Using reader As SqlDataReader = command.ExecuteReader()
                        If reader.Read() Then
                            If Not reader("status_partida") Is DBNull.Value Then
                                ' The string from ToString is converted implicitly to Integer here
                                ' and to Double below.
                                resStatus = reader("status_partida").ToString()
                            End If
                            If Not reader("cantidad_recibida") Is DBNull.Value Then
                                resRecibido = reader("cantidad_recibida").ToString()
                            End If
                        End If
                    End Using
                End Using
                ' A status below 5 means the line is not yet in transit. For example, status 4
                ' with 3 units received is still refused.
                If resStatus < 5 Then
                    MessageBox.Show("La lista tiene que estar en transito", "Error", MessageBoxButton.OK, MessageBoxImage.Hand)
                    Exit Sub
                End If

                If resRecibido <= 0 Then
                    MessageBox.Show("Tienes que haber recibido al menos un articulo.", "Error", MessageBoxButton.OK, MessageBoxImage.Hand)
                    Exit Sub
                End If

                ' Example: ordered 10 and received 6, so cantidad becomes 6 and the pending 4 are
                ' dropped. fecha_recepcion takes the server's current time.
                Dim query As String = "
                UPDATE requisicion_detalle 
                SET cantidad = cantidad_recibida,
                fecha_recepcion = GETDATE()
                WHERE id_detalle = @idPartida"
                Using cmd As New SqlCommand(query, conexion)
                    cmd.Parameters.AddWithValue("@idPartida", idPartida)

                    Dim rowsAffected As Integer = cmd.ExecuteNonQuery()

                End Using

                ' The stored procedure runs for the row's purchase list and requisition only after
                ' the quantity update, so it sees the reduced cantidad.
                Using cmd As New SqlCommand("SHOP_CalculatePercentageListaCompra", conexion)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.AddWithValue("@idListaCompraOriginal", idLista)
                    cmd.Parameters.AddWithValue("@idRequi", folioOC)

                    cmd.ExecuteNonQuery()
                End Using


                MessageBox.Show("Cantidad pendiente cancelada")
                RefreshPage()

            Else
                MessageBox.Show("No se ha seleccionado ninguna fila.", "Advertencia", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            End If
        Else
            MessageBox.Show("No hay productos disponibles en la lista.", "Información", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub
    ''' <summary>
    ''' Asks for a note and stores it in the partida's Descripcion, replacing whatever was there
    ''' rather than appending.
    ''' </summary>
    Private Sub AgregarObservCompras(sender As Object, e As EventArgs)
        If dgvPartidas.RowCount > 0 Then
            Dim selectedRow As DataGridViewRow = dgvPartidas.CurrentRow


            If selectedRow IsNot Nothing Then
                Dim idPartida As String = Convert.ToString(selectedRow.Cells("id_partida").Value)
                ' A blank id skips everything silently, with no message.
                If Not String.IsNullOrWhiteSpace(idPartida) Then
                    Dim nuevaDescripcion As String = InputBox("Escribe una nota:", "Observación", "")

                    ' InputBox returns an empty string when the user presses Cancel, so cancelling
                    ' also shows this empty-description error.
                    If Not String.IsNullOrWhiteSpace(nuevaDescripcion) Then
                        Dim queryUpdate As String = "UPDATE requisicion_detalle SET Descripcion = @descripcion WHERE id_detalle = @id"
                        Using cmd As New SqlCommand(queryUpdate, conexion)
                            cmd.Parameters.AddWithValue("@descripcion", nuevaDescripcion)
                            cmd.Parameters.AddWithValue("@id", idPartida)
                            cmd.ExecuteNonQuery()
                        End Using

                        MessageBox.Show("Descripción actualizada correctamente.", "Éxito", MessageBoxButton.OK, MessageBoxImage.Information)
                    Else
                        MessageBox.Show("La descripción no puede estar vacía.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                    End If
                End If
            Else
                MessageBox.Show("No se ha seleccionado ninguna fila.", "Advertencia", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            End If
        Else
            MessageBox.Show("No hay productos disponibles en la lista.", "Información", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    ''' <summary>
    ''' Only id_partida has a name; the other columns have empty names, so they are filled and read
    ''' by position.
    ''' </summary>
    Private Sub Formato_dgvAlmacen()
        dgvAlmacen.Columns.Clear()

        Dim headers As New List(Of Tuple(Of String, String)) From {
            Tuple.Create("id_partida", "id Partida"),
            Tuple.Create("", "Folio partida"),
            Tuple.Create("", "Fecha Recepcion"),
            Tuple.Create("", "Dias de atraso"),
            Tuple.Create("", "Cantidad real recibida"),
            Tuple.Create("", "Cantidad Faltante"),
            Tuple.Create("", "Proveedor"),
            Tuple.Create("", "Ubicacion"),
            Tuple.Create("", "Entregada a solicitante"),
            Tuple.Create("", "Fecha Entrega Solicitante")
        }

        For Each col In headers
            dgvAlmacen.Columns.Add(col.Item1, col.Item2)
        Next


        dgvAlmacen.Columns("id_partida").Visible = False
    End Sub

    ''' <summary>
    ''' The shared selection value is set before the requisitions form is shown through its default
    ''' instance.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs)
        opcSeleccionada = 1
        My.Forms.frmRequisicionesV.Show()
    End Sub

    ''' <summary>
    ''' On Yes, End stops the whole program at once, so every other open form goes with it. On No,
    ''' the close is cancelled and the form stays open.
    ''' </summary>
    Private Sub frmMainValida_FormClosing(sender As Object, e As FormClosingEventArgs)
        If MsgBox("¿Está seguro de salir del programa?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = vbYes Then
            e.Cancel = False
            End
        Else
            e.Cancel = True
        End If
    End Sub
End Class
