''' <summary>
''' Form that loads one requisition, picked by the shared idRequi, and shows its header, items,
''' attached files and signatures. It lets staff set the amount, supplier and delivery date and
''' attach PDFs before sending. The database work goes through the shared conexion, and each query
''' opens a reader and closes it before the next one.
''' </summary>
Public Class frmRequiRevisionV

    ''' <summary>
    ''' Builds the item grid's columns. Rows.Add in cargar_dgvDetalle fills cells by position, so
    ''' the column order here must match its five values. The ID column is kept, but hidden.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("departamento", "DEPARTAMENTO")
        dgv_Detalle.Columns(0).Visible = False
    End Sub
    ''' <summary>
    ''' Builds the file grid's columns for cargar_dgvArchivos. The "ID" and "Ruta" names are the
    ''' keys that eliminar_archivo reads back from the selected row.
    ''' </summary>
    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")
        dgv_Archivos.Columns(0).Visible = False
    End Sub
    ''' <summary>
    ''' Fills the header from REQUISICION joined to the provider table. Because the join is INNER, a
    ''' requisition whose id_proveedor has no provider row returns nothing, Read returns False, and
    ''' the first column access throws.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()
        Dim select_datos As New SqlClient.SqlCommand("select fecha_solicita, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, ProviderName, requisicion.id_proveedor, fecha_autorizacion, fecha_validacion FROM REQUISICION INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] PR ON requisicion.id_proveedor = PR.Provider_ID WHERE ID_REQUI=@idRequi ", conexion)
        select_datos.Parameters.AddWithValue("@idRequi", idRequi)
        Dim lector As SqlClient.SqlDataReader = select_datos.ExecuteReader
        lector.Read()
        lblFechaSolic.Text = Format(lector(0), "dd/MM/yyyy HH:mm:ss")
        TextBox5.Text = lector(1)
        ' usuarioRequi is set before txtMonto changes below, so the TextChanged handler sees a
        ' non-zero requester and runs its approver lookup.
        usuarioRequi = lector(2)
        lblProveedor.Text = lector(6)
        idProveedor = lector(7)
        txtProveedor.Text = lector(6)
        txtObservacionesA.Text = lector(3)

        ' Only the review date is checked for DBNull; a requisition that was never reviewed keeps
        ' the "-" placeholder.
        If Not IsDBNull(lector(4)) Then
            lblFechaRevi.Text = Format(lector(4), "dd/MM/yyyy HH:mm:ss")
        End If

        txtMonto.Text = lector(5)
        ' The amount is shown with digit grouping and without forced zeros. For example, 12500
        ' shows as "$ 12,500" under a comma-grouping culture, while 0 shows only "$ ".
        lblMontoEstimado.Text = Format(lector(5), "$ ###,###")
        lector.Close()

        'DATOS DEL DEPARTAMENTO SOLICITANTE 
        Dim select_datos2 As New SqlClient.SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@usuarioRequi ", conexion)
        select_datos2.Parameters.AddWithValue("@usuarioRequi", usuarioRequi)
        Dim lector2 As SqlClient.SqlDataReader = select_datos2.ExecuteReader
        lector2.Read()

        ' Second lookup: the requester's department, signature file and full name, keyed by the
        ' usuarioRequi read above.
        lblDepartamento.Text = lector2(0)

        If Not lector2.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(lector2(1)) Then
            ' The configured FilePath and the stored file name are joined with nothing between
            ' them, so FilePath must already end with a path separator.
            pctFirmaSolic.ImageLocation = String.Format("{0}{1}", System.Configuration.ConfigurationManager.AppSettings("FilePath"), lector2(1))
        End If

        txtSolicitante.Text = lector2(2)
        lblSolicita.Text = lector2(2)

        lector2.Close()
    End Sub
    ''' <summary>
    ''' Adds one grid row per item of the requisition, in the server's row order. It does not clear
    ''' the grid, so it relies on formato_DgvDetalle having run just before.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Dim select_datos1 As New SqlClient.SqlCommand("select id_detalle, cantidad, producto, motivo, nombre_departamento from requisicion_detalle inner join departamento on requisicion_detalle.id_departamento=departamento.id_departamento where id_requi= @idRequi", conexion)
        select_datos1.Parameters.AddWithValue("@idRequi", idRequi)
        Dim lector1 As SqlClient.SqlDataReader = select_datos1.ExecuteReader
        While lector1.Read
            dgv_Detalle.Rows.Add(lector1(0), lector1(1), lector1(2), lector1(3), lector1(4))
        End While
        lector1.Close()
    End Sub
    ''' <summary>
    ''' Reads Archivos with select *, then takes columns 0 to 2 by position. The table's first three
    ''' columns must therefore stay the id, the name and the path, in that order.
    ''' </summary>
    Private Sub cargar_dgvArchivos()
        Dim select_datos1 As New SqlClient.SqlCommand("select * from archivos where id_requi=@idRequi", conexion)
        select_datos1.Parameters.AddWithValue("@idRequi", idRequi)
        Dim lector1 As SqlClient.SqlDataReader = select_datos1.ExecuteReader
        While lector1.Read
            dgv_Archivos.Rows.Add(lector1(0), lector1(1), lector1(2))
        End While
        lector1.Close()
    End Sub
    ''' <summary>
    ''' Shows the name of the approver currently stored on the requisition. Load calls it after
    ''' CARGAR_REQUISICION, so this stored name replaces whatever the amount handler put into
    ''' txtAutoriza while loading.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Dim lector As SqlClient.SqlDataReader = Nothing
        Try
            'OBTENER NOMBRE AUTORIZANTE
            Dim select_datos As New SqlClient.SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            select_datos.Parameters.AddWithValue("@idRequi", idRequi)
            lector = select_datos.ExecuteReader
            ' When no row comes back, or the name is null, the exception is caught and only its
            ' message is shown.
            lector.Read()

            txtAutoriza.Text = lector(1)
            lector.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If lector IsNot Nothing AndAlso Not lector.IsClosed Then lector.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the amount and the chosen approver onto the requisition, then adds a new
    ''' estimated-delivery row. Each send inserts another fechas_requisicion row instead of changing
    ''' the old one.
    ''' </summary>
    Private Sub completar_requisicion()
        ' VERIFICAR DAT POR LOS QUE LA REQUISICION NO CUMPLIO Y GUARDARLOS EN BASE
        'fecha de entrega
        Dim vfechahora As Date
        Dim format_fecha As Date
        vfechahora = dtpEntregaEstimada.Value
        ' The picker value is kept as a Date, with no text conversion in between.
        format_fecha = vfechahora


        'ACTUALIZAR REQUISICION 
        Dim idAutorizante1 As Integer = Modulo.idAutorizante1(usuarioRequi)
        Dim idAutorizante2 As Integer = Modulo.idAutorizante2(usuarioRequi)

        ' An empty box, or text that compares equal to 0, stops the whole update with a message.
        ' Text that is not a number makes this comparison throw.
        If txtMonto.Text = "" OrElse txtMonto.Text = 0 Then
            MsgBox("Ingresar Monto")
        Else

            ' Reads the first approver's limit. The amount decides the approver: if it is at or
            ' under this limit the first approver gets the requisition, otherwise the second does.
            Dim selece_datosuser2 As New SqlClient.SqlCommand("SELECT monto_autorizado FROM Usuarios where id_usuario=@idAutorizante ", conexion)
            selece_datosuser2.Parameters.AddWithValue("@idAutorizante", idAutorizante1)
            Dim lecturauser2 As SqlClient.SqlDataReader = selece_datosuser2.ExecuteReader
            lecturauser2.Read()
            ' The text is compared to the limit as a number, and the test is inclusive. With a
            ' limit of 10000, an amount of 10000 goes to approver 1 and 10000.01 goes to approver
            ' 2.
            If txtMonto.Text <= lecturauser2(0) Then
                'actualizar requi
                Dim cambios As New SqlClient.SqlCommand("UPDATE REQUISICION SET status_requi=2, monto_aprobado=@monto, requi_leida='0', id_autorizante = @idAutorizante, id_proveedor = @idProveedor, llena_full=1 WHERE id_requi = @idRequi ", conexion)
                cambios.Parameters.AddWithValue("@monto", txtMonto.Text)
                cambios.Parameters.AddWithValue("@idAutorizante", idAutorizante1)
                cambios.Parameters.AddWithValue("@idProveedor", idProveedor)
                cambios.Parameters.AddWithValue("@idRequi", idRequi)
                cambios.ExecuteNonQuery()

                ' guardar fecha estimada 
                Dim guardar_fechaE As New SqlClient.SqlCommand("INSERT INTO fechas_requisicion (entrega_estimada, id_requi) VALUES (@entrega, @idRequi)", conexion)
                guardar_fechaE.Parameters.AddWithValue("@entrega", format_fecha)
                guardar_fechaE.Parameters.AddWithValue("@idRequi", idRequi)
                guardar_fechaE.ExecuteNonQuery()



            ElseIf txtMonto.Text > lecturauser2(0) Then
                'actualizar requi
                Dim cambios As New SqlClient.SqlCommand("UPDATE REQUISICION SET status_requi=2, monto_aprobado=@monto, requi_leida='0', id_autorizante = @idAutorizante, id_proveedor = @idProveedor, llena_full=1 WHERE id_requi = @idRequi ", conexion)
                cambios.Parameters.AddWithValue("@monto", txtMonto.Text)
                cambios.Parameters.AddWithValue("@idAutorizante", idAutorizante2)
                cambios.Parameters.AddWithValue("@idProveedor", idProveedor)
                cambios.Parameters.AddWithValue("@idRequi", idRequi)
                cambios.ExecuteNonQuery()

                ' guardar fecha estimada 
                Dim guardar_fechaE As New SqlClient.SqlCommand("INSERT INTO fechas_requisicion (entrega_estimada, id_requi) VALUES (@entrega, @idRequi)", conexion)
                guardar_fechaE.Parameters.AddWithValue("@entrega", format_fecha)
                guardar_fechaE.Parameters.AddWithValue("@idRequi", idRequi)
                guardar_fechaE.ExecuteNonQuery()

            End If

            lecturauser2.Close()

        End If
    End Sub
    ''' <summary>
    ''' Loads every stored estimated delivery for the requisition. Each row overwrites the label and
    ''' the picker, so the last row read wins, and with no ORDER BY that row is whatever the server
    ''' returns last.
    ''' </summary>
    Private Sub cargar_fechas()
        'obtener historial fechas de requisicion
        Dim select_datos1 As New SqlClient.SqlCommand("select entrega_estimada from fechas_requisicion where id_requi=@idRequi", conexion)
        select_datos1.Parameters.AddWithValue("@idRequi", idRequi)
        Dim lector1 As SqlClient.SqlDataReader = select_datos1.ExecuteReader
        While lector1.Read
            lblEntregaEstimada.Text = lector1(0)
            dtpEntregaEstimada.Value = lector1(0)
        End While
        lector1.Close()
    End Sub
    ''' <summary>
    ''' Opens the provider search dialog. On OK it looks up the name for the shared idProveedor and
    ''' shows it. Only txtProveedor changes here.
    ''' </summary>
    Private Sub BuscarProveedor()
        If frmBuscarProveedor.ShowDialog = DialogResult.OK Then
            Dim select_datos As New SqlClient.SqlCommand("select ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_ID= @idProveedor", conexion)
            select_datos.Parameters.AddWithValue("@idProveedor", idProveedor)
            Dim lector As SqlClient.SqlDataReader = select_datos.ExecuteReader
            lector.Read()
            txtProveedor.Text = lector(0)
            lector.Close()
        End If
    End Sub
    ''' <summary>
    ''' Lets the user pick a PDF, uploads it over FTP under /Requisiciones/ and records it in
    ''' Archivos. The extension is checked again after the dialog, because the filter does not stop
    ''' a typed file name.
    ''' </summary>
    Private Sub insertar_Archivo()
        Dim ruta_archivo As String
        OpenFileDialog1.Title = "Seleccione archivo PDF"
        OpenFileDialog1.Filter = "Archivo Log (*.PDF)|*.pdf"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            Dim fecha As String = Format(Date.Today, "ddMMyy")
            Dim extension As String = System.IO.Path.GetExtension(OpenFileDialog1.FileName)
            If extension.ToLower() = ".pdf" Then
                ' Int(999 * Rnd()) + 1 gives a value from 1 to 999. It reduces, but does not rule
                ' out, clashing names for the same requisition, user and day.
                Randomize()
                Dim aleatorio As Integer = CInt(Int(999 * Rnd()) + 1)
                ' Name pattern: ddMMyy, a space, idRequi, a space, usuarioID, an underscore, the
                ' random number, then .pdf. For example, requisition 42, user 7 and random value
                ' 315 give "<ddMMyy> 42 7_315.pdf".
                Dim nombre_archivo As String = fecha & " " & idRequi & " " & usuarioID & "_" & aleatorio & ".pdf"
                ruta_archivo = "/Requisiciones/" & nombre_archivo
                Try
                    Dim ftp As New FTP_Helper()
                    ftp.SaveFile(OpenFileDialog1.FileName, System.Configuration.ConfigurationManager.AppSettings("FTPHost") & ruta_archivo)
                Catch ex As Exception
                    ' The catch shows a message and returns, so no Archivos row is inserted
                    ' when the upload fails.
                    MessageBox.Show("Ocurrio un error al guardar el archivo, favor de intentarlo mas tarde.")
                    Exit Sub
                End Try
                Dim guardar_archivo As New SqlClient.SqlCommand("INSERT INTO Archivos (nombre_archivo, ruta_archivo, id_requi) VALUES (@nombre, @ruta, @idRequi)", conexion)
                guardar_archivo.Parameters.AddWithValue("@nombre", nombre_archivo)
                guardar_archivo.Parameters.AddWithValue("@ruta", ruta_archivo)
                guardar_archivo.Parameters.AddWithValue("@idRequi", idRequi)
                guardar_archivo.ExecuteNonQuery()
            Else
                MsgBox("Formato de archivo incorrecto")
            End If
        Else
            MsgBox("No seleccionaste nada")
        End If
    End Sub
    ''' <summary>
    ''' Clearing the columns also drops every row, because a DataGridView cannot hold rows without
    ''' columns. The button handlers call this before cargar_dgvArchivo so that reloading does not
    ''' duplicate rows.
    ''' </summary>
    Private Sub formato_DgvArchivo()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")
        dgv_Archivos.Columns(0).Visible = False
    End Sub
    Private Sub cargar_dgvArchivo()
        Dim select_datos1 As New SqlClient.SqlCommand("select * from archivos where id_requi=@idRequi", conexion)
        select_datos1.Parameters.AddWithValue("@idRequi", idRequi)
        Dim lector1 As SqlClient.SqlDataReader = select_datos1.ExecuteReader
        While lector1.Read
            dgv_Archivos.Rows.Add(lector1(0), lector1(1), lector1(2))
        End While
        lector1.Close()
    End Sub
    ''' <summary>
    ''' Removes the selected attachment's Archivos row by its hidden ID. The FTP copy is not
    ''' touched; File.Delete runs only when the stored path resolves to an existing local file.
    ''' </summary>
    Private Sub eliminar_archivo()
        Try
            Dim ruta As String
            ' When no row is selected, CurrentRow is Nothing, and the resulting exception is
            ' caught and shown.
            Dim idArchivo As Object = dgv_Archivos.CurrentRow.Cells("ID").Value
            Dim eliminar As New SqlClient.SqlCommand("DELETE from archivos where id_archivo = @idArchivo ", conexion)
            eliminar.Parameters.AddWithValue("@idArchivo", idArchivo)
            Dim lector As SqlClient.SqlDataReader = eliminar.ExecuteReader
            lector.Close()
            ruta = dgv_Archivos.CurrentRow.Cells("ruta").Value
            If System.IO.File.Exists(ruta) Then
                System.IO.File.Delete(ruta)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters here. Grids get their columns before rows are added, and the stored
    ''' approver and dates load after the header, so those values replace anything the amount
    ''' handler displayed.
    ''' </summary>
    Private Sub frmRequiRevisionV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtProveedor.Text = ""
        ' This runs before the requisition loads. If usuarioRequi is still 0, the TextChanged
        ' handler skips its queries.
        txtMonto.Text = 0
        lblFolio.Text = idRequi
        formato_DgvDetalle()
        formato_DgvArchivos()
        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        cargar_dgvArchivos()
        obtener_FirmaAutorizante()
        cargar_fechas()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Or evaluates all three tests. No attachments, no supplier or no amount only adds a
        ' warning; the user can still confirm and send.
        If dgv_Archivos.RowCount <= 0 Or txtProveedor.Text = "" Or txtMonto.Text = "" Then
            Dim respuesta As Integer = MsgBox("Aun faltan datos importantes ¿Desea enviar requisición de todas formas?", MsgBoxStyle.OkCancel, "Requisiciones")
            ' Only OK sends. The form then closes with DialogResult.OK
            ' only if completar_requisicion got past its amount check.
            If respuesta = MsgBoxResult.Ok Then
                'completar requi
                completar_requisicion()
                If txtMonto.Text <> "" AndAlso txtMonto.Text <> 0 Then
                    DialogResult = DialogResult.OK
                    Me.Close()
                End If
            End If
        Else
            Dim respuesta As Integer = MsgBox("¿Desea enviar requisición?", MsgBoxStyle.OkCancel, "Requisiciones")
            If respuesta = MsgBoxResult.Ok Then
                'completar requi
                completar_requisicion()
                If txtMonto.Text <> "" AndAlso txtMonto.Text <> 0 Then
                    DialogResult = DialogResult.OK
                    Me.Close()
                End If
            End If
        End If

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' On a form shown with ShowDialog, setting DialogResult closes it and returns Cancel to
        ' the caller.
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblProveedor.LinkClicked
        ' Opens the provider details dialog modally. Its result changes nothing on this form.
        If frmConsultaProveedor.ShowDialog = DialogResult.OK Then
        End If
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        BuscarProveedor()
    End Sub

    ''' <summary>
    ''' Upload, then rebuild the grid, then reload from the database, so the list shows what is
    ''' actually stored.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        insertar_Archivo()
        formato_DgvArchivo()
        cargar_dgvArchivo()
    End Sub

    ''' <summary>
    ''' Delete, then rebuild the grid and reload it, so the removed row disappears even though the
    ''' grid is not edited directly.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        eliminar_archivo()
        formato_DgvArchivo()
        cargar_dgvArchivo()
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    ''' <summary>
    ''' An empty grid or a header double-click opens nothing. The stored path in column 2 of the
    ''' double-clicked row is joined to the FilePath folder and handed to the shell to open.
    ''' </summary>
    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick
        If dgv_Archivos.RowCount = 0 OrElse e.RowIndex < 0 Then
            Exit Sub
        End If

        Process.Start(System.Configuration.ConfigurationManager.AppSettings("FilePath") & dgv_Archivos.Rows(e.RowIndex).Cells(2).Value)

    End Sub

    ''' <summary>
    ''' Previews the approver for the amount being typed. The preview shows the first approver in
    ''' black when the amount is within that approver's limit, and the second in blue when it is
    ''' over. It resets idAutorizante to 0 first, so an amount that fails the lookup leaves no stale
    ''' id. completar_requisicion does not read idAutorizante; it picks the approver again on its
    ''' own.
    ''' </summary>
    Private Sub txtMonto_TextChanged(sender As Object, e As EventArgs) Handles txtMonto.TextChanged
        idAutorizante = 0
        If usuarioRequi = 0 Then
        Else
            If IsNumeric(txtMonto.Text) Then
                Dim montoAux As Double

                Dim select_datos As New SqlClient.SqlCommand("SELECT id_autorizante1, id_autorizante2 FROM Usuarios where id_usuario=@usuarioRequi ", conexion)
                select_datos.Parameters.AddWithValue("@usuarioRequi", usuarioRequi)
                Dim lector As SqlClient.SqlDataReader = select_datos.ExecuteReader
                lector.Read()

                Dim selece_datosuser2 As New SqlClient.SqlCommand("SELECT nombre_completo, monto_autorizado FROM Usuarios where id_usuario=@idUsuario ", conexion)
                ' lector(0) is the requester's first approver id, and this query fetches that
                ' approver's name and limit.
                selece_datosuser2.Parameters.AddWithValue("@idUsuario", lector(0))
                Dim lecturauser2 As SqlClient.SqlDataReader = selece_datosuser2.ExecuteReader
                lecturauser2.Read()

                montoAux = lecturauser2(1)
                ' The same inclusive comparison as completar_requisicion. An amount equal to the
                ' limit stays with the first approver.
                If txtMonto.Text <= montoAux Then
                    txtAutoriza.Text = lecturauser2(0)
                    idAutorizante = lector(0)
                    txtAutoriza.ForeColor = Color.Black
                Else
                    Dim selece_datosuser3 As New SqlClient.SqlCommand("SELECT nombre_completo FROM Usuarios where id_usuario=@idUsuario ", conexion)
                    selece_datosuser3.Parameters.AddWithValue("@idUsuario", lector(1))
                    Dim lecturauser3 As SqlClient.SqlDataReader = selece_datosuser3.ExecuteReader
                    lecturauser3.Read()

                    txtAutoriza.ForeColor = Color.Blue
                    txtAutoriza.Text = lecturauser3(0)
                    idAutorizante = lector(1)
                    lecturauser3.Close()
                End If
                lecturauser2.Close()
                lector.Close()


            End If
        End If
    End Sub
End Class
