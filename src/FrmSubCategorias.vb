Imports System.Data.SqlClient

''' <summary>
''' Form to register, rename, move and disable subcategories. Each one gets a purchase code of the
''' form PREFIX-NNN-00000, where PREFIX is the category's Descripcion.
''' </summary>
Public Class FrmSubCategorias
    ' SI ESTA VARIABLE ES DIFERENTE DE CERO, SE HARA UNA EDICION DE DATOS
    Dim editar As Integer


    ''' <summary>
    ''' Inserts a new subcategory, or updates one when editar holds an ID. Either way the name and
    ''' category must pass the duplicate check first.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' Form.Validate runs validation on the control losing focus. Saving continues only if
            ' that succeeds.
            If Validate() Then
                If Verificar() Then
                    '-----AL ENCONTRARSE UN VALOR DEVUELVE TRUE SI SE ESTA REPITIENDO EL NOMBRE SIMILAR
                    Dim query1 As String = "SELECT COUNT(*) FROM Producto_SubCategorias WHERE Nombre = @Nombre AND id_CategoriaProducto = @IDCAT"
                    ' These commands never open conexion, so it must already be open when the
                    ' button is clicked.
                    Dim command1 As New SqlCommand(query1, conexion)
                    command1.Parameters.AddWithValue("@Nombre", txtNombre.Text)
                    command1.Parameters.AddWithValue("@IDCAT", cboCategoria.SelectedValue)
                    Dim count As Integer = Convert.ToInt32(command1.ExecuteScalar())
                    ' The name check ignores IsDisabled, so a disabled subcategory still blocks
                    ' its name in that category. In edit mode the row itself is counted too, so
                    ' the name or category must differ from its saved pair.
                    If count > 0 Then
                        MessageBox.Show("Ya existe esa subcategoria.")
                    Else
                        'SI EDITAR SE ENCUENTRA DIFERENTE DE 0 SE EDITARAN LOS DATOS EN LA BASE
                        If editar <> 0 Then
                            ' An edit always draws a fresh number under the chosen prefix, even
                            ' when the category is unchanged.
                            editarSubcategoria(editar)
                        Else
                            '--- TOMAR EL VALOR DE DESCRIPCION EN LA TABLA CATEGORIAS QUE SERA EL PREFIJO DE LA CLAVE
                            Dim query As String = "SELECT Descripcion FROM Producto_Categorias WHERE id_ProductoCategoria = @id"
                            Dim Descripcion As New SqlCommand(query, conexion)
                            Descripcion.Parameters.AddWithValue("@id", cboCategoria.SelectedValue)
                            Dim descripcion_ As String = Convert.ToString(Descripcion.ExecuteScalar())

                            '--- DEPENDIENDO DEL PREFIJO SELECCIONADO EN EL COMBOBOX SE BUSCA EL ULTIMO REGISTRO Y SE LE AGREGA UNO A LA CLAVE
                            Dim Clave As New SqlCommand("SELECT MAX(CAST(SUBSTRING(ClaveCompras, 5, 3) AS INT)) + 1 AS siguiente_codigo FROM Producto_SubCategorias WHERE LEFT(ClaveCompras, 3) = @descripcion", conexion)
                            Clave.Parameters.AddWithValue("@descripcion", descripcion_)
                            Dim siguiente_codigo = Clave.ExecuteScalar()
                            Dim siguiente_valor As Integer
                            Dim nuevo_codigo As String

                            '--- DEPENDIENDO DEL TIPO DE DATO QUE RECIBIMOS (NUMERICO O NULO) SE PROCEDERA A LA DEPENDENCIA
                            If siguiente_codigo IsNot Nothing AndAlso Not IsDBNull(siguiente_codigo) Then
                                siguiente_valor = Convert.ToInt32(siguiente_codigo)
                            Else
                                ' MAX over no matching rows is NULL, so the first subcategory
                                ' under a prefix gets ABC-101-00000.
                                siguiente_valor = 101
                            End If

                            '--- PREFIJO CON NUMERO CONTROL SEPARADO POR UN GUIÓN
                            nuevo_codigo = descripcion_ & "-" & siguiente_valor.ToString("000") & "-" & "00000"

                            '--- SE INSERTAN LOS REGISTROS A LA BASE DE DATOS 
                            Dim query1_ As String = "INSERT INTO Producto_SubCategorias (Nombre, Descripcion, id_CategoriaProducto, ClaveCompras) VALUES (@Nombre,' ', @idCategoria,@Clave )"
                            Dim comando As New SqlCommand(query1_, conexion)
                            comando.Parameters.AddWithValue("@Nombre", Me.txtNombre.Text)
                            comando.Parameters.AddWithValue("@Clave", nuevo_codigo)
                            comando.Parameters.AddWithValue("@idCategoria", cboCategoria.SelectedValue)
                            comando.ExecuteNonQuery()
                            MsgBox("SE HAN GUARDADO CORRECTAMENTE SUS DATOS")
                            limpiarForm()
                        End If
                    End If
                Else
                    MessageBox.Show("Ingrese los datos faltantes")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        txtNombre.Focus()
    End Sub


    'FUNCION PARA AGREGAR LAS MODIFICACIONES A LOS DATOS ANTES REGISTRADOS PARA CADA SUBCATEGORIA
    Private Sub editarSubcategoria(ByVal id As Integer)
        ' Actualizar el nombre, categoria y la descripcion si es que fue modificada(se busca en la tabla categorias y se toma el valor de descripcion y se le concatena el ultimo registro )
        '--- TOMAR EL VALOR DE DESCRIPCION EN LA TABLA CATEGORIAS QUE SERA EL PREFIJO DE LA CLAVE
        Dim query As String = "SELECT Descripcion FROM Producto_Categorias WHERE id_ProductoCategoria = @id"
        ' Rebuilds the code from the newly chosen category, then rewrites the prefix and number in
        ' every product of this subcategory.
        Dim Descripcion As New SqlCommand(query, conexion)
        Descripcion.Parameters.AddWithValue("@id", cboCategoria.SelectedValue)
        Dim descripcion_ As String = Convert.ToString(Descripcion.ExecuteScalar())

        '--- DEPENDIENDO DEL PREFIJO SELECCIONADO EN EL COMBOBOX SE BUSCA EL ULTIMO REGISTRO Y SE LE AGREGA UNO A LA CLAVE
        Dim Clave As New SqlCommand("SELECT MAX(CAST(SUBSTRING(ClaveCompras, 5, 3) AS INT)) + 1 AS siguiente_codigo FROM Producto_SubCategorias WHERE LEFT(ClaveCompras, 3) = @descripcion", conexion)
        Clave.Parameters.AddWithValue("@descripcion", descripcion_)
        Dim siguiente_codigo = Clave.ExecuteScalar()
        Dim siguiente_valor As Integer
        Dim nuevo_codigo As String

        '--- DEPENDIENDO DEL TIPO DE DATO QUE RECIBIMOS (NUMERICO O NULO) SE PROCEDERA A LA DEPENDENCIA
        If siguiente_codigo IsNot Nothing AndAlso Not IsDBNull(siguiente_codigo) Then
            siguiente_valor = Convert.ToInt32(siguiente_codigo)
        Else
            siguiente_valor = 101
        End If

        '--- PREFIJO CON NUMERO CONTROL SEPARADO POR UN GUIÓN
        nuevo_codigo = descripcion_ & "-" & siguiente_valor.ToString("000") & "-" & "00000"

        ' This update and the product update below are separate commands. If the second throws,
        ' this one has already been saved, and the message comes from Button1_Click's handler.
        Dim query1_ As String = "UPDATE Producto_SubCategorias SET Nombre = @Nombre, ClaveCompras = @Clave, id_CategoriaProducto = @idCategoria WHERE id_ProductoSubCategoria = @ID"
        Dim comando As New SqlCommand(query1_, conexion)
        comando.Parameters.AddWithValue("@Nombre", Me.txtNombre.Text)
        comando.Parameters.AddWithValue("@Clave", nuevo_codigo)
        comando.Parameters.AddWithValue("@idCategoria", cboCategoria.SelectedValue)
        comando.Parameters.AddWithValue("@ID", id)
        comando.ExecuteNonQuery()

        'EN CASO DE EDITAR , LAS CLAVES DE LOS PRODUCTOS ACTIVOS SE EDITARAN PARA QUE HAGAN MATCH CON LA TABLA PRODUCTOS
        Dim Update As New SqlCommand("UPDATE Productos SET prod_codigo = STUFF(STUFF(prod_codigo, 1, 3, @Des), 5, 3, @Num), id_CategoriaProducto = @IDCAT  WHERE id_SubCategoria = @ID", conexion)
        Update.Parameters.AddWithValue("@Des", descripcion_)
        Update.Parameters.AddWithValue("@Num", siguiente_valor)
        Update.Parameters.AddWithValue("@ID", id)
        Update.Parameters.AddWithValue("@IDCAT", cboCategoria.SelectedValue)
        Update.ExecuteNonQuery()

        MsgBox("SE HAN GUARDADO CORRECTAMENTE SUS DATOS")
        limpiarForm()
    End Sub

    Private Sub limpiarForm()
        dgvSimilares.CurrentCell = Nothing ' leave the clicked cell before its column goes (Mono's grid fails otherwise)
        dgvSimilares.DataSource = Nothing
        txtNombre.Text = ""
        cboCategoria.SelectedValue = 0
        Button1.Text = "AGREGAR"
        dgvSimilares.Columns.Clear()
        editar = 0


    End Sub

    Private Sub FrmSubCategorias_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        limpiarForm()
        cboCategoria.AutoCompleteSource = AutoCompleteSource.ListItems
        dgvSimilares.ReadOnly = True
        dgvSimilares.AllowUserToAddRows = False
        cargar_Categoria()
        ' Binding a DataSource selects the first item. Resetting to -1 makes Verificar reject a
        ' save until a category is chosen.
        cboCategoria.SelectedIndex = -1
    End Sub

    Private Sub cargar_Categoria()
        Dim query As String = "SELECT [id_ProductoCategoria], [Nombre] FROM [Producto_Categorias]"
        Dim adapter As New SqlDataAdapter(query, conexion)
        Dim data As New DataTable("Categorias")
        adapter.Fill(data)
        With cboCategoria
            .DataSource = data
            .ValueMember = "id_ProductoCategoria"
            .DisplayMember = "Nombre"
        End With

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' While editing, Cancel only leaves edit mode. Otherwise it closes the form.
        If editar <> 0 Then
            limpiarForm()
        Else
            Me.Close() ' not Dispose: Mono's modal loop never ends for a form disposed inside it
        End If
    End Sub

    '---------SOLO SE ACEPTAN LETRAS, NÚMEROS Y GIONES MEDIOS
    Private Sub txtNombre_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNombre.KeyPress
        If Not Char.IsLetterOrDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) _
            AndAlso e.KeyChar <> " " AndAlso e.KeyChar <> "-" Then
            ' Control characters such as Backspace still pass through.
            e.Handled = True
        End If
        ' KeyPress fires before the typed character reaches the box, so the search is queued to
        ' run after this key has been applied to the text.
        BeginInvoke(New MethodInvoker(AddressOf mostrartabla))
    End Sub

    '---------SOLO SE ACEPTAN LETRAS, NÚMEROS Y GIONES MEDIOS
    Private Sub cboCategoria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboCategoria.KeyPress
        If Not Char.IsLetterOrDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) _
            AndAlso e.KeyChar <> " " AndAlso e.KeyChar <> "-" Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
    End Sub

    ''' <summary>
    ''' Fills the grid with subcategories whose name or code contains the typed text, and adds Edit
    ''' and Delete buttons.
    ''' </summary>
    Private Sub mostrartabla()

        Dim texto As String = txtNombre.Text.Trim()

        'SI NO SE INGRESAN 2 LETRAS NO SE MOSTRARAN LOS ELEMENTOS DE LA BASE
        If texto.Length < 2 Then
            dgvSimilares.DataSource = Nothing
            dgvSimilares.Rows.Clear()
            dgvSimilares.Columns.Clear()
            Exit Sub
        End If

        ' Disabled subcategories are left out of this search.
        Dim consulta As String = "SELECT S.id_ProductoSubCategoria AS ID, S.id_categoriaProducto AS [IDCAT], S.Nombre AS NOMBRE, C.Nombre AS [CATEGORÍA], S.ClaveCompras AS [CLAVE] FROM Producto_Subcategorias S " &
                         "INNER JOIN Producto_Categorias C ON C.id_ProductoCategoria = S.id_CategoriaProducto WHERE (S.nombre LIKE @texto OR S.ClaveCompras LIKE @texto) AND ISNULL(S.IsDisabled, 0) = 0"
        Using comando As New SqlCommand(consulta, conexion)
            ' The % on both sides matches the typed text anywhere in the name or in the purchase
            ' code.
            comando.Parameters.AddWithValue("@texto", "%" & texto & "%")
            Dim data As New SqlDataAdapter(comando)
            Dim dt As New DataTable
            data.Fill(dt)

            dgvSimilares.DataSource = dt

            ' Configuración de columnas
            dgvSimilares.Columns("NOMBRE").Width = 145
            dgvSimilares.Columns("CATEGORÍA").Width = 80
            dgvSimilares.Columns("ID").Visible = False
            dgvSimilares.Columns("IDCAT").Visible = False

            '-----EDITAR
            If dgvSimilares.Columns("Editar") Is Nothing Then
                Dim editarColumn As New DataGridViewButtonColumn()
                editarColumn.Name = "Editar"
                editarColumn.HeaderText = "Editar"
                editarColumn.Text = "Editar"
                editarColumn.Visible = True
                editarColumn.UseColumnTextForButtonValue = True
                dgvSimilares.Columns.Add(editarColumn)
                dgvSimilares.Columns("Editar").Width = 45
            End If

            '-----ELIMINAR
            If dgvSimilares.Columns("Eliminar") Is Nothing Then
                Dim eliminarColumn As New DataGridViewButtonColumn()
                eliminarColumn.Name = "Eliminar"
                eliminarColumn.HeaderText = "Eliminar"
                eliminarColumn.Text = "Eliminar"
                eliminarColumn.Visible = True
                eliminarColumn.UseColumnTextForButtonValue = True
                dgvSimilares.Columns.Add(eliminarColumn)
                dgvSimilares.Columns("Eliminar").Width = 50
            End If
        End Using
    End Sub


    ' --------------FUNCION PARA VERIFICAR SI SE ENCUENTRAN VALORES EN LOS CAMPOS VACIOS
    Public Function Verificar()
        ' Verificar si algún campo está vacío
        If String.IsNullOrWhiteSpace(txtNombre.Text) OrElse cboCategoria.SelectedIndex = -1 Then
            ' The name must hold more than whitespace, and a category must be selected.
            Return False
        Else
            Return True
        End If
    End Function
    Private Sub dgvSimilares_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSimilares.CellContentClick
        Try

            If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then
                'SI SE VA A HACER UNA EDICION, EDITAR TOMARA EL VALOR DE LA TABLA PARA CARGARLO EN EL REGISTRO
                If dgvSimilares.Columns("Editar") IsNot Nothing And e.ColumnIndex = dgvSimilares.Columns("Editar").Index Then
                    ' A nonzero editar switches Button1 from insert to update. It holds the row's
                    ' ID until limpiarForm resets it to 0.
                    editar = CInt(dgvSimilares.Rows(e.RowIndex).Cells("ID").Value)
                    txtNombre.Text = CStr(dgvSimilares.Rows(e.RowIndex).Cells("NOMBRE").Value)
                    cboCategoria.SelectedValue = CInt(dgvSimilares.Rows(e.RowIndex).Cells("IDCAT").Value)
                    Button1.Text = "EDITAR"
                ElseIf dgvSimilares.Columns("Eliminar") IsNot Nothing And e.ColumnIndex = dgvSimilares.Columns("Eliminar").Index Then
                    Dim id As Integer = CInt(dgvSimilares.Rows(e.RowIndex).Cells("ID").Value)
                    Dim resp As DialogResult = MessageBox.Show("¿Está seguro que desea eliminar esta subcategoría?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                    If resp = DialogResult.Yes Then

                        'PARA ELIMINAR, PRIMERAMENTE SE VAN A BUSCAR CONINCIDENCIAS EN LOS PRODUCTOS ACTIVOS QUE COINCIDAN CON EL ID DE LA SUBCATEGORIA A DAR DE BAJA
                        Dim query1 As String = "SELECT COUNT(*) FROM Productos WHERE id_SubCategoria = @ID"
                        Dim command1 As New SqlCommand(query1, conexion)
                        command1.Parameters.AddWithValue("@ID", id)
                        Dim count As Integer = Convert.ToInt32(command1.ExecuteScalar())

                        '------SI SE ENCONTRARON COINCIDENCIAS SE NOTIFICARA AL USUARIO QUE NO SE PUEDEN ELIMINAR REGISTROS PORQUE ESTAN RELACIONADOS
                        If count > 0 Then
                            MessageBox.Show("No se pueden eliminar registros ya relacionados")
                        Else
                            ' This only marks the row disabled, so its code keeps counting toward
                            ' the next number for its prefix.
                            Using comando As New SqlCommand("UPDATE Producto_SubCategorias SET IsDisabled = 1 WHERE id_ProductoSubCategoria = @id_productoSubCategoria", conexion)
                                comando.Parameters.AddWithValue("@id_productoSubCategoria", id)
                                comando.ExecuteNonQuery()

                            End Using
                            MsgBox("La subcategoria fue eliminada.")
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
End Class
