' Lets a purchasing user review products still flagged as new, then edit and validate them or
' reject them. LoadData rebuilds the grid of pending, not-disabled products and binds the unit,
' category and business-type lists. Clicking a row fills the edit fields through
' dgvDetalle1_CellClick. Editing takes two clicks of Button5, tracked in modificarOpc, and both
' validate paths set prod_nuevo to NULL so the row leaves the grid on reload. Validation and
' rejection also build a notice for the product's creator in enviarCorreo, which reads the id from
' the grid's current row.
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.IO
Imports System.Net.Mail


Public Class frmVerficarProductos

    ''' <summary>
    ''' Edit-mode flag: set to 1 once the user confirms a modification in Button5, and reset to 0
    ''' after saving or cancelling. Button5 and btnCancelar branch on it.
    ''' </summary>
    Dim modificarOpc As Int32
    ''' <summary>
    ''' True while CellClick fills the fields from the clicked row, so the subcategory handler keeps
    ''' the stored code.
    ''' </summary>
    Dim cargandoProducto As Boolean
    ''' <summary>
    ''' Puts the form into edit mode. The detail fields and combos become editable and the image and
    ''' cancel buttons become active, while delete and validate are switched off so a half-edited
    ''' row cannot be removed or validated.
    ''' </summary>
    Sub HABILITARBOTONES()
        btn_Eliminar.Enabled = False
        btn_validar.Enabled = False
        btnCancelar.Enabled = True
        Button2.Enabled = True
        txtCodigo.ReadOnly = False
        txtNombreProducto.ReadOnly = False
        txtModelo.ReadOnly = False
        txtDescripcionDetallada.ReadOnly = False
        txtStockMin.ReadOnly = False
        txtStockMax.ReadOnly = False
        cmbCategories.Enabled = True
        cboSubCategoria.Enabled = True
        cmbUnidades.Enabled = True


    End Sub

    ''' <summary>
    ''' Reverse of HABILITARBOTONES: locks the detail fields read-only and re-enables delete and
    ''' validate. It is called after a save or a cancel.
    ''' </summary>
    Sub DESHABILITARBOTONES()

        btn_Eliminar.Enabled = True
        btn_validar.Enabled = True
        btnCancelar.Enabled = False
        Button2.Enabled = False
        txtCodigo.ReadOnly = True
        txtNombreProducto.ReadOnly = True
        txtModelo.ReadOnly = True
        txtDescripcionDetallada.ReadOnly = True
        txtStockMin.ReadOnly = True
        txtStockMax.ReadOnly = True
        cmbCategories.Enabled = False
        cboSubCategoria.Enabled = False
        cmbUnidades.Enabled = False


    End Sub

    ''' <summary>
    ''' Rebuilds the grid columns from scratch. Clearing the columns also drops every row, which is
    ''' why LoadData calls this before refilling. Column 0 holds id_producto and is hidden, yet the
    ''' handlers read the product id from Cells(0).
    ''' </summary>
    Private Sub formato_DgvDetalle1()
        dgvDetalle1.Columns.Clear()
        dgvDetalle1.Columns.Add("0", "ID")
        dgvDetalle1.Columns.Add("1", "NO.")
        dgvDetalle1.Columns.Add("2", "CODIGO")
        dgvDetalle1.Columns.Add("3", "PRODUCTO")
        dgvDetalle1.Columns.Add("4", "PRESENTACION")
        dgvDetalle1.Columns.Add("5", "DEPARTAMENNTO")
        dgvDetalle1.Columns.Add("6", "SUBCATEGORIA")
        dgvDetalle1.Columns.Add("7", "USUARIO")
        dgvDetalle1.Columns.Add("8", "FECHA DE ALTA")
        dgvDetalle1.Columns(0).Visible = False
    End Sub

    ''' <summary>
    ''' Fills the grid with products still pending review (PROD_NUEVO = 0 and not disabled). The
    ''' LEFT JOINs keep products that lack a subcategory, category or creating user, and leave those
    ''' cells empty.
    ''' </summary>
    Private Sub cargar_dgvDetalle1()
        Dim contador As Int32 = 0
        Dim Cmd As SqlClient.SqlCommand
        Cmd = New SqlClient.SqlCommand("select id_producto, prod_codigo, prod_nombre, prod_modelo, P.id_categoriaProducto, P.id_SubCategoria, SC.Nombre, C.Nombre, U.nombre_completo, P.TimeSpan 
                                        FROM PRODUCTOS P 
                                        LEFT JOIN Producto_SubCategorias SC ON SC.id_ProductoSubCategoria = P.id_SubCategoria 
                                        LEFT JOIN Producto_Categorias C ON C.id_ProductoCategoria = P.id_categoriaProducto 
                                        LEFT JOIN Usuarios U ON U.id_usuario = P.IdUsuarioCreo
                                        WHERE PROD_NUEVO= 0 AND P.IsDisabled = 0", conexion)

        Dim Reader As SqlClient.SqlDataReader
        Reader = Cmd.ExecuteReader()

        Do While Reader.Read
            contador = contador + 1
            ' contador gives a 1-based row number. Reader(7) is the category name and goes under
            ' DEPARTAMENNTO; Reader(6) is the subcategory name. The ids at Reader(4) and Reader(5)
            ' are read but not placed in the grid.
            dgvDetalle1.Rows.Add(Reader(0), contador, Reader(1), Reader(2), Reader(3), Reader(7), Reader(6), Reader(8), Reader(9))
        Loop

        dgvDetalle1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Reader.Close()
    End Sub

    Private Sub frmVerficarProductos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

    ''' <summary>
    ''' Reloads the grid and rebinds the unit, category and business-type combos. It runs on Load
    ''' and again after each validate, save or disable, so the list matches the database at that
    ''' moment.
    ''' </summary>
    Sub LoadData()
        formato_DgvDetalle1()
        cargar_dgvDetalle1()
        Dim sql As String = "SELECT * FROM unidades"

        ' Creamos el adaptador que ejecuta la consulta sql sobre la conexión
        Dim adaptador As New SqlDataAdapter(sql, conexion)

        ' Creamos la tabla 'unidades'
        Dim tabla As New DataTable("unidades")

        ' Rellenamos la tabla con el adaptador
        adaptador.Fill(tabla)

        ' Se asigna la tabla al ComboBox. la propiedad DataSource ya que puede estar enlazado a varios tipos de objetos
        With cmbUnidades
            .DataSource = tabla
            .ValueMember = "id_unidad"
            .DisplayMember = "unidad_tipo"
        End With

        sql = "SELECT * FROM Producto_Categorias"

        ' Creamos el adaptador que ejecuta la consulta sql sobre la conexión
        adaptador = New SqlDataAdapter(sql, conexion)

        ' Creamos la tabla 'categorias'
        tabla = New DataTable("categorias")

        ' Rellenamos la tabla con el adaptador
        adaptador.Fill(tabla)

        ' Se asigna la tabla al ComboBox. la propiedad DataSource ya que puede estar enlazado a varios tipos de objetos
        With cmbCategories
            .DataSource = tabla
            .ValueMember = "id_ProductoCategoria"
            .DisplayMember = "Nombre"
        End With

        sql = "SELECT  * FROM TipoGiroNegocio"

        ' Creamos el adaptador que ejecuta la consulta sql sobre la conexión
        adaptador = New SqlDataAdapter(sql, conexion)

        ' Creamos la tabla 'tipogironegcio'
        tabla = New DataTable("tipogironegcio")

        ' Rellenamos la tabla con el adaptador
        adaptador.Fill(tabla)

        ' Se asigna la tabla al ComboBox. la propiedad DataSource ya que puede estar enlazado a varios tipos de objetos
        With cboTipoGiroNegocio
            .DataSource = tabla
            .ValueMember = "idTipoGiroNegocio"
            .DisplayMember = "Nombre"
        End With
    End Sub

    ''' <summary>
    ''' Clears the detail fields, then reloads the selected product by the id in hidden column 0. It
    ''' reads CurrentRow rather than the event args, which lets Button5 call it directly.
    ''' cargandoProducto stays true for the whole load, so the category and subcategory changes made
    ''' here keep the stored code in txtCodigo.
    ''' </summary>
    Private Sub dgvDetalle1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDetalle1.CellClick
        If modificarOpc = 1 Then
        End If

        Label11.Text = ""
        txtCodigo.Text = ""
        txtNombreProducto.Text = ""
        txtModelo.Text = ""
        txtDescripcionDetallada.Text = ""
        txtStockMin.Text = ""
        txtStockMax.Text = ""

        Dim id_producto = 0
        ' An empty grid leaves every field blank and the flag untouched.
        If dgvDetalle1.RowCount <> 0 Then
            id_producto = dgvDetalle1.CurrentRow.Cells(0).Value
            cargandoProducto = True

            Dim Cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("select prod_codigo, prod_nombre, prod_modelo, prod_descripcion, id_unidad, prod_stockminimo, prod_stockmaximo, prod_foto, id_categoriaProducto, id_SubCategoria, idTipoGiroNegocio from PRODUCTOS where id_producto= @id_producto", conexion)
            Cmd.Parameters.AddWithValue("@id_producto", id_producto)
            Dim Reader As SqlClient.SqlDataReader
            Reader = Cmd.ExecuteReader()

            Do While Reader.Read

                ' Label11 shows the product id; it was cleared above, so a product row that is no
                ' longer found leaves it blank.
                Label11.Text = id_producto

                txtCodigo.Text = Reader(0)
                txtNombreProducto.Text = Reader(1)
                txtModelo.Text = Reader(2)
                txtDescripcionDetallada.Text = Reader(3)

                cmbUnidades.SelectedValue = Reader.Item(4)
                ' Setting the category raises cmbCategories_SelectedIndexChanged, which rebinds
                ' the subcategories. The explicit rebind below repeats that for the same category
                ' so that the stored subcategory can then be selected.
                cmbCategories.SelectedValue = Reader.Item(8)
                cboTipoGiroNegocio.SelectedValue = Reader.Item(10)

                'Cargar las subcategorias
                Dim sql As String = "SELECT * FROM Producto_SubCategorias WHERE id_categoriaProducto=@id_categoriaProducto"

                ' Creamos el adaptador que ejecuta la consulta sql sobre la conexión
                Dim adaptador As New SqlDataAdapter(sql, conexion)
                adaptador.SelectCommand.Parameters.AddWithValue("@id_categoriaProducto", Reader.Item(8))

                ' Creamos la tabla 'subCategorias'
                Dim tabla As New DataTable("subCategorias")

                ' Rellenamos la tabla con el adaptador
                adaptador.Fill(tabla)

                ' Se asigna la tabla al ComboBox. la propiedad DataSource ya que puede estar enlazado a varios tipos de objetos
                With cboSubCategoria
                    .DataSource = tabla
                    .ValueMember = "id_ProductoSubCategoria"
                    .DisplayMember = "Nombre"
                End With

                ' Selecting the stored subcategory raises the subcategory handler, which exits at
                ' once because cargandoProducto is true.
                cboSubCategoria.SelectedValue = Reader.Item(9)
                txtStockMin.Text = Reader(5)
                txtStockMax.Text = Reader(6)
                ' FilePath is put in front of the stored relative path. Button5 strips the same
                ' prefix before saving, so the stored value round-trips unchanged.
                FotoArticulo.ImageLocation = ConfigurationManager.AppSettings("FilePath") & Reader(7)
            Loop

            Reader.Close()
            ' Reset only after the reader loop, so that later subcategory changes made by the user
            ' generate the code again.
            cargandoProducto = False
        End If

    End Sub

    Private Sub dgvDetalle1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDetalle1.CellContentClick
    End Sub


    ''' <summary>
    ''' Picks a product image, uploads it over FTP under a name built from the current code, and
    ''' shows it in FotoArticulo. Nothing is written to the database here; Button5 saves the path
    ''' later.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim openFileDialog As New OpenFileDialog()
        openFileDialog.Filter = "Archivos de imagen|*.jpg;*.jpeg;*.png;*.bmp"
        openFileDialog.Title = "Seleccionar imagen"


        If openFileDialog.ShowDialog = DialogResult.OK Then
            Dim codigoProducto = txtCodigo.Text
            Dim extension As String = Path.GetExtension(openFileDialog.FileName).ToLowerInvariant()
            ' A .bmp passes the dialog filter but fails this check, so it ends in the format
            ' message.
            If (extension = ".jpg" Or extension = ".png" Or extension = ".jpeg") Then

                ' Millisecond ranges from 0 to 999. For code 'A1' at millisecond 457, the file
                ' name becomes 'A1_457.jpg'.
                Dim timeMils As Integer = DateTime.Now.Millisecond And Int32.MaxValue
                Dim fileName As String = codigoProducto & "_" & timeMils & ".jpg"
                Dim rutaImagen As String = "/Requisiciones/FOTOS PRODUCTOS/" & fileName
                Dim homeFilePath = ConfigurationManager.AppSettings("FilePath")

                ' If the upload fails, the method leaves before touching FotoArticulo, so the
                ' preview and the path Button5 would save keep their previous value.
                Try
                    Dim helper As New FTP_Helper()
                    helper.SaveFile(openFileDialog.FileName, ConfigurationManager.AppSettings("FTPHost") & rutaImagen)
                Catch ex As Exception
                    MessageBox.Show("Ocurrio un error al guardar el archivo, favor d eintentarlo mas tarde.")
                    Exit Sub
                End Try

                ' The preview uses FilePath plus the same relative path that was uploaded under
                ' FTPHost. Button5 later removes FilePath and stores '/Requisiciones/FOTOS
                ' PRODUCTOS/A1_457.jpg' in prod_foto.
                FotoArticulo.ImageLocation = homeFilePath & rutaImagen

            Else
                Dim message As String
                Dim style As MsgBoxStyle
                message = "Formato de archivo incorrecto"
                style = MsgBoxStyle.OkOnly

                MsgBox(message, style)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Two-step action. The first click asks for confirmation and switches to edit mode
    ''' (modificarOpc = 1). The next click saves the current row; with no current row it does nothing.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' The image path is captured before any branch, so the save below uses whatever
        ' FotoArticulo shows, whether CellClick loaded it or Button2 uploaded it.
        Dim rutaImagen As String = String.Empty

        If FotoArticulo.ImageLocation IsNot Nothing Then
            rutaImagen = FotoArticulo.ImageLocation
        End If

        ' opc stays -1 when the form is already in edit mode, and -1 can never equal
        ' MsgBoxResult.Yes, so the second click falls through to the save branch. Answering No
        ' leaves modificarOpc unchanged and nothing happens.
        Dim opc As Integer = -1
        If modificarOpc <> 1 Then
            opc = MsgBox("¿Estas seguro que deseas modificar", MsgBoxStyle.YesNo)
        End If

        If (opc = MsgBoxResult.Yes) Then
            modificarOpc = 1
            HABILITARBOTONES()
        ElseIf (modificarOpc = 1) Then
            If dgvDetalle1.CurrentRow Is Nothing Then Exit Sub
            Dim idProducto = dgvDetalle1.CurrentRow.Cells(0).Value
            Dim fotoValor As String = Nothing
            ' With no image, prod_foto is assigned to itself in the SQL, so the column keeps its
            ' value. Otherwise the @prod_foto placeholder is spliced in, and the matching
            ' parameter is added below only in that case, which keeps placeholder and parameter in
            ' step.
            If String.IsNullOrEmpty(rutaImagen) Then
                rutaImagen = "prod_foto"
            Else
                fotoValor = rutaImagen.Replace(ConfigurationManager.AppSettings("FilePath"), "")
                rutaImagen = "@prod_foto"
            End If

            Dim Cmd As SqlClient.SqlCommand
            Dim updateQuery = $"UPDATE PRODUCTOS
            SET prod_codigo = @prod_codigo,
            prod_nombre = @prod_nombre,           
            prod_foto = {rutaImagen},
            prod_stockminimo = @prod_stockminimo,
            prod_stockmaximo = @prod_stockmaximo,
            prod_modelo = @prod_modelo,
            prod_descripcion = @prod_descripcion,
            id_unidad = @id_unidad,
            id_categoriaProducto = @id_categoriaProducto,
            id_SubCategoria = @id_SubCategoria,
            idTipoGiroNegocio = @idTipoGiroNegocio
            WHERE id_producto = @id_producto"

            Cmd = New SqlClient.SqlCommand(updateQuery, conexion)
            Cmd.Parameters.AddWithValue("@prod_codigo", txtCodigo.Text)
            Cmd.Parameters.AddWithValue("@prod_nombre", txtNombreProducto.Text)
            If fotoValor IsNot Nothing Then
                Cmd.Parameters.AddWithValue("@prod_foto", fotoValor)
            End If
            Cmd.Parameters.AddWithValue("@prod_stockminimo", txtStockMin.Text)
            Cmd.Parameters.AddWithValue("@prod_stockmaximo", txtStockMax.Text)
            Cmd.Parameters.AddWithValue("@prod_modelo", txtModelo.Text)
            Cmd.Parameters.AddWithValue("@prod_descripcion", txtDescripcionDetallada.Text)
            ' An empty combo selection sends an empty string instead of a null value.
            Cmd.Parameters.AddWithValue("@id_unidad", If(cmbUnidades.SelectedValue, String.Empty))
            Cmd.Parameters.AddWithValue("@id_categoriaProducto", If(cmbCategories.SelectedValue, String.Empty))
            Cmd.Parameters.AddWithValue("@id_SubCategoria", If(cboSubCategoria.SelectedValue, String.Empty))
            Cmd.Parameters.AddWithValue("@idTipoGiroNegocio", If(cboTipoGiroNegocio.SelectedValue, String.Empty))
            Cmd.Parameters.AddWithValue("@id_producto", If(idProducto, String.Empty))
            Cmd.ExecuteNonQuery()

            ' Same validation update as btn_validar_Click. prod_nuevo becomes NULL, which fails
            ' the grid filter PROD_NUEVO = 0, so the product leaves the list on reload; the
            ' validating user is also recorded.
            Dim query As String = "UPDATE Productos SET prod_nuevo = @prod_nuevo,  IdUserValido = @usuarioID WHERE id_producto = @id_producto"
            Cmd = New SqlClient.SqlCommand(query, conexion)
            Cmd.Parameters.AddWithValue("@prod_nuevo", DBNull.Value)
            Cmd.Parameters.AddWithValue("@id_producto", idProducto)
            Cmd.Parameters.AddWithValue("@usuarioID", usuarioID)
            Cmd.ExecuteNonQuery()

            ' Runs before LoadData because LoadData clears the grid, and enviarCorreo reads the
            ' product id from the current row.
            enviarCorreo(0)
            MsgBox("SE HA GUARDADO Y VALIDADO CORRECTAMENTE EL ARTICULO")
            LoadData()

            modificarOpc = 0
            DESHABILITARBOTONES()

            ' After the reload, the first remaining row is selected and its details are loaded.
            ' Column 0 is hidden by formato_DgvDetalle1, so the CurrentCell branch is skipped and
            ' CellClick works from whatever row the grid reports as current.
            If dgvDetalle1.Rows.Count > 0 Then
                dgvDetalle1.Rows(0).Selected = True

                If dgvDetalle1.Columns(0).Visible Then
                    dgvDetalle1.CurrentCell = dgvDetalle1.Rows(0).Cells(1)
                End If


                Dim args As New DataGridViewCellEventArgs(0, 0)
                dgvDetalle1_CellClick(Me, args)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Leaves edit mode if it is active, then closes the form in every case.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        If modificarOpc = 1 Then
            DESHABILITARBOTONES()
            modificarOpc = 0
        End If


        If modificarOpc = 2 Then
            HABILITARBOTONES()
        End If

        Close()

    End Sub
    ''' <summary>
    ''' A product that requisicion_detalle already references is not disabled; instead
    ''' frmChangeProduct opens with its id and this form. An unused product gets a rejection notice
    ''' and is soft-deleted with IsDisabled = 1, which also removes it from the grid query.
    ''' </summary>
    Private Sub btn_Eliminar_Click(sender As Object, e As EventArgs) Handles btn_Eliminar.Click
        If dgvDetalle1.CurrentRow Is Nothing Then Exit Sub

        Dim Id As Object = dgvDetalle1.CurrentRow.Cells(0).Value
        Dim Cmd As SqlClient.SqlCommand

        ' Any requisicion_detalle row referencing the product sets productoUsado. It stays Nothing
        ' only when no requisition uses the item.
        Cmd = New SqlClient.SqlCommand("SELECT producto FROM requisicion_detalle WHERE producto= @producto", conexion)
        Cmd.Parameters.AddWithValue("@producto", If(Id, String.Empty))
        Dim Reader As SqlClient.SqlDataReader
        Reader = Cmd.ExecuteReader()
        Dim productoUsado As Int32?
        ' Only whether a row exists matters; the loop keeps the last producto value read.
        Do While Reader.Read
            productoUsado = Reader(0)
        Loop

        If productoUsado Is Nothing Then
            ' Called before LoadData, because enviarCorreo reads the current grid row.
            enviarCorreo(1)
            Cmd = New SqlClient.SqlCommand("UPDATE Productos SET IsDisabled = 1 WHERE id_producto= @id_producto", conexion)
            Cmd.Parameters.AddWithValue("@id_producto", If(Id, String.Empty))
            Cmd.ExecuteReader()
            LoadData()
        Else
            Dim productoChange As frmChangeProduct
            productoChange = New frmChangeProduct(Id, Me)
            productoChange.Show()
        End If
    End Sub

    ''' <summary>
    ''' Builds an HTML notice for the product's creator: accionCompras 1 means rejected, and any
    ''' other value means validated. The details and the recipient come from a join keyed on the
    ''' current grid row's id, so a current row must exist when this is called.
    ''' </summary>
    Private Sub enviarCorreo(Optional accionCompras As Int32 = 0)

        Dim id As Object = dgvDetalle1.CurrentRow.Cells(0).Value

        Dim introduccion As String = ""
        Dim accion As String = ""
        Dim asunto As String = ""
        If accionCompras = 1 Then
            introduccion = "Esta es una notificación de que tu artículo fue rechazado por compras, para mas detalles consultar con el departamento de compras."
            accion = "<h3>Se a <font color=""#357C3C"">rechazado</font> tu artículo con las siguietes caracteristicas:</h3>"
            asunto = "Artículo rechazado"
        Else
            introduccion = "Esta es una notificación de que tu artículo ya fue validado y puedes usarlo para crear un requisición:"
            accion = "<h3><font color=""#1C658C"">Se ha validado</font> tu artículo con las siguientes características</h3>"
            asunto = "Alta artículo existosa"
        End If


        Dim detalleQuery As String = "SELECT prod_nombre, prod_descripcion, categoria = PC.Nombre, subcategoria = PS.Nombre, unidad = U.unidad_tipo, US.nombre_usuario, US.correo   FROM Productos P   LEFT JOIN Producto_Categorias PC ON PC.id_ProductoCategoria = P.id_categoriaProducto   LEFT JOIN Producto_SubCategorias PS ON PS.id_ProductoSubCategoria = P.id_SubCategoria   LEFT JOIN Unidades U ON U.id_unidad = P.id_unidad  LEFT JOIN Usuarios US ON US.id_usuario = P.IdUsuarioCreo  WHERE id_producto=@id_producto"


        Dim nombre As String
        Dim descripccion As String
        Dim categoria As String
        Dim subCategoria As String
        Dim usuario As String
        Dim unidad As String
        Dim correo As String

        Using cmd As New SqlCommand(detalleQuery, conexion)
            cmd.Parameters.AddWithValue("@id_producto", If(id, String.Empty))
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            ' Read is called once, so the fields come from the first row. Because of the LEFT
            ' JOINs, the category, subcategory, unit or user columns can be NULL.
            reader.Read()
            nombre = reader("prod_nombre")
            descripccion = reader("prod_descripcion")
            categoria = reader("categoria")
            subCategoria = reader("subcategoria")
            usuario = reader("nombre_usuario")
            unidad = reader("unidad")
            correo = reader("correo")
        End Using

        ' SMTP settings: port 587 with SSL and a 20-second timeout. The password is read from app
        ' settings under a key named after the sender account.
        Dim smtpc As SmtpClient = New SmtpClient("mail.empresa.example")

        With smtpc
            .Port = 587
            .Credentials = New Net.NetworkCredential("notificaciones@empresa.example", ConfigurationManager.AppSettings("notificaciones@empresa.example"))
            .EnableSsl = True
            .Timeout = 20000
        End With
        Dim mail As New MailMessage
        Dim body As String = "<h1><font color=""#FDA856"">Saludos</font></h1>" &
                $"{introduccion} {nombre}" &
                accion &
                $"<font color=""#666666""><b>PRODUCTO:  </b> {nombre}</font><br>" &
                $"<font color=""#666666""><b>DESCRIPCION:  </b> {descripccion}</font><br>" &
                $"<font color=""#666666""><b>DEPARTAMENTO:  </b> {categoria}</font><br>" &
                $"<font color=""#666666""><b>CATEGORIA:  </b> {subCategoria}</font><br>" &
                $"<font color=""#666666""><b>UNIDAD MEDIDA:  </b> {unidad}</font><br><br>"
        Dim subject As String = asunto

        With mail
            .From = New MailAddress("notificaciones@empresa.example")
            .Subject = subject
            .Body = body
            .IsBodyHtml = True
            .Priority = MailPriority.Normal
            .To.Add(correo)
        End With

        Dim emailSucces As Boolean = False

        ' The message is recorded through DbManager.InsertEmailFailed with status 'Attempt'. If
        ' that call throws, a second call records it with the exception text instead.
        Try

            Dim dbMan As DbManager = New DbManager
            dbMan.InsertEmailFailed(correo, subject, body, "Attempt")

            emailSucces = True
        Catch ex As Exception
            Dim dbMan As DbManager = New DbManager
            dbMan.InsertEmailFailed(correo, subject, body, ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Validates the selected product without editing it. It sets prod_nuevo to NULL and stores the
    ''' validating usuarioID, then notifies the creator and reloads, so the row drops out of the
    ''' pending list.
    ''' </summary>
    Private Sub btn_validar_Click(sender As Object, e As EventArgs) Handles btn_validar.Click
        If dgvDetalle1.CurrentRow Is Nothing Then Exit Sub
        Dim Id As Object = dgvDetalle1.CurrentRow.Cells(0).Value

        Dim query As String = "UPDATE Productos SET prod_nuevo = @prod_nuevo,  IdUserValido = @usuarioID WHERE id_producto = @id_producto"
        Dim Cmd As SqlClient.SqlCommand
        Cmd = New SqlClient.SqlCommand(query, conexion)
        Cmd.Parameters.AddWithValue("@prod_nuevo", DBNull.Value)
        Cmd.Parameters.AddWithValue("@id_producto", Id)
        Cmd.Parameters.AddWithValue("@usuarioID", usuarioID)
        Cmd.ExecuteNonQuery()
        ' Must run before LoadData, which clears the grid that enviarCorreo reads.
        enviarCorreo(0)
        MsgBox("EL ARTÍCULO FUE VALIDADO")
        LoadData()
    End Sub

    ''' <summary>
    ''' Rebinding cboSubCategoria here starts the subcategory handler, which regenerates txtCodigo
    ''' unless CellClick is loading a row.
    ''' </summary>
    Private Sub cmbCategories_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCategories.SelectedIndexChanged

        ' SelectedItem is a DataRowView from the bound table, so the id is read by column name.
        Dim categoriaId = cmbCategories.SelectedItem("id_ProductoCategoria")

        If categoriaId Is Nothing Then
            Exit Sub
        End If

        Dim sql As String = "SELECT * FROM Producto_SubCategorias WHERE id_categoriaProducto=@id_categoriaProducto"

        ' Creamos el adaptador que ejecuta la consulta sql sobre la conexión
        Dim adaptador As New SqlDataAdapter(sql, conexion)
        adaptador.SelectCommand.Parameters.AddWithValue("@id_categoriaProducto", categoriaId)

        ' Creamos la tabla 'subCategorias'
        Dim tabla As New DataTable("subCategorias")

        ' Rellenamos la tabla con el adaptador
        adaptador.Fill(tabla)

        ' Se asigna la tabla al ComboBox. la propiedad DataSource ya que puede estar enlazado a varios tipos de objetos
        With cboSubCategoria
            .DataSource = tabla
            .ValueMember = "id_ProductoSubCategoria"
            .DisplayMember = "Nombre"
        End With
    End Sub

    ''' <summary>
    ''' Setting DataSource or SelectedValue from code also raises this event. So every rebind in
    ''' LoadData or cmbCategories rewrites txtCodigo with a generated code; while CellClick loads a
    ''' row, the stored code stays.
    ''' </summary>
    Private Sub cboSubCategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSubCategoria.SelectedIndexChanged
        ' This check covers an empty subcategory list, such as a category that has no
        ' subcategories yet.
        If cboSubCategoria.SelectedItem Is Nothing Then Exit Sub
        Dim subCategoriaId = cboSubCategoria.SelectedItem("id_ProductoSubCategoria")

        If subCategoriaId Is Nothing OrElse cargandoProducto Then
            Exit Sub
        End If

        Dim cantidadProductos As String = ""
        ' Counts the products already in the subcategory and formats the next number to five
        ' digits; for example, 12 existing products give '00013'.
        Dim querylen As String = "SELECT FORMAT(COUNT(*) + 1, '00000') FROM Productos WHERE id_SubCategoria=@id_SubCategoria"

        Using cmd As New SqlCommand(querylen, conexion)
            cmd.Parameters.AddWithValue("@id_SubCategoria", subCategoriaId)
            Dim resultado As Object = cmd.ExecuteScalar()

            ' Verificar si el resultado es DBNull antes de asignarlo a la variable cantidadProductos
            If Not IsDBNull(resultado) Then
                cantidadProductos = CStr(resultado)
            End If
        End Using

        Dim claveCompras As String = ""
        Dim querylenProductoCategoria As String = "SELECT ClaveCompras FROM Producto_SubCategorias WHERE id_ProductoSubCategoria=@id_ProductoSubCategoria"

        Using cmd As New SqlCommand(querylenProductoCategoria, conexion)
            cmd.Parameters.AddWithValue("@id_ProductoSubCategoria", subCategoriaId)
            Dim resultado As Object = cmd.ExecuteScalar()

            ' Verificar si el resultado es DBNull antes de asignarlo a la variable claveCompras
            If Not IsDBNull(resultado) Then
                claveCompras = CStr(resultado)
            End If
        End Using

        ' The '00000' placeholder in ClaveCompras is replaced by that number, so a key of
        ' 'FER-00000' becomes 'FER-00013'. A NULL key gives an empty code, and a key without the
        ' placeholder is used unchanged.
        txtCodigo.Text = claveCompras.Replace("00000", cantidadProductos)
    End Sub
End Class
