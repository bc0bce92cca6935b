' Backs the new-requisition form's product, department, line-item and attachment handling, all
' through the shared connection `conexion`, which every command here uses without opening it, so
' it must already be open. Choosing a product shows its stock, and ValidateRow checks a line
' before it is added. Clicking a detail row shows its photo and loads its stored files into
' dgvMainArchivosPartida, whose `ruta_archivo` column the click handlers then resolve against the
' `FilePath` app setting. Picking a business unit rebuilds the department combo from the user's
' department and `tipoUsuario`. Picked images are read into `selectedFiles`, and double-clicking
' one writes it to a temp folder and opens it.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmNuevaRequisicion
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents dgvMainArchivosPartida As DataGridView
    Friend WithEvents pbPartidaImagen As PictureBox

    ''' <summary>
    ''' Shows the stock of the product just committed in cmbDescripcionProducto. If the product has
    ''' no row, Read returns False and row(0) throws; the empty Catch then leaves txtStockDisponible
    ''' showing its previous text, as it does for any other failure.
    ''' </summary>
    Private Sub ComboBox1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbDescripcionProducto.SelectionChangeCommitted
        Try
            Dim IDRPODUCTO As Integer = 0

            ' SelectedValue is the bound product id; it is converted to Integer implicitly.
            IDRPODUCTO = cmbDescripcionProducto.SelectedValue

            Dim comando As SqlCommand = New SqlCommand("SELECT prod_stock FROM productos where id_producto=@idProducto ", conexion)
            comando.Parameters.AddWithValue("@idProducto", IDRPODUCTO)
            Using row As SqlDataReader = comando.ExecuteReader
            row.Read()
            ' For a stock of 12 this produces "12 disponibles".
            txtStockDisponible.Text = row(0) & " disponibles"
            row.Close()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button3_Click_2(sender As Object, e As EventArgs)
    End Sub

    Private Sub Button3_Click_3(sender As Object, e As EventArgs)
        ' Only a Yes answer builds a draft; any other answer does nothing.
        Dim resultado = MsgBox("¿Requisicion creada con exito, sin ambargo no fue posible enviar a correo, Deseas Enviarlo manual", vbYesNo)
        If resultado = vbYes Then
            Dim app As Object
            Dim dato As Decimal
            Dim idProducto As Integer = 0
            Dim cantidadListen As Integer = 0
            Dim prod As String = ""
            Dim uni As String = ""
            Dim descri As String = ""
            Dim motivo As String = ""
            dato = Nothing
            ' Late-bound Outlook automation; this throws if Outlook is not installed on the
            ' machine.
            app = CreateObject("Outlook.Application")

            ' Item type 0 is a mail item in the Outlook object model.
            Dim correo = app.CreateItem(0)

            ' The table opens with three header cells, and each detail row below adds cells in the
            ' same order: quantity, product name, reason.
            Dim tables As String = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'><tr style='background-color: #eee;'><th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th><th style='border: 1px solid #ccc; padding: 5px;'>MATERIAL SOLICITADO</th><th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th></tr>"

            If dgv_Detalle.CurrentRow IsNot Nothing Then
                cantidadListen = dgv_Detalle.Rows(Me.dgv_Detalle.CurrentRow.Index).Cells(1).Value
            End If

            ' Every detail row stored under the folio shown in lblFolio becomes one table row. The
            ' folio text is passed as the parameter value as it stands.
            Dim sqlcomand As New SqlCommand("select cantidad, producto, motivo from requisicion_detalle where id_requi= @folio ", conexion)
            sqlcomand.Parameters.AddWithValue("@folio", lblFolio.Text)
            Dim rowx As SqlDataReader = sqlcomand.ExecuteReader

            ' The inner product query runs while rowx is still open on the same connection, so the
            ' connection must allow multiple active result sets for this loop to work.
            While rowx.Read
                dato = rowx(0)
                idProducto = rowx(1)
                motivo = rowx(2)
                ' The detail row holds only the product id, so name and unit are looked up per
                ' row. The inner join drops products without a matching unit, in which case Read
                ' finds nothing and reading TDRROW(0) throws.
                Dim TablaDetalleReque As New SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_descripcion from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
                TablaDetalleReque.Parameters.AddWithValue("@idProducto", idProducto)
                Dim TDRROW As SqlDataReader = TablaDetalleReque.ExecuteReader
                TDRROW.Read()
                prod = TDRROW(0)
                uni = TDRROW(1)

                ' A product with no description gets "NA" instead of DBNull.
                If IsDBNull(TDRROW(2)) Then
                    descri = "NA"
                Else
                    descri = TDRROW(2)
                End If

                ' Values are concatenated into the HTML without encoding, so a product name or
                ' reason containing markup shows up as markup in the mail.
                tables &= "<tr style='border: 1px solid #ccc;'><td style='border: 1px solid #ccc; padding: 5px;'>" & dato & "</td><td style='border: 1px solid #ccc; padding: 5px;'>" & prod & "</td><td style='border: 1px solid #ccc; padding: 5px;'>" & motivo & "</td></tr>"
                TDRROW.Close()
            End While
            rowx.Close()
            ' The table is closed only after all rows are appended, so an empty folio still yields
            ' a valid header-only table.
            tables &= "</table>"

            ' The draft goes to the requester's authorizer and names the requester and department, as
            ' enviar_correo's mail does.
            Dim receptor As New SqlCommand("SELECT correo, nombre_usuario FROM Usuarios where id_usuario=@id_usuario ", conexion)
            receptor.Parameters.AddWithValue("@id_usuario", idAutorizante1(usuarioID))
            Dim rowReceptor As SqlDataReader = receptor.ExecuteReader
            rowReceptor.Read()
            ' Only the first matching user row is read; a missing row makes rowReceptor(0) throw.
            Dim correo_receptor As String = rowReceptor(0)
            Dim nombre_receptor As String = rowReceptor(1)
            rowReceptor.Close()
            Dim emisor As New SqlCommand("SELECT nombre_completo, nombre_departamento FROM Usuarios inner join departamento on usuarios.id_departamento=departamento.id_departamento where id_usuario=@id_usuario ", conexion)
            emisor.Parameters.AddWithValue("@id_usuario", usuarioID)
            Dim rowEmisor As SqlDataReader = emisor.ExecuteReader
            rowEmisor.Read()
            Dim nombre_emisor As String = rowEmisor(0)
            Dim departamento_usuario As String = rowEmisor(1)
            rowEmisor.Close()

            With correo
                .To = correo_receptor
                .Subject = "Se ha emitido una requisición con Folio: #" & lblFolio.Text
                ' The body lists folio, requester and department and then appends the product
                ' table built above.
                .HTMLBody = "<h1> " & " " & "<font color= ""#FDA856"">" & " Saludos, " & nombre_receptor & "</font> </h1>" _
                    & "<h3> " & "<font color= ""#1C658C"">" & " </h3>" _
                    & "<h3> " & "<font color= ""#1C658C"">" & " Se ha " & "<font color= ""#357C3C"">" & " emitido " & "</font> una requisición de materiales, con los siguientes datos: " & "</h3>" _
                    & "<font color= ""#666666"">" & " <b> " & " Folio: " & "</b>" & lblFolio.Text & "</font><br>" _
                    & "<font color= ""#666666"">" & " <b> " & " Solicita: " & "</b>" & nombre_emisor & "</font><br>" _
                    & "<font color= ""#666666"">" & " <b> " & "Departamento: " & "</b>" & departamento_usuario & "</font>" _
                    & "<h3>" & "<b> " & "Lista de productos que se solicita cotización " & "</b></h3>" & tables
            End With
            ' Display opens the draft for the user to review and send by hand; nothing is sent
            ' from here.
            correo.Display()
            correo = Nothing
            app = Nothing
        End If

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Reads from CurrentRow rather than e.RowIndex, so a header click acts on whichever row is
    ''' already current.
    ''' </summary>
    Private Sub dgv_Detalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellClick
        If dgv_Detalle.RowCount > 0 Then
            Dim photoPath As String = dgv_Detalle.Rows(Me.dgv_Detalle.CurrentRow.Index).Cells(5).Value ' The photo path is the sixth cell (index 5)
            ' Cell 0 holds the detail id that keys Archivos_RequisicionDetalle in
            ' LoadArchivosPartida.
            Dim idPartidaSeleccionada As Integer = dgv_Detalle.Rows(Me.dgv_Detalle.CurrentRow.Index).Cells(0).Value

            If Not String.IsNullOrEmpty(photoPath) Then
                ' The photo path (cell 5) points at the product picture
                PictureBox6.ImageLocation = photoPath
            Else
                ' If there is no photo path, you can clear the PictureBox image or set it to null
                PictureBox6.Image = Nothing
            End If

            ' Load archivos for the clicked detalle row
            LoadArchivosPartida(idPartidaSeleccionada)

        End If
    End Sub

    ''' <summary>
    ''' Loads the stored files of one detail line into dgvMainArchivosPartida. The selected column
    ''' names become the grid's column names, so the `ruta_archivo` lookups in the click handlers
    ''' depend on this query.
    ''' </summary>
    Private Sub LoadArchivosPartida(idPartidaSeleccionada As Integer)
        Dim query As String = "SELECT [nombre_archivo], [ruta_archivo] FROM Archivos_RequisicionDetalle WHERE id_detalle = @IdPartida"
        Dim dataTable As New DataTable()

        Using command As New SqlCommand(query, conexion)
            command.Parameters.AddWithValue("@IdPartida", idPartidaSeleccionada)
            Dim adapter As New SqlDataAdapter(command)
            adapter.Fill(dataTable)
        End Using

        ' Clearing DataSource first makes the grid rebuild its columns from the new table instead
        ' of keeping those of the previous one.
        dgvMainArchivosPartida.DataSource = Nothing
        dgvMainArchivosPartida.DataSource = dataTable

    End Sub

    Private Sub dgv_Detalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellContentClick

    End Sub

    Private Sub Button3_Click_4(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Rebuilds cbSegmentoNegocio with the departments of the chosen business unit that this user
    ''' may pick. The user's own department and `tipoUsuario` choose one of seven queries.
    ''' </summary>
    Private Sub cbUnidadNegocio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbUnidadNegocio.SelectedIndexChanged
        ' Reads the id_unidadNegocio column of the selected bound item through late binding.
        Dim unidadSelect = cbUnidadNegocio.SelectedItem("id_unidadNegocio")
        Dim UserDepartamento
        Dim Consulta As String = "SELECT id_departamento FROM Usuarios WHERE id_usuario=@idUsuario"
        Dim resultadoDepartamentoUsuario

        Using cmd As New SqlCommand(Consulta, conexion)
            cmd.Parameters.AddWithValue("@idUsuario", usuarioID)

            ' If the user has no row or a null department, UserDepartamento stays Nothing, and the
            ' @departamento parameter later receives DBNull.
            resultadoDepartamentoUsuario = cmd.ExecuteScalar()
            If Not IsDBNull(resultadoDepartamentoUsuario) Then
                UserDepartamento = resultadoDepartamentoUsuario

            End If
        End Using
        Dim SQL As String = ""


        ' The listed departments see every department of the unit except 14 and 39, but only when
        ' tipoUsuario is not 4. A user of type 4 in one of these departments is handled by the
        ' later branches instead.
        If (UserDepartamento = 5 _
            Or UserDepartamento = 8 _
            Or UserDepartamento = 9 _
            Or UserDepartamento = 14 _
            Or UserDepartamento = 10 _
            Or UserDepartamento = 35 _
            Or UserDepartamento = 12 _
            Or UserDepartamento = 79 _
            Or UserDepartamento = 77 _
            Or UserDepartamento = 34 _
            Or UserDepartamento = 37 _
            Or UserDepartamento = 42 _
            Or UserDepartamento = 24 _
            Or UserDepartamento = 58 _
            Or UserDepartamento = 52 _
            Or UserDepartamento = 51 _
            Or UserDepartamento = 30 _
            Or UserDepartamento = 49) _
            And tipoUsuario <> 4 Then

            SQL = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @unidad AND id_departamento <> 14 AND id_departamento <> 39"

        ElseIf UserDepartamento = 17 Then
            ' Department 17 sees only departments 17, 23 and 42 within the chosen unit.
            SQL = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @unidad AND (id_departamento = 17 OR id_departamento = 23 OR id_departamento = 42)"

        ElseIf UserDepartamento = 48 Then
            ' Department 48 sees only departments 48, 46 and 33 within the chosen unit.
            SQL = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @unidad AND (id_departamento = 48 OR id_departamento = 46 OR id_departamento = 33)"

        ElseIf UserDepartamento = 3 Then
            ' Department 3 sees its own department and department 1 within the unit. This branch
            ' wins over tipoUsuario = 4 because it is tested first.
            SQL = "SELECT * FROM Departamento WHERE (id_departamento = @departamento OR id_departamento = 1) AND id_UnidadNegocio = @unidad"

        ElseIf tipoUsuario = 4 Then
            ' Reached only by type-4 users whose department is not 17, 48 or 3.
            SQL = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @unidad AND id_departamento <> 14 AND id_departamento <> 39"

        ElseIf UserDepartamento = 53 Or UserDepartamento = 78 Then
            ' Departments 53 and 78 get every department of the unit with no exclusions.
            SQL = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @unidad"
        Else

            ' Any other case sees only the user's own department, and only if it is not 14 or 39.
            ' For example, a user in department 20 with tipoUsuario 2 gets a list of at most one
            ' row.
            SQL = "SELECT * FROM Departamento WHERE id_departamento = @departamento AND id_UnidadNegocio = @unidad AND id_departamento <> 14 AND id_departamento <> 39"

        End If

        Dim datadapter As New SqlDataAdapter(SQL, conexion)
        datadapter.SelectCommand.Parameters.AddWithValue("@unidad", unidadSelect)
        ' @departamento is always added, even for queries that do not use it; SQL Server accepts
        ' unused parameters.
        datadapter.SelectCommand.Parameters.AddWithValue("@departamento", If(UserDepartamento, DBNull.Value))
        Dim table As New DataTable("Departmento")

        datadapter.Fill(table)

        ' Computed column used as the display text. A department with segment "Norte" and name
        ' "Ventas" shows as "Norte - Ventas".
        table.Columns.Add("DisplayColumn", GetType(String), "segmento_Negocio + ' - ' + nombre_departamento")

        With cbSegmentoNegocio
            .DataSource = table
            .ValueMember = "id_departamento"
            .DisplayMember = "DisplayColumn"
        End With


        ' Reselects the department kept in IDDEPARTAMENTOSELECION after the rebind, since setting
        ' DataSource resets the selection.
        cbSegmentoNegocio.SelectedValue = IDDEPARTAMENTOSELECION

    End Sub

    ''' <summary>
    ''' Checks the line being entered before it is added and returns False on any failure. Every
    ''' check runs, so isValid gathers every failure, but errorMessage keeps only the last failing
    ''' check's text, and a single message box is shown at the end.
    ''' </summary>
    Private Function ValidateRow() As Boolean
        Dim errorMessage As String = ""
        Dim isValid As Boolean = True

        ' Validate the cantidad
        Dim cantidad As String = txtCantidad.Text
        ' Or evaluates every operand. A True result from SimpleValidation counts as a failure, and
        ' the length limit allows at most 7 characters, e.g. "1234567".
        If String.IsNullOrEmpty(cantidad) Or cantidad.Length > 7 Or TextValidationHelper.SimpleValidation(cantidad) Or Not TextValidationHelper.IsNumericInput(cantidad) Then
            errorMessage = "El campo cantidad es invalido, no puede ser vacio, revisar que sea un número, no sea mayor a 7 digitos y tampoco contenga caracteres especiales!"
            isValid = False
        End If
        'vaidar el motivo
        Dim motivo As String = txtMotivo.Text

        ' When isMaterialEmpaque is 1 the reason may be empty; otherwise it must be 1 to 255
        ' characters and pass SimpleValidation.
        If isMaterialEmpaque <> 1 Then
            If String.IsNullOrEmpty(motivo) Or motivo.Length > 255 Or TextValidationHelper.SimpleValidation(motivo) Then
                errorMessage = "El campo motivo es invalido, no puede ser vacio, no puede exceder los 255 caracteres y tampoco contener caracteres especiales!"
                isValid = False
            End If
        End If
        'validar el producto seleccionado
        ' Validate the selected producto
        If cmbDescripcionProducto.SelectedIndex < 0 Then
            errorMessage = "Selecciona un elemento de la lista de productos"
            isValid = False
        Else
            ' The product checks below run only when a product is selected.
            Dim productId As Object = cmbDescripcionProducto.SelectedValue

            ' Check if the product is new
            Dim isNewProduct As Boolean = False
            Dim selectQuery As String = " SELECT prod_nuevo FROM Productos WHERE id_producto = @idProducto"
            Using cmd As New SqlCommand(selectQuery, conexion)
                cmd.Parameters.AddWithValue("@idProducto", cmbDescripcionProducto.SelectedValue)
                Dim reader As SqlDataReader = cmd.ExecuteReader()
                reader.Read()
                ' Any non-null prod_nuevo marks the product as new, whatever its value. A missing
                ' product row makes reader("prod_nuevo") throw, since Read returned False.
                isNewProduct = Not IsDBNull(reader("prod_nuevo"))
                reader.Close()
            End Using

            ' Disable options if the product is new
            If isNewProduct Then
                errorMessage = "No puedes insertar un articulo nuevo, ya que aún no a sido validado por compras"
                isValid = False
            End If

            ' Check if the selected product has an id_unidad
            Dim unityQuery As String = "SELECT ISNULL(id_unidad, 0) FROM Productos WHERE id_producto = @idProducto"
            ' ISNULL maps a missing unit to 0, so 0 is the marker for "no unit assigned".
            Dim unityCommand As New SqlCommand(unityQuery, Modulo.conexion)
            unityCommand.Parameters.AddWithValue("@idProducto", productId)
            ' A product id with no row makes ExecuteScalar return Nothing, which Convert.ToInt32
            ' turns into 0, so the unit dialog opens in that case too.
            Dim unityIdInt As Integer = Convert.ToInt32(unityCommand.ExecuteScalar())
            If unityIdInt = 0 Then
                ' A product without a unit must get one through frmElegirUnidadMedida before the
                ' line is accepted.
                Dim frmElegirUnidadMedidaValue As New frmElegirUnidadMedida(cmbDescripcionProducto.SelectedValue, cmbDescripcionProducto.Text)
                ' Open the frmElegirUnidadMedida form and check the dialog result
                If frmElegirUnidadMedidaValue.ShowDialog() = DialogResult.OK Then
                Else
                    ' Cancelling the unit dialog fails validation without setting a message, so no
                    ' box is shown for this case.
                    isValid = False
                End If

            End If
        End If

        'mostrar mensaje si algo no paso la validacion

        If Not String.IsNullOrEmpty(errorMessage) Then
            ' Uses the WPF MessageBox from this WinForms form; the project must reference the WPF
            ' assemblies for this call.
            System.Windows.MessageBox.Show(errorMessage, "Error de validación")
        End If

        Return isValid
    End Function


    ''' <summary>
    ''' Opens a stored file with its associated application, but only when ResolveArchivoPartida
    ''' keeps its resolved path inside the configured FilePath folder.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellDoubleClick

        ' Check if the double-clicked cell is a valid file cell (not a header cell or a blank area)
        If e.RowIndex >= 0 Then
            ' Get the file path from the double-clicked cell
            Dim filePath As Object = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            Dim FilePath3 As String = ConfigurationManager.AppSettings("FilePath")

            ' Check if the file path is not empty or null
            If Not String.IsNullOrEmpty(filePath) Then
                ' Open the file with its default associated application, only when it lies inside the configured folder
                Dim fullPath As String = ResolveArchivoPartida(FilePath3, Convert.ToString(filePath))
                ' A path that escapes the base folder resolves to Nothing and the double-click
                ' does nothing.
                If fullPath IsNot Nothing Then
                    Process.Start(fullPath)
                End If
            End If

        End If
    End Sub


    ''' <summary>
    ''' Returns the full path of baseFolder &amp; rutaArchivo, or Nothing if that path falls outside
    ''' baseFolder. With "C:\Files" and "\a\x.png" it returns "C:\Files\a\x.png"; "\..\x.txt"
    ''' resolves to "C:\x.txt" and gives Nothing. The two are joined without a separator, so
    ''' "C:\Files" with "x.png" becomes "C:\Filesx.png" and also gives Nothing.
    ''' </summary>
    Private Shared Function ResolveArchivoPartida(baseFolder As String, rutaArchivo As String) As String
        ' An empty or missing base folder falls back to the current directory.
        Dim baseFull As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseFolder), ".", baseFolder))
        If Not baseFull.EndsWith(Path.DirectorySeparatorChar.ToString()) AndAlso Not baseFull.EndsWith(Path.AltDirectorySeparatorChar.ToString()) Then
            ' The trailing separator keeps a sibling such as "C:\Files2" from passing the prefix
            ' test for "C:\Files".
            baseFull &= Path.DirectorySeparatorChar
        End If
        Dim fullPath As String = Path.GetFullPath(baseFolder & rutaArchivo)
        ' Windows paths are case-insensitive, hence the ordinal ignore-case prefix test.
        If Not fullPath.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) Then
            Return Nothing
        End If
        Return fullPath
    End Function

    ''' <summary>
    ''' Previews the clicked file in pbPartidaImagen. The setting and stored path are concatenated
    ''' as they stand and are not passed through ResolveArchivoPartida.
    ''' </summary>
    Private Sub dgvMainArchivosPartida_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellClick

        ' Check if the clicked cell is a valid file cell (not a header cell or a blank area)
        If e.RowIndex >= 0 Then
            ' Get the file path from the clicked cell
            Dim filePath As Object = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            Dim FilePath3 As String = ConfigurationManager.AppSettings("FilePath")


            ' ImageLocation loads from the combined path; a file that is not an image or cannot be
            ' read leaves the PictureBox showing its error image.
            pbPartidaImagen.ImageLocation = FilePath3 & filePath
            pbPartidaImagen.SizeMode = PictureBoxSizeMode.StretchImage
        End If

    End Sub

    Private Sub cbSegmentoNegocio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSegmentoNegocio.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Header clicks (RowIndex -1) and rows not bound to a FileData are ignored; any error while
    ''' writing or opening the file is reported in a message box.
    ''' </summary>
    Private Sub dgvFilesPartida_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvFilesPartida.CellDoubleClick
        If e.RowIndex < 0 Then Return

        ' DirectCast throws if the bound item is some other type; the Nothing test covers unbound
        ' rows.
        Dim selectedFile = DirectCast(dgvFilesPartida.Rows(e.RowIndex).DataBoundItem, FileData)
        If selectedFile Is Nothing Then Return

        Try
            ' Save the file and open it
            DownloadFile(selectedFile)
        Catch ex As Exception
            ' Handle the error if opening fails
            MsgBox($"Error abriendo archivo: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Writes an in-memory file to a temp folder and opens it with the shell. Empty or missing
    ''' content stops with a message before anything is written.
    ''' </summary>
    Private Sub DownloadFile(selectedFile As FileData)
        If selectedFile.FileContent Is Nothing OrElse selectedFile.FileContent.Length = 0 Then
            MsgBox("El archivo está vacío.")
            Return
        End If


        ' Save the file in a temporary location
        Dim tempPath As String = Path.Combine(System.IO.Path.GetTempPath(), "MyAppFiles")
        If Not Directory.Exists(tempPath) Then
            Directory.CreateDirectory(tempPath)
        End If

        ' The name is FileName plus FileType, e.g. "FotoAB_123" + ".png" gives "FotoAB_123.png".
        ' WriteAllBytes overwrites any earlier file with the same name.
        Dim filePath As String = Path.Combine(tempPath, $"{selectedFile.FileName}{selectedFile.FileType}")

        ' Write the byte array to the file
        File.WriteAllBytes(filePath, selectedFile.FileContent)

        ' Open the file using the default application
        Process.Start(New ProcessStartInfo(filePath) With {.UseShellExecute = True})
    End Sub

    ' Handler for the button click event for "Archivos de Imagenes"
    Private Async Sub btnArchivosPartida_Click(sender As Object, e As EventArgs) Handles btnArchivosPartida.Click
        ' The dialog filter allows "All Files", so the extension check below is what actually
        ' limits picks to jpg, jpeg and png.
        Dim fileDialog As New OpenFileDialog With {
            .Multiselect = True,
            .Title = "Select Files",
            .Filter = "Images (*.jpg;*.jpeg;*.png)|*.jpg;*.jpeg;*.png|All Files (*.*)|*.*"
        }

        If fileDialog.ShowDialog() = DialogResult.OK Then
            ' One Random instance for the whole batch supplies the name suffixes.
            Dim rng As New Random()

            For Each filePath As String In fileDialog.FileNames
                ' Lower-cased so ".PNG" and ".png" pass the same check.
                Dim extension As String = Path.GetExtension(filePath).ToLowerInvariant()

                ' Validate allowed extensions
                If extension <> ".jpg" AndAlso extension <> ".jpeg" AndAlso extension <> ".png" Then
                    MsgBox($"{Path.GetFileName(filePath)} es un formato incorrecto. Solo (.jpg, .png, .jpeg).")
                    Continue For
                End If

                ' Check file size
                Dim info As New FileInfo(filePath)
                ' Files over 30 × 1024 × 1024 bytes are skipped without any message.
                If info.Length > 31457280 Then Continue For ' 30MB

                Try
                    ' Read file bytes in the background thread
                    Dim byteArray As Byte() = Await Task.Run(Function() File.ReadAllBytes(filePath))
                    ' Spaces, hyphens and ampersands are removed, so "Foto - A&B.png" gives
                    ' "FotoAB", which then gets a suffix from 0 to 99998, e.g. "FotoAB_4821".
                    Dim myFileName = Path.GetFileNameWithoutExtension(filePath).Replace(" ", "").Replace("-", "").Replace("&", "")

                    ' Create the FileData object
                    Dim newFile As New FileData With {
                        .FileName = $"{myFileName}_{rng.Next(0, 99999)}",
                        .FileType = extension,
                        .FileContent = byteArray,
                        .FilePath = filePath
                    }

                    ' Add the file to the collection
                    selectedFiles.Add(newFile)

                Catch ex As UnauthorizedAccessException
                    MsgBox($"Sin permiso para leer: {filePath}")
                Catch ex As IOException
                    MsgBox($"El archivo está en uso o inaccesible: {filePath}")
                Catch ex As Exception
                    MsgBox($"Error leyendo archivo: {ex.Message}")
                End Try
            Next

            ' Refresh the data source to show the new file in the list
            dgvFilesPartida.DataSource = Nothing
            ' Resetting to Nothing first makes the grid re-read selectedFiles and show the files
            ' added in this batch.
            dgvFilesPartida.DataSource = selectedFiles
            ' Hides the raw byte content column, which the grid generated from the FileData
            ' properties.
            dgvFilesPartida.Columns("FileContent").Visible = False
        End If
    End Sub

End Class
