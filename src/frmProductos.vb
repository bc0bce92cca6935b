' Registers a new product. On load, the form fills the unit, category and business-type lists from
' the database and proposes a product code for the chosen subcategory. The user picks a photo,
' which is uploaded by FTP. Saving inserts the row, computes the next code and, for business units
' other than 4, builds and records a notification email. Every query runs on the shared connection
' conexion, which must already be open for commands and readers. Each reader is closed before the
' next command, because without MARS a connection allows one open reader. numeroCodigo carries the
' latest product id into enviarCorreo.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Mail
Imports System.Configuration

Public Class frmProductos

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Dim nombreProducto As String
    Dim modeloProducto As String
    Dim codigoSKU As String = ""
    ''' <summary>
    ''' Holds the latest product id as text. frmProductos_Load and Button1_Click set it, and
    ''' enviarCorreo reads it to look up the saved row.
    ''' </summary>
    Dim numeroCodigo As String = ""

    ''' <summary>
    ''' getData fills this list with entries shaped as "name , model", one per product, sorted by
    ''' name.
    ''' </summary>
    Private DataCollection As New AutoCompleteStringCollection()
    Private dst As DataSet

    ''' <summary>
    ''' Any failure is swallowed, so the collection may be left empty or partly filled. The DataSet
    ''' is kept in dst.
    ''' </summary>
    Private Sub getData(dataCollection As AutoCompleteStringCollection)
        Try
            ' Consulta SQL para obtener tanto el nombre como el modelo
            Dim query As String = "SELECT prod_nombre, PROD_MODELO FROM productos ORDER BY PROD_NOMBRE ASC"
            Dim da As New SqlDataAdapter(query, conexion)

            dst = New DataSet()
            da.Fill(dst)

            ' Verificar que la tabla no esté vacía
            If dst.Tables(0).Rows.Count > 0 Then
                ' Agregar tanto el nombre como el modelo al DataCollection
                For Each rowItem As DataRow In dst.Tables(0).Rows
                    ' Column 0 is the name and column 1 the model, so a row with name A and model
                    ' B becomes "A , B".
                    dataCollection.Add(rowItem(0).ToString() & " , " & rowItem(1).ToString())
                Next
            End If
        Catch ex As Exception


        End Try
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim v_archivo As String = String.Empty

        ' ImageLocation is set only by Button2_Click after a successful upload, so a form without
        ' an uploaded photo cannot be saved.
        If FotoArticulo.ImageLocation IsNot Nothing Then
            Dim filePath As String
            filePath = ConfigurationManager.AppSettings("FilePath")
            v_archivo = FotoArticulo.ImageLocation
            ' Removes the FilePath setting prefix so only the relative path is stored. For
            ' example, FilePath + "/Requisiciones/FOTOS PRODUCTOS/X_317.jpg" becomes
            ' "/Requisiciones/FOTOS PRODUCTOS/X_317.jpg".
            v_archivo = v_archivo.Replace(filePath, "")
        Else
            MessageBox.Show("Debes seleccionar una IMAGEN")
            Return
        End If

        Try
            ' Runs before Validate, so an empty description never reaches the database; "NA" is
            ' stored instead.
            If txtDescripcionDetallada.Text = "" Then txtDescripcionDetallada.Text = "NA"

            If Not Validate() Then Return
            ' The parameter spelled @tipoArtuculo must match the name used in AddWithValue below,
            ' or the insert fails for a missing parameter.
            Dim cmd As New SqlCommand("INSERT INTO PRODUCTOS (prod_codigo, prod_nombre, prod_foto, prod_preciocompra, prod_stock, prod_stockminimo, prod_stockmaximo, prod_marca, id_unidad, id_proveedor, prod_modelo, prod_descripcion, prod_nuevo, id_categoriaProducto, id_SubCategoria, IdUsuarioCreo, idTipoGiroNegocio, tipoArticulo, clasificacion) VALUES (@prod_codigo, @prod_nombre, @prod_foto, @prod_preciocompra, @prod_stock, @prod_stockminimo, @prod_stockmaximo, @prod_marca, @id_unidad, @id_proveedor, @prod_modelo, @prod_descripcion, @prod_nuevo, @id_categoriaProducto, @id_SubCategoria, @IdUsuarioCreo, @IdTipoGiroNegocio, @tipoArtuculo, @clasificacion)", conexion)

            cmd.Parameters.AddWithValue("@prod_codigo", txtCodigo.Text)
            cmd.Parameters.AddWithValue("@prod_nombre", txtNombreProducto.Text)
            cmd.Parameters.AddWithValue("@prod_foto", v_archivo)

            ' Purchase price, stock, brand and supplier always start at 0 for a new product. The
            ' stock limits are passed as the raw text of their boxes.
            cmd.Parameters.AddWithValue("@prod_preciocompra", 0)
            cmd.Parameters.AddWithValue("@prod_stock", 0)

            cmd.Parameters.AddWithValue("@prod_stockminimo", txtStockMin.Text)
            cmd.Parameters.AddWithValue("@prod_stockmaximo", txtStockMax.Text)
            cmd.Parameters.AddWithValue("@prod_marca", 0)
            cmd.Parameters.AddWithValue("@id_unidad", cmbUnidades.SelectedValue)
            cmd.Parameters.AddWithValue("@id_proveedor", 0)


            cmd.Parameters.AddWithValue("@prod_modelo", txtModelo.Text)
            cmd.Parameters.AddWithValue("@prod_descripcion", txtDescripcionDetallada.Text)

            ' For business unit 4, Validate has already required both combos, so SelectedItem is
            ' not Nothing here. Other units store 0 and empty strings instead.
            If unidadNegocioUsuario = 4 Then
                cmd.Parameters.AddWithValue("@prod_nuevo", DBNull.Value)
                cmd.Parameters.AddWithValue("@tipoArtuculo", cbTipo.SelectedItem.ToString)
                cmd.Parameters.AddWithValue("@clasificacion", cbClasificacion.SelectedItem.ToString)
            Else
                cmd.Parameters.AddWithValue("@prod_nuevo", 0)
                cmd.Parameters.AddWithValue("@tipoArtuculo", "")
                cmd.Parameters.AddWithValue("@clasificacion", "")
            End If


            cmd.Parameters.AddWithValue("@id_categoriaProducto", chkCategories.SelectedValue)
            cmd.Parameters.AddWithValue("@id_SubCategoria", cobSubCategorias.SelectedValue)
            cmd.Parameters.AddWithValue("@IdUsuarioCreo", usuarioID)
            cmd.Parameters.AddWithValue("@IdTipoGiroNegocio", cboGiroNegocio.SelectedValue)

            ' ExecuteNonQuery needs conexion open. If it throws, the catch shows the message and
            ' none of the steps that follow run.
            cmd.ExecuteNonQuery()

            MsgBox("SE HAN GUARDADO CORRECTAMENTE SUS DATOS")
            ' Clears the inputs, including the code, before the next code is computed below.
            limpiarForm()

            ' Takes the highest id as the row just inserted. enviarCorreo uses that value to read
            ' the product back.
            Dim q As New SqlCommand("SELECT MAX(id_producto) FROM productos ", conexion)

            Dim qLector As SqlDataReader
            qLector = q.ExecuteReader

            qLector.Read()
            numeroCodigo = qLector(0)
            qLector.Close()

            Dim itemsVar As String = ""
            ' SelectedItem is a DataRowView bound in chkCategories_SelectedIndexChanged, so the id
            ' is read by column name. The subcategory stays selected after limpiarForm.
            Dim idCodigoSubcategory = cobSubCategorias.SelectedItem("id_ProductoSubCategoria")
            ' COUNT now includes the new row, so the proposed code moves one step ahead. With 42
            ' products in the subcategory, FORMAT gives "00043".
            Dim query As String = "SELECT FORMAT(COUNT(*) + 1, '00000') FROM Productos WHERE id_SubCategoria=@idSubCategoria"
            Using cmd2 As New SqlCommand(query, conexion)
                cmd2.Parameters.AddWithValue("@idSubCategoria", idCodigoSubcategory)
                Dim items = cmd2.ExecuteScalar()
                If Not IsDBNull(items) Then
                    itemsVar = items
                End If
            End Using

            Dim codigoVar As String = ""
            query = "SELECT ClaveCompras FROM Producto_SubCategorias WHERE id_ProductoSubCategoria=@idSubCategoria"
            Using cmd2 As New SqlCommand(query, conexion)
                cmd2.Parameters.AddWithValue("@idSubCategoria", idCodigoSubcategory)
                Dim codigo = cmd2.ExecuteScalar()
                If Not IsDBNull(codigo) Then
                    codigoVar = codigo
                End If
            End Using

            ' Puts the padded count into the subcategory's ClaveCompras template. "ABC-00000" with
            ' "00043" becomes "ABC-00043". A template without "00000" is used unchanged, and a
            ' NULL template yields an empty code.
            txtCodigo.Text = codigoVar.Replace("00000", itemsVar)


            If unidadNegocioUsuario <> 4 Then
                enviarCorreo()
            End If

            ' Setting DialogResult reports OK to a caller that opened the form with ShowDialog.
            ' The form may close at that point.
            Me.DialogResult = DialogResult.OK
            txtNombreProducto.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Loads the business types, then selects a default from unidadNegocioUsuario: units 1 and 3
    ''' select 1, unit 2 selects 2, unit 4 selects 3 and unit 5 selects 4. The checks are
    ''' independent. Only unit 1 or departamento 8 enables the combo; no branch disables it.
    ''' </summary>
    Private Sub cargar_TipoGiroNegocio()
        Dim cadena As String
        cadena = "SELECT [idTipoGiroNegocio], [Nombre] FROM [TipoGiroNegocio]"
        Dim da As New SqlDataAdapter(cadena, conexion)
        Dim dt As New DataTable("GiroNegocio")

        da.Fill(dt)

        With cboGiroNegocio
            .DataSource = dt
            .ValueMember = "idTipoGiroNegocio"
            .DisplayMember = "Nombre"
        End With

        If unidadNegocioUsuario = 3 Then
            cboGiroNegocio.SelectedValue = 1
        End If

        If unidadNegocioUsuario = 1 Then
            cboGiroNegocio.SelectedValue = 1
            cboGiroNegocio.Enabled = True
        End If

        If unidadNegocioUsuario = 2 Then
            cboGiroNegocio.SelectedValue = 2
        End If

        If unidadNegocioUsuario = 4 Then
            cboGiroNegocio.SelectedValue = 3
        End If

        If unidadNegocioUsuario = 5 Then
            cboGiroNegocio.SelectedValue = 4
        End If

        If departamentoUsuario = 8 Then
            cboGiroNegocio.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Reads the product with numeroCodigo as the id. LEFT JOINs keep the row even when a category,
    ''' subcategory, unit or user is missing. The method then builds an HTML notice and records it
    ''' through DbManager.InsertEmailFailed with status "Attempt".
    ''' </summary>
    Private Sub enviarCorreo()
        Dim producto As String
        Dim descripcion As String
        Dim departamento As String
        Dim categoria As String
        Dim unidad As String
        Dim usuarioOrigen As String

        Dim query As String = "SELECT prod_nombre, prod_descripcion, categoria = PC.Nombre, subcategoria = PS.Nombre, unidad = U.unidad_tipo, US.nombre_usuario   FROM Productos P   LEFT JOIN Producto_Categorias PC ON PC.id_ProductoCategoria = P.id_categoriaProducto   LEFT JOIN Producto_SubCategorias PS ON PS.id_ProductoSubCategoria = P.id_SubCategoria   LEFT JOIN Unidades U ON U.id_unidad = P.id_unidad  LEFT JOIN Usuarios US ON US.id_usuario = P.IdUsuarioCreo  WHERE id_producto=@idProducto"
        Using cmd2 As New SqlCommand(query, conexion)
            cmd2.Parameters.AddWithValue("@idProducto", numeroCodigo)
            Dim dr = cmd2.ExecuteReader()

            ' Read is not checked, so the row for numeroCodigo must exist for the field reads to
            ' succeed.
            dr.Read()

            producto = dr("prod_nombre")
            descripcion = dr("prod_descripcion")
            departamento = dr("categoria")
            categoria = dr("subcategoria")
            usuarioOrigen = dr("nombre_usuario")
            unidad = dr("unidad")
            dr.Close()
        End Using

        ' SMTP settings are port 587, SSL, and a 10-second timeout. The password comes from the
        ' app setting keyed by the sender account.
        Dim SmtpServer As New SmtpClient("mail.empresa.example")
        SmtpServer.Port = 587
        SmtpServer.Credentials = New Net.NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example"))
        SmtpServer.EnableSsl = True
        SmtpServer.Timeout = 10000


        ' The body is HTML, so the product fields are inserted as markup text. IsBodyHtml below
        ' must stay True for the tags to render.
        Dim mailbody As String = $"Esta es una notificación de alta de articulo: {producto}"
        mailbody &= "<h1><font color=""#FDA856"">Saludos, Compras</font></h1><h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">dado de alta</font> un nuevo articulo con las siguientes características</h3>"
        mailbody &= $"<font color=""#666666""><b>USUARIO:  </b> {usuarioOrigen}</font><br>"
        mailbody &= $"<font color=""#666666""><b>PRODUCTO:  </b> {producto}</font><br>"
        mailbody &= $"<font color=""#666666""><b>DESCRIPCION:  </b> {descripcion}</font><br>"
        mailbody &= $"<font color=""#666666""><b>DEPARTAMENTO:  </b> {departamento}</font><br>"
        mailbody &= $"<font color=""#666666""><b>CATEGORIA:  </b> {categoria}</font><br>"
        mailbody &= $"<font color=""#666666""><b>UNIDAD MEDIDA:  </b> {unidad}</font><br><br>"

        Dim mail As New MailMessage With {
.From = New MailAddress("notificaciones@empresa.example"),
.Subject = "ALTA PRODUCTO",
.Body = mailbody,
.IsBodyHtml = True,
.Priority = MailPriority.Normal
}
        Dim recipients As String
        ' EmailShopping may hold one address or a comma-separated list, since
        ' MailAddressCollection.Add accepts either.
        recipients = ConfigurationManager.AppSettings("EmailShopping")

        mail.To.Add(recipients)

        ' Only the logging call is wrapped. A failure there is shown to the user and does not
        ' abort the save that already succeeded.
        Try
            Dim gestorDb As New DbManager
            gestorDb.InsertEmailFailed(recipients, "ALTA PRODUCTO", mailbody, "Attempt")
        Catch ex As Exception
            MessageBox.Show($"Error al enviar el correo: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Checks stop at the first failure, and each failure shows its own message. Unit 4 needs a
    ''' classification first, then a type. Every unit then needs a name. The ?. with If(..., "")
    ''' turns an unselected combo into "".
    ''' </summary>
    Private Function Validate() As Boolean
        Dim descripcion = txtDescripcionDetallada.Text
        Dim nombre = txtNombreProducto.Text

        Dim clasificacionProveedor = If(cbClasificacion.SelectedItem?.ToString(), "")
        Dim tipoArticulo = If(cbTipo.SelectedItem?.ToString(), "")

        Dim modelo = txtModelo.Text
        Dim errorMessage As String = ""
        Dim isValid As Boolean = True

        If unidadNegocioUsuario = 4 Then
            If clasificacionProveedor = "" Then
                errorMessage = "El campo clasificacion es requerido"
                isValid = False
                MessageBox.Show(errorMessage, "Error de validación")
                Return isValid
            End If

            If tipoArticulo = "" Then
                errorMessage = "El campo tipo de articulo es requerido"
                isValid = False
                MessageBox.Show(errorMessage, "Error de validación")
                Return isValid
            End If
        End If


        If String.IsNullOrEmpty(nombre) Then
            errorMessage = "El campo nombre es requerido"
            isValid = False
        End If


        If Not String.IsNullOrEmpty(errorMessage) Then
            MessageBox.Show(errorMessage, "Error de validación")
        End If

        Return isValid

    End Function

    ''' <summary>
    ''' Uploads the chosen image by FTP under a name built from the current code. On success,
    ''' ImageLocation is pointed at the FilePath setting plus that path, which lets Button1_Click
    ''' save.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim extensionNvo As String = ""
        Dim nombreStandar As String = ""

        OpenFileDialog1.Title = "Seleccione imagen de producto"
        ' The text before each "|" is the label shown in the dialog; the text after it is the
        ' pattern used to match files.
        OpenFileDialog1.Filter = "Imagen Files (*.JPG, *.PNG, *.JPEG ) | *.jpg; *.png; *.jpeg |" & "Todos los Archivos (*.*)|*.*"

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim v_codigo = txtCodigo.Text

            Dim extension As String = Path.GetExtension(OpenFileDialog1.FileName)


            ' The comparison is case-sensitive. Only all-lowercase or all-uppercase .jpg, .png and
            ' .jpeg pass; ".Jpg" is rejected.
            If extension = ".jpg" Or extension = ".png" Or extension = ".jpeg" Or extension = ".JPG" Or extension = ".PNG" Or extension = ".JPEG" Then

                ' Now.Millisecond is 0–999 and the mask leaves it unchanged. Code "ABC-00042" at
                ' millisecond 317 gives "ABC-00042_317.jpg". The suffix is always .jpg, whatever
                ' the source format.
                Dim v_aleatorio As Integer = Now.Millisecond And &H7FFFFFFF

                Dim v_nombre As String = v_codigo & "_" & v_aleatorio & ".jpg"
                Dim filePath As String
                nombreStandar = "/Requisiciones/FOTOS PRODUCTOS/" & v_nombre


                filePath = ConfigurationManager.AppSettings("FilePath")

                Try
                    Dim n As New FTP_Helper
                    ' The destination is the FTPHost setting joined with nombreStandar. Any
                    ' failure leaves ImageLocation untouched, so the photo is not accepted.
                    n.SaveFile(OpenFileDialog1.FileName, ConfigurationManager.AppSettings("FTPHost") & nombreStandar)
                Catch ex As Exception
                    MessageBox.Show("Ocurrió un error al guardar el archivo, favor de intentarlo mas tarde.")
                    Return
                End Try

                FotoArticulo.ImageLocation = filePath & nombreStandar


            Else
                MsgBox("Formato de archivo incorrecto")

            End If

        Else
            MsgBox("No seleccionaste nada")

        End If

    End Sub

    Private Sub frmProductos_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        txtNombreProducto.Focus()
    End Sub

    ''' <summary>
    ''' The order matters. Binding chkCategories loads its subcategories, which in turn proposes a
    ''' code. The MAX(id_producto) query comes last, after all bindings.
    ''' </summary>
    Private Sub frmProductos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        limpiarForm()

        ' Business unit 4 shows the classification and type combos, and relabels two fields.
        If unidadNegocioUsuario = 4 Then
            cbClasificacion.Visible = True
            cbTipo.Visible = True
            Me.Label12.Visible = True
            Me.Label13.Visible = True
            Me.Label5.Text = "CODIGO PROVEEDOR"
            Me.Label6.Text = "APLICACION"
        End If

        dgvSimilares.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        dgvSimilares.ReadOnly = True
        dgvSimilares.AllowUserToAddRows = False


        txtNombreProducto.AutoCompleteMode = AutoCompleteMode.Suggest
        txtNombreProducto.AutoCompleteSource = AutoCompleteSource.CustomSource

        getData(DataCollection)

        cargar_TipoGiroNegocio()

        Dim query2 As String

        query2 = "SELECT * FROM unidades"
        Dim da2 As New SqlDataAdapter(query2, conexion)
        Dim dt2 As New DataTable("unidades")

        da2.Fill(dt2)
        With cmbUnidades
            .DataSource = dt2
            .ValueMember = "id_unidad"
            .DisplayMember = "unidad_tipo"
        End With

        ' Every category except 'MATERIAL EMPAQUE' is offered.
        query2 = "SELECT * FROM Producto_Categorias WHERE Nombre != 'MATERIAL EMPAQUE'"
        da2 = New SqlDataAdapter(query2, conexion)
        dt2 = New DataTable("categorias")

        da2.Fill(dt2)

        With chkCategories
            .DataSource = dt2
            .ValueMember = "id_ProductoCategoria"
            .DisplayMember = "Nombre"
        End With

        Dim y As Integer = 0

        Dim q As New SqlCommand("SELECT MAX(id_producto) FROM productos ", conexion)

        Dim qLector As SqlDataReader
        qLector = q.ExecuteReader

        qLector.Read()
        ' An empty table makes MAX return NULL. The user is told so, and numeroCodigo becomes "1".
        If IsDBNull(qLector(0)) Then
            MsgBox("No hay productos")
            numeroCodigo = 1
        Else
            numeroCodigo = qLector(0)
        End If

        qLector.Close()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.DialogResult = DialogResult.Cancel
        ' Sets Cancel for a ShowDialog caller, then disposes the form directly.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Blocks the characters &lt; &gt; | ? in the model. txtNombreProducto applies the same filter.
    ''' </summary>
    Private Sub txtModelo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtModelo.KeyPress
        If CStr(e.KeyChar) = "<" Or CStr(e.KeyChar) = ">" Or CStr(e.KeyChar) = "|" Or CStr(e.KeyChar) = "?" Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Clears the text inputs and the stock limits, setting stock to "0". Only Image is cleared;
    ''' ImageLocation keeps the last uploaded path.
    ''' </summary>
    Private Sub limpiarForm()
        txtNombreProducto.Text = ""
        txtCodigo.Text = ""
        txtStockMin.Text = ""
        txtDescripcionDetallada.Text = ""
        txtModelo.Text = ""
        txtStockMax.Text = 0
        txtStockMin.Text = 0
        FotoArticulo.Image = Nothing
    End Sub

    Private Sub txtNombreProducto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNombreProducto.KeyPress
        If CStr(e.KeyChar) = "<" Or CStr(e.KeyChar) = ">" Or CStr(e.KeyChar) = "|" Or CStr(e.KeyChar) = "?" Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Binding a new DataSource changes the subcategory selection. That runs
    ''' cobSubCategorias_SelectedIndexChanged, which refreshes the proposed code.
    ''' </summary>
    Private Sub chkCategories_SelectedIndexChanged(sender As Object, e As EventArgs) Handles chkCategories.SelectedIndexChanged
        Dim idCategoriaProducto = chkCategories.SelectedItem("id_ProductoCategoria")

        If idCategoriaProducto Is Nothing Then Exit Sub

        Dim query2 As String

        query2 = "SELECT * FROM Producto_SubCategorias WHERE id_categoriaProducto=@idCategoria"
        Dim cmdSub As New SqlCommand(query2, conexion)
        cmdSub.Parameters.AddWithValue("@idCategoria", idCategoriaProducto)
        Dim da2 As New SqlDataAdapter(cmdSub)
        Dim dt2 As New DataTable("subCategorias")

        da2.Fill(dt2)

        With cobSubCategorias
            .DataSource = dt2
            .ValueMember = "id_ProductoSubCategoria"
            .DisplayMember = "Nombre"
        End With

    End Sub

    ''' <summary>
    ''' Proposes a code from the count of products in the subcategory plus one, padded to five
    ''' digits, placed into the subcategory's ClaveCompras template. Button1_Click repeats this
    ''' computation after an insert.
    ''' </summary>
    Private Sub cobSubCategorias_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cobSubCategorias.SelectedIndexChanged
        If cobSubCategorias.SelectedItem Is Nothing Then Exit Sub
        Dim idCodigoSubcategory = cobSubCategorias.SelectedItem("id_ProductoSubCategoria")

        If idCodigoSubcategory Is Nothing Then Exit Sub

        Dim itemsVar As String = ""

        Dim query As String = "SELECT FORMAT(COUNT(*) + 1, '00000') FROM Productos WHERE id_SubCategoria=@idSubCategoria"
        Using cmd2 As New SqlCommand(query, conexion)
            cmd2.Parameters.AddWithValue("@idSubCategoria", idCodigoSubcategory)
            Dim items = cmd2.ExecuteScalar()
            If Not IsDBNull(items) Then
                itemsVar = items
            End If
        End Using

        Dim codigoVar As String = ""
        query = "SELECT ClaveCompras FROM Producto_SubCategorias WHERE id_ProductoSubCategoria=@idSubCategoria"
        Using cmd2 As New SqlCommand(query, conexion)
            cmd2.Parameters.AddWithValue("@idSubCategoria", idCodigoSubcategory)
            Dim codigo = cmd2.ExecuteScalar()
            If Not IsDBNull(codigo) Then
                codigoVar = codigo
            End If
        End Using

        txtCodigo.Text = codigoVar.Replace("00000", itemsVar)

    End Sub

    ''' <summary>
    ''' Shows similar enabled products as the user types, so duplicates can be spotted. Text shorter
    ''' than three characters after trimming clears the grid instead of querying.
    ''' </summary>
    Private Sub txtNombreProducto_TextChanged(sender As Object, e As EventArgs) Handles txtNombreProducto.TextChanged
        Dim texto As String = txtNombreProducto.Text.Trim()

        If texto.Length < 3 Then
            dgvSimilares.DataSource = Nothing
            Exit Sub
        End If

        ' Consulta con filtro de búsqueda
        Dim query As String = "SELECT prod_nombre, prod_descripcion, prod_modelo
                                    FROM Productos
                                    WHERE (prod_nombre LIKE @texto OR prod_descripcion LIKE @texto OR prod_modelo LIKE @texto) AND (@idTipoGiroNegocio IS NULL OR idTipoGiroNegocio = @idTipoGiroNegocio)
                                    AND IsDisabled = 0"

        Using cmd As New SqlCommand(query, conexion)
            ' "tor" becomes "%tor%", matching anywhere in the name, description or model. A % or _
            ' typed by the user also acts as a wildcard.
            cmd.Parameters.AddWithValue("@texto", "%" & texto & "%")

            ' Unit 4 sees only business type 3. Other units pass NULL, which makes
            ' "@idTipoGiroNegocio IS NULL" true, so every type matches.
            If unidadNegocioUsuario = 4 Then
                cmd.Parameters.AddWithValue("@idTipoGiroNegocio", 3)
            Else
                cmd.Parameters.AddWithValue("@idTipoGiroNegocio", DBNull.Value)
            End If

            Dim da As New SqlDataAdapter(cmd)
            Dim dt2 As New DataTable()

            da.Fill(dt2)
            dgvSimilares.DataSource = dt2
        End Using
    End Sub
End Class
