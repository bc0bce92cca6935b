' Loads one product by id into an edit form, lets the user change its data, subcategory-based code
' and photo, and writes the changes back with a single UPDATE. The constructor stores the id and
' then calls CargarDatosProducto, which fills the lookup combos and the product's fields, so every
' query there depends on idProductoModificar already being set. Changing the department reloads
' the subcategory list, and changing the subcategory regenerates the product code. The photo is
' uploaded by FTP as soon as it is picked, and the save step stores its path relative to the
' FilePath setting.
Imports System.Data.SqlClient
Imports System.Configuration
Public Class frmEditarProducto
    ''' <summary>
    ''' Set during loading to the highest existing product id plus one, or 1 when the table is
    ''' empty.
    ''' </summary>
    Dim numeroCodigo As String = ""
    Private idProductoModificar As Integer
    ''' <summary>
    ''' Binds the business-type combo and then selects the current product's value, so it must run
    ''' after idProductoModificar is assigned.
    ''' </summary>
    Private Sub cargar_TipoGiroNegocio()
        Dim GiroNegocioQuery = $"SELECT [idTipoGiroNegocio], [Nombre] FROM [TipoGiroNegocio]"
        Dim GiroNegocioInfo As New SqlDataAdapter(GiroNegocioQuery, conexion)
        Dim GiroNegocioDT As New DataTable("GiroNegocio")
        GiroNegocioInfo.Fill(GiroNegocioDT)

        With cboGiroNegocio
            .DataSource = GiroNegocioDT
            .ValueMember = "idTipoGiroNegocio" ' Cambiar para que sea el ID del tipo de giro de negocio
            .DisplayMember = "Nombre" ' Mostrar el nombre del tipo de giro de negocio
        End With

        ' Seleccionar el valor de idTipoGiroNegocio del producto actual
        Dim selectedId As Integer
        ' ExecuteReader needs conexion to be open already, unlike SqlDataAdapter.Fill, which opens
        ' and closes a closed connection itself.
        Using command As New SqlCommand("SELECT idTipoGiroNegocio FROM Productos" & vbTab & "WHERE id_producto = @id_producto", conexion)
            command.Parameters.AddWithValue("@id_producto", idProductoModificar)
            Using reader = command.ExecuteReader()
                If reader.Read() Then
                    selectedId = Convert.ToInt32(reader("idTipoGiroNegocio"))
                End If
            End Using
        End Using
        ' If the product row is not found, selectedId stays 0 and that value is assigned as the
        ' selection.
        cboGiroNegocio.SelectedValue = selectedId
        ' The combo is enabled here only for departamentoUsuario 8; otherwise its designer state
        ' is kept.
        If departamentoUsuario = 8 Then
            cboGiroNegocio.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' All data loading happens here rather than in the Load handler, so the fields are filled
    ''' before the form is shown.
    ''' </summary>
    Public Sub New(id As Integer)
        InitializeComponent()
        idProductoModificar = id
        CargarDatosProducto()
    End Sub
    Private Sub CargarDatosProducto()
        cargar_TipoGiroNegocio()
        Dim unidadesQuery As String = "SELECT * FROM unidades"
        Dim unidadesInfo As New SqlDataAdapter(unidadesQuery, conexion)
        Dim unidadesDT As New DataTable("unidades")
        unidadesInfo.Fill(unidadesDT)

        With cboUnidad
            .DataSource = unidadesDT
            .ValueMember = "id_unidad"
            .DisplayMember = "unidad_tipo"
        End With

        ' Every category except the one named MATERIAL EMPAQUE is offered.
        Dim categoriasQuery As String = "SELECT * FROM Producto_Categorias WHERE Nombre != 'MATERIAL EMPAQUE'"
        Dim categoriasInfo As New SqlDataAdapter(categoriasQuery, conexion)
        Dim categoriasDT As New DataTable("categorias")
        categoriasInfo.Fill(categoriasDT)

        ' Binding the DataSource raises cboDepartamento_SelectedIndexChanged, which fills
        ' cboCategoria for the first department before the product's own values are applied.
        With cboDepartamento
            .DataSource = categoriasDT
            .ValueMember = "id_ProductoCategoria"
            .DisplayMember = "Nombre"
        End With

        Using cmd2 As New SqlCommand("SELECT MAX(id_producto) FROM productos", conexion)
            Using r = cmd2.ExecuteReader()
                If r.Read() Then
                    If IsDBNull(r(0)) Then
                        MsgBox("No hay productos")
                        numeroCodigo = 1
                    Else
                        numeroCodigo = CInt(r(0)) + 1
                    End If
                End If
            End Using
        End Using

        'Obtenemos los datos del producto a editar
        Dim Query As String = "SELECT [id_producto], [prod_codigo], [prod_nombre], [prod_foto], [prod_preciocompra], [prod_stock], [prod_stockminimo], [prod_stockmaximo], [prod_marca], [id_unidad], [id_proveedor], [prod_modelo], [prod_descripcion], [prod_nuevo], [id_categoriaProducto], [id_SubCategoria], [IdUsuarioCreo] FROM [dbo].[Productos] WHERE [id_producto] = @id_producto"
        Using commandSeleccionarProducto As New SqlCommand(Query, conexion)
            commandSeleccionarProducto.Parameters.AddWithValue("@id_producto", idProductoModificar)

            Using reader = commandSeleccionarProducto.ExecuteReader()
                If reader.Read() Then
                    ' Asignar los valores obtenidos a los controles correspondientes
                    txtCodigo.Text = reader("prod_codigo").ToString()
                    originalCode = reader("prod_codigo").ToString()
                    txtNombreProducto.Text = reader("prod_nombre").ToString()
                    txtModelo.Text = reader("prod_modelo").ToString()
                    txtDescripcionDetallada.Text = reader("prod_descripcion").ToString()
                    ' Selecting the department reloads the subcategories, and selecting the
                    ' subcategory raises cboCategoria_SelectedIndexChanged. originalSubCategoryId
                    ' is still 0 during both events, so that handler only restores originalCode
                    ' instead of generating a new code. That is why originalCode is set before
                    ' these lines and originalSubCategoryId after them.
                    cboDepartamento.SelectedValue = reader("id_categoriaProducto")
                    cboCategoria.SelectedValue = reader("id_SubCategoria")
                    originalSubCategoryId = reader("id_SubCategoria")
                    cboUnidad.SelectedValue = reader("id_unidad")
                    txtStockMin.Text = reader("prod_stockminimo").ToString()
                    txtStockMax.Text = reader("prod_stockmaximo").ToString()

                    ' prod_foto holds a path relative to the FilePath setting, matching what
                    ' Button1_Click stores.
                    Dim nombreArchivoImagen As String = reader("prod_foto").ToString()

                    ' Verificar si el nombre del archivo de imagen no está vacío o nulo
                    If Not String.IsNullOrEmpty(nombreArchivoImagen) Then
                        ' Obtener la ruta de acceso FTP desde el archivo de configuración
                        Dim rutaFTP As String = ConfigurationManager.AppSettings("FilePath")

                        ' Concatenar la ruta de acceso FTP con el nombre del archivo de imagen
                        nombreArchivoImagen = rutaFTP + nombreArchivoImagen

                        Dim URL As String = nombreArchivoImagen
                        ' For an http base, backslashes become forward slashes so ImageLocation
                        ' gets a usable URL. A file-system base is left unchanged.
                        If rutaFTP.Contains("http") Then
                            nombreArchivoImagen = URL.Replace("\", "/")
                        End If
                        ' Asignar la ruta completa al PictureBox
                        imagenProducto.ImageLocation = nombreArchivoImagen
                    Else
                        ' Si el nombre del archivo de imagen está vacío, se deja la imagen en blanco
                        imagenProducto.Image = Nothing
                    End If
                End If
            End Using
        End Using
    End Sub


    Private Sub limpiarForm()
        txtNombreProducto.Text = ""
        txtCodigo.Text = ""
        txtStockMin.Text = ""
        txtDescripcionDetallada.Text = ""
        txtModelo.Text = ""
        txtStockMax.Text = 0
        txtStockMin.Text = 0
        imagenProducto.Image = Nothing
    End Sub


    ''' <summary>
    ''' Intentionally empty, because the constructor does the loading.
    ''' </summary>
    Private Sub frmEditarProducto_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Saves the edited product. The user must have an image, and blank model and description are
    ''' stored as NA. Any exception, including SQL errors, is shown as a message and the form stays
    ''' open.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim pictureBoxFileLocation As String = String.Empty
            If imagenProducto.ImageLocation IsNot Nothing Then
                Dim rutaFTP As String = ConfigurationManager.AppSettings("FilePath")
                pictureBoxFileLocation = imagenProducto.ImageLocation
                ' Eliminar la ruta de acceso FTP del nombre del archivo
                pictureBoxFileLocation = pictureBoxFileLocation.Replace(rutaFTP, "")

            Else
                MessageBox.Show("Debes seleccionar una IMAGEN")
                Return
            End If
            If txtDescripcionDetallada.Text = "" Then
                txtDescripcionDetallada.Text = "NA"
            End If
            If txtModelo.Text = "" Then
                txtModelo.Text = "NA"
            End If

            ' Form.Validate runs the validation events of the focused control and returns False if
            ' one is cancelled, in which case nothing is saved.
            If Validate() Then

                Using cmd As New SqlCommand("UPDATE PRODUCTOS SET prod_codigo = @prod_codigo, prod_nombre = @prod_nombre, prod_foto = @prod_foto,  prod_stockminimo = @prod_stockminimo, prod_stockmaximo = @prod_stockmaximo, id_unidad = @id_unidad, prod_modelo = @prod_modelo, prod_descripcion = @prod_descripcion, id_categoriaProducto = @id_categoriaProducto, id_SubCategoria = @id_SubCategoria, IdUsuarioCreo = @IdUsuarioCreo, idTipoGiroNegocio = @IdTipoGiroNegocio  WHERE id_producto = @idProductoModificar", conexion)
                    cmd.Parameters.AddWithValue("@prod_nombre", txtNombreProducto.Text)
                    cmd.Parameters.AddWithValue("@prod_foto", pictureBoxFileLocation)
                    cmd.Parameters.AddWithValue("@prod_stockminimo", txtStockMin.Text)
                    cmd.Parameters.AddWithValue("@prod_codigo", txtCodigo.Text)
                    cmd.Parameters.AddWithValue("@prod_stockmaximo", txtStockMax.Text)
                    cmd.Parameters.AddWithValue("@id_unidad", cboUnidad.SelectedValue)
                    cmd.Parameters.AddWithValue("@prod_modelo", txtModelo.Text)
                    cmd.Parameters.AddWithValue("@prod_descripcion", txtDescripcionDetallada.Text)
                    cmd.Parameters.AddWithValue("@id_categoriaProducto", cboDepartamento.SelectedValue)
                    cmd.Parameters.AddWithValue("@id_SubCategoria", cboCategoria.SelectedValue)
                    ' The current user is written to IdUsuarioCreo on every edit.
                    cmd.Parameters.AddWithValue("@IdUsuarioCreo", usuarioID)
                    cmd.Parameters.AddWithValue("@idProductoModificar", idProductoModificar)
                    cmd.Parameters.AddWithValue("@IdTipoGiroNegocio", cboGiroNegocio.SelectedValue)
                    cmd.ExecuteNonQuery()

                    MsgBox("SE HAN GUARDADO CORRECTAMENTE SUS DATOS")
                End Using
                limpiarForm()
                ' Setting DialogResult closes a form opened with ShowDialog and reports OK to the
                ' caller.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        txtNombreProducto.Focus()
    End Sub
    Private Sub cboDepartamento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDepartamento.SelectedIndexChanged
        ' SelectedItem is the bound DataRowView, so it is indexed by column name to get the
        ' category id.
        Dim selectedDepartamento As Object = cboDepartamento.SelectedItem("id_ProductoCategoria")
        If selectedDepartamento IsNot Nothing Then
            Dim subCategoriasQuery As String = "SELECT * FROM Producto_SubCategorias WHERE id_categoriaProducto=@id_categoriaProducto"
            Dim subCategoriasInfo As New SqlDataAdapter(subCategoriasQuery, conexion)
            ' The value is sent as a parameter instead of being concatenated into the SQL.
            subCategoriasInfo.SelectCommand.Parameters.AddWithValue("@id_categoriaProducto", selectedDepartamento)
            Dim subCategoriasDT As New DataTable("subCategorias")
            subCategoriasInfo.Fill(subCategoriasDT)
            With cboCategoria
                .DataSource = subCategoriasDT
                .ValueMember = "id_ProductoSubCategoria"
                .DisplayMember = "Nombre"
            End With
        End If
    End Sub
    ''' <summary>
    ''' The code and subcategory read at load time, used to restore the original code when the user
    ''' returns to the product's own subcategory.
    ''' </summary>
    Private originalCode As String = ""
    ''' <summary>
    ''' 0 means loading has not finished, which suppresses code generation while the combos are
    ''' being bound.
    ''' </summary>
    Private originalSubCategoryId As Integer = 0
    Private Sub cboCategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCategoria.SelectedIndexChanged
        Dim selectedSubCategoria As Object = cboCategoria.SelectedItem("id_ProductoSubCategoria")

        ' The loaded code is kept when the original subcategory is selected again, or during
        ' loading while originalSubCategoryId is still 0.
        If originalSubCategoryId = selectedSubCategoria Or originalSubCategoryId = 0 Then
            txtCodigo.Text = originalCode
        Else
            If selectedSubCategoria IsNot Nothing Then
                Dim numeroProducto As String = ""
                ' The next sequence number is the product count in that subcategory plus one,
                ' padded to five digits. For example, 41 existing products give 00042.
                Dim CategoryCountQuery As String = "SELECT FORMAT(COUNT(*) + 1, '00000') FROM Productos WHERE id_SubCategoria=@id_SubCategoria"
                Using cmd As New SqlCommand(CategoryCountQuery, conexion)
                    cmd.Parameters.AddWithValue("@id_SubCategoria", selectedSubCategoria)
                    Dim result = cmd.ExecuteScalar()
                    If Not IsDBNull(result) Then
                        numeroProducto = result
                    End If
                End Using
                Dim modifiedCode As String = ""
                Dim Query As String = "SELECT ClaveCompras FROM Producto_SubCategorias WHERE id_ProductoSubCategoria=@id_ProductoSubCategoria"
                Using comando As New SqlCommand(Query, conexion)
                    comando.Parameters.AddWithValue("@id_ProductoSubCategoria", selectedSubCategoria)
                    Dim resultado = comando.ExecuteScalar()
                    If Not IsDBNull(resultado) Then
                        modifiedCode = resultado
                    End If
                End Using

                ' The subcategory's ClaveCompras template has its 00000 placeholder replaced by
                ' that number. For example, a template ABC-00000 with a count of 41 gives
                ' ABC-00042.
                txtCodigo.Text = modifiedCode.Replace("00000", numeroProducto)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uploads the chosen picture right away and points the PictureBox at its remote location.
    ''' Button1_Click later reads that location back.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim filePath As String = ""
        Dim fileName As String = ""

        OpenFileDialog1.Title = "Seleccione imagen de producto"
        OpenFileDialog1.Filter = "Imagen Files (*.JPG, *.PNG, *.JPEG ) | *.jpg; *.png; *.jpeg |Todos los Archivos (*.*)|*.*"

        'Well let OpenFileDailog to execute and wait for OK
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            ' The current product code becomes the file-name prefix, so the upload should happen
            ' after the code is final.
            Dim codigoProducto As String = txtCodigo.Text

            Dim SelectedFileExtension As String = System.IO.Path.GetExtension(OpenFileDialog1.FileName)
            ' Only all-lowercase or all-uppercase extensions pass. A mixed-case name such as .Jpg
            ' is rejected.
            If SelectedFileExtension = ".jpg" Or SelectedFileExtension = ".png" Or SelectedFileExtension = ".jpeg" Or SelectedFileExtension = ".JPG" Or SelectedFileExtension = ".PNG" Or SelectedFileExtension = ".JPEG" Then
                ' Millisecond is 0 to 999, and masking with Integer.MaxValue leaves it unchanged.
                ' Code ABC-00042 at 357 ms gives ABC-00042_357.jpg.
                Dim numeroAleatorio As Integer = DateTime.Now.Millisecond And Integer.MaxValue

                ' The stored name always ends in .jpg, whatever the source extension.
                Dim pictureBoxFile As String = codigoProducto + "_" + numeroAleatorio.ToString + ".jpg"
                filePath = "/Requisiciones/FOTOS PRODUCTOS/" + pictureBoxFile

                Dim rutaFTP As String = ConfigurationManager.AppSettings("FilePath")

                Try
                    Dim ftpHelper As New FTP_Helper()
                    ' The file is written to the FTPHost setting plus the relative path. On
                    ' failure the image shown is left unchanged.
                    ftpHelper.SaveFile(OpenFileDialog1.FileName, ConfigurationManager.AppSettings("FTPHost") + filePath)
                Catch ex As Exception
                    MessageBox.Show("Ocurrió un error al guardar el archivo, favor de intentarlo mas tarde.")
                    Return
                End Try

                ' The displayed location is FilePath plus the same relative path, so stripping
                ' FilePath when saving recovers exactly filePath.
                imagenProducto.ImageLocation = rutaFTP + filePath
            Else
                MsgBox("Formato de archivo incorrecto")
            End If
        Else
            MsgBox("No seleccionaste nada")
        End If
    End Sub

    ''' <summary>
    ''' Closes without saving, and any uploaded photo stays on the server.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
