' Shows requisition line items in a grid and lets the user act on the selected row through a
' context menu. Formato_dgvPartidas rebuilds that grid's columns and the menu. Before that, it
' asks the database whether the current user is an authorizer for anyone, which decides whether
' the verification checkbox column is shown. Each menu handler reads ids from hidden columns of
' the current row, runs parameterized SQL on the shared connection `conexion`, and usually reloads
' through RefreshPage. SaveCurrentSelection must run before a refill and RestorePreviousSelection
' after it, so the user keeps the same cell. Closing the form asks for confirmation and ends the
' whole program.
Imports System.Data.SqlClient
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Windows
Partial Public Class frmMainValida
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgvPartidas As DataGridView
    Friend WithEvents dgvListas As DataGridView
    Friend WithEvents dgvAlmacen As DataGridView
    Friend WithEvents lblProductoCompra As Label
    Friend WithEvents txtObservacionSolicitante As RichTextBox
    Friend WithEvents txtObservacionesCompras As RichTextBox
    Friend WithEvents txtObservacionesAlmacen As RichTextBox
    Friend WithEvents pbPartidaImagen As PictureBox
    Friend WithEvents chkVillita As CheckBox
    Friend WithEvents chkNotAuthorized As CheckBox
    Friend WithEvents chkTRM As CheckBox
    Friend WithEvents chkEMPACADORA As CheckBox
    Friend WithEvents chkUrgentes As CheckBox
    Friend WithEvents lblRevision As Label
    Friend WithEvents chkRevision As CheckBox

    ' Agrega una variable para almacenar la selección anterior de la fila y columna
    Private showAllRequis As Boolean
    ''' <summary>
    ''' Defaults to 0 like previousColumnIndex, so a restore before any save targets cell (0,0) when
    ''' the grid has one.
    ''' </summary>
    Private previousRowIndex As Integer
    Private previousColumnIndex As Integer
    ''' <summary>
    ''' Holds the menu built by the latest Formato_dgvPartidas call. It stays Nothing until that
    ''' method first runs.
    ''' </summary>
    Private contextMenu As ContextMenuStrip


    ''' <summary>
    ''' If no cell is current, both stored indices keep their earlier values, so a later restore
    ''' goes back to an older position.
    ''' </summary>
    Private Sub SaveCurrentSelection()
        ' Guarda la selección actual de la fila y columna antes de llenar el DataGridView
        If dgvPartidas.CurrentCell IsNot Nothing Then
            previousRowIndex = dgvPartidas.CurrentCell.RowIndex
            previousColumnIndex = dgvPartidas.CurrentCell.ColumnIndex
        End If
    End Sub

    ''' <summary>
    ''' Bounds are checked against the refilled grid. For example, a saved row 7 with only 5 rows
    ''' after the refill fails the check, and the current cell is left as the grid set it.
    ''' </summary>
    Private Sub RestorePreviousSelection()
        ' Verifica si se realizó la selección anterior y la fila aún existe en el DataGridView
        If previousRowIndex >= 0 AndAlso previousRowIndex < dgvPartidas.Rows.Count AndAlso
           previousColumnIndex >= 0 AndAlso previousColumnIndex < dgvPartidas.Columns.Count Then
            ' Restaura la selección anterior
            dgvPartidas.CurrentCell = dgvPartidas.Rows(previousRowIndex).Cells(previousColumnIndex)
        End If
    End Sub
    ''' <summary>
    ''' Resets the purchase-list grid and its three observation boxes. It then defines unbound text
    ''' columns whose names are later used for lookups. Renaming an Item1 value breaks the by-name
    ''' Visible calls below.
    ''' </summary>
    Private Sub Formato_dgvListas()
        dgvListas.Columns.Clear()
        lblProductoCompra.Text = ""
        txtObservacionSolicitante.Text = ""
        txtObservacionesCompras.Text = ""
        txtObservacionesAlmacen.Text = ""

        ' The trailing numbers are the column positions after the Clear above. The last three
        ' entries continue as 8, 9 and 10.
        Dim AgregarColumnas As New List(Of Tuple(Of String, String)) From {
            Tuple.Create("folio_compras", "Folio Partida"), ' 0
            Tuple.Create("FOLIOOC", "Folio / OC"), ' 1
            Tuple.Create("id_partida", "id partida"), ' 2
            Tuple.Create("Producto", "Producto"), ' 3
            Tuple.Create("id_lista", "id lista"), ' 4
            Tuple.Create("cantidad", "Cantidad Solicitada"), ' 5
            Tuple.Create("preciounitarioactual", "Precio Unitario Actual"), ' 6
            Tuple.Create("PrecioFinal", "PrecioFinal"), ' 7
            Tuple.Create("tipoMoneda", "Tipo de moneda"),
            Tuple.Create("precioFinalmx", "Precio Final Mx"),
            Tuple.Create("FechaEntregaProg", "Fecha de Entrega programada")
        }

        For Each columnExtra In AgregarColumnas
            dgvListas.Columns.Add(columnExtra.Item1, columnExtra.Item2)
        Next

        ' The id columns are hidden but keep their values, so code can still read them by name
        ' from a row.
        dgvListas.Columns("id_lista").Visible = False
        dgvListas.Columns("id_partida").Visible = False
        dgvListas.Columns("FOLIOOC").Visible = False
    End Sub
    ''' <summary>
    ''' The flags are typed Object and converted to Boolean only when an If tests them, so callers
    ''' should pass Boolean values. As written, only showRequote and showReception change the
    ''' layout.
    ''' </summary>
    Private Sub Formato_dgvPartidas(Optional showListaCompra As Object = False, Optional showRequote As Object = False, Optional showReception As Object = False, Optional showEditRequi As Object = False)
        dgvPartidas.CurrentCell = Nothing ' leave the clicked cell before its column goes (Mono's grid fails otherwise)
        dgvPartidas.Columns.Clear()

        ' Verifica si el usuario tiene suplentes en la tabla USUARIOS
        Dim suplentesQuery As String = "SELECT id_usuario FROM USUARIOS WHERE id_autorizante1 = @usuarioID OR id_autorizante2 = @usuarioID"
        ' `conexion` is shared and must already be open, because ExecuteReader on a closed
        ' connection throws.
        Using cmdSuplentes As New SqlCommand(suplentesQuery, conexion)
            cmdSuplentes.Parameters.AddWithValue("@usuarioID", usuarioID)
            Using suplentesReader As SqlDataReader = cmdSuplentes.ExecuteReader()
                Dim suplentesData As New DataTable()
                ' The table is loaded only to count rows. A single user naming the current user as
                ' either authorizer is enough to set the flag.
                suplentesData.Load(suplentesReader)
                If suplentesData.Rows.Count > 0 Then
                    ' This method only ever sets the field to True. A True from an earlier call
                    ' therefore carries over to later calls on the same form instance.
                    showAllRequis = True
                End If
            End Using
        End Using

        ' Added first, so it takes position 0. The four button columns that follow take positions
        ' 1 to 4, and every positional index used below counts them.
        Dim columnaCheckBox As New DataGridViewCheckBoxColumn()
        columnaCheckBox.HeaderText = "Aut Compras"
        columnaCheckBox.Name = "chckVerified"
        dgvPartidas.Columns.Add(columnaCheckBox)
        dgvPartidas.Columns("chckVerified").Visible = showAllRequis

        ' UseColumnTextForButtonValue makes each cell show the column Text instead of a bound
        ' value, so every row shows the same caption.
        Dim btnDetails As New DataGridViewButtonColumn With {
            .DataPropertyName = "ID",
            .HeaderText = "Detalles",
            .Name = "btnDetails",
            .Text = "Detalles",
            .UseColumnTextForButtonValue = True,
            .Visible = True
        }
        dgvPartidas.Columns.Add(btnDetails)

        Dim btnChangeArticulo As New DataGridViewButtonColumn With {
            .DataPropertyName = "ID",
            .HeaderText = "Modificar",
            .Name = "btnChangeArticulo",
            .Text = "Modificar",
            .UseColumnTextForButtonValue = True,
            .Visible = False
        }
        dgvPartidas.Columns.Add(btnChangeArticulo)

        'creo el boton hacia lista Compra
        Dim btnListas As New DataGridViewButtonColumn With {
            .DataPropertyName = "ID",
            .HeaderText = "ACCION",
            .Name = "btn",
            .Text = "Lista compra",
            .UseColumnTextForButtonValue = True
        }
        dgvPartidas.Columns.Add(btnListas)

        Dim btnImprimir As New DataGridViewButtonColumn With {
        .DataPropertyName = "ID", ' Puedes establecer esto en el valor adecuado que contenga el ID de la partida
        .HeaderText = "Imprimir",
        .Name = "btnImprimir",
        .Text = "Imprimir",
        .UseColumnTextForButtonValue = True
    }
        dgvPartidas.Columns.Add(btnImprimir)

        ' Entries with an empty name create columns that can only be reached by position. With the
        ' five leading columns counted, Estatus is 5, Unidad de Negocio 6, FOLIOOC 7, Material 17,
        ' ProductoDescripcion 19, Cantidad 20, Unidades 21, and Envio/Entrega/Dias 25 to 27.
        Dim columnasExtra As New List(Of Tuple(Of String, String)) From {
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
            Tuple.Create("idOrdenServicio", "Orden Servicio"),
            Tuple.Create("Consigna", "Consigna"),
            Tuple.Create("RevisionTime", "D. Rev"),
            Tuple.Create("IsRevision", "IsRevision")
        }

        For Each columnExtra In columnasExtra
            dgvPartidas.Columns.Add(columnExtra.Item1, columnExtra.Item2)
        Next

        ' Widths are applied in order. Index 17 is Material, so the width set two lines down
        ' replaces the 300 set on the next line.
        dgvPartidas.Columns("ProductoDescripcion").Width = 620
        dgvPartidas.Columns("Material").Width = 300
        ' Moving or inserting an entry in the lists above shifts every positional index in this
        ' block onto a different column.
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
        ' Cantidad (index 20) is the one unnamed column made editable. Prioridad, Categoria,
        ' Consigna, Modificacion and id_prioridad are left at the default editable state.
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
        dgvPartidas.Columns("RevisionTime").ReadOnly = True
        dgvPartidas.Columns("IsRevision").ReadOnly = True

        ' Added after the data columns, so its position is 36. It stays hidden whatever the flags
        ' say.
        Dim btnEliminarProducto As New DataGridViewButtonColumn With {
    .DataPropertyName = "ID",
    .HeaderText = "Eliminar",
    .Name = "btnEliminar",
    .Text = "Eliminar",
    .UseColumnTextForButtonValue = True,
    .Visible = False
    }
        dgvPartidas.Columns.Add(btnEliminarProducto)

        ' Even when added, the Recotizar column is created hidden.
        If showRequote Then
            Dim btnModificarProducto As New DataGridViewButtonColumn With {
        .DataPropertyName = "ID",
        .HeaderText = "Recotizar",
        .Name = "btnRequote",
        .Text = "Recotizar",
        .UseColumnTextForButtonValue = True,
        .Visible = False
        }
            dgvPartidas.Columns.Add(btnModificarProducto)

        End If

        ' Adds the second column named "btn", after Eliminar and after Recotizar if present.
        If showReception Then
            'creo el boton para Recepciones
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
        ' Hidden columns still carry the ids and priority that the menu handlers read through
        ' CurrentRow.
        dgvPartidas.Columns("id_lista").Visible = False
        dgvPartidas.Columns("id_partida").Visible = False
        dgvPartidas.Columns("FOLIOOC").Visible = False
        dgvPartidas.Columns("Modificacion").Visible = False
        dgvPartidas.Columns("id_prioridad").Visible = False
        dgvPartidas.Columns("IsRevision").Visible = False
        ' A new menu is built on each call and replaces the previous one, which is disposed.
        If contextMenu IsNot Nothing Then contextMenu.Dispose()
        contextMenu = New ContextMenuStrip
        ' AddressOf targets must match the (sender, e) handler signature.
        contextMenu.Items.Add("Recepcion", Nothing, AddressOf Reception)
        contextMenu.Items.Add("Editar requisicion", Nothing, AddressOf EditRequi)
        contextMenu.Items.Add("Cambiar articulo", Nothing, AddressOf ModifyArticle)
        contextMenu.Items.Add("Historial articulo", Nothing, AddressOf HistoryProduct)
        contextMenu.Items.Add("Añadir observación", Nothing, AddressOf AgregarObservCompras)
        contextMenu.Items.Add("Cancelar Pendientes", Nothing, AddressOf CancelPendings)
        ' CambiarPrioridad and CambiarFechaRecepcion take no parameters, so lambdas wrap them to
        ' fit the click handler shape.
        contextMenu.Items.Add("Cambiar prioridad", Nothing, Sub(a, b) CambiarPrioridad())
        contextMenu.Items.Add("Cambiar Fecha de Recepción", Nothing, Sub(a, b) CambiarFechaRecepcion())
        contextMenu.Items.Add("Mover partida a revision", Nothing, AddressOf MoveRevision)
        contextMenu.Items.Add("Quitar de revision", Nothing, AddressOf RemoveRevision)
        contextMenu.Items.Add("Recotizar", Nothing, AddressOf Requotation)
        contextMenu.Items.Add("Eliminar", Nothing, AddressOf DeletePartida)
    End Sub
    ''' <summary>
    ''' Opens the date dialog for the current row's id_partida and reloads only when the dialog
    ''' returns OK. An empty grid or no current row ends silently, with no message.
    ''' </summary>
    Private Sub CambiarFechaRecepcion()

        If dgvPartidas.RowCount > 0 Then
            Dim row As DataGridViewRow = dgvPartidas.CurrentRow
            If row IsNot Nothing Then

                Dim idPartida As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value
                Dim form As New frmChangeFechaRecepcion(idPartida)
                If form.ShowDialog() = DialogResult.OK Then
                    RefreshPage()
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Flips the current row's priority between the two values handled below and saves it with a
    ''' single UPDATE keyed by id_partida.
    ''' </summary>
    Private Sub CambiarPrioridad()

        If dgvPartidas.RowCount > 0 Then
            Dim row As DataGridViewRow = dgvPartidas.CurrentRow
            If row IsNot Nothing Then
                ' La fila se seleccionó en el DataGridView
                Dim prioridadActual As Object = dgvPartidas.CurrentRow.Cells("id_prioridad").Value
                Dim nuevaPrioridad As Integer
                ' Toggles between 1 and 2. Any other value, including an empty cell, changes
                ' nothing.
                If Convert.ToString(prioridadActual) = "1" Then
                    nuevaPrioridad = 2
                ElseIf Convert.ToString(prioridadActual) = "2" Then
                    nuevaPrioridad = 1
                Else
                    Exit Sub
                End If
                Dim idPartida As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value
                ' The success message and reload follow regardless of how many rows the UPDATE
                ' touched.
                Dim consulta = "
                UPDATE requisicion_detalle 
                SET id_prioridad = @id_prioridad
                WHERE id_detalle = @idPartida"

                Using command As New SqlClient.SqlCommand(consulta, conexion)
                    command.Parameters.AddWithValue("@id_prioridad", nuevaPrioridad)
                    command.Parameters.AddWithValue("@idPartida", idPartida)
                    Dim cantidadAfectada As Integer = command.ExecuteNonQuery()
                End Using
                MessageBox.Show("Prioridad cambiada exitosamente")
                RefreshPage()
            Else
                MessageBox.Show("No se ha seleccionado ninguna fila.", "Advertencia", MessageBoxButton.OK, MessageBoxImage.Warning)
            End If
        Else
            MessageBox.Show("No hay productos disponibles en la lista.", "Información", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub
    ''' <summary>
    ''' Closes out the undelivered remainder of a line. It checks the stored status and received
    ''' quantity, sets the ordered quantity to what was received, stamps the reception date, and
    ''' then runs the list-percentage procedure.
    ''' </summary>
    Private Sub CancelPendings(sender As Object, e As EventArgs)
        If dgvPartidas.RowCount > 0 Then
            Dim row As DataGridViewRow = dgvPartidas.CurrentRow

            If row IsNot Nothing Then
                Dim idPartida As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value
                Dim folio_comrpa As Object = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value
                Dim idLista As Object = dgvPartidas.CurrentRow.Cells("id_lista").Value
                ' Both values keep their defaults of 0 when the row is missing or the columns are
                ' NULL. Such a line is rejected by the status check below.
                Dim statusPartida As Integer
                Dim queryStatus As String = "SELECT status_partida, cantidad_recibida FROM requisicion_detalle WHERE id_Detalle = @id_detalle"
                Dim cantidadRecibida As Double
                Using commandStatus As New SqlCommand(queryStatus, conexion)
                    commandStatus.Parameters.AddWithValue("@id_detalle", idPartida)
                    Using readerStatus As SqlDataReader = commandStatus.ExecuteReader()
                        If readerStatus.Read() Then
                            If readerStatus("status_partida") IsNot DBNull.Value Then
                                ' The string is converted to Integer implicitly, which throws if
                                ' the stored value is not numeric.
                                statusPartida = readerStatus("status_partida").ToString()
                            End If
                            If readerStatus("cantidad_recibida") IsNot DBNull.Value Then
                                cantidadRecibida = readerStatus("cantidad_recibida").ToString()
                            End If
                        End If
                    End Using
                End Using
                ' Only a status of 5 or higher passes. For example, status 4 stops here with the
                ' in-transit message and nothing is written.
                If (statusPartida < 5) Then
                    MessageBox.Show("La lista tiene que estar en transito", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                    Return
                End If
                ' Requires at least part of the order received. For example, cantidad 10 with 4
                ' received passes, and the UPDATE below makes cantidad 4, dropping the 6 still
                ' pending.
                If (cantidadRecibida <= 0) Then
                    MessageBox.Show("Tienes que haber recibido al menos un articulo.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                    Return
                End If
                Dim consulta = "
                UPDATE requisicion_detalle 
                SET cantidad = cantidad_recibida,
                fecha_recepcion = GETDATE()
                WHERE id_detalle = @idPartida"
                Using command As New SqlClient.SqlCommand(consulta, conexion)
                    command.Parameters.AddWithValue("@idPartida", idPartida)
                    Dim cantidadAfectada As Integer = command.ExecuteNonQuery()
                End Using
                ' Runs after the UPDATE, so the procedure sees the line with its reduced quantity.
                ' It receives the hidden id_lista and FOLIOOC values of the row.
                Using command As New SqlClient.SqlCommand("SHOP_CalculatePercentageListaCompra", conexion)
                    command.CommandType = CommandType.StoredProcedure
                    command.Parameters.AddWithValue("@idListaCompraOriginal", idLista)
                    command.Parameters.AddWithValue("@idRequi", folio_comrpa)
                    command.ExecuteNonQuery()
                End Using
                MessageBox.Show("Cantidad pendiente cancelada")
                RefreshPage()
            Else
                MessageBox.Show("No se ha seleccionado ninguna fila.", "Advertencia", MessageBoxButton.OK, MessageBoxImage.Warning)
            End If
        Else
            MessageBox.Show("No hay productos disponibles en la lista.", "Información", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub
    ''' <summary>
    ''' Prompts for a note and writes it into the line's Descripcion column, replacing whatever was
    ''' there. The grid is not reloaded afterwards.
    ''' </summary>
    Private Sub AgregarObservCompras(sender As Object, e As EventArgs)
        If dgvPartidas.RowCount > 0 Then
            Dim row As DataGridViewRow = dgvPartidas.CurrentRow

            If row IsNot Nothing Then
                ' Obtener el ID de la partida desde la fila seleccionada
                Dim idPartida As String = Convert.ToString(row.Cells("id_partida").Value)

                ' A row with no id_partida value does nothing and shows no message.
                If Not String.IsNullOrWhiteSpace(idPartida) Then
                    ' Pedimos al usuario que ingrese la nueva descripción
                    Dim nuevaDescripcion As String = InputBox("Escribe una nota:", "Observación", "")

                    If Not String.IsNullOrWhiteSpace(nuevaDescripcion) Then
                        Dim query As String = "UPDATE requisicion_detalle SET Descripcion = @descripcion WHERE id_detalle = @id"

                        Using cmd As New SqlClient.SqlCommand(query, conexion)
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
                MessageBox.Show("No se ha seleccionado ninguna fila.", "Advertencia", MessageBoxButton.OK, MessageBoxImage.Warning)
            End If
        Else
            MessageBox.Show("No hay productos disponibles en la lista.", "Información", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    ''' <summary>
    ''' Only id_partida has a name here, so every other column of this grid is reachable only by
    ''' position, from 1 to 9.
    ''' </summary>
    Private Sub Formato_dgvAlmacen()
        dgvAlmacen.Columns.Clear()

        Dim AgregarColumnas As New List(Of Tuple(Of String, String)) From {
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

        For Each columnExtra In AgregarColumnas
            dgvAlmacen.Columns.Add(columnExtra.Item1, columnExtra.Item2)
        Next

        dgvAlmacen.Columns("id_partida").Visible = False
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs)
        ' The shared selection value is set before Show so it is already in place when the
        ' requisitions form opens.
        opcSeleccionada = 1

        frmRequisicionesV.Show()
    End Sub

    ''' <summary>
    ''' Any close request asks for confirmation. No cancels the close, and Yes terminates the whole
    ''' application.
    ''' </summary>
    Private Sub frmMainValida_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim opt As MsgBoxResult
        opt = MsgBox("¿Está seguro de salir del programa?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo)
        If opt = MsgBoxResult.Yes Then
            ' End stops the process immediately, so the remaining close handling of this form and
            ' of any other open forms does not run.
            e.Cancel = False
            End
        Else
            e.Cancel = True
        End If
    End Sub

End Class
