' Product search dialog that fills dgv_Productos from DbManager.GerProductos, previews the
' selected row's image and hands back the double-clicked product's ID. On load, cargarProductos
' sets the filter checkboxes from the user's unit, department and type globals, runs the query and
' sets up the columns. Changing a checkbox re-queries through GetProductos, and Enter in either
' text box re-queries with the name and code filters. _seeAll, the shared connection conexion and
' the shared idProducto tie these paths together. Edit and delete buttons appear only for users
' whose Usuarios row has department 8.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.IO

Public Class frmBuscarProducto
    Private dt As DataTable
    ''' <summary>
    ''' Only GetProductos assigns this, from chkTodos. The load query and the Enter-key queries
    ''' reuse whatever value it last got, which is False until a checkbox changes.
    ''' </summary>
    Private _seeAll As Boolean = False

    ''' <summary>
    ''' The caller sets this before showing the form. When true, cargarProductos skips the per-unit
    ''' checkbox defaults and switches to the packaging-material layout.
    ''' </summary>
    Public _isAlmacenMaterialEmpaque = False

    ''' <summary>
    ''' Sets the filter defaults, loads the grid with no text filters, then hides and sizes columns
    ''' and adds the permission buttons. Any failure, such as a missing column name or no Usuarios
    ''' row, ends in the single message below. Ticking a checkbox here raises its CheckedChanged
    ''' handler, so GetProductos may run before this method's own query.
    ''' </summary>
    Sub cargarProductos()
        Try
            If Not _isAlmacenMaterialEmpaque Then
                'En caso de ser usuario de renvemex, brarotra o ambas unidades ver artículos de actviofijo y miscelaneos
                If unidadNegocioUsuario = 2 Then
                    ' Unit 2 sees both miscellaneous groups with no way to turn them off, and the
                    ' Agro box and group are made visible for it.
                    chkMiscellaneousBrarotra.Checked = True
                    chkMiscellaneousAgro.Checked = True
                    chkMiscellaneousBrarotra.Enabled = False
                    chkMiscellaneousAgro.Enabled = False

                    chkMiscellaneousAgro.Visible = True
                    gpAgro.Visible = True
                End If

                ' Units 1 and 3 start with the Renvemex box ticked but can still untick it.
                If unidadNegocioUsuario = 1 Or unidadNegocioUsuario = 3 Then
                    chkMiscellaneousAgro.Checked = True
                End If

                ' The packaging box shows for department 8, or for user type 4 in unit 3.
                ' Otherwise it keeps its designer visibility.
                If departamentoUsuario = 8 Then
                    chkMaterialEmpaque.Visible = True
                ElseIf tipoUsuario = 4 And unidadNegocioUsuario = 3 Then
                    chkMaterialEmpaque.Visible = True
                End If
            Else
                ' In warehouse mode, unit 1 loses the Brarotra group and the Agro box and gets
                ' packaging material ticked. Other units keep the checkbox states already in
                ' place.
                If unidadNegocioUsuario = 1 Then
                    gbBrarotra.Visible = False
                    chkMiscellaneousAgro.Visible = False
                    chkMaterialEmpaque.Checked = True
                End If
            End If

            Dim db As New DbManager
            ' The two empty strings leave the name and code filters off. Only the Enter-key
            ' handlers pass the text boxes.
            db.GerProductos(_seeAll, chkMaterialEmpaque.Checked, chkMiscellaneousAgro.Checked, chkMiscellaneousBrarotra.Checked, chkMiscellaneousEmpacadora.Checked, "", "")

            If db._result Then
                dgv_Productos.DataSource = db._dataTable
            Else
                MsgBox("eRROR")
            End If
            dgv_Productos.DataSource = db._dataTable

            ' These names must exist in the returned table. Columns(name) gives Nothing for an
            ' unknown name, and setting a property on it throws into the Catch.
            dgv_Productos.Columns("ID").Visible = False
            dgv_Productos.Columns("RUTA").Visible = False

            ' Warehouse mode hides the internal code and widens CODIGO_CONTPAQ in its place.
            ' CODIGO still gets width 150 below in both modes.
            If _isAlmacenMaterialEmpaque Then
                dgv_Productos.Columns("CODIGO").Visible = False
                dgv_Productos.Columns("CODIGO_CONTPAQ").Width = 150
            Else
                dgv_Productos.Columns("CODIGO").Width = 150
            End If


            dgv_Productos.Columns("CODIGO").Width = 150
            dgv_Productos.Columns("MODELOPRESENTACION").Width = 120
            dgv_Productos.Columns("DESCRIPCIONDETALLADA").Width = 620
            dgv_Productos.Columns("ProductoNuevo").Width = 80

            ' Department is read fresh from Usuarios over the shared connection. If no row comes
            ' back, Read returns False and reading reader5(0) throws. A NULL leaves departamento
            ' at 0, so no edit rights.
            Dim commandidDepartamento As New SqlCommand("SELECT id_departamento FROM Usuarios WHERE id_usuario = @id_usuario", conexion)
            commandidDepartamento.Parameters.AddWithValue("@id_usuario", usuarioID)
            Dim departamento As Integer
            Using reader5 As SqlDataReader = commandidDepartamento.ExecuteReader()
                reader5.Read()
                If reader5(0) IsNot DBNull.Value Then
                    departamento = reader5(0)
                End If
            End Using
            Dim editPermiso As Boolean = False
            If departamento = 8 Then
                editPermiso = True
            End If

            ' The name check stops later reloads from adding a second copy. The buttons'
            ' visibility is therefore fixed when the column is first created.
            If dgv_Productos.Columns("Editar") Is Nothing Then
                Dim buttonColumn As New DataGridViewButtonColumn()
                buttonColumn.Name = "Editar"
                buttonColumn.HeaderText = "Editar"
                buttonColumn.Text = "Editar"
                buttonColumn.Visible = editPermiso
                buttonColumn.UseColumnTextForButtonValue = True
                dgv_Productos.Columns.Add(buttonColumn)
                dgv_Productos.Columns("Editar").Width = 90
            End If

            If dgv_Productos.Columns("Eliminar") Is Nothing Then
                Dim buttonColumn As New DataGridViewButtonColumn()
                buttonColumn.Name = "Eliminar"
                buttonColumn.HeaderText = "Eliminar"
                buttonColumn.Text = "Eliminar"
                buttonColumn.Visible = editPermiso
                buttonColumn.UseColumnTextForButtonValue = True
                dgv_Productos.Columns.Add(buttonColumn)
                dgv_Productos.Columns("Eliminar").Width = 90
            End If

            ' Selecting row 0 does not load its image; only CellClick sets ImagenArticulo.
            If dgv_Productos.Rows.Count > 0 Then
                dgv_Productos.Rows(0).Selected = True
            End If
        Catch ex As Exception
            MessageBox.Show("Error al cargar los productos: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' isShopping reveals the category and subcategory buttons. The picture is cleared before the
    ''' first load.
    ''' </summary>
    Private Sub frmConsultarProducto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If isShopping Then
            Button2.Visible = True
            Button3.Visible = True
        End If
        ImagenArticulo.ImageLocation = ""
        cargarProductos()
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles txtBuscarProducto.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged

    End Sub

    ''' <summary>
    ''' Reads the path from CurrentRow rather than e.RowIndex. A null RUTA makes ToString throw, and
    ''' the empty Catch leaves the previous image shown.
    ''' </summary>
    Private Sub dgv_Productos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Productos.CellClick
        Try

            If dgv_Productos.RowCount > 0 Then
                Dim stringPath As String = dgv_Productos.Rows(dgv_Productos.CurrentRow.Index).Cells("RUTA").Value.ToString()

                If Not String.IsNullOrEmpty(stringPath) Then

                    ' Paths containing "http" are treated as URLs and their backslashes become
                    ' slashes. Any other value is a path under the FilePath setting.
                    If stringPath.Contains("http") Then
                        ImagenArticulo.ImageLocation = stringPath.Replace("\", "/")
                    Else
                        ' The setting and RUTA are joined with no separator. For example,
                        ' "C:\img\" with "a.png" gives "C:\img\a.png", so one of them must carry
                        ' the separator.
                        ImagenArticulo.ImageLocation = ConfigurationManager.AppSettings("FilePath") & stringPath
                    End If
                Else
                    ImagenArticulo.Image = Nothing
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' CellContentClick fires for button presses. The row and column checks drop clicks on headers.
    ''' </summary>
    Private Sub dgv_Productos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Productos.CellContentClick
        Try
            If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then
                If dgv_Productos.Columns("Editar") IsNot Nothing And e.ColumnIndex = dgv_Productos.Columns("Editar").Index Then
                    ' The ID comes from the hidden ID column of the clicked row, not from the
                    ' current row.
                    Dim idProducto As Integer = dgv_Productos.Rows(e.RowIndex).Cells("ID").Value
                    Dim xProducto As New frmEditarProducto(idProducto)
                    ' The grid is not reloaded after the edit dialog closes, so changes show only
                    ' after the next query.
                    xProducto.ShowDialog()
                ElseIf dgv_Productos.Columns("Eliminar") IsNot Nothing And e.ColumnIndex = dgv_Productos.Columns("Eliminar").Index Then
                    Dim idProducto As Integer = dgv_Productos.Rows(e.RowIndex).Cells("ID").Value
                    Dim result As DialogResult = MessageBox.Show("¿Está seguro que desea eliminar este artículo?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                    ' Comprobar el resultado del usuario
                    If result = DialogResult.Yes Then

                        ' Deleting sets IsDisabled on the product instead of removing its row.
                        ' cargarProductos then reapplies the defaults and reloads.
                        Using commandDelete As New SqlCommand("UPDATE PRODUCTOS SET IsDisabled = 1 WHERE id_producto = @id_producto", conexion)
                            commandDelete.Parameters.AddWithValue("@id_producto", idProducto)
                            commandDelete.ExecuteNonQuery()
                        End Using

                        MsgBox("El artículo fue eliminado.")

                        cargarProductos()
                    Else
                        MsgBox("Eliminación cancelada.")
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error al eliminar el artículo: " & ex.Message)
        End Try
    End Sub

    Private Sub dgv_Productos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Productos.CellDoubleClick
        Try
            ' A double-click on the header row or on a button cell picks nothing.
            If e.RowIndex < 0 Then Exit Sub
            If e.ColumnIndex >= 0 AndAlso TypeOf dgv_Productos.Columns(e.ColumnIndex) Is DataGridViewButtonColumn Then Exit Sub
            If dgv_Productos.RowCount <> 0 Then
                ' The picked ID goes back to the caller through the shared idProducto, not through
                ' a form property.
                idProducto = dgv_Productos.Rows(e.RowIndex).Cells("ID").Value
                ' Setting DialogResult makes the caller's ShowDialog return OK. The caller then
                ' reads idProducto.
                Me.DialogResult = DialogResult.OK
                Me.Close() ' not Dispose: Mono's modal loop never ends for a form disposed inside it
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the default frmProductos instance. Only an OK result clears the preview and reloads the
    ''' list.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim result As DialogResult = frmProductos.ShowDialog()
        If result = DialogResult.OK Then
            ImagenArticulo.ImageLocation = ""
            cargarProductos()
        End If
    End Sub

    ''' <summary>
    ''' Takes the fourth cell by position and uses its value as the location unchanged, without the
    ''' FilePath prefix or the http handling that CellClick applies. Errors from a missing current
    ''' row are ignored.
    ''' </summary>
    Private Sub dgv_Productos_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Productos.KeyDown

        Try
            ImagenArticulo.ImageLocation = dgv_Productos.Rows(dgv_Productos.CurrentRow.Index).Cells(3).Value
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as KeyDown, so the preview follows arrow-key moves once the key is released.
    ''' </summary>
    Private Sub dgv_Productos_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Productos.KeyUp

        Try
            ImagenArticulo.ImageLocation = dgv_Productos.Rows(dgv_Productos.CurrentRow.Index).Cells(3).Value
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saving needs both a current row and a loaded image. Each case shows its own message.
    ''' </summary>
    Private Sub ImagenArticulo_DoubleClick(sender As Object, e As EventArgs) Handles ImagenArticulo.DoubleClick
        If dgv_Productos.CurrentRow IsNot Nothing Then
            If ImagenArticulo.Image IsNot Nothing Then
                Using sfd As New SaveFileDialog()
                    sfd.Filter = "PNG Image|*.png|JPEG Image|*.jpg|Bitmap Image|*.bmp"
                    sfd.Title = "Save Image"
                    sfd.FileName = "image"
                    If sfd.ShowDialog() = DialogResult.OK Then
                        Dim imageFormat As ImageFormat = ImageFormat.Png
                        ' The format follows the chosen extension, and any unlisted extension
                        ' falls back to PNG. For example, "foto.JPEG" lowercases to ".jpeg" and is
                        ' saved as JPEG.
                        Select Case Path.GetExtension(sfd.FileName).ToLower()
                            Case ".jpg", ".jpeg"
                                imageFormat = ImageFormat.Jpeg
                            Case ".bmp"
                                imageFormat = ImageFormat.Bmp
                        End Select
                        ImagenArticulo.Image.Save(sfd.FileName, imageFormat)
                    End If
                End Using
            Else
                MessageBox.Show("No image to save.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show("Selecciona una fila")
        End If
    End Sub

    ''' <summary>
    ''' Re-queries from the current checkbox states with no text filters and refreshes _seeAll
    ''' first. A failed query leaves an empty grid with no message, unlike cargarProductos.
    ''' </summary>
    Private Sub GetProductos()
        _seeAll = chkTodos.Checked

        Dim checkedMaterial As Boolean = chkMaterialEmpaque.Checked
        Dim isChkMiscellaneousAgro As Boolean = chkMiscellaneousAgro.Checked
        Dim isChkMiscellaneousBrarotra As Boolean = chkMiscellaneousBrarotra.Checked
        Dim isChkMiscellaneousEmpacadora As Boolean = chkMiscellaneousEmpacadora.Checked

        Dim db As New DbManager
        db.GerProductos(_seeAll, checkedMaterial, isChkMiscellaneousAgro, isChkMiscellaneousBrarotra, isChkMiscellaneousEmpacadora, "", "")

        If db._result Then
            dgv_Productos.DataSource = db._dataTable
        Else
            dgv_Productos.DataSource = New DataTable
        End If
    End Sub

    ''' <summary>
    ''' Each filter box re-queries as soon as it changes, including changes made in code.
    ''' </summary>
    Private Sub chkTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chkTodos.CheckedChanged
        GetProductos()
    End Sub

    Private Sub chkMaterialEmpaque_CheckedChanged(sender As Object, e As EventArgs) Handles chkMaterialEmpaque.CheckedChanged
        GetProductos()
    End Sub

    Private Sub chkMiscellaneousBrarotra_CheckedChanged(sender As Object, e As EventArgs) Handles chkMiscellaneousBrarotra.CheckedChanged
        GetProductos()
    End Sub

    Private Sub chkMiscellaneousAgro_CheckedChanged(sender As Object, e As EventArgs) Handles chkMiscellaneousAgro.CheckedChanged
        GetProductos()
    End Sub

    Private Sub ImagenArticulo_Click(sender As Object, e As EventArgs) Handles ImagenArticulo.Click

    End Sub

    Private Sub txtBuscarProducto_Enter(sender As Object, e As EventArgs) Handles txtBuscarProducto.Enter

    End Sub

    ''' <summary>
    ''' Chr(Keys.Enter) is the carriage return, so the search runs on Enter. Name and code are sent
    ''' together, so both filters apply at once.
    ''' </summary>
    Private Sub txtBuscarProducto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuscarProducto.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            Dim db As New DbManager
            db.GerProductos(_seeAll, chkMaterialEmpaque.Checked, chkMiscellaneousAgro.Checked, chkMiscellaneousBrarotra.Checked, chkMiscellaneousEmpacadora.Checked, txtBuscarProducto.Text, txtCodigo.Text)

            ' On failure the grid keeps its previous rows, and the column setup below runs against
            ' them.
            If db._result Then
                dgv_Productos.DataSource = db._dataTable
            End If

            dgv_Productos.Columns("ID").Visible = False
            dgv_Productos.Columns("RUTA").Visible = False

            dgv_Productos.Columns("CODIGO").Width = 150
            dgv_Productos.Columns("MODELOPRESENTACION").Width = 120
            dgv_Productos.Columns("DESCRIPCIONDETALLADA").Width = 650
            dgv_Productos.Columns("ProductoNuevo").Width = 80

            Dim commandidDepartamento As New SqlCommand("SELECT id_departamento FROM Usuarios WHERE id_usuario = @id_usuario", conexion)
            commandidDepartamento.Parameters.AddWithValue("@id_usuario", usuarioID)
            Dim departamento As Integer
            Using reader5 As SqlDataReader = commandidDepartamento.ExecuteReader()
                reader5.Read()
                If reader5(0) IsNot DBNull.Value Then
                    departamento = reader5(0)
                End If
            End Using
            Dim editPermiso As Boolean = False
            If departamento = 8 Then
                editPermiso = True
            End If

            If dgv_Productos.Columns("Editar") Is Nothing Then
                Dim buttonColumn As New DataGridViewButtonColumn()
                buttonColumn.Name = "Editar"
                buttonColumn.HeaderText = "Editar"
                buttonColumn.Text = "Editar"
                buttonColumn.Visible = editPermiso
                buttonColumn.UseColumnTextForButtonValue = True
                dgv_Productos.Columns.Add(buttonColumn)
                dgv_Productos.Columns("Editar").Width = 90
            End If

            If dgv_Productos.Columns("Eliminar") Is Nothing Then
                Dim buttonColumn As New DataGridViewButtonColumn()
                buttonColumn.Name = "Eliminar"
                buttonColumn.HeaderText = "Eliminar"
                buttonColumn.Text = "Eliminar"
                buttonColumn.Visible = editPermiso
                buttonColumn.UseColumnTextForButtonValue = True
                dgv_Productos.Columns.Add(buttonColumn)
                dgv_Productos.Columns("Eliminar").Width = 90
            End If

            If dgv_Productos.Rows.Count > 0 Then
                dgv_Productos.Rows(0).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the same query as the name box but sets no widths. Any button columns it creates
    ''' therefore keep their default width.
    ''' </summary>
    Private Sub txtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigo.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            Dim db As New DbManager
            db.GerProductos(_seeAll, chkMaterialEmpaque.Checked, chkMiscellaneousAgro.Checked, chkMiscellaneousBrarotra.Checked, chkMiscellaneousEmpacadora.Checked, txtBuscarProducto.Text, txtCodigo.Text)

            If db._result Then
                dgv_Productos.DataSource = db._dataTable
            End If

            dgv_Productos.Columns("ID").Visible = False
            dgv_Productos.Columns("RUTA").Visible = False


            Dim commandidDepartamento As New SqlCommand("SELECT id_departamento FROM Usuarios WHERE id_usuario = @id_usuario", conexion)
            commandidDepartamento.Parameters.AddWithValue("@id_usuario", usuarioID)
            Dim departamento As Integer
            Using reader5 As SqlDataReader = commandidDepartamento.ExecuteReader()
                reader5.Read()
                If reader5(0) IsNot DBNull.Value Then
                    departamento = reader5(0)
                End If
            End Using
            Dim editPermiso As Boolean = False
            If departamento = 8 Then
                editPermiso = True
            End If

            If dgv_Productos.Columns("Editar") Is Nothing Then
                Dim buttonColumn As New DataGridViewButtonColumn()
                buttonColumn.Name = "Editar"
                buttonColumn.HeaderText = "Editar"
                buttonColumn.Text = "Editar"
                buttonColumn.Visible = editPermiso
                buttonColumn.UseColumnTextForButtonValue = True
                dgv_Productos.Columns.Add(buttonColumn)
            End If

            If dgv_Productos.Columns("Eliminar") Is Nothing Then
                Dim buttonColumn As New DataGridViewButtonColumn()
                buttonColumn.Name = "Eliminar"
                buttonColumn.HeaderText = "Eliminar"
                buttonColumn.Text = "Eliminar"
                buttonColumn.Visible = editPermiso
                buttonColumn.UseColumnTextForButtonValue = True
                dgv_Productos.Columns.Add(buttonColumn)
            End If

        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        frmCategorias.ShowDialog()
        frmCategorias.Dispose() ' a fresh form next time (under Mono it must not dispose itself while shown)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        FrmSubCategorias.ShowDialog()
        FrmSubCategorias.Dispose() ' a fresh form next time (under Mono it must not dispose itself while shown)
    End Sub

    ''' <summary>
    ''' cargarProductos never sets this box, so it starts from its designer state.
    ''' </summary>
    Private Sub chkMiscellaneousEmpacadora_CheckedChanged(sender As Object, e As EventArgs) Handles chkMiscellaneousEmpacadora.CheckedChanged
        GetProductos()
    End Sub
End Class
