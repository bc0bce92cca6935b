Imports System.Data.SqlClient

Public Class frmAsociarOrden
    Dim idFactura As Integer
    Dim folioFactura As Integer
    Dim idOrdenServicio As Integer = 0
    Dim idUnidadNegocio As Integer = 0
    Dim idSegmentoNegocio As Integer = 0
    Public Sub New(id As Integer, folio As String)

        ' This call is required by the designer.
        InitializeComponent()
        idFactura = id
        ' folio is converted to Integer on assignment, so it must be numeric text; the label later
        ' shows it without any leading zeros.
        folioFactura = folio
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub llenar_ordenes(Optional search As String = "")
        Dim ordenes As New DbManager()
        ordenes.GetOrdenesServicio(search)
        ' On failure the grid keeps whatever data it had before.
        If ordenes._result Then
            dgvOrdenesServicio.DataSource = ordenes._dataTable

        End If
        dgvOrdenesServicio.ClearSelection()
    End Sub

    Private Sub frmAsociarOrden_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CargarConceptos(idFactura)
        llenar_ordenes()
        formato_dgvOrdenesServicio()
        lbFactura.Text = "#" + CStr(folioFactura)
        dgvOrdenesServicio.ClearSelection()


    End Sub

    Private Sub txtBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscar.KeyPress
        If e.KeyChar = Chr(13) Then

            Dim search As String = txtBuscar.Text.Trim()
            llenar_ordenes(search)
            ' Marking the key as handled stops Enter from reaching the text box as a character.
            e.Handled = True
        End If
    End Sub
    Public Sub CargarConceptos(ByVal xmlId As Integer)
        Try
            ' Consulta para obtener los conceptos asociados al Xml_Id seleccionado
            Using cmd As New SqlCommand("SELECT  ConceptoXml_Id, Cantidad,  NombreProductoSat AS Nombre,ValorUnitario, TotalMXN, TotalUSD
            FROM [BD_RenveMex].[dbo].[FIN_ConceptosXml] 
            WHERE Xml_Id = @XmlId", conexion)
                cmd.Parameters.AddWithValue("@XmlId", xmlId)

                Dim da As New SqlDataAdapter(cmd)
                Dim dt As New DataTable
                da.Fill(dt)

                ' Asignar los datos al DataGridView
                If dt.Rows.Count > 0 Then
                    dgvConceptos.DataSource = dt
                    dgvConceptos.Columns("ConceptoXml_Id").Visible = False ' Ocultar columna ConceptoXml_Id
                    dgvConceptos.Columns("Nombre").FillWeight = 40
                    dgvConceptos.Columns("Cantidad").FillWeight = 15
                    dgvConceptos.Columns("ValorUnitario").FillWeight = 15
                    dgvConceptos.Columns("TotalMXN").FillWeight = 15
                    dgvConceptos.Columns("TotalUSD").FillWeight = 15
                End If
            End Using

            ' Consulta para obtener los productos disponibles (ID y Nombre)
            Dim query As String = "SELECT id_producto AS ID, (prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '') + prod_descripcion) AS Nombre FROM Productos WHERE isDisabled = 0 AND idTipoGiroNegocio = 3 AND tipoArticulo <> 'Insumos' ORDER BY Nombre ASC"
            Dim adapter As New SqlDataAdapter(query, conexion)
            Dim dataTable As New DataTable()
            adapter.Fill(dataTable)

            ' Crear la columna ComboBox para Productos
            Dim comboCol As New DataGridViewComboBoxColumn()
            comboCol.HeaderText = "Producto Real"
            comboCol.Name = "productoReal"

            comboCol.DataSource = dataTable
            comboCol.ValueMember = "ID"        ' El ID que se insertará en Productos_fk
            comboCol.DisplayMember = "Nombre"  ' El nombre que se mostrará en el ComboBox

            ' Agregar la columna de ComboBox al DataGridView
            comboCol.ReadOnly = False
            dgvConceptos.ReadOnly = False ' Asegúrate de que el DataGridView sea editable
            dgvConceptos.Columns.Add(comboCol)


            For Each row As DataGridViewRow In dgvConceptos.Rows
                ' Every invoice line starts mapped to the first product in the list. An empty
                ' product list throws here, and the catch below shows the message.
                row.Cells("productoReal").Value = dataTable.Rows(0)("ID")
            Next
        Catch ex As Exception
            MessageBox.Show("Error al insertar datos: " & ex.Message)
        End Try
    End Sub

    Private Sub dgvConceptos_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvConceptos.EditingControlShowing
        If dgvConceptos.CurrentCell.ColumnIndex = dgvConceptos.Columns("productoReal").Index Then
            If TypeOf e.Control Is ComboBox Then
                Dim combo As ComboBox = CType(e.Control, ComboBox)
                ' The editing control is a drop-down list by default; switching to DropDown lets
                ' the user type and autocomplete against the loaded product names.
                combo.DropDownStyle = ComboBoxStyle.DropDown ' Permitir búsqueda
                combo.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                combo.AutoCompleteSource = AutoCompleteSource.ListItems
            End If
        End If
    End Sub

    Sub formato_dgvOrdenesServicio()
        dgvOrdenesServicio.Columns("Taller").HeaderText = "Taller"
        dgvOrdenesServicio.Columns("Eco").HeaderText = "Económico"
        dgvOrdenesServicio.Columns("Servicio").HeaderText = "Servicio"
        dgvOrdenesServicio.Columns("ReporteFallas").HeaderText = "Reporte de fallas"
        dgvOrdenesServicio.Columns("TimeSpan").HeaderText = "Fecha"
        dgvOrdenesServicio.Columns("idOrdenServicio").HeaderText = "Folio Orden Servicio"

        ' Hides columns by position: column 0 and anything after index 17 stay visible. This
        ' depends on the column order returned by GetOrdenesServicio, not on the names set above.
        For i = 1 To 17
            dgvOrdenesServicio.Columns(i).Visible = False
        Next
    End Sub

    Private Sub btnAsociarOrden_Click(sender As Object, e As EventArgs) Handles btnAsociarOrden.Click
        ' idOrdenServicio becomes nonzero only after a row of the orders grid is clicked, so the
        ' button does nothing until an order is picked.
        If idOrdenServicio > 0 Then
            AsociarFactura()
        End If
    End Sub

    Private Sub AsociarFactura()
        Dim resultCode As Integer = 0
        Try
            ' Crear la DataTable que representará el TVP (Tabla de Valores)
            Dim detallesRequi As New DataTable()
            detallesRequi.Columns.Add("producto", GetType(System.Int32))
            detallesRequi.Columns.Add("cantidad", GetType(System.Int32))
            detallesRequi.Columns.Add("precio_unitario", GetType(System.Decimal))
            detallesRequi.Columns.Add("TotalMXN", GetType(System.Decimal))
            detallesRequi.Columns.Add("TotalUSD", GetType(System.Decimal))

            For Each row As DataGridViewRow In dgvConceptos.Rows
                If row.IsNewRow Then Continue For
                ' Values are added by position, so this column order must match the column order
                ' of the table type dbo.HelperRequiDetalle; reordering either side silently shifts
                ' values between fields.
                detallesRequi.Rows.Add(
                row.Cells("productoReal").Value,  ' ID del producto seleccionado en el ComboBox
                row.Cells("Cantidad").Value,      ' Cantidad
                row.Cells("ValorUnitario").Value,
                row.Cells("TotalMXN").Value,
                row.Cells("TotalUSD").Value
            )
            Next

            ' Crear y configurar el comando de SQL
            Using cmd As New SqlCommand("SHOP_AsociarFacturaOrdenServicio", conexion)
                cmd.CommandType = CommandType.StoredProcedure

                ' SelectedItem is a row of the table bound in llenar_segmentoNegocio, read by the
                ' same id_departamento column. The combo stays empty until an order is clicked, or
                ' when its business unit has no departments; then this throws and the catch shows
                ' the error.
                idSegmentoNegocio = CInt(cbSegmentoNegocio.SelectedItem("id_departamento"))

                ' Agregar parámetros al SP
                cmd.Parameters.AddWithValue("@idOrdenServicio", idOrdenServicio)
                cmd.Parameters.AddWithValue("@idUsuario", usuarioID)
                cmd.Parameters.AddWithValue("@xml_id", idFactura)
                cmd.Parameters.AddWithValue("@idUnidadNegocio", idUnidadNegocio)
                cmd.Parameters.AddWithValue("@idSegmento", idSegmentoNegocio)

                ' Agregar el TVP
                Dim tvpParam As New SqlParameter()
                tvpParam.ParameterName = "@detallesRequi"
                tvpParam.SqlDbType = SqlDbType.Structured
                tvpParam.TypeName = "dbo.HelperRequiDetalle"
                tvpParam.Value = detallesRequi
                cmd.Parameters.Add(tvpParam)

                ' Ejecutar el SP y manejar los resultados
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        ' The procedure must return a first row with Result and SqlMessage
                        ' columns. If it returns no row, resultCode stays 0 and the form stays
                        ' open.
                        resultCode = Convert.ToInt32(reader("Result"))
                        Dim SqlMessage As String = reader("SqlMessage").ToString()
                        MessageBox.Show($"Resultado: {resultCode}, Mensaje: {SqlMessage}")
                    End If
                End Using
            End Using

            If resultCode = 1 Then
                ' The form closes only when the procedure reports 1; any other code leaves it open
                ' so the user can change the data and retry.
                MyBase.Close() ' not Dispose: Mono's modal loop never ends for a form disposed inside it

            End If

        Catch ex As Exception
            MessageBox.Show("Error al ejecutar SP: " & ex.Message)
        End Try
    End Sub

    Private Sub dgvOrdenesServicio_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvOrdenesServicio.CellClick
        If dgvOrdenesServicio.CurrentRow IsNot Nothing Then

            Dim fila As DataGridViewRow


            ' Asignar valores de la fila a las variables
            fila = dgvOrdenesServicio.CurrentRow


            idOrdenServicio = Convert.ToInt32(fila.Cells("IdOrdenServicio").Value)
            idUnidadNegocio = Convert.ToInt32(fila.Cells("Id_UnidadNegocio").Value)

            ' Each click reloads the segments for that order's business unit, which discards the
            ' previous segment choice.
            llenar_segmentoNegocio()


        Else
            ' Resetting to 0 keeps the save button inactive when the click leaves no current row.
            idOrdenServicio = 0
            Return
        End If

    End Sub
    Private Sub llenar_segmentoNegocio()

        Dim query As String = String.Format("SELECT * FROM Departamento WHERE id_UnidadNegocio = {0}", idUnidadNegocio)
        Dim adapter As New SqlDataAdapter(query, conexion)
        Dim dt As New DataTable("Departmento")
        adapter.Fill(dt)

        ' Añadir una columna calculada para mostrar en el ComboBox
        dt.Columns.Add("DisplayColumn", GetType(String), "segmento_Negocio + ' - ' + nombre_departamento")

        With cbSegmentoNegocio
            .DataSource = dt
            .ValueMember = "id_departamento"

            ' Usar la columna calculada como DisplayMember
            .DisplayMember = "DisplayColumn"
        End With

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' ShowDialog blocks until the product form closes, so the refresh below sees products
        ' added there.
        frmProductos.ShowDialog()
        actualizarProductos()
    End Sub
    Private Sub actualizarProductos()
        ' Guardar la selección actual del DataGridView: mapear el índice de la fila al producto elegido
        Dim selectedValues As New Dictionary(Of Integer, Object)()
        For Each row As DataGridViewRow In dgvConceptos.Rows
            If Not row.IsNewRow Then
                ' Keyed by row index because re-binding the combo column's source keeps the same
                ' rows in the same order.
                selectedValues(row.Index) = row.Cells("productoReal").Value
            End If
        Next

        ' Realizar una nueva consulta a la base de datos para obtener los productos
        Dim query As String = "SELECT id_producto AS ID, (prod_nombre + ' / ' + ISNULL(prod_modelo + ' / ', '') + prod_descripcion) AS Nombre FROM Productos WHERE isDisabled = 0 AND idTipoGiroNegocio = 3 AND tipoArticulo <> 'Insumos' ORDER BY Nombre ASC"
        Dim adapter As New SqlDataAdapter(query, conexion)
        Dim dataTable As New DataTable()
        adapter.Fill(dataTable)

        ' Actualizar el DataSource de la columna ComboBox
        Dim comboCol As DataGridViewComboBoxColumn = CType(dgvConceptos.Columns("productoReal"), DataGridViewComboBoxColumn)
        comboCol.DataSource = dataTable
        comboCol.ValueMember = "ID"
        comboCol.DisplayMember = "Nombre"

        ' Restaurar la selección de cada fila basada en el índice
        For Each row As DataGridViewRow In dgvConceptos.Rows
            If Not row.IsNewRow Then
                Dim prevValue As Object = Nothing
                If selectedValues.TryGetValue(row.Index, prevValue) Then
                    ' Verificar que el valor anterior existe en el nuevo conjunto de datos antes de asignarlo
                    If dataTable.AsEnumerable().Any(Function(r) r("ID").Equals(prevValue)) Then
                        row.Cells("productoReal").Value = prevValue
                    Else
                        ' Si el valor anterior no existe, asignar el primer producto
                        row.Cells("productoReal").Value = dataTable.Rows(0)("ID")
                    End If
                End If
            End If
        Next
    End Sub

End Class
