' Shows one delivered requisition read-only. On Load it fills labels, two grids and signature
' pictures from a series of queries keyed by idRequi on the shared conexion. CARGAR_REQUISICION
' runs first and stores usuarioRequi, which its own second query then uses. The other loaders each
' open a reader, read the first row and close it before the next query runs. Button3 closes the
' form with OK only when the calificarProveedor dialog returns OK, and Button1 returns Abort.
Imports System.Configuration
Public Class frmRequiEntregadaS
    ''' <summary>
    ''' Columns are added by name here and filled by position in cargar_dgvDetalle, so their order
    ''' must match the arguments of its Rows.Add call. The hidden ID column holds id_detalle.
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
    ''' Column order matches the first three columns that cargar_dgvArchivos reads. Column 2, the
    ''' path, is what the double-click handler opens.
    ''' </summary>
    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")

        dgv_Archivos.Columns(0).Visible = False
    End Sub
    ''' <summary>
    ''' Each detail row needs a second query against productos while the detail reader is still
    ''' open. The product reader is closed on every pass so the next row can open a new one.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Dim cmd As New SqlClient.SqlCommand("select id_detalle, cantidad, producto, motivo, nombre_departamento from requisicion_detalle " &
                                            "inner join departamento on requisicion_detalle.id_departamento = departamento.id_departamento " &
                                            "where id_requi= @id_requi", conexion)
        cmd.Parameters.AddWithValue("@id_requi", idRequi)
        Dim dtDetalle As SqlClient.SqlDataReader

        Dim sqlProducto As SqlClient.SqlCommand
        Dim dtProducto As SqlClient.SqlDataReader

        dtDetalle = cmd.ExecuteReader()
        Do While dtDetalle.Read


            'extraccion de productos
            sqlProducto = New SqlClient.SqlCommand("Select prod_nombre from productos where id_producto=@id_producto", conexion)
            sqlProducto.Parameters.AddWithValue("@id_producto", dtDetalle(2))
            dtProducto = sqlProducto.ExecuteReader()
            dtProducto.Read()

            ' If productos has no matching row, the raw producto value is shown instead. So a
            ' producto of 42 with no product row displays 42.
            dgv_Detalle.Rows.Add(dtDetalle(0), dtDetalle(1), If(dtProducto.HasRows, dtProducto(0), dtDetalle(2)), dtDetalle(3), dtDetalle(4))

            dtProducto.Close()
        Loop
        dtDetalle.Close()
    End Sub
    ''' <summary>
    ''' Any exception is shown in a message box. Labels not yet filled keep their earlier text.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()
        Dim reader As SqlClient.SqlDataReader = Nothing
        Try

            ' Resetting these three dates makes a NULL column show "-". lblFechaCompras is not
            ' reset, so a NULL fecha_validacion leaves whatever text that label already had.
            lblFechaSolic.Text = "-"
            lblFechaRevi.Text = "-"
            lblFechaAutoriza.Text = "-"

            Dim cmd As New SqlClient.SqlCommand("select fecha_solicita, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, ProviderName, requisicion.id_proveedor, fecha_autorizacion, fecha_validacion FROM REQUISICION " &
                                                "INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] pr ON requisicion.id_proveedor = pr.Provider_ID " &
                                                "WHERE ID_REQUI=@id_requi ", conexion)
            cmd.Parameters.AddWithValue("@id_requi", idRequi)

            reader = cmd.ExecuteReader()
            reader.Read()


            If reader(0) IsNot System.DBNull.Value Then
                ' The pattern gives day/month/year with 24-hour time and seconds.
                lblFechaSolic.Text = Format(reader(0), "dd/MM/yyyy HH:mm:ss")
            End If

            If reader(4) IsNot System.DBNull.Value Then
                lblFechaRevi.Text = Format(reader(4), "dd/MM/yyyy HH:mm:ss")
            End If

            If reader(8) IsNot System.DBNull.Value Then
                lblFechaAutoriza.Text = Format(reader(8), "dd/MM/yyyy HH:mm:ss")
            End If

            If reader(9) IsNot DBNull.Value Then
                lblFechaCompras.Text = Format(reader(9), "dd/MM/yyyy HH:mm:ss")
            End If

            txtObservacionesS.Text = reader(1).ToString()
            ' usuarioRequi is read back below as the parameter of the user query.
            usuarioRequi = reader(2)
            ' With "$ ###,###", 1234567 becomes "$ 1,234,567" and any fraction is rounded off.
            lblMontoEstimado.Text = Format(reader(5), "$ ###,###")

            lblProveedor.Text = reader(6)
            idProveedor = reader(7)

            '-----------REALIZAR CONSULTA DEL USUARIO AL QUE PERTENECE LA REQUISICION------------
            reader.Close()


            ' This command runs on the same connection only after the first reader has been closed
            ' above.
            Dim cmdUser As New SqlClient.SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@id_usuario ", conexion)
            cmdUser.Parameters.AddWithValue("@id_usuario", usuarioRequi)
            Dim readerUser As SqlClient.SqlDataReader

            readerUser = cmdUser.ExecuteReader()
            readerUser.Read()
            lblDepartamento.Text = readerUser(0)


            ''mostrar firma de solicitante
            If (Not readerUser.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(readerUser(1))) Then
                ' FilePath is joined to the stored file name with no separator added, so the
                ' setting must end with one. A NULL or blank signature leaves the picture empty.
                pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & readerUser(1)
            End If

            txtSolicitante.Text = readerUser(2)
            lblSolicita.Text = readerUser(2)
            readerUser.Close()


        Catch ex As Exception
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' select * depends on the column order of archivos: its first three columns become ID, name
    ''' and path.
    ''' </summary>
    Private Sub cargar_dgvArchivos()
        Dim cmd As New SqlClient.SqlCommand("select * from archivos where id_requi=@id_requi", conexion)
        cmd.Parameters.AddWithValue("@id_requi", idRequi)
        Dim reader As SqlClient.SqlDataReader
        reader = cmd.ExecuteReader
        Do While reader.Read()
            dgv_Archivos.Rows.Add(reader.Item(0), reader.Item(1), reader.Item(2))
        Loop
        reader.Close()
    End Sub

    ''' <summary>
    ''' Reads two signers of the same requisition with the same column layout: the autorizante
    ''' through id_autorizante and the purchasing validator through id_validacion. For each, it
    ''' fills a picture, a text box and a label.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Dim reader2, areader As SqlClient.SqlDataReader
        Try
            Dim cmd2 As New SqlClient.SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@id_requi ", conexion)
            cmd2.Parameters.AddWithValue("@id_requi", idRequi)
            reader2 = cmd2.ExecuteReader()
            reader2.Read()

            ''''''''''mostrar firma de autorizante
            If (Not reader2.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(reader2(0))) Then
                pctFirmaAutori.ImageLocation = ConfigurationManager.AppSettings("FilePath") & reader2(0)
            End If

            txtAutorizante.Text = reader2(1)
            lblAutoriza.Text = reader2(1)
            reader2.Close()


            ' reader2 is closed before this second query, which reuses the same connection.
            Dim ccmd As New SqlClient.SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@id_requi ", conexion)
            ccmd.Parameters.AddWithValue("@id_requi", idRequi)
            areader = ccmd.ExecuteReader()
            areader.Read()

            ''''''''''mostrar firma de compras
            If (Not areader.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(areader(0))) Then
                pctFirmaCompra.ImageLocation = ConfigurationManager.AppSettings("FilePath") & areader(0)
            End If


            txtValida.Text = areader(1)
            lblCompras.Text = areader(1)
            areader.Close()

        Catch ex As Exception
            If reader2 IsNot Nothing Then reader2.Close()
            If areader IsNot Nothing Then areader.Close()
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' There is no Try here. The requisition needs a fechas_requisicion row, or the error leaves
    ''' Load; a NULL date shows as "-".
    ''' </summary>
    Private Sub cargar_fechas()
        Dim cmd As New SqlClient.SqlCommand("select entrega_estimada, fecha_recepcion, fecha_entrega from fechas_requisicion where id_requi=@id_requi", conexion)
        cmd.Parameters.AddWithValue("@id_requi", idRequi)

        Dim reader As SqlClient.SqlDataReader

        reader = cmd.ExecuteReader()
        reader.Read()
        ' If returns an Object here, so a date shows in the default culture's string form rather
        ' than the fixed pattern used in CARGAR_REQUISICION.
        lblEntregaEstimada.Text = If(reader.IsDBNull(0), "-", reader.Item(0))
        lblFechaEntrega.Text = If(reader.IsDBNull(1), "-", reader.Item(1))
        lblFechaSolicitante.Text = If(reader.IsDBNull(2), "-", reader.Item(2))

        reader.Close()

    End Sub

    ''' <summary>
    ''' The grid columns must exist before the loaders add rows by position. CARGAR_REQUISICION
    ''' precedes the others but does not feed them, since they key only on idRequi.
    ''' </summary>
    Private Sub frmRequiEntregada_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblFolio.Text = idRequi
        formato_DgvDetalle()
        formato_DgvArchivos()
        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        cargar_dgvArchivos()
        obtener_FirmaAutorizante()
        cargar_fechas()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' Only OK from the rating dialog ends this form, and it passes OK back to the caller. Any
        ' other result keeps the form open.
        If calificarProveedor.ShowDialog() = DialogResult.OK Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            Exit Sub
        End If


    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblProveedor.LinkClicked
        If frmConsultaProveedor.ShowDialog() = DialogResult.OK Then

        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Setting DialogResult on a modal form closes it, so no Close call is needed.
        Me.DialogResult = DialogResult.Abort
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick
        ' Header double-clicks give a RowIndex of -1 and are ignored. Process.Start opens the path
        ' in column 2 of the current row with its associated program.
        If e.RowIndex >= 0 AndAlso dgv_Archivos.RowCount <> 0 Then
            Process.Start(dgv_Archivos.Rows.Item(dgv_Archivos.CurrentRow.Index).Cells(2).Value)
        End If
    End Sub
End Class
