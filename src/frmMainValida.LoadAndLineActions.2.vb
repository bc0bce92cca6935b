' Loads the main validation form and runs the actions a user can take on one line of the
' dgvPartidas grid. On load it formats the grids, sets checkbox visibility by business unit and
' user, reads counts and the user's name through the shared connection conexion, and fills the
' status counters for the span from January 1 of the current year to now. The line actions read
' FOLIOOC, id_partida and id_lista from the current or selected row and, where needed, check
' status_partida in requisicion_detalle. They then open a dialog or call RequisicionesManager, and
' reload the grid with the same date filter and search text. DataGridClick fills dgvListas, the
' observation boxes, the product image and the attachments and warehouse grids for the clicked
' line.
Imports System.Configuration
Imports System.Globalization
Imports System.Windows

Partial Public Class frmMainValida
    Inherits System.Windows.Forms.Form

#Region "Requis data grid"
    ''' <summary>
    ''' Every SqlCommand here runs on the shared conexion, which must already be open when the form
    ''' loads. Each reader is disposed before the next command starts.
    ''' </summary>
    Private Sub frmMainValida_Load(sender As Object, e As EventArgs)
        lblProductoCompra.Text = ""
        TabControl1.SelectedIndex = 1
        ' Column layouts for the three grids are set before any data is added to them.
        Formato_dgvPartidas(False, False, False, False)
        Formato_dgvListas()
        Formato_dgvAlmacen()

        'Validar visibilidad de la unidad de neogiocio
        If unidadNegocioUsuario = 5 Then
            chkTRM.Visible = False
            chkMichoacan.Visible = False
            chkJalisco.Visible = False
            chkVillita.Visible = False
        End If

        ' This check runs after the business-unit check, so user 204 sees chkJalisco even when
        ' unit 5 has just hidden it.
        If usuarioID = 204 Then
            chkJalisco.Visible = True
        End If

        ' Button8 stays disabled unless some active product (IsDisabled = 0) still has prod_nuevo
        ' = 0. For example, a count of 3 enables it with the caption "Productos por verificar
        ' (3)".
        Button8.Enabled = False
        Dim query = "SELECT COUNT(prod_nuevo) FROM productos WHERE prod_nuevo = 0 AND IsDisabled = 0"

        Using cmd As New SqlClient.SqlCommand(query, conexion)
            ' ExecuteScalar returns the COUNT as Object, and late binding turns it into Integer on
            ' assignment.
            Dim count As Integer = cmd.ExecuteScalar()
            If count > 0 Then
                Button8.Enabled = True
                Button8.Text = "Productos por verificar (" & count.ToString() & ")"
            End If
        End Using

        'Cargar nombre de usuario
        ' Crear el comando SQL con un parámetro para evitar la inyección de SQL
        Dim query1 As String = "SELECT nombre_completo FROM USUARIOS WHERE ID_USUARIO = @usuarioID"
        Using cmd As New SqlClient.SqlCommand(query1, conexion)
            cmd.Parameters.AddWithValue("@usuarioID", usuarioID) ' Asegurarse de pasar el valor correcto

            ' Ejecutar el comando y obtener el resultado
            Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                ' If no user matches usuarioID, Label1 keeps the text it already had.
                If reader.Read() Then
                    ' Asignar el nombre completo del usuario al Label
                    Label1.Text = reader("nombre_completo").ToString()
                End If
            End Using
        End Using

        'Validar si es un autorizante
        Dim queryAutorizantes As String = "SELECT id_usuario FROM USUARIOS WHERE id_autorizante1 = @usuarioID"
        ' A user named as first authorizer of at least one other user gets Button6 shown and
        ' showAllRequis set to True. Neither query ever sets these back to False.
        Dim dataTable As DataTable
        Using cmd As New SqlClient.SqlCommand(queryAutorizantes, conexion)
            cmd.Parameters.AddWithValue("@usuarioID", usuarioID) ' Asegurarse de pasar el valor correcto

            ' Ejecutar el comando y obtener el resultado
            Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                dataTable = New DataTable()
                ' DataTable.Load reads the reader to the end. Only the table's row count is used
                ' afterwards.
                dataTable.Load(reader)

                ' Verificar si hay resultados
                If dataTable.Rows.Count > 0 Then
                    Button6.Visible = True
                    showAllRequis = True
                End If
            End Using
        End Using

        ' The same test for second-authorizer rows, so either authorizer role alone is enough to
        ' enable the broader view.
        Dim queryAutorizantes2 As String = "SELECT id_usuario FROM USUARIOS WHERE id_autorizante2 = @usuarioID"
        Dim dataTable2 As DataTable
        Using cmd As New SqlClient.SqlCommand(queryAutorizantes2, conexion)
            cmd.Parameters.AddWithValue("@usuarioID", usuarioID) ' Asegurarse de pasar el valor correcto

            ' Ejecutar el comando y obtener el resultado
            Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                dataTable2 = New DataTable()
                dataTable2.Load(reader)

                ' Verificar si hay resultados
                If dataTable2.Rows.Count > 0 Then
                    Button6.Visible = True
                    showAllRequis = True
                End If
            End Using
        End Using

        'cargar las Fechas

        chkEmision.Checked = True
        btnFilter.Enabled = True
        ' The default range runs from January 1 of the current year up to the current time.
        Dim fechaInicio As Date = New Date(Date.Now.Year, 1, 1)
        DTFecha1.Value = fechaInicio
        DTFecha2.Value = Date.Now

        Dim fecha1 As Date
        Dim fecha2 As Date

        fecha1 = DTFecha1.Value
        fecha2 = DTFecha2.Value
        ' filtro is a bit mask: 1 for issue date (chkEmision) and 2 for delivery date
        ' (chkFechaEntrega). Both checked gives 3 and neither gives 0. chkEmision was just
        ' checked, so here filtro is at least 1. The same mask is rebuilt in the line actions
        ' below.
        Dim filtro As Integer

        If chkEmision.Checked = True Then
            filtro += 1
        End If

        If chkFechaEntrega.Checked = True Then
            filtro += 2
        End If

        Dim requisiciones As New RequisicionesManager
        ' GetTotalRequisInStatus fills the manager's _dataTable, which the next lines read.
        requisiciones.GetTotalRequisInStatus(fecha1, fecha2, filtro)

        Dim dataTable3 As DataTable
        dataTable3 = requisiciones._dataTable

        ' Each column named after one of the five statuses sets its counter label, and other
        ' columns are ignored. If the table has several rows, the last row's values are the ones
        ' left on the labels.
        For Each row As DataRow In dataTable3.Rows
            For Each column As DataColumn In dataTable3.Columns

                Dim value = row(column)

                If column.ColumnName.Equals("Pendientes") Then
                    lblNumPendientes.Text = value.ToString
                ElseIf column.ColumnName.Equals("Cotizacion") Then
                    lblNumCotizacion.Text = value.ToString
                ElseIf column.ColumnName.Equals("Transito") Then
                    lblNumTransito.Text = value.ToString
                ElseIf column.ColumnName.Equals("Almacen") Then
                    lblNumAlmacen.Text = value.ToString
                ElseIf column.ColumnName.Equals("Entregadas") Then
                    lblNumDelivers.Text = value.ToString
                End If
            Next
        Next
        ' chkMichoacan starts checked only for business unit 1. ContarEstatus runs last, after
        ' every checkbox and counter is set.
        chkMichoacan.Checked = unidadNegocioUsuario = 1
        ContarEstatus()
    End Sub

    ''' <summary>
    ''' Opens the review dialog for the selected line only when its Estatus is PENDIENTE or EN
    ''' COTIZACION. isShoppingEditingRequi is set to True before the dialog opens and is cleared
    ''' only when the dialog returns OK.
    ''' </summary>
    Private Sub EditRequi(sender As Object, e As EventArgs)
        If dgvPartidas.SelectedRows.Count > 0 Then
            ' Obtener la fila seleccionada
            Dim selectedRow As DataGridViewRow = dgvPartidas.SelectedRows(0)
            ' idRequi takes the FOLIOOC value before the status test, so it changes even when no
            ' dialog opens.
            idRequi = selectedRow.Cells("FOLIOOC").Value ' Indice de la columna ID
            Dim estatus As Object = selectedRow.Cells("Estatus").Value


            ' Estatus must not be Nothing here, because Equals is called on the cell value
            ' directly.
            If estatus.Equals("PENDIENTE") Or estatus.Equals("EN COTIZACION") Then
                isShoppingEditingRequi = True
                Dim requiJaRev As DialogResult = frmRequiRevisionS.ShowDialog()
                If requiJaRev = DialogResult.OK Then
                    isShoppingEditingRequi = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens goods reception for a line only when its status_partida is 5 or higher. The status is
    ''' looked up by the CurrentRow's id_partida, while the guard checks SelectedRows.
    ''' </summary>
    Private Sub Reception(sender As Object, e As EventArgs)

        If dgvPartidas.SelectedRows.Count > 0 Then
            ' Obtener la fila seleccionada
            Dim selectedRow As DataGridViewRow = dgvPartidas.SelectedRows(0)
            Dim filtro As Integer

            If chkEmision.Checked = True Then
                filtro += 1
            End If

            If chkFechaEntrega.Checked = True Then
                filtro += 2
            End If

            Dim fecha1 As Date
            Dim fecha2 As Date

            fecha1 = DTFecha1.Value
            fecha2 = DTFecha2.Value

            Dim currentId As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value

            Dim numeroStatus As Integer

            Dim query As String = "SELECT status_partida FROM requisicion_detalle WHERE id_Detalle = @id_detalle"

            Using cmd As New SqlClient.SqlCommand(query, conexion)
                ' Agregar parámetro para evitar inyección SQL
                cmd.Parameters.AddWithValue("@id_detalle", currentId)

                ' Ejecutar consulta y obtener resultado
                Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        If Not reader("status_partida") Is DBNull.Value Then
                            ' The database value is turned into a string and then implicitly
                            ' converted back to Integer on assignment.
                            numeroStatus = reader("status_partida").ToString()
                        End If
                    End If
                End Using
            End Using

            ' Status 5 and up counts as in transit or later. A missing row or a NULL status leaves
            ' numeroStatus at 0, so that line is rejected too. For example, status 4 shows the
            ' message and returns.
            If numeroStatus < 5 Then
                MessageBox.Show("Esta partida aún no se encuentra en transito.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                Return
            End If

            ' Folio and purchase-list id are converted to Integer and stored in the form's fields
            ' before frmRecepcionPedido opens.
            Dim idReq As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
            Dim idList As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("id_lista").Value)

            IId_ListaCompraRecepcion = idList
            idRequi = idReq

            If frmRecepcionPedido.ShowDialog = Windows.Forms.DialogResult.OK Or 3 Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the history window for the current line's id_partida. An empty or whitespace id opens
    ''' nothing and shows no message.
    ''' </summary>
    Private Sub HistoryProduct(sender As Object, e As EventArgs)
        ' Validar si hay filas en el DataGridView
        If dgvPartidas.RowCount > 0 Then
            Dim selectedRow As DataGridViewRow = dgvPartidas.CurrentRow

            ' Validar si hay una fila seleccionada
            If selectedRow IsNot Nothing Then
                ' Convertir el valor de la celda a cadena y validar
                Dim cellValue As String = Convert.ToString(selectedRow.Cells("id_partida").Value)

                ' Validar si el valor es nulo o vacío
                If Not String.IsNullOrWhiteSpace(cellValue) Then
                    ' Crear la instancia del modal
                    Dim modalHistorial As New modalHistorialProducto

                    ' Asignar la variable pública modal
                    modalHistorial.partidaSeleccionada = CInt(cellValue)
                    ' Show is used rather than ShowDialog, so the main form stays usable and each
                    ' call opens another history window.
                    modalHistorial.Show()
                End If
            Else
                ' Mensaje de error si no hay una fila seleccionada
                MessageBox.Show("No se ha seleccionado ninguna fila.", "Advertencia", MessageBoxButton.OK, MessageBoxImage.Warning)
            End If
        Else
            ' Mensaje de error si el DataGridView está vacío
            MessageBox.Show("No hay productos disponibles en la lista.", "Información", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    ''' <summary>
    ''' Opens frmChangePartidaProduct for the current line. When it returns OK, dgvPartidas reloads
    ''' with the current dates, filter mask and search text. Any exception, from the dialog or from
    ''' the reload, appears only as a plain message box.
    ''' </summary>
    Private Sub ModifyArticle(sender As Object, e As EventArgs)
        Try
            If dgvPartidas.SelectedRows.Count > 0 Then
                Dim selectedRow As DataGridViewRow = dgvPartidas.SelectedRows(0)
                Dim filtro As Integer

                If chkEmision.Checked = True Then
                    filtro += 1
                End If

                If chkFechaEntrega.Checked = True Then
                    filtro += 2
                End If

                Dim fecha1 As Date
                Dim fecha2 As Date

                fecha1 = DTFecha1.Value
                fecha2 = DTFecha2.Value

                Dim currentId As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value

                Dim numeroStatus As Integer

                Dim query As String = "SELECT status_partida FROM requisicion_detalle WHERE id_Detalle = @id_detalle"

                Dim idPartida As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value

                ' Using disposes the replacement dialog once it closes, so each call builds a
                ' fresh instance for the given id.
                Using formReemplazo As New frmChangePartidaProduct(idPartida)
                    If formReemplazo.ShowDialog() = DialogResult.OK Then
                        ' Recargar la grid
                        dvPartidas_Load(fecha1, fecha2, filtro, txtBuscar.Text)
                    End If
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Sends the current line back to quotation after a Yes/No prompt. This is allowed only when
    ''' status_partida is above 4. A value of 4 or less, or a missing or NULL status that leaves 0,
    ''' is rejected.
    ''' </summary>
    Private Sub Requotation(sender As Object, e As EventArgs)

        If dgvPartidas.SelectedRows.Count > 0 Then
            ' Obtener la fila seleccionada
            Dim selectedRow As DataGridViewRow = dgvPartidas.SelectedRows(0)
            Dim filtro As Integer

            If chkEmision.Checked = True Then
                filtro += 1
            End If

            If chkFechaEntrega.Checked = True Then
                filtro += 2
            End If

            Dim fecha1 As Date
            Dim fecha2 As Date

            fecha1 = DTFecha1.Value
            fecha2 = DTFecha2.Value

            Dim currentId As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value

            Dim numeroStatus As Integer

            Dim query As String = "SELECT status_partida FROM requisicion_detalle WHERE id_Detalle = @id_detalle"

            Using cmd As New SqlClient.SqlCommand(query, conexion)
                ' Agregar parámetro para evitar inyección SQL
                cmd.Parameters.AddWithValue("@id_detalle", currentId)

                ' Ejecutar consulta y obtener resultado
                Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        If Not reader("status_partida") Is DBNull.Value Then
                            numeroStatus = reader("status_partida").ToString()
                        End If
                    End If
                End Using
            End Using

            If numeroStatus <= 4 Then
                MessageBox.Show("Esta partida no se puede recotizar. La requisicion tiene que estar en un estatus posterior.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                Return
            End If

            Dim asigProov As DialogResult = MessageBox.Show("¿Estas seguro de cambiar el estatus de la partida?", "Recotizar", MessageBoxButton.YesNo, MessageBoxImage.Warning)
            If asigProov = DialogResult.Yes Then
                Dim idPartida As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value
                Dim requiManager As New RequisicionesManager
                requiManager.Requotation(idPartida)
                ' The grid reloads only when the manager reports success through _result.
                If requiManager._result Then

                    ' With no date checkbox checked (filtro 0), the reload passes Nothing dates,
                    ' filter 0 and an empty search instead of the current dates and txtBuscar
                    ' text.
                    If filtro > 0 Then
                        dvPartidas_Load(fecha1, fecha2, filtro, txtBuscar.Text)
                    Else
                        dvPartidas_Load(Nothing, Nothing, 0, "")
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the current line after confirmation, with no status check. CurrentRow?. leaves
    ''' currentId as Nothing when there is no current row. After a successful delete, the same
    ''' filtro rule as Requotation decides how the grid reloads.
    ''' </summary>
    Private Sub DeletePartida(sender As Object, e As EventArgs)

        Dim filtro As Integer
        If chkEmision.Checked = True Then
            filtro += 1
        End If

        If chkFechaEntrega.Checked = True Then
            filtro += 2
        End If

        Dim fecha1 As Date
        Dim fecha2 As Date

        fecha1 = DTFecha1.Value
        fecha2 = DTFecha2.Value

        Dim numeroStatus As Integer

        Dim currentId As Object = dgvPartidas.CurrentRow?.Cells("id_partida").Value

        Dim query As String = "SELECT status_partida FROM requisicion_detalle WHERE id_Detalle = @id_detalle"

        If dgvPartidas.SelectedRows.Count > 0 Then
            Dim asigProov As DialogResult = MessageBox.Show("¿Estas seguro de eliminar? La requisición no podrá ser recuperada.", "Eliminar", MessageBoxButton.YesNo, MessageBoxImage.Warning)
            If asigProov = DialogResult.Yes Then
                Dim idPartida As Object = dgvPartidas.CurrentRow.Cells("id_partida").Value
                Dim requiManager As New RequisicionesManager
                requiManager.DeletePartida(idPartida)
                If requiManager._result Then

                    If filtro > 0 Then
                        dvPartidas_Load(fecha1, fecha2, filtro, txtBuscar.Text)
                    Else
                        dvPartidas_Load(Nothing, Nothing, 0, "")
                    End If

                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' Returns to the login form. This form is only hidden, so it and its state stay in memory.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        frmLogin.Show()
        Me.Hide()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs)
        frmBuscarProveedor.Show()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs)
        ' Opens the verification form for the products counted on load, without blocking this
        ' form.
        frmVerficarProductos.Show()
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs)
        Dim gen As DialogResult = frmDibujarFirma.ShowDialog()
        If gen = DialogResult.OK Then
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
        'variable para ver que nuevo estatus se cargara en el grid
        opcSeleccionada = 4
        frmRequisicionesV.Show()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)
        ' Same as Button2 but with option 6 for frmRequisicionesV.
        opcSeleccionada = 6
        frmRequisicionesV.Show()
    End Sub

    'AL dar click dentro de un cuadro del grid
    Private Sub DataGridClick()

        ' Fills the detail panel for the clicked line: the requester observation, dgvListas rows
        ' built from requisicion_detalle with product and currency lookups, the product image, the
        ' attachments grid and the warehouse grid. It reads CurrentRow directly, so a current row
        ' must exist.
        Dim estatus As String = dgvPartidas.CurrentRow.Cells("Estatus").Value

        If dgvPartidas.RowCount > 0 Then
            idRequi = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value
        End If

        Dim idDetalle As Integer = dgvPartidas.CurrentRow.Cells("id_partida").Value

        Dim productName As String = ""
        Dim productImagePath As String = ""

        Dim numOC As String = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value.ToString()
        Dim numOCAnterior As String = dgvPartidas.CurrentRow.Cells("id_lista").Value.ToString()

        ' Both side grids are formatted before this line's rows are added to dgvListas.
        Formato_dgvListas()
        Formato_dgvAlmacen()

        Dim Optionquery As String

        'obtener la observacion del solicitante
        Using cmd As New SqlClient.SqlCommand("SELECT R.observacion_solicita, RD.motivo FROM requisicion_detalle RD LEFT JOIN Requisicion R ON R.id_requi = RD.id_requi WHERE id_detalle = @IdDetalle", conexion)
            cmd.Parameters.AddWithValue("@IdDetalle", idDetalle)

            Try
                Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        Dim observacionSolicita As String = "" ' Observacion
                        ' For example, observation "Urgente" with motivo "Stock" gives "Urgente,
                        ' Motivo: Stock.". A NULL column formats as empty text.
                        observacionSolicita = String.Format("{0}, Motivo: {1}.", reader("observacion_solicita"), reader("motivo"))

                        txtObservacionSolicitante.Text = observacionSolicita
                    Else
                        txtObservacionSolicitante.Text = "No se encontró la requisición."
                    End If
                End Using
            Catch ex As Exception
                ' Lookup errors are written into the text box instead of being raised, so the rest
                ' of the click handling still runs.
                txtObservacionSolicitante.Text = "Error al buscar la requisición: " & ex.Message
            End Try
        End Using

        'Generar Optionquery en base a los checkboxes
        Dim conditions As New List(Of String)

        ' Checked status boxes map to status_partida values 3 to 7 and are joined with OR. For
        ' example, Pendientes plus Transito give "status_partida=3 OR status_partida=5 ORDER BY
        ' id_requi".
        If CheckBoxPendientes.Checked Then
            conditions.Add("status_partida=3")
        End If

        If CheckBoxEnCotizacion.Checked Then
            conditions.Add("status_partida=4")
        End If

        If CheckBoxTransito.Checked Then
            conditions.Add("status_partida=5")
        End If

        If CheckBoxEnAlmacen.Checked Then
            conditions.Add("status_partida=6")
        End If

        If chkEntregadas.Checked Then
            conditions.Add("status_partida=7")
        End If

        If conditions.Count > 0 Then
            Optionquery &= String.Join(" OR ", conditions)
            Optionquery &= " ORDER BY id_requi"
        End If

        ' The loop below adds one dgvListas row for each requisicion_detalle record that matches
        ' the clicked id_detalle.
        Dim query As String = String.Format("SELECT id_detalle, id_requi, producto, id_proveedor, cantidad, motivo, id_ListaCompra, precio_unitario, importe, importemx, FechaEntrega, Descripcion
                                                    FROM requisicion_detalle
                                                    WHERE id_detalle = {0}", idDetalle)

        Using cmd As New SqlClient.SqlCommand(query, conexion)
            Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()

            While reader.Read()
                Dim quoteQty As Double = 0
                Dim quoteUnitCost As Double = 0
                Dim quoteImporteUSD As Double = 0
                Dim quoteImporteMXN As Double = 0

                Dim simboloMoneda As String = ""
                Dim fechaEntrega As String = "NA"

                Dim idListaCompra As Integer = 0 ' VALOR NULO POR DEFECTO
                Dim idPartida As Integer
                Dim descripcion As String = ""

                ' A NULL FechaEntrega stays "NA". Otherwise the date is stored as text here and
                ' parsed back with CDate when the grid row is built, so both steps use the current
                ' culture.
                If reader("FechaEntrega") IsNot DBNull.Value Then
                    fechaEntrega = reader("FechaEntrega")
                Else
                    fechaEntrega = "NA"
                End If

                quoteImporteMXN = 0


                ' OBTENER ID_LISTA_COMPRA Y ID PARTIDA
                idListaCompra = reader("id_ListaCompra")
                ' id_ListaCompra, id_detalle, cantidad, precio_unitario and importe are read
                ' without a NULL check, unlike importemx and FechaEntrega, so they must hold
                ' values.
                idPartida = reader("id_detalle")

                quoteQty = reader("cantidad")
                quoteUnitCost = reader("precio_unitario")
                quoteImporteUSD = reader("importe")

                If reader("importemx") IsNot DBNull.Value Then
                    quoteImporteMXN = reader("importemx")
                End If

                descripcion = reader("Descripcion").ToString()

                ' Obtener el nombre y la imagen del producto
                Dim cmdProduct As New SqlClient.SqlCommand("Select prod_nombre, prod_foto FROM Productos WHERE id_producto = @IdProducto", conexion)
                ' Product name and photo come from a second command run while the detail reader is
                ' still open. If no product matches, productName and productImagePath keep their
                ' earlier values.
                cmdProduct.Parameters.AddWithValue("@IdProducto", reader("producto"))
                Using readerProduct As SqlClient.SqlDataReader = cmdProduct.ExecuteReader()
                If readerProduct.Read() Then

                    productName = readerProduct("prod_nombre")
                    productImagePath = readerProduct("prod_foto").ToString()

                End If
                End Using
                'tomar el id de la moneda con respecto al id de la lista de compra
                'buscar la simbologia

                simboloMoneda = "ND"
                ' The currency symbol stays "ND" unless the main file (opc_principal) of this
                ' purchase list names a currency whose simbologia is not NULL. CStr(True) passes
                ' the text "True" as the parameter.
                Dim opc_principal As Boolean = True

                Dim cmdIdMoneda As New SqlClient.SqlCommand("Select id_moneda FROM archivos WHERE opc_principal = @OpcPrincipal and id_listaCompra= @IdListaCompra ", conexion)
                cmdIdMoneda.Parameters.AddWithValue("@OpcPrincipal", CStr(opc_principal))
                cmdIdMoneda.Parameters.AddWithValue("@IdListaCompra", reader("id_ListaCompra"))
                Using readerIdMoneda As SqlClient.SqlDataReader = cmdIdMoneda.ExecuteReader()
                If readerIdMoneda.Read() Then

                    Dim cmdSimb As New SqlClient.SqlCommand("SELECT simbologia FROM moneda WHERE id_moneda= @IdMoneda ", conexion)
                    cmdSimb.Parameters.AddWithValue("@IdMoneda", readerIdMoneda("id_moneda"))
                    Using readerSimb As SqlClient.SqlDataReader = cmdSimb.ExecuteReader()
                    If (readerSimb.Read()) Then
                        If Not readerSimb("simbologia") Is DBNull.Value Then
                            simboloMoneda = readerSimb("simbologia")
                        End If
                    End If
                    End Using
                End If
                End Using

                ' The first column shows requisition/detail because {1} is id_requi. For example,
                ' requisition 120 and detail 45 give "120/45".
                Dim idAComprar As String = String.Format("{1}/{0}", reader("id_detalle"), reader("id_requi"))

                'COLOCAR LA OBSERVACION DEL COMPRADOR EN EL TEXTO
                txtObservacionesCompras.Text = descripcion

                ' The array order must match the columns set up by Formato_dgvListas. Money values
                ' use the current culture's currency format; for example, 1234.5 shows as
                ' $1,234.50 under es-MX.
                dgvListas.Rows.Add({idAComprar, numOC, idPartida, productName, idListaCompra, quoteQty,
                               quoteUnitCost.ToString("C", CultureInfo.CurrentCulture), quoteImporteUSD.ToString("C", CultureInfo.CurrentCulture), simboloMoneda,
                               quoteImporteMXN.ToString("C", CultureInfo.CurrentCulture), If(fechaEntrega = "NA", "NA", CDate(fechaEntrega).ToString("dd/MM/yyyy HH:mm:ss"))})


                ' Cargar la imagen si existe
                If Not String.IsNullOrEmpty(productImagePath) Then
                    ' The image path is the FilePath app setting joined directly to prod_foto with
                    ' no separator added, so one of the two must supply it. LoadAsync fetches the
                    ' image without blocking the UI.
                    Dim filePath As String = ConfigurationManager.AppSettings("FilePath")
                    Dim fullImagePath As String = filePath & productImagePath
                    pbPartidaImagen.SizeMode = PictureBoxSizeMode.Zoom
                    pbPartidaImagen.LoadAsync(fullImagePath)
                End If
            End While

            End Using
        End Using

        ' Actualiza folioAnterior
        folioAnterior = numOCAnterior

        ' Seleccionar la fila correspondiente en dgvListas
        For Each row As DataGridViewRow In dgvListas.Rows
            ' The dgvListas row whose id_partida equals the clicked detail is selected and
            ' scrolled into view. Only the first match is selected.
            If Convert.ToInt32(row.Cells("id_partida").Value) = idDetalle Then
                row.Selected = True
                ' Opcionalmente, desplaza el grid para mostrar la fila seleccionada
                dgvListas.FirstDisplayedScrollingRowIndex = row.Index
                Exit For
            End If
        Next

        ' Attachments and warehouse data load last, after folioAnterior has been updated.
        LoadArchivosPartida(idDetalle)
        dvAlmacen_Load()

    End Sub

    ''' <summary>
    ''' Shows the name and path of each file attached to one line in dgvMainArchivosPartida. A line
    ''' with no files gives an empty table and an empty grid.
    ''' </summary>
    Private Sub LoadArchivosPartida(ByVal idPartidaSeleccionada As Integer)

        Dim query As String = "SELECT [nombre_archivo], [ruta_archivo] FROM Archivos_RequisicionDetalle WHERE id_detalle = @IdPartida"
        Dim dt As New DataTable()

        Using cmd As New SqlClient.SqlCommand(query, conexion)
            ' Usar parámetros evita inyección de SQL
            cmd.Parameters.AddWithValue("@IdPartida", idPartidaSeleccionada)

            ' Usar DataAdapter para llenar el DataTable directamente con los datos de la consulta
            Dim adapter As New SqlClient.SqlDataAdapter(cmd)
            ' Fill opens and closes the connection only if it was closed beforehand, so the shared
            ' conexion is left open.
            adapter.Fill(dt)
        End Using

        ' Limpiar el DataGridView antes de asignar un nuevo DataSource para asegurar que no quede data antigua
        dgvMainArchivosPartida.DataSource = Nothing

        ' Asignar el DataTable como DataSource del DataGridView
        dgvMainArchivosPartida.DataSource = dt


    End Sub

#End Region


End Class
