' Handles the product lines of a new requisition. Picking a product shows its stock, and
' ValidateRow checks quantity, reason, product state and unit before a line is accepted. Clicking
' a detail row shows its image and loads its stored attachments, which open from under the
' FilePath app setting. Attachments picked on disk become FileData entries in the shared
' selectedFiles list, which dgvFilesPartida lists and can open from a temporary copy. Choosing a
' business unit rebuilds cbSegmentoNegocio from departments filtered by the user's own department
' and tipoUsuario. All queries use the form's shared conexion.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmNuevaRequisicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SelectionChangeCommitted fires only when the user makes the choice, so setting the selection
    ''' from code does not refresh the stock text.
    ''' </summary>
    Private Sub ComboBox1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbDescripcionProducto.SelectionChangeCommitted
        Try
            Dim idproducto As Integer = 0
            ' With Option Strict Off, a Nothing SelectedValue becomes 0. No product row then
            ' matches, Read finds no data, mostrar(0) throws, and the empty Catch leaves the stock
            ' text as it was.
            idproducto = cmbDescripcionProducto.SelectedValue
            Dim consulta As New SqlCommand("SELECT prod_stock FROM productos where id_producto=@idProducto ", conexion)
            consulta.Parameters.AddWithValue("@idProducto", idproducto)
            Using mostrar As SqlDataReader = consulta.ExecuteReader
            mostrar.Read()
            ' The stock number is joined to the suffix as text, so a prod_stock of 12 shows as "12
            ' disponibles".
            txtStockDisponible.Text = mostrar(0) & " disponibles"
            mostrar.Close()
            End Using

        Catch ex As Exception

        End Try
    End Sub
    Private Sub Button3_Click_2(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' On Yes, builds an HTML mail listing every line of requisition lblFolio.Text and shows it as
    ''' an open draft. The user sends it; this code does not.
    ''' </summary>
    Private Sub Button3_Click_3(sender As Object, e As EventArgs)
        ' MsgBox returns a MsgBoxResult, which the Integer opc holds, and the comparison uses
        ' vbYes. Any other answer skips the whole draft.
        Dim opc As Integer = MsgBox("¿Requisicion creada con exito, sin ambargo no fue posible enviar a correo, Deseas Enviarlo manual", MsgBoxStyle.YesNo)
        If opc = vbYes Then


#Region "Generar Detalle Correo"

            ' Inside the loop, Precios receives each line's cantidad column, not a price.
            ' idProductos receives the producto column and is used as the product id in the lookup
            ' below.
            Dim Precios As Decimal = 0.0
            Dim idProductos As Integer = 0
            Dim totalUnidades As Integer = 0
            Dim nombreP As String = ""
            Dim abrev As String = ""
            Dim nombreP2 As String = ""
            Dim nota As String = ""

            Dim app As Object
            Dim Msg As Object
            'El nombre de la aplicación (Outlook) que vamos a automatizar
            app = CreateObject("Outlook.Application")
            'Creamos la instancia del objeto mail
            Msg = app.CreateItem(0)
            ' The header row is built here, each detail line appends one row in the loop, and the
            ' table is closed after the loop ends.
            Dim tipoTablaEmail As String = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
                           "<tr style='background-color: #eee;'>" &
                               "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
                               "<th style='border: 1px solid #ccc; padding: 5px;'>MATERIAL SOLICITADO</th>" &
                               "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" &
                           "</tr>"

            If dgv_Detalle.CurrentRow IsNot Nothing Then
                totalUnidades = dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(1).Value
            End If
            ' lblFolio.Text is sent as a string parameter, and SQL Server converts it to the
            ' id_requi column type for the comparison.
            Dim consultarDetalleMail = New SqlCommand("select cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi ", conexion)
            consultarDetalleMail.Parameters.AddWithValue("@idRequi", lblFolio.Text)
            Dim mostrarDeetalle As SqlDataReader
            mostrarDeetalle = consultarDetalleMail.ExecuteReader
            ' The inner reader r is opened while mostrarDeetalle is still open on the same
            ' conexion, so the connection must allow multiple active result sets.
            While mostrarDeetalle.Read
                Precios = mostrarDeetalle(0)
                idProductos = mostrarDeetalle(1)
                nota = mostrarDeetalle(2)
                ' The INNER JOIN drops products without a matching unit. For such a product r.Read
                ' finds no row and r(0) throws, and nothing in this method catches it.
                Dim c As New SqlCommand("Select prod_nombre, UNIDAD_TIPO, prod_descripcion from productos INNER JOIN unidades  ON  productos.id_unidad=unidades.id_unidad where id_producto=@idProducto", conexion)
                c.Parameters.AddWithValue("@idProducto", idProductos)
                Dim r As SqlDataReader
                r = c.ExecuteReader
                r.Read()
                nombreP = r(0)
                abrev = r(1)
                ' A NULL prod_descripcion is stored as "NA" instead of being converted to a
                ' string.
                If IsDBNull(r(2)) = True Then
                    nombreP2 = "NA"
                Else
                    nombreP2 = r(2)
                End If
                ' Values are concatenated without HTML encoding. A line with cantidad 3 and motivo
                ' Reposicion gives cells 3, the product name and Reposicion, in that order.
                tipoTablaEmail &= "<tr style='border: 1px solid #ccc;'>" &
                                      "<td style='border: 1px solid #ccc; padding: 5px;'>" & Precios & "</td>" &
                                      "<td style='border: 1px solid #ccc; padding: 5px;'>" & nombreP & "</td>" &
                                      "<td style='border: 1px solid #ccc; padding: 5px;'>" & nota & "</td>" &
                                   "</tr>"
                r.Close()
            End While
            mostrarDeetalle.Close()

            tipoTablaEmail &= "</table>"
            ' The draft goes to the requester's authorizer and names the requester and department, as
            ' enviar_correo's mail does.
            Dim consultarReceptor As New SqlCommand("SELECT correo, nombre_usuario FROM Usuarios where id_usuario=@idUsuario ", conexion)
            ' Read's result is not checked, so leerReceptor(0) throws if no user row matches the
            ' authorizer id.
            consultarReceptor.Parameters.AddWithValue("@idUsuario", idAutorizante1(usuarioID))
            Dim leerReceptor As SqlDataReader = consultarReceptor.ExecuteReader
            leerReceptor.Read()
            Dim correo_receptor As String = leerReceptor(0)
            Dim nombre_receptor As String = leerReceptor(1)
            leerReceptor.Close()
            ' The inner join needs the user's id_departamento to exist in departamento, or no
            ' emisor row is returned.
            Dim consultarEmisor As New SqlCommand("SELECT nombre_completo, nombre_departamento FROM Usuarios inner join departamento on usuarios.id_departamento=departamento.id_departamento where id_usuario=@idUsuario ", conexion)
            consultarEmisor.Parameters.AddWithValue("@idUsuario", usuarioID)
            Dim leerEmisor As SqlDataReader = consultarEmisor.ExecuteReader
            leerEmisor.Read()
            Dim nombre_emisor As String = leerEmisor(0)
            Dim departamento_usuario As String = leerEmisor(1)
            leerEmisor.Close()
            ' Msg is a late-bound Object, so To, Subject and HTMLBody are resolved at run time
            ' through COM.
            With Msg
                .To = correo_receptor
                .Subject = "Se ha emitido una requisición con Folio: #" & lblFolio.Text
                'Message is the message body.

                .HTMLBody = "<h1>  <font color= ""#FDA856""> Saludos, " & nombre_receptor & "</font> </h1>" & _
                            "<h3> <font color= ""#1C658C""> </h3>" & _
                            "<h3> <font color= ""#1C658C""> Se ha <font color= ""#357C3C""> emitido </font> una requisición de materiales, " & _
                            "con los siguientes datos: </h3>" & _
                            "<font color= ""#666666""> <b>  Folio: </b>" & lblFolio.Text & "</font><br>" & _
                            "<font color= ""#666666""> <b>  Solicita: </b>" & nombre_emisor & "</font><br>" & _
                            "<font color= ""#666666""> <b> Departamento: </b>" & departamento_usuario & "</font>" & _
                            "<h3><b> Lista de productos que se solicita cotización </b></h3>" & tipoTablaEmail
            End With
            ' Display opens the draft window. Releasing both references afterwards leaves the
            ' draft open in the mail application.
            Msg.Display
            Msg = Nothing
            app = Nothing
#End Region

        End If

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' The handler reads CurrentRow instead of e.RowIndex. A header click, which has RowIndex -1,
    ''' therefore reloads the current line again. The RowCount check keeps it from running on an
    ''' empty grid.
    ''' </summary>
    Private Sub dgv_Detalle_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellClick
        ' nuevo agregado, para cargar la imagen del producto al hacer click en el grid de part, de esa forma se puede editar la imagen
        If dgv_Detalle.RowCount > 0 Then
            ' Cell 4 holds the image path or URL, and cell 0 holds the line id that links to
            ' Archivos_RequisicionDetalle.id_detalle.
            Dim imagen As String = dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(4).Value
            Dim idPartidaSeleccionada As Integer = CInt(dgv_Detalle.Rows(dgv_Detalle.CurrentRow.Index).Cells(0).Value)

            If Not String.IsNullOrEmpty(imagen) Then
                ' ImageLocation loads the picture from that path. An empty path clears the box, so
                ' the previous line's picture is not left showing.
                PictureBox6.ImageLocation = imagen
            Else
                PictureBox6.Image = Nothing
            End If
            LoadArchivosPartida(idPartidaSeleccionada)
        End If

    End Sub
    ''' <summary>
    ''' Fills a new table with the file name and relative path of every attachment of the given
    ''' line. A line with no files gives an empty table, which clears the grid.
    ''' </summary>
    Private Sub LoadArchivosPartida(idPartidaSeleccionada As Integer)
        Dim query As String = "SELECT [nombre_archivo], [ruta_archivo] FROM Archivos_RequisicionDetalle WHERE id_detalle = @IdPartida"
        Dim tablaArchivos As New DataTable()
        Using command As New SqlCommand(query, conexion)
            command.Parameters.AddWithValue("@IdPartida", idPartidaSeleccionada)
            Dim adapter As New SqlDataAdapter(command)
            ' Fill opens conexion itself if it is closed and closes it again afterwards. An
            ' already open connection is left open.
            adapter.Fill(tablaArchivos)

        End Using

        ' Setting DataSource to Nothing first makes the grid drop the old binding before it
        ' rebuilds its columns from the new table.
        dgvMainArchivosPartida.DataSource = Nothing
        dgvMainArchivosPartida.DataSource = tablaArchivos
    End Sub
    Private Sub dgv_Detalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellContentClick

    End Sub

    Private Sub Button3_Click_4(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Rebuilds the department list for the selected business unit. The list depends on the current
    ''' user's department and tipoUsuario.
    ''' </summary>
    Private Sub cbUnidadNegocio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbUnidadNegocio.SelectedIndexChanged
        Dim query As String
        Dim departamento As String
        Dim depto_user As Object
        Dim idUnidadNegocio As Object
        ' SelectedItem is indexed late-bound by column name, so the combo must be bound to rows
        ' that have an id_unidadNegocio column.
        idUnidadNegocio = cbUnidadNegocio.SelectedItem("id_unidadNegocio")
        Dim depto_user_query As String = "SELECT id_departamento FROM Usuarios WHERE id_usuario=@idUsuario"
        Using command As New SqlClient.SqlCommand(depto_user_query, conexion)
            command.Parameters.AddWithValue("@idUsuario", usuarioID)
            ' ExecuteScalar returns Nothing when the user has no row. IsDBNull(Nothing) is False,
            ' so depto_user is set to Nothing, the same as when the column is NULL.
            Dim getDepto As Object = command.ExecuteScalar()
            If Not IsDBNull(getDepto) Then
                depto_user = getDepto
            End If
        End Using
        departamento = ""
        ' Branches are tested in order, so a listed department with tipoUsuario 4 skips the first
        ' branch and reaches the tipoUsuario = 4 branch. For example, depto_user 17 lists
        ' departments 17, 23 and 42 of the unit, depto_user 3 lists its own and 1, and an unlisted
        ' department such as 20 gets only department 20.
        If (depto_user = 5 Or depto_user = 8 Or depto_user = 9 Or depto_user = 14 Or depto_user = 10 Or
            depto_user = 35 Or depto_user = 12 Or depto_user = 79 Or depto_user = 77 Or depto_user = 34 Or
            depto_user = 37 Or depto_user = 42 Or depto_user = 24 Or depto_user = 58 Or depto_user = 52 Or
            depto_user = 51 Or depto_user = 30 Or depto_user = 49) And tipoUsuario <> 4 Then
            ' Agregar la condición del departamento
            departamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        ElseIf depto_user = 17 Then
            departamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 17 OR id_departamento = 23 OR id_departamento = 42)"
        ElseIf depto_user = 48 Then
            departamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND (id_departamento = 48 OR id_departamento = 46 OR id_departamento = 33)"
        ElseIf depto_user = 3 Then
            departamento = "SELECT * FROM Departamento WHERE (id_departamento = @idDepartamento OR id_departamento = 1) AND id_UnidadNegocio = @idUnidadNegocio"
        ElseIf tipoUsuario = 4 Then
            departamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        ElseIf depto_user = 53 Or depto_user = 78 Then
            departamento = "SELECT * FROM Departamento WHERE id_UnidadNegocio = @idUnidadNegocio"
        Else
            departamento = "SELECT * FROM Departamento WHERE id_departamento = @idDepartamento AND id_UnidadNegocio = @idUnidadNegocio AND id_departamento <> 14 AND id_departamento <> 39"
        End If

        query = CStr(departamento)
        Dim adaptador As New SqlClient.SqlDataAdapter(query, conexion)
        ' If(x, DBNull.Value) sends SQL NULL when a value is Nothing. With depto_user Nothing, the
        ' @idDepartamento filters match no rows, but the unit-wide branches still list
        ' departments.
        adaptador.SelectCommand.Parameters.AddWithValue("@idUnidadNegocio", If(idUnidadNegocio, DBNull.Value))
        adaptador.SelectCommand.Parameters.AddWithValue("@idDepartamento", If(depto_user, DBNull.Value))
        Dim tabla As New DataTable("Departmento")
        adaptador.Fill(tabla)
        ' The expression column is computed by the DataTable from each row's segmento_Negocio and
        ' nombre_departamento. It shows both joined by " - ".
        tabla.Columns.Add("DisplayColumn", GetType(String), "segmento_Negocio + ' - ' + nombre_departamento")
        With cbSegmentoNegocio
            .DataSource = tabla
            .ValueMember = "id_departamento"
            .DisplayMember = "DisplayColumn"
        End With

        ' The preselection is applied after binding, so it can only match ids present in the table
        ' just loaded.
        cbSegmentoNegocio.SelectedValue = IDDEPARTAMENTOSELECION

    End Sub

    ''' <summary>
    ''' Returns False if any check fails. Each failure overwrites errorMessage, so only the last one
    ''' found is shown. For example, an empty quantity together with no product selected reports
    ''' only the product message.
    ''' </summary>
    Private Function ValidateRow() As Boolean
        ' Obtenga el valor de la celda de cantidad y motivo de la fila actual
        Dim cantidad As String = txtCantidad.Text
        Dim motivo As String = txtMotivo.Text
        Dim errorMessage As String = ""
        Dim validationResult As Boolean = True
        ' Valide las celdas de cantidad y motivo
        If String.IsNullOrEmpty(cantidad) Or cantidad.Length > 7 Or TextValidationHelper.SimpleValidation(cantidad) Or Not TextValidationHelper.IsNumericInput(cantidad) Then
            errorMessage = "El campo cantidad es invalido, no puede ser vacio, revisar que sea un número, no sea mayor a 7 digitos y tampoco contenga caracteres especiales!"
            validationResult = False
        End If
        ' no hemos obtenido el dato de material de uso o empaque o refaccion despues agregamos
        If (isMaterialEmpaque) <> 1 Then
            If String.IsNullOrEmpty(motivo) Or motivo.Length > 255 Or TextValidationHelper.SimpleValidation(motivo) Then
                errorMessage = "El campo motivo es invalido, no puede ser vacio, no puede exceder los 255 caracteres y tampoco contener caracteres especiales!"
                validationResult = False
            End If

        End If

        If cmbDescripcionProducto.SelectedIndex < 0 Then
            errorMessage = "Selecciona un elemento de la lista de productos"
            validationResult = False
        Else
            Dim idProducto As Object = cmbDescripcionProducto.SelectedValue
            Dim esArticuloNuevo As Boolean = False
            ' buscar si es latente, es vew decir que no esta agregado, solo ha sido un registro temporal para el flujo de autorizacion  
            Dim querycheck As String = " SELECT prod_nuevo FROM Productos WHERE id_producto = @idProducto"
            Using commandcheck As New SqlCommand(querycheck, conexion)
                commandcheck.Parameters.AddWithValue("@idProducto", cmbDescripcionProducto.SelectedValue)
                Dim dr As SqlDataReader

                dr = commandcheck.ExecuteReader()
                dr.Read()

                ' Any non-NULL prod_nuevo, whatever its value, marks the product as not yet
                ' validated and rejects the line.
                esArticuloNuevo = Not (IsDBNull(dr.Item("prod_nuevo")))

                dr.Close()
            End Using

            If esArticuloNuevo Then
                errorMessage = "No puedes insertar un articulo nuevo, ya que aún no a sido validado por compras"
                validationResult = False
            End If

            '======= logica para productos sin Unidad
            Dim sqlString1 As String = "SELECT ISNULL(id_unidad, 0) FROM Productos WHERE id_producto = @idProducto"
            Dim command1 As New SqlCommand(sqlString1, conexion)
            command1.Parameters.AddWithValue("@idProducto", idProducto)
            ' ISNULL maps a NULL unit to 0. A missing product row makes ExecuteScalar return
            ' Nothing, which Convert.ToInt32 also turns into 0.
            Dim idUnidad As Integer = Convert.ToInt32(command1.ExecuteScalar())
            If idUnidad = 0 Then
                Dim FRM_ElegirUnidadMedida As New frmElegirUnidadMedida(cmbDescripcionProducto.SelectedValue, cmbDescripcionProducto.Text)

                ' The dialog is given the product id and text so a unit can be chosen for the
                ' product. Closing it with OK lets validation go on.
                If FRM_ElegirUnidadMedida.ShowDialog() = DialogResult.OK Then
                    ' Aquí puedes acceder al valor seleccionado
                Else
                    ' A cancelled unit choice fails the line. No message is shown for it unless an
                    ' earlier check set one.
                    validationResult = False
                End If
            End If

        End If

        ' Mostrar un mensaje de error para la celda de productos
        If Not String.IsNullOrEmpty(errorMessage) Then
            System.Windows.MessageBox.Show(errorMessage, "Error de validación")
        End If
        Return validationResult

    End Function

    ''' <summary>
    ''' Adds each picked image to selectedFiles. Entries from earlier clicks stay in the list, so
    ''' repeated picks accumulate.
    ''' </summary>
    Private Async Sub btnArchivosPartida_Click(sender As Object, e As EventArgs) Handles btnArchivosPartida.Click
        Dim openFile As New OpenFileDialog() With {
            .Multiselect = True,
            .Title = "Select Files",
            .Filter = "Images (*.jpg;*.jpeg;*.png)|*.jpg;*.jpeg;*.png|All Files (*.*)|*.*"
        }

        If openFile.ShowDialog() = DialogResult.OK Then
            Dim rnd As New Random

            ' Each file is awaited in turn, so entries are added in the order picked. A failure on
            ' one file is reported and the loop goes on to the next.
            For Each filePath As String In openFile.FileNames

                Try
                    ' Validate file extension
                    Dim extension = Path.GetExtension(filePath).ToLowerInvariant()
                    ' The "All Files" filter lets any file through the dialog, so the extension is
                    ' checked again here.
                    If extension <> ".jpg" AndAlso extension <> ".jpeg" AndAlso extension <> ".png" Then
                        MsgBox(String.Format("{0} es un formato incorrecto. Solo (.jpg, .png, .jpeg).", Path.GetFileName(filePath)))
                        Continue For ' Skip invalid files
                    End If
                    ' Validate file size (max 30 MB)
                    Dim archivoInfo As New FileInfo(filePath)
                    ' The limit is 31,457,280 bytes. Larger files are skipped without a message.
                    If archivoInfo.Length > (30 * 1024 * 1024) Then
                        Continue For ' Skip files exceeding 30 MB
                    End If

                    ' The file is read on a thread-pool thread so the form stays responsive while
                    ' large images load.
                    Dim content As Byte() = Await Task.Run(Function() File.ReadAllBytes(filePath))
                    ' Spaces, hyphens and ampersands are removed, and a random suffix from 0 to
                    ' 99998 is added. For example, "Foto de-pieza.jpg" becomes something like
                    ' "Fotodepieza_4821", with FileType ".jpg".
                    Dim nombreArchivo = Path.GetFileNameWithoutExtension(filePath).Replace(" ", "").Replace("-", "").Replace("&", "")

                    Dim fullImage As FileData = New FileData With {
                        .FileName = String.Format("{0}_{1}", nombreArchivo, rnd.Next(0, 99999)),
                        .FileType = extension,
                        .FileContent = content,
                        .FilePath = filePath
                    }
                    selectedFiles.Add(fullImage)
                Catch ex As UnauthorizedAccessException
                    MsgBox(String.Format("Sin permiso para leer: {0}", filePath))
                Catch ex As IOException
                    MsgBox(String.Format("El archivo está en uso o inaccesible: {0}", filePath))
                Catch ex As Exception
                    MsgBox(String.Format("Error leyendo archivo: {0}", ex.Message))
                End Try
            Next
            ' Resetting DataSource makes the grid re-read selectedFiles, including the entries
            ' just added.
            dgvFilesPartida.DataSource = Nothing
            dgvFilesPartida.DataSource = selectedFiles
            ' FileContent is a column because FileData exposes it as a property. Hiding it keeps
            ' the raw bytes out of the grid.
            dgvFilesPartida.Columns("FileContent").Visible = False
        End If
    End Sub

    Private Sub dgvMainArchivosPartida_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellDoubleClick
        If e.RowIndex >= 0 Then
            ' ruta_archivo is joined to the FilePath setting with no separator added. A setting of
            ' C:\Archivos\ with 12\foto.png gives C:\Archivos\12\foto.png.
            Dim filePath = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            ' Get the dynamic path from app.config or properties
            Dim fileFolder As String = ConfigurationManager.AppSettings("FilePath")

            If Not String.IsNullOrEmpty(filePath) Then
                ' Combine the dynamic path with the relative part
                Process.Start(fileFolder & filePath)
            End If
        End If
    End Sub

    Private Sub dgvMainArchivosPartida_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMainArchivosPartida.CellClick
        If e.RowIndex >= 0 Then
            Dim filePath = dgvMainArchivosPartida.Rows(e.RowIndex).Cells("ruta_archivo").Value
            ' Get the dynamic path from app.config or properties
            Dim fileFolder As String = ConfigurationManager.AppSettings("FilePath")
            ' Combine the dynamic path with the relative part
            pbPartidaImagen.ImageLocation = fileFolder & filePath
            ' A single click previews the stored file in pbPartidaImagen, stretched to the box. A
            ' double click opens it instead.
            pbPartidaImagen.SizeMode = PictureBoxSizeMode.StretchImage
        End If
    End Sub
    Private Sub cbSegmentoNegocio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSegmentoNegocio.SelectedIndexChanged
    End Sub
    Private Sub dgvFilesPartida_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvFilesPartida.CellDoubleClick
        If e.RowIndex < 0 Then Return

        ' DataBoundItem is the FileData entry from selectedFiles that the row was bound to.
        Dim archivo As FileData = DirectCast(dgvFilesPartida.Rows(e.RowIndex).DataBoundItem, FileData)
        If archivo Is Nothing Then Return

        Try
            DownloadFile(archivo)
        Catch ex As Exception
            MsgBox($"Error abriendo archivo: {ex.Message}")
        End Try
    End Sub


    ''' <summary>
    ''' Writes the in-memory bytes to a temporary file and opens it with the program associated with
    ''' its extension. Empty or missing content only shows a message, and nothing is written.
    ''' </summary>
    Private Sub DownloadFile(archivo As FileData)
        If archivo.FileContent Is Nothing OrElse archivo.FileContent.Length = 0 Then
            MsgBox("El archivo está vacío.")
            Return
        End If

        Dim tempPath = Path.Combine(Path.GetTempPath(), "MyAppFiles")
        If Not Directory.Exists(tempPath) Then
            Directory.CreateDirectory(tempPath)
        End If

        ' The name is FileName plus FileType, for example Fotodepieza_4821.jpg, so opening the
        ' same entry again overwrites the same temporary file.
        Dim filePath As String = Path.Combine(tempPath, archivo.FileName & archivo.FileType)
        File.WriteAllBytes(filePath, archivo.FileContent)

        ' UseShellExecute must be True for a document path to open through its file association
        ' instead of being run as an executable.
        Process.Start(New ProcessStartInfo(filePath) With {.UseShellExecute = True})
    End Sub

End Class
