' Drives the catalog windows end to end. Each test seeds rows straight into the database with
' Valor and opens a main window for one user through Principal. It then queues handlers for the
' windows a click will open (Luego, Cuando, Responder) and only afterwards presses the main
' window's button inside Ejecutar. Values are captured into locals inside the handlers, before the
' windows are closed, and are asserted together with database reads once the Using block ends. The
' private helpers serve that flow: Escribir types key by key, ElegirArchivo answers a file dialog,
' Png writes a real image for a stored photo path, and Producto and Proveedor insert rows and
' return their new identity.
Imports System.Configuration
Imports System.Drawing
Imports System.IO
Imports System.Reflection

' Catalog jobs (products, categories, subcategories, product verification, suppliers), each from the
' main window's button, then the rules they rest on.
Public Class CatalogTests
    ''' <summary>
    ''' Root folder from the FilePath app setting. Photo paths stored in the database start with a
    ''' slash and are joined to it by plain concatenation, so Raiz &amp; foto is where a photo file
    ''' is expected to be.
    ''' </summary>
    Private Shared ReadOnly Raiz As String = ConfigurationManager.AppSettings("FilePath")
    ' The file the user picks in the next file dialog (Mono's own dialog: file name box, then Open).
    Private Shared Sub ElegirArchivo(ruta As String)
        ' Queued through Cuando rather than run now, so the caller must set it up before the
        ' Ejecutar whose click leads to the dialog.
        Cuando(Of Form)(Sub(d)
                            ' The editable (DropDown style) combo box is taken as the name box.
                            ' First throws if the dialog has none, so the step fails instead of
                            ' typing into another control.
                            d.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = ruta
                            ' AcceptButton is the dialog's default button, so clicking it confirms
                            ' the typed path as Enter would.
                            d.AcceptButton.PerformClick()
                        End Sub)
    End Sub

    ' What the user types in a box: each key goes through the box's KeyPress handlers before it lands.
    Private Shared Sub Escribir(c As Control, texto As String)
        For Each ch In texto
            Dim e As New KeyPressEventArgs(ch)
            ' OnKeyPress is protected on Control, so it is reached through reflection with the
            ' NonPublic and Instance flags. This fires every KeyPress handler the form attached to
            ' the box.
            GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {e})
            ' A key a handler marks Handled is dropped, and a carriage return is never appended.
            ' So "X" & vbCr adds X and then triggers whatever the box does on Enter. Text is
            ' appended, not replaced, so typing into a filled box extends its text.
            If Not e.Handled AndAlso ch <> vbCr Then c.Text &= ch
        Next
        ' Runs once after the last key, not after each one.
        Bombear()
    End Sub

    Private Shared Function Columna(g As DataGridView, nombre As String) As Integer
        ' Looks the column up by its Name. An unknown name gives Nothing and .Index throws, so a
        ' renamed grid column fails here rather than clicking the wrong cell.
        Return g.Columns(nombre).Index
    End Function

    ' A small PNG at that path.
    Private Shared Function Png(ruta As String) As String
        ' CreateDirectory does nothing when the folder already exists, so several tests can share
        ' the photos folder.
        Directory.CreateDirectory(Path.GetDirectoryName(ruta))
        ' A 3 by 2 bitmap. The catalog test expects a loaded width of 3, which tells this file
        ' apart from no image (width 0).
        Using b As New Bitmap(3, 2)
            b.Save(ruta, Imaging.ImageFormat.Png)
        End Using
        ' Returns the same path so the call can be used inline.
        Return ruta
    End Function

    ' A RenveMex article (category and subcategory 1) created by almacen, pending verification or validated.
    Private Shared Function Producto(nombre As String, foto As String, pendiente As Boolean) As Integer
        ' Every product gets the same code, so tests find rows by id or name. pendiente True
        ' stores 0 in prod_nuevo and False stores NULL; the verification tests treat 0 as pending
        ' and NULL as validated. CObj gives both If branches the type Object, and CInt converts
        ' the decimal that SCOPE_IDENTITY returns.
        Return CInt(Valor("INSERT INTO productos (prod_codigo, prod_nombre, prod_foto, prod_modelo, prod_descripcion, prod_stockminimo, prod_stockmaximo, id_unidad, prod_nuevo, id_categoriaProducto, id_SubCategoria, IdUsuarioCreo, idTipoGiroNegocio) " &
                          "VALUES ('PAP-HOJ-00900', @p0, @p1, 'M', 'D', '1', '5', 1, @p2, 1, 1, 4, 1); SELECT SCOPE_IDENTITY()", nombre, foto, If(pendiente, CObj(0), DBNull.Value)))
    End Function

    Private Shared Function Proveedor(nombre As String) As Integer
        ' The three-part table name targets that database whatever database the connection opens.
        ' City is fixed, and the identity is returned so tests can find the row by Provider_ID.
        Return CInt(Valor("INSERT INTO [BD_RenveMex].[dbo].[UTIL_Provider] (ProviderName, City) VALUES (@p0, 'URUAPAN'); SELECT SCOPE_IDENTITY()", nombre))
    End Function

    ' The catalog of "CSTAR. PRODUCTOS" finds a pending product, marks it new, shows its photo; a search
    ' without match empties the list.
    <Fact>
    Public Sub CatalogoMuestraFotoYVaciaSinCoincidencias()
        ' Relative path as stored in prod_foto; Png below writes the real file at Raiz plus this
        ' path.
        Dim foto = "/Requisiciones/FOTOS PRODUCTOS/CATALOGO.png"
        Png(Raiz & foto)
        Producto("PRODUCTO CATALOGO CON FOTO", foto, True)
        ' Sentinels: ancho 0 means no image and filas -1 means the handler never ran, so a skipped
        ' handler fails the asserts instead of passing them.
        Dim nuevo As Object = Nothing, ancho = 0, filas = -1
        Using m = Principal(Of frmMainAlmacen)("almacen")
            ' Queued before the Button10 click below that opens the search window.
            Luego(Of frmBuscarProducto)(Sub(f)
                                           Dim g = Control(Of DataGridView)(f, "dgv_Productos")
                                           ' The text matches only the inserted product's name, so
                                           ' row 0 is that product once Enter runs the search.
                                           Escribir(Control(Of TextBox)(f, "txtBuscarProducto"), "CATALOGO CON FOTO" & vbCr)
                                           ' Read from the grid's ProductoNuevo cell; the product
                                           ' was inserted with prod_nuevo 0, and the assert
                                           ' expects SI.
                                           nuevo = g.Rows(0).Cells("ProductoNuevo").Value
                                           ' Clicking the NOMBRE cell of the row is what fills
                                           ' ImagenArticulo.
                                           ClicCelda(g, 0, Columna(g, "NOMBRE"))
                                           Dim imagen = Control(Of PictureBox)(f, "ImagenArticulo").Image
                                           ancho = If(imagen Is Nothing, 0, imagen.Width)
                                           ' Escribir appends, so the box now holds CATALOGO CON
                                           ' FOTOX. That matches nothing, and the Enter reruns the
                                           ' search.
                                           Escribir(Control(Of TextBox)(f, "txtBuscarProducto"), "X" & vbCr)
                                           filas = g.Rows.Count
                                           f.Close()
                                       End Sub)
            ' The handler above runs only once this click opens the window.
            Ejecutar(Sub() Clic(m, "Button10"))
        End Using
        Assert.Equal("SI", nuevo)
        Assert.Equal(3, ancho)
        Assert.Equal(0, filas)
    End Sub

    ' "NUEVO PRODUCTO" saves two products in a row, each with its photo over FTP, with consecutive codes of
    ' the subcategory's key. Each stock box has its own caption just above it.
    <Fact>
    Public Sub NuevoProductoGuardaDosConCodigosSeguidos()
        ' A fresh category with code TJA, so the subcategory key built on it belongs to this test
        ' alone.
        Dim cat = CInt(Valor("INSERT INTO Producto_Categorias (Nombre, Descripcion) VALUES ('CATEGORIA PRODUCTO NUEVO', 'TJA'); SELECT SCOPE_IDENTITY()"))
        ' Base key TJA-101-00000. The asserts expect the new products to continue from it: 00001
        ' for the first save, then 00002.
        Valor("INSERT INTO Producto_SubCategorias (Nombre, Descripcion, id_categoriaProducto, ClaveCompras) VALUES ('SUB PRODUCTO NUEVO', ' ', @p0, 'TJA-101-00000')", cat)
        ' The picked file lives in the temp folder. The last assert looks under Raiz for the
        ' stored path, which shows the photo was sent where the catalog reads it.
        Dim archivo = Png(Path.Combine(Path.GetTempPath(), "productonuevo.png"))
        Dim rotulos As New List(Of String)
        Using m = Principal(Of frmMainAlmacen)("almacen")
            Luego(Of frmProductos)(Sub(f)
                                      For Each caja In {Control(Of TextBox)(f, "txtStockMin"), Control(Of TextBox)(f, "txtStockMax")}
                                          ' Each stock box takes the label above it with the
                                          ' smallest horizontal offset plus vertical gap. For
                                          ' example, a label 10 px above and 5 px left scores 15
                                          ' and beats one 4 px above and 30 px left, which scores
                                          ' 34.
                                          rotulos.Add(f.Controls.OfType(Of Label).Where(Function(l) l.Top < caja.Top).OrderBy(Function(l) Math.Abs(l.Left - caja.Left) + caja.Top - l.Top).First().Text)
                                      Next
                                      Control(Of ComboBox)(f, "chkCategories").SelectedValue = cat
                                      Clic(f, "Button2")
                                      ' Two saves from the same open window, so the second save
                                      ' has to see the code the first one took.
                                      For Each nombre In {"PRODUCTO NUEVO UNO", "PRODUCTO NUEVO DOS"}
                                          Control(Of TextBox)(f, "txtNombreProducto").Text = nombre
                                          Clic(f, "Button1")
                                      Next
                                      f.Close()
                                  End Sub)
            ' Queued before the click that opens the product window, like the Luego handler above.
            ElegirArchivo(archivo)
            Ejecutar(Sub() Clic(m, "Button6"))
        End Using
        Assert.Equal({"STOCK MIN", "STOCK MAX"}, rotulos)
        Assert.Equal("TJA-101-00001", Valor("SELECT prod_codigo FROM productos WHERE prod_nombre = 'PRODUCTO NUEVO UNO'"))
        Assert.Equal("TJA-101-00002", Valor("SELECT prod_codigo FROM productos WHERE prod_nombre = 'PRODUCTO NUEVO DOS'"))
        ' The second product is stored with prod_nuevo 0, the value Producto uses for a pending
        ' product.
        Assert.Equal(0, CInt(Valor("SELECT prod_nuevo FROM productos WHERE prod_nombre = 'PRODUCTO NUEVO DOS'")))
        ' Raiz joined to the stored prod_foto must be an existing file.
        Assert.True(File.Exists(Raiz & CStr(Valor("SELECT prod_foto FROM productos WHERE prod_nombre = 'PRODUCTO NUEVO DOS'"))))
    End Sub

    ' Purchasing (department 8) edits a product from the catalog ("Editar", GUARDAR), leaves a second edit with
    ' CANCELAR, then disables it ("Eliminar").
    <Fact>
    Public Sub EditarProductoGuardaCancelaYElimina()
        Dim foto = "/Requisiciones/FOTOS PRODUCTOS/EDITAR.png"
        Png(Raiz & foto)
        ' pendiente False stores prod_nuevo NULL, so this product starts out validated.
        Dim id = Producto("PRODUCTO PARA EDITAR", foto, False)
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of frmBuscarProducto)(Sub(f)
                                           Dim g = Control(Of DataGridView)(f, "dgv_Productos")
                                           Escribir(Control(Of TextBox)(f, "txtBuscarProducto"), "PARA EDITAR" & vbCr)
                                           ' The Editar cell is clicked twice, once for each
                                           ' frmEditarProducto handler below, which are queued in
                                           ' the same order. The first edit saves with Button1 and
                                           ' the second leaves with Button3.
                                           ClicCelda(g, 0, Columna(g, "Editar"))
                                           ClicCelda(g, 0, Columna(g, "Editar"))
                                           ' Eliminar asks a question, which is answered by the
                                           ' Responder queued below.
                                           ClicCelda(g, 0, Columna(g, "Eliminar"))
                                           f.Close()
                                       End Sub)
            Luego(Of frmEditarProducto)(Sub(e)
                                           Control(Of TextBox)(e, "txtModelo").Text = "MODELO EDITADO"
                                           Clic(e, "Button1")
                                       End Sub)
            Luego(Of frmEditarProducto)(Sub(e)
                                           Control(Of TextBox)(e, "txtModelo").Text = "SIN GUARDAR"
                                           Clic(e, "Button3")
                                       End Sub)
            ' The second argument is a fragment of the question text to answer, so rewording that
            ' question breaks this step.
            Responder("Yes", "eliminar este artículo")
            Ejecutar(Sub() Clic(m, "Button10"))
        End Using
        ' Only the first edit's model is kept; the cancelled SIN GUARDAR never reaches the row.
        Assert.Equal("MODELO EDITADO", Valor("SELECT prod_modelo FROM productos WHERE id_producto = @p0", id))
        Assert.Equal(foto, Valor("SELECT prod_foto FROM productos WHERE id_producto = @p0", id))
        ' Eliminar leaves the row in place, since it is still found by id, and sets IsDisabled to
        ' 1.
        Assert.Equal(1, CInt(Valor("SELECT IsDisabled FROM productos WHERE id_producto = @p0", id)))
    End Sub

    ' The admin adds a category, changes its code through "Editar" and deletes it; the list is rebuilt each time.
    ' CANCELAR closes the window and the panel opens the next one.
    <Fact>
    Public Sub CategoriaSeAgregaEditaYElimina()
        Using m = Principal(Of frmPanelAdministrador)("admin")
            Luego(Of frmCategorias)(Sub(f)
                                       Dim g = Control(Of DataGridView)(f, "dgvSimilares")
                                       Escribir(Control(Of TextBox)(f, "txtNombre"), "CATEGORIA AGREGADA")
                                       Escribir(Control(Of TextBox)(f, "txtDescripcion"), "TJB")
                                       Clic(f, "Button1")
                                       Escribir(Control(Of TextBox)(f, "txtNombre"), "CATEGORIA AGREGADA ")
                                       ClicCelda(g, 0, Columna(g, "Editar"))
                                       ' Assigned directly rather than typed, so no KeyPress
                                       ' handler sees this change.
                                       Control(Of TextBox)(f, "txtDescripcion").Text = "TJC"
                                       Clic(f, "Button1")
                                       Escribir(Control(Of TextBox)(f, "txtNombre"), "CATEGORIA AGREGADA ")
                                       ClicCelda(g, 0, Columna(g, "Eliminar"))
                                       ' Button3 is CANCELAR. It is clicked through Luego on the
                                       ' form itself rather than directly.
                                       Luego(f, Sub() Clic(f, "Button3"))
                                   End Sub)
            Responder("Yes", "eliminar esta categoría")
            Ejecutar(Sub() Clic(m, "btnCategorias"))
            ' The subcategories window opened by the second press is closed as soon as it appears,
            ' so the run does not wait on it.
            Cuando(Of FrmSubCategorias)(Sub(s) s.Close())
            Ejecutar(Sub() Clic(m, "btnSubCategorias"))
        End Using
        ' The row is found by its name without the trailing space. Editing changed its description
        ' to TJC, and deleting set IsDisabled to 1 instead of removing it.
        Assert.Equal("TJC", Valor("SELECT Descripcion FROM Producto_Categorias WHERE Nombre = 'CATEGORIA AGREGADA'"))
        Assert.Equal(1, CInt(Valor("SELECT IsDisabled FROM Producto_Categorias WHERE Nombre = 'CATEGORIA AGREGADA'")))
    End Sub

    ' The admin adds a subcategory (key TJD-101-00000) and moves it to another category through "Editar" (key
    ' TJE-101-00000), then deletes it: the search no longer lists it. CANCELAR closes the window and the panel opens
    ' the next one.
    <Fact>
    Public Sub SubcategoriaSeAgregaYCambiaDeCategoria()
        ' TJD and TJE are the codes the asserts expect as key prefixes: TJD-101-00000 before the
        ' move and TJE-101-00000 after it.
        Dim a = CInt(Valor("INSERT INTO Producto_Categorias (Nombre, Descripcion) VALUES ('CATEGORIA ORIGEN', 'TJD'); SELECT SCOPE_IDENTITY()"))
        Dim b = CInt(Valor("INSERT INTO Producto_Categorias (Nombre, Descripcion) VALUES ('CATEGORIA DESTINO', 'TJE'); SELECT SCOPE_IDENTITY()"))
        ' Sentinels: clave Nothing and quedan -1 show the handler never reached those reads.
        Dim clave As Object = Nothing, quedan = -1
        Using m = Principal(Of frmPanelAdministrador)("admin")
            Luego(Of FrmSubCategorias)(Sub(f)
                                          Dim g = Control(Of DataGridView)(f, "dgvSimilares")
                                          Control(Of ComboBox)(f, "cboCategoria").SelectedValue = a
                                          Escribir(Control(Of TextBox)(f, "txtNombre"), "SUBCATEGORIA MOVIDA")
                                          Clic(f, "Button1")
                                          ' Read inside the handler, right after the first save,
                                          ' because the later edit rewrites the same row.
                                          clave = Valor("SELECT ClaveCompras FROM Producto_SubCategorias WHERE Nombre = 'SUBCATEGORIA MOVIDA'")
                                          Escribir(Control(Of TextBox)(f, "txtNombre"), "SUBCATEGORIA MOVIDA ")
                                          ClicCelda(g, 0, Columna(g, "Editar"))
                                          ' After Editar loads the row, changing the category and
                                          ' saving must rebuild the key from category b's code.
                                          Control(Of ComboBox)(f, "cboCategoria").SelectedValue = b
                                          Clic(f, "Button1")
                                          Escribir(Control(Of TextBox)(f, "txtNombre"), "SUBCATEGORIA MOVIDA")
                                          ClicCelda(g, 0, Columna(g, "Eliminar"))
                                          ' The same search is typed again after Eliminar. A count
                                          ' of 0 means the disabled subcategory is no longer
                                          ' listed.
                                          Escribir(Control(Of TextBox)(f, "txtNombre"), "SUBCATEGORIA MOVIDA")
                                          quedan = g.Rows.Count
                                          Luego(f, Sub() Clic(f, "Button3"))
                                      End Sub)
            Responder("Yes", "eliminar esta subcategoría")
            Ejecutar(Sub() Clic(m, "btnSubCategorias"))
            ' The categories window opened by the second press is closed as soon as it appears.
            Cuando(Of frmCategorias)(Sub(c) c.Close())
            Ejecutar(Sub() Clic(m, "btnCategorias"))
        End Using
        Assert.Equal("TJD-101-00000", clave)
        Assert.Equal("TJE-101-00000", Valor("SELECT ClaveCompras FROM Producto_SubCategorias WHERE Nombre = 'SUBCATEGORIA MOVIDA'"))
        ' CInt is applied because Valor returns the column as Object.
        Assert.Equal(b, CInt(Valor("SELECT id_categoriaProducto FROM Producto_SubCategorias WHERE Nombre = 'SUBCATEGORIA MOVIDA'")))
        Assert.Equal(0, quedan)
    End Sub

    ' Purchasing modifies a pending product ("PRODUCTOS NUEVOS"): it is validated, keeps its code and its photo still loads.
    <Fact>
    Public Sub VerificarModificaYValidaConservandoFoto()
        Dim foto = "/Requisiciones/FOTOS PRODUCTOS/VERIFICAR.png"
        Png(Raiz & foto)
        Dim id = Producto("PRODUCTO POR VERIFICAR", foto, True)
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of frmVerficarProductos)(Sub(f)
                                              Dim g = Control(Of DataGridView)(f, "dgvDetalle1")
                                              ' The row is found by the id in column 0 rather than
                                              ' by position, since other pending products may be
                                              ' listed. First throws if the product is missing
                                              ' from the list.
                                              ClicCelda(g, g.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = id).Index, 3)
                                              ' Button5 is MODIFICAR. It is pressed once before
                                              ' txtModelo changes and once after, and the asserts
                                              ' show the second press saved the change.
                                              Clic(f, "Button5")
                                              Control(Of TextBox)(f, "txtModelo").Text = "MODELO VERIFICADO"
                                              Clic(f, "Button5")
                                              f.Close()
                                          End Sub)
            ' Answers the confirmation that MODIFICAR raises.
            Responder("Yes", "deseas modificar")
            Ejecutar(Sub() Clic(m, "Button8"))
        End Using
        Assert.Equal("MODELO VERIFICADO", Valor("SELECT prod_modelo FROM productos WHERE id_producto = @p0", id))
        ' The code set by Producto survives validation, prod_nuevo turns from 0 to NULL, and the
        ' stored photo path still points at a file.
        Assert.Equal("PAP-HOJ-00900", Valor("SELECT prod_codigo FROM productos WHERE id_producto = @p0", id))
        Assert.True(IsDBNull(Valor("SELECT prod_nuevo FROM productos WHERE id_producto = @p0", id)))
        Assert.True(File.Exists(Raiz & CStr(Valor("SELECT prod_foto FROM productos WHERE id_producto = @p0", id))))
    End Sub

    ' The administrator's product verification with no product pending: "VALIDAR" and a second "MODIFICAR" do nothing
    ' and the window stays usable.
    <Fact>
    Public Sub VerificarSinPendientesNoFalla()
        ' Clears the pending flag on every product in the table, not only this test's rows, so the
        ' verification list opens with nothing pending.
        Valor("UPDATE productos SET prod_nuevo = NULL WHERE prod_nuevo = 0")
        Dim abierta = False
        Using m = Principal(Of frmPanelAdministrador)("admin")
            Luego(Of frmVerficarProductos)(Sub(f)
                                              Clic(f, "btn_validar")
                                              Clic(f, "Button5")
                                              Clic(f, "Button5")
                                              ' Read before Close; True shows the window was still
                                              ' open after the three clicks.
                                              abierta = f.Visible
                                              f.Close()
                                          End Sub)
            ' Queued in case the second MODIFICAR asks a question; nothing asserts that it was
            ' used.
            Responder("Yes", "deseas modificar")
            Ejecutar(Sub() Clic(m, "btnVerificarProductos"))
        End Using
        Assert.True(abierta)
    End Sub

    ' The supplier list of "Proveedores"; "Eliminar" disables the supplier and the rebuilt list lacks it; the
    ' same search then finds nothing and leaves the list empty, without an error.
    <Fact>
    Public Sub EliminarProveedorLoQuitaDeLaLista()
        Dim id = Proveedor("PROVEEDOR POR ELIMINAR")
        ' Sentinels: -1 stays if the handler never ran, so a skipped handler cannot pass as 0.
        Dim quedan = -1, vacia = -1
        Using m = Principal(Of frmMainAlmacen)("almacen")
            Luego(Of frmBuscarProveedor)(Sub(f)
                                            Dim g = Control(Of DataGridView)(f, "dgv_BuscarProveedor")
                                            Escribir(Control(Of TextBox)(f, "txtBuscar"), "POR ELIMINAR" & vbCr)
                                            ' Deletes row 0 of the list the name search returned.
                                            ClicCelda(g, 0, Columna(g, "btnDelete"))
                                            ' Counts the rows in the rebuilt list that still carry
                                            ' this supplier's id; 0 means it is gone, whatever
                                            ' else is listed.
                                            quedan = g.Rows.Cast(Of DataGridViewRow).Count(Function(r) CInt(r.Cells("Provider_ID").Value) = id)
                                            ' A lone Enter adds nothing to the box, so the same
                                            ' search reruns. The list is expected to be empty.
                                            Escribir(Control(Of TextBox)(f, "txtBuscar"), vbCr)
                                            vacia = g.Rows.Count
                                            f.Close()
                                        End Sub)
            Ejecutar(Sub() Clic(m, "btnProveedor"))
        End Using
        Assert.Equal(0, quedan)
        Assert.Equal(0, vacia)
        ' An empty result must not be reported as a loading error.
        Assert.DoesNotContain(Mensajes, Function(t) t.StartsWith("Error al cargar"))
        ' IsDisabled is read through CBool, so any nonzero value counts as disabled.
        Assert.True(CBool(Valor("SELECT IsDisabled FROM [BD_RenveMex].[dbo].[UTIL_Provider] WHERE Provider_ID = @p0", id)))
    End Sub

    ' "Nuevo" creates a supplier; "Editar" on its row changes its city. The list is rebuilt after each.
    <Fact>
    Public Sub ProveedorSeCreaYEdita()
        Using m = Principal(Of frmMainAlmacen)("almacen")
            ' Button5 on the supplier list opens frmProveedores, whose handler is queued next.
            Luego(Of frmBuscarProveedor)(Sub(f) Clic(f, "Button5"))
            Luego(Of frmProveedores)(Sub(p)
                                        Control(Of TextBox)(p, "txtNombre").Text = "PROVEEDOR NUEVO"
                                        Control(Of TextBox)(p, "txtCiudad").Text = "URUAPAN"
                                        Clic(p, "btnGuardar")
                                    End Sub)
            Ejecutar(Sub() Clic(m, "btnProveedor"))
            ' This handler did not close the supplier list, so it is still open here. Single
            ' throws if there are none or several.
            Dim b = Application.OpenForms.OfType(Of frmBuscarProveedor).Single()
            Dim g = Control(Of DataGridView)(b, "dgv_BuscarProveedor")
            ' Queued before the Editar click below, so it drives the window that click opens.
            Luego(Of frmProveedores)(Sub(p)
                                        Control(Of TextBox)(p, "txtCiudad").Text = "ZAMORA"
                                        Clic(p, "btnGuardar")
                                    End Sub)
            ' The typing and the click run inside Ejecutar because the click opens the window the
            ' handler above waits for.
            Ejecutar(Sub()
                       Escribir(Control(Of TextBox)(b, "txtBuscar"), "PROVEEDOR NUEVO" & vbCr)
                       ClicCelda(g, 0, Columna(g, "btnEdit"))
                   End Sub)
            ' Closed by hand, since no handler closes this window.
            b.Close()
        End Using
        Assert.Equal("ZAMORA", Valor("SELECT City FROM [BD_RenveMex].[dbo].[UTIL_Provider] WHERE ProviderName = 'PROVEEDOR NUEVO'"))
    End Sub

    ' A unit-4 warehouse user sees a supplier's movements ("Ver Movimientos").
    <Fact>
    Public Sub HistorialProveedorMuestraSusPartidas()
        ' A user of business unit 4 and department 33, logged in below as almacen4.
        Valor("INSERT INTO Usuarios (nombre_usuario, contraseña_usuario, nombre_completo, correo, IdTipoUsuario, id_departamento, id_unidadNegocio) VALUES ('almacen4', '1234', 'ALMACEN UNIDAD 4', 'almacen4@empresa.example', 4, 33, 4)")
        Dim prov = Proveedor("PROVEEDOR CON HISTORIAL")
        ' One batch: the requisition is inserted, then its detail uses SCOPE_IDENTITY() as
        ' id_requi. The final SCOPE_IDENTITY returns the detail's own id, the one movement the
        ' history must show.
        Dim detalle = CInt(Valor("INSERT INTO requisicion (id_usuario, status_requi, terminado) VALUES (4, 1, 1); INSERT INTO requisicion_detalle (id_requi, producto, cantidad, id_proveedor, status_partida, id_segmentoNegocio) VALUES (SCOPE_IDENTITY(), 1, 3, @p0, 5, 17); SELECT SCOPE_IDENTITY()", prov))
        Dim partidas As New List(Of Integer)
        Using m = Principal(Of frmMainAlmacen)("almacen4")
            Luego(Of frmBuscarProveedor)(Sub(f)
                                            Dim g = Control(Of DataGridView)(f, "dgv_BuscarProveedor")
                                            Escribir(Control(Of TextBox)(f, "txtBuscar"), "CON HISTORIAL" & vbCr)
                                            ClicCelda(g, 0, Columna(g, "btnHistory"))
                                            f.Close()
                                        End Sub)
            Luego(Of frmHistorialProveedor)(Sub(h)
                                               ' Collects id_detalle from every history row; the
                                               ' assert requires exactly the single inserted
                                               ' detail.
                                               partidas.AddRange(Control(Of DataGridView)(h, "dgvHistorial").Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("id_detalle").Value)))
                                               Clic(h, "btnCerrar")
                                           End Sub)
            Ejecutar(Sub() Clic(m, "btnProveedor"))
        End Using
        Assert.Equal({detalle}, partidas)
    End Sub

    ' A category with subcategories, or a subcategory with products, is not deleted.
    <Fact>
    Public Sub BorrarCategoriaOSubcategoriaEnUsoSeRechaza()
        ' Chain in use: this category has the subcategory below, and that subcategory has a
        ' product.
        Dim cat = CInt(Valor("INSERT INTO Producto_Categorias (Nombre, Descripcion) VALUES ('CATEGORIA EN USO', 'TRA'); SELECT SCOPE_IDENTITY()"))
        Dim subcat = CInt(Valor("INSERT INTO Producto_SubCategorias (Nombre, Descripcion, id_categoriaProducto, ClaveCompras) VALUES ('SUBCATEGORIA EN USO', ' ', @p0, 'TRA-101-00000'); SELECT SCOPE_IDENTITY()", cat))
        Valor("INSERT INTO productos (prod_codigo, prod_nombre, id_categoriaProducto, id_SubCategoria) VALUES ('TRA-101-00001', 'PRODUCTO DE LA SUBCATEGORIA', @p0, @p1)", cat, subcat)
        Dim avisos As New List(Of String)
        Using m = Principal(Of frmPanelAdministrador)("admin")
            For Each paso In {"btnCategorias", "btnSubCategorias"}
                ' The same delete steps serve both windows; only the window type, the typed name
                ' and the confirmation text differ.
                Dim eliminar = Sub(f As Form, nombre As String)
                                   Dim g = Control(Of DataGridView)(f, "dgvSimilares")
                                   Escribir(Control(Of TextBox)(f, "txtNombre"), nombre)
                                   ClicCelda(g, 0, Columna(g, "Eliminar"))
                                   f.Close()
                               End Sub
                If paso = "btnCategorias" Then
                    Luego(Of frmCategorias)(Sub(f) eliminar(f, "CATEGORIA EN USO "))
                    Responder("Yes", "eliminar esta categoría")
                Else
                    Luego(Of FrmSubCategorias)(Sub(f) eliminar(f, "SUBCATEGORIA EN USO "))
                    Responder("Yes", "eliminar esta subcategoría")
                End If
                Ejecutar(Sub() Clic(m, paso))
                ' avisos gathers Mensajes after each button press; the assert expects the refusal
                ' text exactly twice, once per window.
                avisos.AddRange(Mensajes)
            Next
        End Using
        Assert.Equal(2, avisos.Where(Function(t) t = "No se pueden eliminar registros ya relacionados").Count())
        ' Both rows keep IsDisabled 0 after the refused deletes.
        Assert.Equal(0, CInt(Valor("SELECT IsDisabled FROM Producto_Categorias WHERE id_ProductoCategoria = @p0", cat)))
        Assert.Equal(0, CInt(Valor("SELECT IsDisabled FROM Producto_SubCategorias WHERE id_ProductoSubCategoria = @p0", subcat)))
    End Sub

    ' Rules of ELIMINAR in product verification: a pending product no requisition uses is disabled; one in use is
    ' first replaced in its requisitions through frmChangeProduct, then disabled.
    <Fact>
    Public Sub EliminarEnVerificacionDeshabilitaOReemplaza()
        ' Both products are pending with an empty photo path.
        Dim libre = Producto("PRODUCTO SIN USO", "", True)
        Dim usado = Producto("PRODUCTO EN USO", "", True)
        ' Only usado is referenced, through one requisition detail with quantity 2. The detail's
        ' id is returned to check the replacement.
        Dim detalle = CInt(Valor("INSERT INTO requisicion (id_usuario, status_requi, terminado) VALUES (4, 1, 1); INSERT INTO requisicion_detalle (id_requi, producto, cantidad, id_segmentoNegocio) VALUES (SCOPE_IDENTITY(), @p0, 2, 17); SELECT SCOPE_IDENTITY()", usado))
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of frmVerficarProductos)(Sub(f)
                                              Dim g = Control(Of DataGridView)(f, "dgvDetalle1")
                                              ' libre is handled first, so the single
                                              ' frmChangeProduct handler queued below belongs to
                                              ' usado.
                                              For Each id In {libre, usado}
                                                  ClicCelda(g, g.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = id).Index, 3)
                                                  Clic(f, "btn_Eliminar")
                                              Next
                                          End Sub)
            Luego(Of frmChangeProduct)(Sub(c)
                                          ' Product id 2 is chosen as the replacement, and the
                                          ' detail is asserted to point at it afterwards.
                                          Control(Of ComboBox)(c, "cboProducts").SelectedValue = 2
                                          Clic(c, "Button5")
                                          ' The verification window's own handler never closes it,
                                          ' so it is closed from here.
                                          Application.OpenForms.OfType(Of frmVerficarProductos).Single().Close()
                                      End Sub)
            Ejecutar(Sub() Clic(m, "Button8"))
        End Using
        Assert.Equal(1, CInt(Valor("SELECT IsDisabled FROM productos WHERE id_producto = @p0", libre)))
        Assert.Equal(2, CInt(Valor("SELECT producto FROM requisicion_detalle WHERE id_detalle = @p0", detalle)))
        Assert.Equal(1, CInt(Valor("SELECT IsDisabled FROM productos WHERE id_producto = @p0", usado)))
    End Sub

    ' Only department 8 gets the catalog's "Editar" and "Eliminar" columns (almacen is of department 33).
    <Fact>
    Public Sub CatalogoSinEdicionFueraDelDepartamento8()
        Dim visibles As New List(Of Boolean)
        Using m = Principal(Of frmMainAlmacen)("almacen")
            Luego(Of frmBuscarProducto)(Sub(f)
                                           Dim g = Control(Of DataGridView)(f, "dgv_Productos")
                                           ' Read as soon as the window opens, before any search
                                           ' or click.
                                           visibles.Add(g.Columns("Editar").Visible)
                                           visibles.Add(g.Columns("Eliminar").Visible)
                                           f.Close()
                                       End Sub)
            Ejecutar(Sub() Clic(m, "Button10"))
        End Using
        Assert.Equal({False, False}, visibles)
    End Sub
End Class
