' Lets a user swap the product on one requisition line, the requisicion_detalle row whose
' id_detalle is _idPartida. On load it shows that line's current product and fills cboProducts
' with the products whose prod_nuevo is NULL. Each change of selection runs a query that fills the
' new-product panel. Button5 writes the chosen id_producto back to the line and returns OK.
' Button7 runs a search dialog, reloads the list and preselects idProducto. Every command runs on
' conexion, which must already be open.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO

Public Class frmChangePartidaProduct
    ''' <summary>
    ''' Set only by the parameterised constructor, so with the parameterless one it stays 0 and the
    ''' load query looks for id_detalle = 0.
    ''' </summary>
    Private _idPartida As Integer
    Sub New()
        InitializeComponent()
    End Sub

    Sub New(idPartida As Integer)
        MyBase.New()
        InitializeComponent()
        _idPartida = idPartida
    End Sub

    Private Sub frmChangePartidaProduct_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' One Try covers both loads, so an error in the current-product query shows its message
        ' and leaves the combo unfilled.
        Try
            ' # Obtenemos datos del artículo actual
            ' --------------------------------------
            Dim cmdProduct As New SqlCommand($"SELECT P.prod_codigo, P.prod_nombre, P.prod_modelo, P.prod_descripcion, PC.Nombre As Departamento, PS.Nombre As Categoria, U.unidad_tipo,P.prod_foto
                                        FROM requisicion_detalle RD 
                                        LEFT JOIN Productos P ON P.id_producto = RD.producto 
                                        LEFT JOIN Producto_Categorias PC ON PC.id_ProductoCategoria = P.id_categoriaProducto
                                        LEFT JOIN Producto_SubCategorias PS ON PS.id_ProductoSubCategoria = P.id_SubCategoria 
                                        LEFT JOIN Unidades U ON U.id_unidad =	P.id_unidad
                                        WHERE id_detalle = {_idPartida}", conexion)
            Using readerProduct As SqlDataReader = cmdProduct.ExecuteReader()
            ' If no row matches, the boxes keep their designer text; if several match, the last
            ' row's values remain.
            While readerProduct.Read()
                ' # Producto actual
                txtActualProd_Nombre.Text = readerProduct(1)
                ' Without this check the model box keeps its previous text when the column is
                ' NULL.
                If Not IsDBNull(readerProduct(2)) And readerProduct(2) IsNot Nothing Then
                    txtActualProd_Modelo.Text = readerProduct(2)
                End If
                ' ToString turns a DBNull into an empty string, so these columns need no separate
                ' null check.
                txtActualProd_Description.Text = readerProduct(3).ToString()
                txtActualProd_Dept.Text = readerProduct(4).ToString()
                txtCategory.Text = readerProduct(5).ToString()
                txtUnidadMedida.Text = readerProduct(6).ToString()
                ' Image Product
                If Not String.IsNullOrEmpty(readerProduct(7).ToString()) Then
                    ' prod_foto is appended to the FilePath setting with no separator added, so
                    ' FilePath must end with one: "C:\fotos\" plus "a.PNG" gives "C:\fotos\a.PNG".
                    Dim rutaImagen As String = ConfigurationManager.AppSettings("FilePath") & readerProduct(7)
                    ' Lower-casing lets ".PNG" match the list, while any other extension, such as
                    ' ".pdf", clears the picture instead of loading it.
                    Dim extension As String = Path.GetExtension(rutaImagen).ToLower()
                    Dim imageExtensions As String() = {".jpg", ".jpeg", ".png", ".bmp", ".gif"}
                    If imageExtensions.Contains(extension) Then
                        ImagenArticuloActual.ImageLocation = rutaImagen
                    Else
                        ImagenArticuloActual.Image = Nothing
                    End If
                Else
                    ImagenArticuloActual.Image = Nothing
                End If
            End While
            readerProduct.Close()
            End Using

            ' # Esto es para llenar el combo
            ' ------------------------------
            Dim cmd = New SqlCommand("SELECT id_producto, prod_codigo, prod_nombre, prod_modelo from Productos WHERE prod_nuevo IS NULL", conexion)
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            Dim dt As New DataTable()
            ' dt.Load reads the rows and closes the reader once no result sets remain, so the
            ' connection is free when binding raises SelectedIndexChanged and that handler opens
            ' its own reader.
            dt.Load(reader)
            ' DataSource is bound before ValueMember is set, which is why the selection handler
            ' reads the DataRowView first rather than relying on SelectedValue.
            With cboProducts
                .DataSource = dt
                .ValueMember = "id_producto"
                .DisplayMember = "prod_nombre"
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' SelectedItem is a DataRowView, indexed late-bound by column name.
        If cboProducts.SelectedItem IsNot Nothing AndAlso cboProducts.SelectedItem("id_producto") IsNot Nothing Then
            Dim idProductoNuevo = cboProducts.SelectedItem("id_producto")
            ' Only the producto column of the single line identified by _idPartida changes.
            Dim query As String = "UPDATE requisicion_detalle SET producto = @id_producto WHERE id_detalle = @id"
            Using cmd As New SqlCommand(query, conexion)
                cmd.Parameters.AddWithValue("@id_producto", idProductoNuevo)
                cmd.Parameters.AddWithValue("@id", _idPartida)
                cmd.ExecuteNonQuery()
            End Using

            ' Setting DialogResult closes the modal form and reports OK. The else branch instead
            ' leaves it open after the message.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MessageBox.Show("Debes seleccionar un producto para cambiar")
        End If

    End Sub

    Private Sub cboProducts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProducts.SelectedIndexChanged
        Dim id As Integer
        Try
            ' An empty selection maps to -1, and the query then returns no row, so the new-product
            ' boxes keep their earlier values.
            If cboProducts.SelectedItem IsNot Nothing Then
                id = Convert.ToInt32(CType(cboProducts.SelectedItem, DataRowView)("id_producto"))
            Else
                id = -1
            End If
        Catch ex As Exception
            ' Fallback for when SelectedItem cannot be cast to DataRowView: the id is taken from
            ' SelectedValue instead.
            If cboProducts.SelectedValue IsNot Nothing Then
                id = Convert.ToInt32(cboProducts.SelectedValue)
            Else
                id = -1
            End If
        End Try


        ' # Esta otra parte es para cargar los datos del articulo nuevo
        ' -------------------------------------------------------------
        Dim cmd = New SqlCommand($"SELECT P.prod_codigo, P.prod_nombre, P.prod_modelo, P.prod_descripcion, PC.Nombre As Departamento, PS.Nombre As Categoria, U.unidad_tipo,P.prod_foto
                                        FROM Productos P 
                                        LEFT JOIN Producto_Categorias PC ON PC.id_ProductoCategoria = P.id_categoriaProducto
                                        LEFT JOIN Producto_SubCategorias PS ON PS.id_ProductoSubCategoria = P.id_SubCategoria 
                                        LEFT JOIN Unidades U ON U.id_unidad =	P.id_unidad
                                        WHERE P.id_producto = {id}", conexion)
        ' The reader is opened outside the Try, and Finally closes it so the next selection or
        ' Button5's update can use the connection.
        Dim reader As SqlDataReader = cmd.ExecuteReader()
        Try
            While (reader.Read())
                ' Every column is checked and blanked when NULL, so values from an earlier
                ' selection don't remain on a row that lacks them.
                If Not IsDBNull(reader(1)) AndAlso reader(1) IsNot Nothing Then
                    txtNewProd_Nombre.Text = reader(1).ToString()

                Else
                    txtNewProd_Nombre.Text = String.Empty
                End If

                If Not IsDBNull(reader(2)) AndAlso reader(2) IsNot Nothing Then
                    txtNewProd_Modelo.Text = reader(2).ToString()
                Else
                    txtNewProd_Modelo.Text = String.Empty
                End If

                If Not IsDBNull(reader(3)) AndAlso reader(3) IsNot Nothing Then
                    txtNewProd_Description.Text = reader(3).ToString()
                Else
                    txtNewProd_Description.Text = String.Empty
                End If

                If Not IsDBNull(reader(4)) AndAlso reader(4) IsNot Nothing Then
                    txtNewProd_Department.Text = reader(4).ToString()
                Else
                    txtNewProd_Department.Text = String.Empty
                End If

                If Not IsDBNull(reader(5)) AndAlso reader(5) IsNot Nothing Then
                    txtNewProd_Category.Text = reader(5).ToString()
                Else
                    txtNewProd_Category.Text = String.Empty
                End If

                If Not IsDBNull(reader(6)) AndAlso reader(6) IsNot Nothing Then
                    txtNewProd_UnidadMedida.Text = reader(6).ToString()
                Else
                    txtNewProd_UnidadMedida.Text = String.Empty
                End If

                ' Same image rule as on load: the configured path plus prod_foto, shown only for
                ' the listed extensions.
                If Not String.IsNullOrEmpty(reader(7).ToString()) Then
                    Dim rutaImagen As String = ConfigurationManager.AppSettings("FilePath") & reader(7)
                    Dim extension As String = Path.GetExtension(rutaImagen).ToLower()
                    Dim imageExtensions As String() = {".jpg", ".jpeg", ".png", ".bmp", ".gif"}
                    If imageExtensions.Contains(extension) Then
                        ImageArticuloNew.ImageLocation = rutaImagen
                    Else
                        ImageArticuloNew.Image = Nothing
                    End If
                Else
                    ImageArticuloNew.Image = Nothing
                End If
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            reader.Close()
        End Try
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' After the search dialog returns OK, the list is reloaded from Productos and made
        ' editable with autocomplete over its items.
        If frmBuscarProducto.ShowDialog() = DialogResult.OK Then
            Dim strConsulta = "SELECT id_producto, prod_codigo, prod_nombre, prod_modelo from Productos WHERE prod_nuevo IS NULL"
            Dim adp = New SqlDataAdapter(strConsulta, conexion)
            Dim dtDatos = New DataTable("productos")
            adp.Fill(dtDatos)
            With Me.cboProducts
                .DataSource = dtDatos
                .ValueMember = "id_producto"
                .DisplayMember = "prod_nombre"
                .DropDownStyle = ComboBoxStyle.DropDown
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With
            ' Clearing the selection runs the handler with id -1, so nothing stays selected if
            ' idProducto is not found.
            cboProducts.SelectedIndex = -1
            ' Selecting only after this lookup finds the row keeps an unknown id out of
            ' SelectedValue. Setting SelectedValue raises SelectedIndexChanged, which fills the
            ' new-product panel.
            Dim commando As New SqlCommand("select ID_PRODUCTO from PRODUCTOS where id_PRODUCTO= @id", conexion)
            commando.Parameters.AddWithValue("@id", idProducto)

            Dim dr As SqlDataReader = commando.ExecuteReader()

            Dim idEncontrado As Object = Nothing
            If dr.Read = True Then
                idEncontrado = dr(0)
            End If
            dr.Close()
            If idEncontrado IsNot Nothing Then
                cboProducts.SelectedValue = idEncontrado
            End If
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' Closing a modal form this way leaves DialogResult as Cancel for the caller, and no
        ' update is made.
        Me.Close()
    End Sub
End Class
