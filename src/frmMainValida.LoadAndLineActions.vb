' Loads the validation form and runs the per-row actions on the partidas grid, plus the detail
' panel shown for a clicked row. The Load handler formats the grids and adjusts filter checkboxes
' and buttons by the user's business unit and authorizer status. It also fills the status counters
' for the current year. The actions read ids from the current or selected row and check
' status_partida where an action depends on it. They then call a stored procedure,
' RequisicionesManager or a dialog, and reload the grid with the same date flags and search text.
' DataGridClick gathers one partida's observations, prices, currency, image and attached files
' into the detail grids over the shared connection conexion.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Windows

Partial Public Class frmMainValida
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the id_lista of the row last opened in the detail panel; DataGridClick writes it after
    ''' filling the lists grid.
    ''' </summary>
    Private folioAnterior As String

    Friend WithEvents Label1 As Label
    Friend WithEvents Button6 As Button
    Friend WithEvents CheckBoxEnCotizacion As CheckBox
    Friend WithEvents chkEntregadas As CheckBox
    Friend WithEvents lblNumPendientes As Label
    Friend WithEvents lblNumCotizacion As Label
    Friend WithEvents lblNumTransito As Label
    Friend WithEvents lblNumAlmacen As Label
    Friend WithEvents lblNumDelivers As Label
    Friend WithEvents chkMichoacan As CheckBox
    Friend WithEvents chkJalisco As CheckBox
    ''' <summary>
    ''' Bound by LoadArchivosPartida to a DataTable of the attached files of the partida last
    ''' clicked.
    ''' </summary>
    Friend WithEvents dgvMainArchivosPartida As DataGridView

    ''' <summary>
    ''' Order matters here. The grids are formatted first so later code finds their columns. The
    ''' business-unit hiding runs before the single-user override that shows the Jalisco filter
    ''' again.
    ''' </summary>
    Private Sub frmMainValida_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblProductoCompra.Text = ""

        TabControl1.SelectedIndex = 1

        ' Formatting creates the named columns and the context menu the rest of the form relies
        ' on. All four flags False leaves out the optional Recotizar and Recepcion button columns.
        Formato_dgvPartidas(False, False, False, False)
        Formato_dgvListas()
        Formato_dgvAlmacen()

        'ajuste temporal : mostrar filtros de unidades de negocio solo a los usuarios no almacenistas
        If unidadNegocioUsuario = 5 Then 'unidad de negocio almacen
            chkTRM.Visible = False
            chkMichoacan.Visible = False
            chkJalisco.Visible = False
            chkVillita.Visible = False
        End If

        ' This runs after the hiding above, so for this one user the Jalisco filter comes back
        ' even in that business unit.
        If usuarioID = 204 Then
            chkJalisco.Visible = True
        End If

        Button8.Enabled = False
        ' Counts enabled products still flagged prod_nuevo = 0. For example, 3 gives the caption
        ' "Productos por verificar (3)", while 0 leaves the button disabled with its existing
        ' text.
        Dim sqlProd As String = "SELECT COUNT(prod_nuevo) FROM productos WHERE prod_nuevo = 0 AND IsDisabled = 0"
        Using prodCmd As New SqlCommand(sqlProd, conexion)
            ' COUNT without grouping always returns one row, so ExecuteScalar yields a number
            ' here, never Nothing.
            Dim ProdResult As Integer = CInt(prodCmd.ExecuteScalar())
            If ProdResult > 0 Then
                Button8.Enabled = True
                Button8.Text = "Productos por verificar (" & ProdResult.ToString & ")"
            End If
        End Using

        'Nombre Usuario
        Dim sqlSelect As String = "SELECT nombre_completo FROM USUARIOS WHERE ID_USUARIO = @usuarioID"
        Using reqCmd As New SqlCommand(sqlSelect, conexion)
            reqCmd.Parameters.AddWithValue("@usuarioID", usuarioID)

            Using reader As SqlDataReader = reqCmd.ExecuteReader()
                ' If the user id is not found, Label1 keeps its existing text.
                If reader.Read() Then
                    Label1.Text = reader("nombre_completo").ToString()
                End If
            End Using
        End Using

        'Verificar si el la persona que esta accediendo es autorizante 1
        Dim sqlGetAut1 As String = "SELECT id_usuario FROM USUARIOS WHERE id_autorizante1 = @usuarioID"
        Using aut1Cmd As New SqlCommand(sqlGetAut1, conexion)
            aut1Cmd.Parameters.AddWithValue("@usuarioID", usuarioID)

            Using reader As SqlDataReader = aut1Cmd.ExecuteReader()
                Dim aut1Data As New DataTable()
                aut1Data.Load(reader)

                ' Being first or second authorizer of any user reveals Button6 and sets
                ' showAllRequis. The same test already ran inside Formato_dgvPartidas, which
                ' decided the checkbox column's visibility.
                If aut1Data.Rows.Count > 0 Then
                    'Funciones para beta
                    Button6.Visible = True
                    'Funcinoes para StandBy
                    showAllRequis = True
                End If
            End Using
        End Using

        'Verificar si el la persona que esta accediendo es autorizante 2
        Dim sqlGetAut2 As String = "SELECT id_usuario FROM USUARIOS WHERE id_autorizante2 = @usuarioID"
        Using aut2Cmd As New SqlCommand(sqlGetAut2, conexion)
            aut2Cmd.Parameters.AddWithValue("@usuarioID", usuarioID)

            Using reader As SqlDataReader = aut2Cmd.ExecuteReader()
                Dim aut2Data As New DataTable()
                aut2Data.Load(reader)

                If aut2Data.Rows.Count > 0 Then
                    'Funciones para beta
                    Button6.Visible = True
                    'funciones para stand by
                    showAllRequis = True
                End If
            End Using
        End Using

        'Cargar el total de requisiciones 
        chkEmision.Checked = True
        btnFilter.Enabled = True
        ' The default range runs from January 1 of the current year up to now.
        Dim fechaInicio = New DateTime(Date.Now.Year, 1, 1)
        DTFecha1.Value = fechaInicio
        DTFecha2.Value = Date.Now

        Dim fecha1 As Date = DTFecha1.Value
        Dim fecha2 As Date = DTFecha2.Value
        ' fechasFilter is a bit sum: 1 for emission date and 2 for delivery date, so both checked
        ' gives 3. With chkEmision forced on above, Load always passes at least 1.
        Dim fechasFilter As Integer = 0
        If chkEmision.Checked Then
            fechasFilter += 1
        End If

        If chkFechaEntrega.Checked Then
            fechasFilter += 2
        End If

        Dim manager As New RequisicionesManager
        ' The manager fills its _dataTable. Each column whose name matches a status is copied to
        ' that status's label, and other columns are ignored. Every row is visited, so if several
        ' rows come back, the last row's values remain.
        manager.GetTotalRequisInStatus(fecha1, fecha2, fechasFilter)
        Dim totalRequisByStatus = manager._dataTable
        For Each totalRequis As DataRow In totalRequisByStatus.Rows
            For Each totals As DataColumn In totalRequisByStatus.Columns
                Dim columnValue = totalRequis(totals)
                If totals.ColumnName.Equals("Pendientes") Then
                    lblNumPendientes.Text = columnValue.ToString()
                End If
                If totals.ColumnName.Equals("Cotizacion") Then
                    lblNumCotizacion.Text = columnValue.ToString()
                End If
                If totals.ColumnName.Equals("Transito") Then
                    lblNumTransito.Text = columnValue.ToString()
                End If
                If totals.ColumnName.Equals("Almacen") Then
                    lblNumAlmacen.Text = columnValue.ToString()
                End If
                If totals.ColumnName.Equals("Entregadas") Then
                    lblNumDelivers.Text = columnValue.ToString()
                End If
            Next
        Next

        'Si el usuario pertenece a unidades de negocio, Villita: 1, Tlajomulco: 0
        If unidadNegocioUsuario = 1 Then
            chkMichoacan.Checked = True
        Else
            chkMichoacan.Checked = False
        End If

        ' Called after every filter checkbox has its final state for this user.
        ContarEstatus()
    End Sub

    ''' <summary>
    ''' Works on the first selected row, not the current cell's row. Only lines still PENDIENTE or
    ''' EN COTIZACION open the revision dialog; any other status does nothing and shows no message.
    ''' </summary>
    Private Sub EditRequi(sender As Object, e As EventArgs)
        If dgvPartidas.SelectedRows.Count > 0 Then
            Dim fila As DataGridViewRow = dgvPartidas.SelectedRows(0)
            ' This assigns the shared idRequi field before the dialog opens.
            idRequi = fila.Cells("FOLIOOC").Value
            Dim currentEstatus = fila.Cells("Estatus").Value
            If currentEstatus.Equals("PENDIENTE") Or currentEstatus.Equals("EN COTIZACION") Then
                ' The flag stays True while the dialog is open and is reset only when the dialog
                ' returns OK; any other result leaves it True.
                isShoppingEditingRequi = True

                If frmRequiRevisionS.ShowDialog() = DialogResult.OK Then
                    isShoppingEditingRequi = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires a non-blank reason before calling SHOP_MoveRevision for the current row's detail,
    ''' recording the current user as creator.
    ''' </summary>
    Private Sub MoveRevision(sender As Object, e As EventArgs)
        Dim revisionComment = InputBox("Escribe un motivo:", "Mover a revision")
        ' Validate the input: check if it's null or whitespace
        If String.IsNullOrWhiteSpace(revisionComment) Then
            MessageBox.Show("You need to write a reason.", "Validation", MessageBoxButton.OK, MessageBoxImage.Warning)
            Exit Sub ' Exit the sub to prevent further processing
        End If

        ' Proceed with valid comment
        Dim idDetalle = dgvPartidas.CurrentRow.Cells("id_partida").Value
        Try
            Using sqlCmd As New SqlCommand("SHOP_MoveRevision", conexion)
                sqlCmd.CommandType = CommandType.StoredProcedure

                sqlCmd.Parameters.Add("@idDetalle", SqlDbType.Int).Value = idDetalle
                ' Size -1 declares the parameter as nvarchar(max), so long reasons are passed
                ' whole.
                sqlCmd.Parameters.Add("@Motivo", SqlDbType.NVarChar, -1).Value = revisionComment
                sqlCmd.Parameters.Add("@IdUserCreated", SqlDbType.Int).Value = usuarioID

                sqlCmd.ExecuteNonQuery() ' Execute the stored procedure
            End Using
            MessageBox.Show("La partida esta en revisión", "Success", MessageBoxButton.OK, MessageBoxImage.Information)
        Catch ex As Exception
            MessageBox.Show("Error moving item to revision: " & ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Calls SHOP_RemoveRevision for the current row's detail, recording the current user as
    ''' modifier. Errors are shown in a message box, not thrown.
    ''' </summary>
    Private Sub RemoveRevision(sender As Object, e As EventArgs)
        Dim idDetalle = dgvPartidas.CurrentRow.Cells("id_partida").Value
        Try
            Using sqlCmd As New SqlCommand("SHOP_RemoveRevision", conexion)
                sqlCmd.CommandType = CommandType.StoredProcedure

                sqlCmd.Parameters.Add("@id_Detalle", SqlDbType.Int).Value = idDetalle
                sqlCmd.Parameters.Add("@IdUserModified", SqlDbType.Int).Value = usuarioID

                sqlCmd.ExecuteNonQuery() ' Execute the stored procedure
            End Using
            MessageBox.Show("Item moved to revision correctly.", "Success", MessageBoxButton.OK, MessageBoxImage.Information)
        Catch ex As Exception
            MessageBox.Show("Error moving item to revision: " & ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the receiving dialog for the selected line once its status reaches 5, the same
    ''' in-transit threshold CancelPendings uses.
    ''' </summary>
    Private Sub Reception(sender As Object, e As EventArgs)
        If dgvPartidas.SelectedRows.Count > 0 Then
            Dim fila As DataGridViewRow = dgvPartidas.SelectedRows(0)

            Dim fechasFilter As Integer = 0
            If chkEmision.Checked Then
                fechasFilter += 1
            End If

            If chkFechaEntrega.Checked Then
                fechasFilter += 2
            End If

            Dim fecha1 As Date = DTFecha1.Value
            Dim fecha2 As Date = DTFecha2.Value

            Dim partidaId = dgvPartidas.CurrentRow.Cells("id_partida").Value

            Dim sqlEstatusPartida As String = "SELECT status_partida FROM requisicion_detalle WHERE id_Detalle = @id_detalle"
            Dim estatusPartida As Integer
            Using estatusCmd As New SqlCommand(sqlEstatusPartida, conexion)
                estatusCmd.Parameters.AddWithValue("@id_detalle", partidaId)
                Using estatusReader As SqlDataReader = estatusCmd.ExecuteReader()

                    ' A missing row or a null status leaves estatusPartida at 0, which the check
                    ' below rejects.
                    If estatusReader.Read() Then
                        If Not estatusReader("status_partida") Is DBNull.Value Then
                            estatusPartida = estatusReader("status_partida").ToString()
                        End If

                    End If
                End Using
            End Using

            If estatusPartida < 5 Then
                MessageBox.Show("Esta partida aún no se encuentra en transito.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                Exit Sub
            End If

            ' This local idRequi hides the shared field of the same name, so the module value must
            ' be set through Modulo.idRequi.
            Dim idRequi As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
            Dim idLista As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("id_lista").Value)
            ' The list id and the requisition folio are stored in shared fields just before the
            ' modal dialog is shown.
            IId_ListaCompraRecepcion = idLista
            Modulo.idRequi = idRequi
            If frmRecepcionPedido.ShowDialog() = DialogResult.OK Or DialogResult.Abort Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the history window modeless with the partida id as a string. A blank id does nothing,
    ''' and an empty grid or missing current row gets a message instead.
    ''' </summary>
    Private Sub HistoryProduct(sender As Object, e As EventArgs)
        If dgvPartidas.RowCount > 0 Then
            Dim filaSeleccionada As DataGridViewRow = dgvPartidas.CurrentRow
            If filaSeleccionada IsNot Nothing Then
                Dim partidaId As String = Convert.ToString(filaSeleccionada.Cells("id_partida").Value)
                If Not String.IsNullOrWhiteSpace(partidaId) Then

                    Dim frm As New modalHistorialProducto()
                    frm.partidaSeleccionada = partidaId
                    frm.Show()
                End If
            Else
                MessageBox.Show("No se ha seleccionado ninguna fila.", "Advertencia", MessageBoxButton.OK, MessageBoxImage.Warning)
            End If
        Else
            MessageBox.Show("No hay productos disponibles en la lista.", "Información", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    ''' <summary>
    ''' Opens the change-product dialog for the current row. On OK, it reloads the grid with the
    ''' current dates, date flags and search text.
    ''' </summary>
    Private Sub ModifyArticle(sender As Object, e As EventArgs)
        Try
            If dgvPartidas.SelectedRows.Count > 0 Then
                Dim fila As DataGridViewRow = dgvPartidas.SelectedRows(0)

                Dim fechasFilter As Integer = 0
                If chkEmision.Checked Then
                    fechasFilter += 1
                End If

                If chkFechaEntrega.Checked Then
                    fechasFilter += 2
                End If

                Dim fecha1 As Date = DTFecha1.Value
                Dim fecha2 As Date = DTFecha2.Value

                Dim partidaId = dgvPartidas.CurrentRow.Cells("id_partida").Value

                Dim sqlEstatusPartida As String = "SELECT status_partida FROM requisicion_detalle WHERE id_Detalle = @id_detalle"
                Dim estatusPartida As Integer

                Dim currentPartidaId As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value
                Dim formChangeProduct = New frmChangePartidaProduct(currentPartidaId)
                If formChangeProduct.ShowDialog() = DialogResult.OK Then
                    dvPartidas_Load(fecha1, fecha2, fechasFilter, txtBuscar.Text)
                End If
                ' Forms shown with ShowDialog are not disposed when they close, so this one is
                ' disposed here explicitly.
                formChangeProduct.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sends a line back to quotation through RequisicionesManager after the user confirms; only
    ''' lines with status above 4 qualify.
    ''' </summary>
    Private Sub Requotation(sender As Object, e As EventArgs)
        If dgvPartidas.SelectedRows.Count > 0 Then
            Dim fila As DataGridViewRow = dgvPartidas.SelectedRows(0)

            Dim fechasFilter As Integer = 0
            If chkEmision.Checked Then
                fechasFilter += 1
            End If

            If chkFechaEntrega.Checked Then
                fechasFilter += 2 ' 2 for chkFechaEntrega
            End If

            Dim fecha1 As Date = DTFecha1.Value
            Dim fecha2 As Date = DTFecha2.Value

            Dim partidaId = dgvPartidas.CurrentRow.Cells("id_partida").Value

            Dim sqlEstatusPartida As String = "SELECT status_partida FROM requisicion_detalle WHERE id_Detalle = @id_detalle"
            Dim estatusPartida As Integer
            Using estatusCmd As New SqlCommand(sqlEstatusPartida, conexion)
                estatusCmd.Parameters.AddWithValue("@id_detalle", partidaId)
                Using estatusReader As SqlDataReader = estatusCmd.ExecuteReader()

                    If estatusReader.Read() Then
                        If Not estatusReader("status_partida") Is DBNull.Value Then
                            estatusPartida = estatusReader("status_partida").ToString()
                        End If

                    End If
                End Using
            End Using

            ' The empty Then branch lets statuses 5 and up continue. A status of 4, or a missing
            ' row read as 0, hits the error and exits.
            If estatusPartida > 4 Then
            Else
                MessageBox.Show("Esta partida no se puede recotizar. La requisicion tiene que estar en un estatus posterior.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                Exit Sub
            End If

            Dim resultado As Windows.Forms.DialogResult = MessageBox.Show("¿Estas seguro de cambiar el estatus de la partida?", "Recotizar", MessageBoxButton.YesNo, MessageBoxImage.Warning)
            If resultado = Windows.Forms.DialogResult.Yes Then
                Dim currentPartidaId As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value
                Dim manager = New RequisicionesManager
                manager.Requotation(currentPartidaId)
                ' _result carries the manager's outcome; when it is False the grid is left as it
                ' was.
                If manager._result Then
                    ' With any date flag set, the reload keeps the dates, flags and search text.
                    ' With none (both checkboxes clear), it reloads with no dates and an empty
                    ' search.
                    If fechasFilter > 0 Then
                        dvPartidas_Load(fecha1, fecha2, fechasFilter, txtBuscar.Text)
                    Else
                        dvPartidas_Load(Nothing, Nothing, 0, "")
                    End If
                End If
            Else
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the current row's partida after confirmation and reloads the grid the same way
    ''' Requotation does.
    ''' </summary>
    Private Sub DeletePartida(sender As Object, e As EventArgs)
        Dim fechasFilter As Integer = 0
        If chkEmision.Checked Then
            fechasFilter += 1
        End If

        If chkFechaEntrega.Checked Then
            fechasFilter += 2 ' 2 for chkFechaEntrega
        End If

        Dim fecha1 As Date = DTFecha1.Value
        Dim fecha2 As Date = DTFecha2.Value

        ' The null-conditional ?. yields Nothing instead of throwing when there is no current row.
        Dim partidaId = dgvPartidas.CurrentRow?.Cells("id_partida").Value

        Dim sqlEstatusPartida As String = "SELECT status_partida FROM requisicion_detalle WHERE id_Detalle = @id_detalle"

        ' The confirmation appears only when at least one row is selected; otherwise nothing
        ' happens.
        If dgvPartidas.SelectedRows.Count > 0 Then
            Dim resultado As Windows.Forms.DialogResult = MessageBox.Show("¿Estas seguro de eliminar? La requisición no podrá ser recuperada.", "Eliminar", MessageBoxButton.YesNo, MessageBoxImage.Warning)
            If resultado = Windows.Forms.DialogResult.Yes Then
                Dim currentPartidaId As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value
                Dim manager = New RequisicionesManager
                manager.DeletePartida(currentPartidaId)
                If manager._result Then
                    If fechasFilter > 0 Then
                        dvPartidas_Load(fecha1, fecha2, fechasFilter, txtBuscar.Text)
                    Else
                        dvPartidas_Load(Nothing, Nothing, 0, "")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hide is used rather than Close, so FormClosing and its exit prompt do not run when going
    ''' back to the login form.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        frmLogin.Show()
        Me.Hide()
    End Sub


    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        frmBuscarProveedor.Show()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        frmVerficarProductos.Show()
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        ' The signature dialog is modal, and its result changes nothing on this form.
        If frmDibujarFirma.ShowDialog() = DialogResult.OK Then

        End If
    End Sub

    ''' <summary>
    ''' Each of these buttons sets its own selection value (4 here, 6 in Button3_Click) before
    ''' showing the requisitions form.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        opcSeleccionada = 4
        frmRequisicionesV.Show()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)
        opcSeleccionada = 6
        frmRequisicionesV.Show()
    End Sub

    ''' <summary>
    ''' Fills the detail panel for the current partidas row: observations, the purchase-line grid,
    ''' currency, product image, attached files and the warehouse grid. Callers must make sure a
    ''' current row exists, because its cells are read directly.
    ''' </summary>
    Private Sub DataGridClick()
        'PANEL DE VALIDACION
        Dim estatusData As String = dgvPartidas.CurrentRow.Cells("Estatus").Value
        If dgvPartidas.RowCount > 0 Then
            idRequi = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value
        End If
        Dim id_partida As Integer = dgvPartidas.CurrentRow.Cells("id_partida").Value

        Dim Imagen As String = ""
        Dim nombreProducto As String = ""
        Dim folioRequi As String = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value.ToString()
        Dim idLista As String = dgvPartidas.CurrentRow.Cells("id_lista").Value.ToString()

        ' Reformatting clears both detail grids and the observation boxes, so nothing from the
        ' previously clicked row remains.
        Formato_dgvListas()
        Formato_dgvAlmacen()

        ' The LEFT JOIN keeps the detail row even when its requisition header is absent; in that
        ' case the requester's observation prints as empty before the motive.
        Using cmd As New SqlCommand("SELECT R.observacion_solicita, RD.motivo FROM requisicion_detalle RD LEFT JOIN Requisicion R ON R.id_requi = RD.id_requi WHERE id_detalle = @IdDetalle", conexion)
            cmd.Parameters.AddWithValue("@IdDetalle", id_partida)
            Try
                Using rdrObservacion As SqlDataReader = cmd.ExecuteReader()
                    If rdrObservacion.Read() Then
                        txtObservacionSolicitante.Text = $"{rdrObservacion("observacion_solicita")}, Motivo: {rdrObservacion("motivo")}."
                    Else
                        txtObservacionSolicitante.Text = "No se encontró la requisición."
                    End If
                End Using
            Catch ex As Exception
                txtObservacionSolicitante.Text = "Error al buscar la requisición: " & ex.Message
            End Try
        End Using

        ' Each checked status box adds one condition. For example, Pendientes and Transito give
        ' "status_partida=3 OR status_partida=5 ORDER BY id_requi"; with none checked,
        ' filtroEstatus stays Nothing.
        Dim statusRequisiciones As New List(Of String)()
        If CheckBoxPendientes.Checked Then
            statusRequisiciones.Add("status_partida=3")
        End If

        If CheckBoxEnCotizacion.Checked Then
            statusRequisiciones.Add("status_partida=4")
        End If

        If CheckBoxTransito.Checked Then
            statusRequisiciones.Add("status_partida=5")
        End If

        If CheckBoxEnAlmacen.Checked Then
            statusRequisiciones.Add("status_partida=6")
        End If

        If chkEntregadas.Checked Then
            statusRequisiciones.Add("status_partida=7")
        End If


        Dim filtroEstatus As String
        If statusRequisiciones.Count > 0 Then
            ' Agrega las condiciones de status a la consulta si hay alguna
            filtroEstatus += String.Join(" OR ", statusRequisiciones)
            filtroEstatus += " ORDER BY id_requi"
        End If

        ' id_partida is an Integer, so only its digits enter the query text.
        Dim sqlSelect As String = $"SELECT id_detalle, id_requi, producto, id_proveedor, cantidad, motivo, id_ListaCompra, precio_unitario, importe, importemx, FechaEntrega, Descripcion, RevisionCommentary
                                                    FROM requisicion_detalle
                                                    WHERE id_detalle = {id_partida}"

        Using reqCmd As New SqlCommand(sqlSelect, conexion)
            Using reqReader As SqlDataReader = reqCmd.ExecuteReader()
            ' The nested commands below run while reqReader is still open on the same connection.
            ' SqlClient allows that only when the connection string enables
            ' MultipleActiveResultSets.
            While reqReader.Read()
                'DEFINICION DE VARIABLES Especificas para datagrid de Listas
                Dim cantidad As Double = 0
                Dim precio_unitario As Double = 0
                Dim importe As Double = 0
                Dim importe_mx As Double = 0
                Dim simbolo As String = ""
                Dim fechaEntrega As String = "NA"
                Dim id_ListaCompra As Integer = 0
                Dim id_detalleSubRequi As Integer = 0
                Dim descripcion As String = ""
                Dim motivoRevision As String = ""

                ' A null delivery date is kept as the text "NA", which the Rows.Add call below
                ' tests for instead of parsing a date.
                If Not reqReader("FechaEntrega") Is DBNull.Value Then
                    fechaEntrega = reqReader("FechaEntrega")
                Else
                    fechaEntrega = "NA"
                End If

                importe_mx = 0
                'ASIGNACION DE VARIABLES

                id_ListaCompra = reqReader("id_ListaCompra")
                id_detalleSubRequi = reqReader("id_detalle")
                ' id_ListaCompra, cantidad, precio_unitario and importe are read without DBNull
                ' checks, so a null in any of them raises a conversion error. Only importemx and
                ' FechaEntrega fall back to defaults.
                cantidad = reqReader("cantidad")
                precio_unitario = reqReader("precio_unitario")
                importe = reqReader("importe")
                If Not reqReader("importemx") Is DBNull.Value Then importe_mx = reqReader("importemx")
                descripcion = reqReader("Descripcion").ToString()
                motivoRevision = reqReader("RevisionCommentary").ToString()

                'OBTENCION DEL PRODUCTO
                Dim cmd2 As New SqlCommand("Select prod_nombre, prod_foto FROM Productos WHERE id_producto = @idProducto", conexion)
                cmd2.Parameters.AddWithValue("@idProducto", reqReader("producto"))
                Dim rdr2 As SqlDataReader = cmd2.ExecuteReader()
                If rdr2.Read() Then
                    nombreProducto = rdr2("prod_nombre")
                    If Not rdr2("prod_foto") Is DBNull.Value Then Imagen = rdr2("prod_foto")
                End If
                rdr2.Close()

                'COLOCACION DE MONEDA EN LA BUSQUEDA SI ES QUE SE SOLICITO
                simbolo = "ND"
                Dim opc As Boolean = True
                Dim cmd6 As New SqlCommand("Select id_moneda FROM archivos WHERE opc_principal = @opcPrincipal and id_listaCompra= @idListaCompra ", conexion)
                cmd6.Parameters.AddWithValue("@opcPrincipal", CStr(opc))
                cmd6.Parameters.AddWithValue("@idListaCompra", reqReader("id_ListaCompra"))
                Dim rdr6 As SqlDataReader = cmd6.ExecuteReader()
                If rdr6.Read() Then
                    Dim cmd7 As New SqlCommand("SELECT simbologia FROM moneda WHERE id_moneda= @idMoneda ", conexion)
                    cmd7.Parameters.AddWithValue("@idMoneda", rdr6("id_moneda"))
                    Dim rdr7 As SqlDataReader = cmd7.ExecuteReader()
                    If rdr7.Read() Then
                        If rdr7("simbologia") Is DBNull.Value Then
                        Else
                            simbolo = rdr7("simbologia")
                        End If
                    End If
                    rdr7.Close()
                End If
                rdr6.Close()


                ' The first grid column shows requisition and detail ids joined by a slash; for
                ' example, requisition 120 and detail 45 give "120/45".
                Dim idDetalleRequi As String = $"{reqReader("id_requi")}/{reqReader("id_detalle")}"
                'Se añaden los datos al datagrid
                txtObservacionesCompras.Text = $"{descripcion}. Detalle revision: {motivoRevision}"
                ' Values follow the column order set in Formato_dgvListas. Prices are formatted as
                ' currency in the current culture, and the delivery date as day/month/year with
                ' time, or "NA".
                dgvListas.Rows.Add(idDetalleRequi, folioRequi, id_detalleSubRequi, nombreProducto, id_ListaCompra, cantidad, precio_unitario.ToString("C", System.Globalization.CultureInfo.CurrentCulture), importe.ToString("C", System.Globalization.CultureInfo.CurrentCulture), simbolo, importe_mx.ToString("C", System.Globalization.CultureInfo.CurrentCulture), If(fechaEntrega = "NA", "NA", CDate(fechaEntrega).ToString("dd/MM/yyyy HH:mm:ss")))
                If Not String.IsNullOrEmpty(Imagen) Then
                    ' The image path is the FilePath app setting with the file name appended
                    ' directly, so the setting must end with its own path separator. LoadAsync
                    ' loads the image without blocking the form.
                    Dim lpath As String = ConfigurationManager.AppSettings("FilePath")
                    Dim imgPath As String = lpath & Imagen
                    pbPartidaImagen.SizeMode = PictureBoxSizeMode.Zoom
                    pbPartidaImagen.LoadAsync(imgPath)
                End If
            End While

            reqReader.Close()
            End Using
        End Using
        folioAnterior = idLista
        ' Selects the list row whose hidden id_partida equals the clicked partida and scrolls it
        ' into view; the first match ends the search.
        For Each gridRoDatagridRow As DataGridViewRow In dgvListas.Rows
            Dim currentGridRowPartidaID As Integer = Convert.ToInt32(gridRoDatagridRow.Cells("id_partida").Value)
            If currentGridRowPartidaID = id_partida Then
                gridRoDatagridRow.Selected = True
                dgvListas.FirstDisplayedScrollingRowIndex = gridRoDatagridRow.Index
                Exit For
            End If
        Next
        ' Attached files and the warehouse grid are loaded last, once the list grid is filled.
        LoadArchivosPartida(id_partida)
        dvAlmacen_Load()
    End Sub

    ''' <summary>
    ''' Fetches the name and path of every file attached to the given partida into a DataTable and
    ''' binds it to the files grid.
    ''' </summary>
    Private Sub LoadArchivosPartida(idPartidaSeleccionada As Integer)
        ' Configura la conexión y consulta
        Dim query As String = "SELECT [nombre_archivo], [ruta_archivo] FROM Archivos_RequisicionDetalle WHERE id_detalle = @IdPartida"

        Dim dt As New DataTable()

        Using command As New SqlCommand(query, conexion)
            ' Agrega el parámetro
            command.Parameters.AddWithValue("@IdPartida", idPartidaSeleccionada)

            ' Llena el DataTable con los resultados
            Dim adapter As New SqlDataAdapter(command)
            ' Fill opens and closes the connection itself only when it is closed; if conexion is
            ' already open, it is left open.
            adapter.Fill(dt)
        End Using

        ' Asigna el DataTable al DataGridView
        ' The first binding gives the form its BindingContext, and Mono then rebinds every grid of the
        ' form, moving dgvPartidas to its first cell; the clicked cell is put back.
        Dim celdaPartidas As DataGridViewCell = dgvPartidas.CurrentCell
        dgvMainArchivosPartida.DataSource = Nothing ' Limpia el DataGridView antes de cargar nuevos datos
        dgvMainArchivosPartida.DataSource = dt
        dgvPartidas.CurrentCell = celdaPartidas
    End Sub

End Class
