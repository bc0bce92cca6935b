Public Class frmBuscarProveedor

    Private handlerAdded As Boolean = False
    ''' <summary>
    ''' Esta función es llamada para darle formato al dgvBuscarProveedor dinámicamente
    ''' </summary>
    Public Sub formato_dgvBuscarProveedor()
        ' Headers are looked up by column name, so the provider table must contain every one of
        ' these columns.
        If dgv_BuscarProveedor.Columns.Count > 0 Then
            'Renombrando cabeceras de las columnas
            dgv_BuscarProveedor.Columns("ProviderName").HeaderText = "Razón Social"
            dgv_BuscarProveedor.Columns("Address").HeaderText = "Domicilio"
            dgv_BuscarProveedor.Columns("City").HeaderText = "Ciudad"
            dgv_BuscarProveedor.Columns("ContactName").HeaderText = "Contacto"
            dgv_BuscarProveedor.Columns("Phone").HeaderText = "Número"
            dgv_BuscarProveedor.Columns("RespondTime").HeaderText = "Respuesta"
            dgv_BuscarProveedor.Columns("EvaluationQuality").HeaderText = "Calidad"
            dgv_BuscarProveedor.Columns("EvaluationPrice").HeaderText = "Precio"


            'Ocultando columnas no utilizadas
            dgv_BuscarProveedor.Columns(0).Visible = False

            ' ↓↓↓↓↓↓↓↓↓↓↓ DATAGRIDVIEW-BUTTON-COLUMN ↓↓↓↓↓↓↓↓↓↓↓

            ' Crear el DataGridViewButtonColumn
            Dim btnEditar As New DataGridViewButtonColumn
            btnEditar.HeaderText = ""
            btnEditar.Name = "btnEdit"
            btnEditar.Text = "Editar"
            btnEditar.UseColumnTextForButtonValue = True
            Dim btnEliminar As New DataGridViewButtonColumn
            btnEliminar.HeaderText = ""
            btnEliminar.Name = "btnDelete"
            btnEliminar.Text = "Eliminar"
            btnEliminar.UseColumnTextForButtonValue = True

            ' Agregar el botón a la celda

            If Modulo.unidadNegocioUsuario = 4 Then
                ' Unit 4 gets only the history button and every other unit gets only edit and
                ' delete. The button columns are appended after the data columns, so they show at
                ' the right end.
                Dim btnSeeHistoryProvider As New DataGridViewButtonColumn
                btnSeeHistoryProvider.HeaderText = ""
                btnSeeHistoryProvider.Name = "btnHistory"
                btnSeeHistoryProvider.Text = "Ver Movimientos"
                btnSeeHistoryProvider.UseColumnTextForButtonValue = True
                dgv_BuscarProveedor.Columns.Add(btnSeeHistoryProvider)
            End If

            If Modulo.unidadNegocioUsuario <> 4 Then
                dgv_BuscarProveedor.Columns.Add(btnEditar)
                dgv_BuscarProveedor.Columns.Add(btnEliminar)
            End If

            ' handlerAdded outlives Columns.Clear, so reloading and reformatting never subscribes
            ' a second time. A second subscription would run each button action twice, for example
            ' opening two edit windows.
            If Not handlerAdded Then 'para que no se ejecute 2 veces
                AddHandler dgv_BuscarProveedor.CellContentClick, AddressOf dgv_CellContentClick
                handlerAdded = True
            End If

            ' ↑↑↑↑↑↑↑↑↑↑↑ DATAGRIDVIEW-BUTTON-COLUMN ↑↑↑↑↑↑↑↑↑↑↑
        End If
    End Sub


    ' ↓↓↓↓↓↓↓↓↓↓↓ DATAGRIDVIEW-BUTTON-COLUMN ↓↓↓↓↓↓↓↓↓↓↓
    Private Sub dgv_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        ' Verificar que la fila seleccionada sea válida
        If e.RowIndex >= 0 AndAlso e.RowIndex < CType(sender, DataGridView).Rows.Count Then 'asegurarse que el índice esté dentro de los límites de las filas del DataGridView y, si es así, accedes a la fila correspondiente.

            Dim selectedRow As DataGridViewRow = CType(sender, DataGridView).Rows(e.RowIndex)
            Dim idproveedor As String = selectedRow.Cells("Provider_ID").Value.ToString
            ' Ejecutar la acción del botón
            ' Obtener el nombre de la columna de la celda del botón seleccionado
            Dim columnName As String = dgv_BuscarProveedor.Columns(e.ColumnIndex).Name
            ' Verificar si el botón seleccionado es el de editar
            If columnName.Equals("btnEdit") Then
                Dim frmProveedor As New frmProveedores(CInt(idproveedor), Me)
                frmProveedor.Show()
            End If

            ' Verificar si el botón seleccionado es el de eliminar
            If columnName.Equals("btnDelete") Then
                Dim objDbManager As New DbManager()
                objDbManager.DisableProvider(CInt(idproveedor), 0)
                If CBool(objDbManager._result) Then
                    MessageBox.Show("Registro eliminado.")
                    ' Reloading clears the button columns, so the grid has to be formatted again
                    ' right after.
                    LLENAR_PROVEEDORES()
                    formato_dgvBuscarProveedor()
                Else
                    MessageBox.Show(String.Format("Error al borrar. {0}", objDbManager._message))
                End If
            End If

            ' Verificar si el botón seleccionado es el de ver movimiento
            If columnName.Equals("btnHistory") Then
                Dim proveedor As String = selectedRow.Cells("ProviderName").Value.ToString
                Dim frmProveedorHistory As New frmHistorialProveedor(CInt(idproveedor), proveedor)
                frmProveedorHistory.Show()
            End If
        End If
    End Sub
    ' ↑↑↑↑↑↑↑↑↑↑↑ DATAGRIDVIEW-BUTTON-COLUMN ↑↑↑↑↑↑↑↑↑↑↑

    Public Sub ChildClosedCallback()

        ' Realizar lo que quieras después de que el formulario secundario se cierre
        Me.Focus()
    End Sub

    Public Sub LLENAR_PROVEEDORES(Optional ByVal search As String = "")
        ' Clearing the columns first drops the button columns added by formato_dgvBuscarProveedor,
        ' so they don't pile up on each reload. Every call must be followed by
        ' formato_dgvBuscarProveedor to bring back the Spanish headers and the buttons.
        Me.dgv_BuscarProveedor.CurrentCell = Nothing ' leave the clicked cell before its column goes (Mono's grid fails otherwise)
        Me.dgv_BuscarProveedor.Columns.Clear() ' Limpiar las columnas existentes

        Dim objDbManager As New DbManager()
        objDbManager.GetProviders(Nothing, search)
        If CBool(objDbManager._result) Then
            dgv_BuscarProveedor.DataSource = objDbManager._dataTable
        Else
            MessageBox.Show(String.Format("Error al cargar proveedores. {0}", objDbManager._message))
        End If
    End Sub
    Private Sub frmBuscarProveedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress, txtBuscar.KeyPress
        If e.KeyChar = Chr(Keys.Return) Then  ' Check for Enter key
            ' An empty or blank search sends "", the same value the Load event uses.
            Dim search As String = txtBuscar.Text.Trim()
            LLENAR_PROVEEDORES(search)
            formato_dgvBuscarProveedor()
            e.Handled = True  ' Prevent the sound of pressing Enter
        End If
    End Sub

    Private Sub frmBuscarProveedor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LLENAR_PROVEEDORES()
        formato_dgvBuscarProveedor()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Try

            If dgv_BuscarProveedor.RowCount > 0 Then
                ' The RowCount check keeps CurrentRow from being read on an empty grid.
                Modulo.idProveedor = CInt(dgv_BuscarProveedor.Rows(dgv_BuscarProveedor.CurrentRow.Index).Cells(0).Value)
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub dgv_BuscarProveedor_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_BuscarProveedor.CellDoubleClick
        Try
            ' Cells(0) is the first data column, hidden during formatting. When the form is shown
            ' with ShowDialog, setting DialogResult closes it and hands OK back to the caller,
            ' which reads Modulo.idProveedor.
            If e.RowIndex < 0 Then Exit Sub
            If e.ColumnIndex >= 0 AndAlso TypeOf dgv_BuscarProveedor.Columns(e.ColumnIndex) Is DataGridViewButtonColumn Then Exit Sub
            Modulo.idProveedor = CInt(dgv_BuscarProveedor.Rows(dgv_BuscarProveedor.CurrentRow.Index).Cells(0).Value)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This stays empty. The button actions run in dgv_CellContentClick, which
    ''' formato_dgvBuscarProveedor attaches once.
    ''' </summary>
    Private Sub dgv_BuscarProveedor_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_BuscarProveedor.CellContentClick

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim newProvider As New frmProveedores(Me)
        newProvider.Show()
    End Sub
End Class
