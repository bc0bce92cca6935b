' Maintains the Producto_Categorias table from a form. Typing in the name box queues a search that
' fills dgvSimilares with matching active categories, plus Editar and Eliminar button columns.
' Clicking Editar loads a row into the text boxes and stores its ID in editar, which switches
' Button1 from insert to update. Eliminar soft-deletes a category that has no subcategories. The
' field editar is the shared mode flag, limpiarForm resets it along with the grid and the boxes,
' and every command runs on the shared conexion object.
Imports System.Data.SqlClient

Public Class frmCategorias
    ''' <summary>
    ''' Mode flag shared by the handlers: 0 while adding, otherwise the ID of the category loaded
    ''' through the grid's Editar button. Only limpiarForm sets it back to 0.
    ''' </summary>
    Dim editar As Integer

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' Me.Validate runs the controls' validation events first, and nothing is saved if one
            ' of them cancels.
            If Me.Validate() Then
                Dim validacion = Verificar()

                If validacion.Item1 = True Then

                    ' The duplicate test matches name and description together, so a category that
                    ' differs in either one counts as new. It also runs before an update, so
                    ' saving an edit with both values unchanged ends at the "already exists"
                    ' message.
                    Dim command = New SqlCommand("SELECT COUNT(*) FROM Producto_Categorias WHERE Nombre = @Nombre AND Descripcion = @Des", conexion)
                    command.Parameters.AddWithValue("@Nombre", txtNombre.Text)
                    command.Parameters.AddWithValue("@Des", txtDescripcion.Text)
                    Dim resultado As Integer = Convert.ToInt32(command.ExecuteScalar())


                    If resultado > 0 Then
                        MessageBox.Show("Ya existe esa categoria.")
                    Else
                        ' A non-zero editar routes the save to an UPDATE of that ID instead of an
                        ' INSERT.
                        If editar <> 0 Then
                            EditarCategoria(editar)
                        Else
                            Dim command2 = New SqlCommand("INSERT INTO Producto_Categorias (Nombre, Descripcion) VALUES (@Nombre, @Descripcion)", conexion)
                            command2.Parameters.AddWithValue("@Nombre", txtNombre.Text)
                            command2.Parameters.AddWithValue("@Descripcion", txtDescripcion.Text)
                            command2.ExecuteNonQuery()

                            MsgBox("SE HAN GUARDADO CORRECTAMENTE SUS DATOS")
                            limpiarForm()
                        End If
                    End If

                Else
                    MessageBox.Show(validacion.Item2)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' Runs after success, a message or an exception alike, returning the cursor to the name
        ' box.
        txtNombre.Focus()
    End Sub

    ''' <summary>
    ''' Returns a pass flag and the message to show. Both boxes must hold non-blank text, and the
    ''' description needs at least 3 characters: "AB" fails with the length message, while "ABC"
    ''' passes. That minimum matches the 3 leading characters EditarCategoria replaces in dependent
    ''' codes.
    ''' </summary>
    Public Function Verificar() As (Boolean, String)
        If String.IsNullOrWhiteSpace(txtNombre.Text) OrElse
            String.IsNullOrWhiteSpace(txtDescripcion.Text) Then
            Return (False, "Ingrese los datos faltantes")
        End If

        If txtDescripcion.Text.Length < 3 Then
            Return (False, "La descripcion debe contener 3 carácteres")
        End If

        Return (True, "")
    End Function

    ''' <summary>
    ''' Returns the form to add mode: it empties the boxes and the grid, drops the button columns so
    ''' the next search adds them again, and resets editar to 0.
    ''' </summary>
    Private Sub limpiarForm()
        dgvSimilares.CurrentCell = Nothing ' leave the clicked cell before its column goes (Mono's grid fails otherwise)
        dgvSimilares.DataSource = Nothing
        txtNombre.Text = ""
        txtDescripcion.Text = ""
        Button1.Text = "AGREGAR"

        dgvSimilares.Columns.Clear()
        editar = 0
    End Sub
    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' While editing, this button cancels the edit by clearing back to add mode instead of
        ' closing the form.
        If editar <> 0 Then
            limpiarForm()
        Else
            Close() ' not Dispose: Mono's modal loop never ends for a form disposed inside it
        End If
    End Sub

    Private Sub txtNombre_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNombre.KeyPress
        ' Only letters, digits, spaces, hyphens and control keys such as Backspace reach the name
        ' box. Any other key is swallowed by setting Handled.
        If Not Char.IsLetterOrDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) AndAlso e.KeyChar <> " " AndAlso e.KeyChar <> "-" Then
            e.Handled = True
        End If

        ' KeyPress fires before the typed character reaches the box, so the search is queued to
        ' run after this key has been applied to the text.
        BeginInvoke(New MethodInvoker(AddressOf mostrartabla))
    End Sub
    Private Sub mostrartabla()
        Dim txt = txtNombre.Text.Trim()

        ' A search needs at least 2 non-space characters. Shorter text, including an emptied box,
        ' clears the grid instead.
        If txt.Length < 2 Then
            dgvSimilares.DataSource = Nothing
            dgvSimilares.Rows.Clear()
            dgvSimilares.Columns.Clear()
            Return
        End If

        ' Rows with isDisabled set are left out, so soft-deleted categories never show. One
        ' pattern is matched against both name and description, and the aliases give the column
        ' names the rest of the form looks up.
        Dim squery As String = "SELECT id_ProductoCategoria AS ID, Nombre as NOMBRE, Descripcion as DESCRIPCION
                                    FROM Producto_Categorias
                                    WHERE isDisabled = 0 AND (nombre LIKE @texto OR Descripcion LIKE @texto)"

        Using commandLink As New SqlClient.SqlCommand(squery, conexion)
            ' Wrapping the text in % makes this a contains-search: typing "ab" matches "Tabla" and
            ' "Cabo".
            commandLink.Parameters.AddWithValue("@texto", "%" & txt & "%")
            Dim adaptadorCategorias As New SqlClient.SqlDataAdapter(commandLink)
            Dim tablaCategorias As New DataTable()
            adaptadorCategorias.Fill(tablaCategorias)
            dgvSimilares.DataSource = tablaCategorias

            dgvSimilares.Columns("NOMBRE").Width = 145
            dgvSimilares.Columns("DESCRIPCION").Width = 80
            dgvSimilares.Columns("ID").Visible = False

            ' The button columns are added only when absent, which keeps repeated searches from
            ' adding a second copy. limpiarForm removes them, so they come back with the next
            ' search.
            If dgvSimilares.Columns("Editar") Is Nothing Then
                Dim columnaEditar As New DataGridViewButtonColumn()
                columnaEditar.Name = "Editar"
                columnaEditar.HeaderText = "Editar"
                columnaEditar.Text = "Editar"
                columnaEditar.Visible = True
                columnaEditar.UseColumnTextForButtonValue = True

                dgvSimilares.Columns.Add(columnaEditar)
                dgvSimilares.Columns("Editar").Width = 45
            End If

            If dgvSimilares.Columns("Eliminar") Is Nothing Then
                Dim columnaEliminar As New DataGridViewButtonColumn()
                columnaEliminar.Name = "Eliminar"
                columnaEliminar.HeaderText = "Eliminar"
                columnaEliminar.Text = "Eliminar"
                columnaEliminar.Visible = True
                columnaEliminar.UseColumnTextForButtonValue = True

                dgvSimilares.Columns.Add(columnaEliminar)
                dgvSimilares.Columns("Eliminar").Width = 50
            End If

        End Using

    End Sub

    Private Sub frmCategorias_Load(sender As Object, e As EventArgs) Handles Me.Load
        limpiarForm()

        ' ReadOnly stops typing into cells, while button clicks still raise CellContentClick. With
        ' AllowUserToAddRows off, no blank new row appears.
        dgvSimilares.ReadOnly = True
        dgvSimilares.AllowUserToAddRows = False
    End Sub

    Private Sub txtDescripcion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDescripcion.KeyPress
        ' The description accepts only letters, digits and control keys, so unlike the name it
        ' cannot contain spaces or hyphens.
        If Not Char.IsLetterOrDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub dgvSimilares_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSimilares.CellContentClick
        Try
            ' Negative indexes come from header clicks, which are ignored.
            If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then
                If dgvSimilares.Columns("Editar") IsNot Nothing And e.ColumnIndex = dgvSimilares.Columns("Editar").Index Then
                    ' Enters edit mode: the hidden ID column supplies the key, and the caption
                    ' shows that the next save will update rather than insert.
                    editar = dgvSimilares.Rows(e.RowIndex).Cells("ID").Value
                    txtNombre.Text = dgvSimilares.Rows(e.RowIndex).Cells("NOMBRE").Value
                    txtDescripcion.Text = dgvSimilares.Rows(e.RowIndex).Cells("DESCRIPCION").Value
                    Button1.Text = "EDITAR"
                ElseIf dgvSimilares.Columns("Eliminar") IsNot Nothing And e.ColumnIndex = dgvSimilares.Columns("Eliminar").Index Then

                    Dim idCategoriaEliminar As Integer = dgvSimilares.Rows(e.RowIndex).Cells("ID").Value

                    Dim confirmacion = MessageBox.Show("¿Está seguro que desea eliminar esta categoría?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                    If confirmacion = DialogResult.Yes Then

                        ' Deletion is refused while any subcategory row refers to this category,
                        ' whatever the subcategory's own state.
                        Dim command = New SqlCommand("SELECT COUNT(*) FROM Producto_Subcategorias WHERE id_CategoriaProducto = @ID", conexion)
                        command.Parameters.AddWithValue("@ID", idCategoriaEliminar)

                        Dim resultado As Integer = Convert.ToInt32(command.ExecuteScalar())

                        If resultado > 0 Then
                            MessageBox.Show("No se pueden eliminar registros ya relacionados")
                        Else
                            ' Soft delete: the row stays in the table, but IsDisabled = 1 hides it
                            ' from mostrartabla's search.
                            Using comando As New SqlCommand("UPDATE Producto_Categorias SET IsDisabled = 1 WHERE id_ProductoCategoria = @id_productoCategoria", conexion)
                                comando.Parameters.AddWithValue("@id_productoCategoria", idCategoriaEliminar)
                                comando.ExecuteNonQuery()
                            End Using
                            MsgBox("La categoria fue eliminada.")
                            limpiarForm()
                        End If


                    Else
                        MsgBox("Eliminación cancelada.")
                    End If

                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Called from Button1_Click after its duplicate test. It validates again and then runs three
    ''' updates in order. An exception in a later update is shown by the catch after the earlier
    ''' updates have already executed.
    ''' </summary>
    Private Sub EditarCategoria(id As Integer)
        Try
            If Me.Validate() Then
                Dim validacion = Verificar()

                If validacion.Item1 = True Then

                    Dim command2 = New SqlCommand("UPDATE Producto_Categorias SET Nombre = @Nombre, Descripcion = @Descripcion WHERE id_ProductoCategoria = @ID", conexion)
                    command2.Parameters.AddWithValue("@Nombre", txtNombre.Text)
                    command2.Parameters.AddWithValue("@Descripcion", txtDescripcion.Text)
                    command2.Parameters.AddWithValue("@ID", id)
                    command2.ExecuteNonQuery()

                    ' STUFF replaces the first 3 characters of each dependent ClaveCompras with
                    ' the whole new description. For example, "ABC001" with description "XYZ"
                    ' becomes "XYZ001", while a 4-character "WXYZ" gives "WXYZ001".
                    Dim command3 = New SqlCommand("UPDATE Producto_SubCategorias SET ClaveCompras = STUFF(ClaveCompras, 1, 3, @des) WHERE id_categoriaProducto = @ID;", conexion)
                    command3.Parameters.AddWithValue("@des", txtDescripcion.Text)
                    command3.Parameters.AddWithValue("@ID", id)
                    command3.ExecuteNonQuery()

                    ' Product codes of the category get the same prefix replacement: prod_codigo
                    ' "ABC15" with description "XYZ" becomes "XYZ15".
                    Dim command4 = New SqlCommand("UPDATE Productos SET prod_codigo = STUFF(prod_codigo,1,3,@Des) , id_CategoriaProducto = @IDCAT WHERE id_CategoriaProducto = @ID", conexion)
                    command4.Parameters.AddWithValue("@Des", txtDescripcion.Text)
                    command4.Parameters.AddWithValue("@ID", id)
                    command4.Parameters.AddWithValue("@IDCAT", id)
                    command4.ExecuteNonQuery()


                    MsgBox("SE HAN GUARDADO CORRECTAMENTE SUS CAMBIOS")
                    ' editar returns to 0 only on success. After a validation message or an
                    ' exception, the form stays in edit mode with the same ID.
                    limpiarForm()

                Else
                    MessageBox.Show(validacion.Item2)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        txtNombre.Focus()
    End Sub


End Class
