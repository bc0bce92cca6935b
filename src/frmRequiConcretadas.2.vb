' Shows one finished requisition, chosen by idRequi, in a read-only form, and opens its attached
' files on request. The Load handler sets up both grid layouts first and then runs the loaders one
' after another on the shared conexion. Each loader reads its rows, fills labels, text boxes or
' grid rows, and closes its reader before the next loader runs. CARGAR_REQUISICION reads the
' requester id into usuarioRequi and then uses it for the user lookup. Signature images are built
' by appending a stored file name to the FilePath app setting. The close button ends the dialog
' with an OK result.
Imports System.Configuration
Public Class frmRequiConcretadas
#Region "Formatos Datagrids"
    'Formato datagrid DETALLE DE PRODUCTOS
    Private Sub formato_DgvDetalle()
        ' The five columns added here match, in order, the five values that cargar_dgvDetalle
        ' passes to Rows.Add, so the layout must be built before that loader runs.
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("departamento", "DEPARTAMENTO")
        dgv_Detalle.Columns(0).Visible = False
    End Sub
    'Formato datagrdis ARCHIVOS ADJUNTOS
    Private Sub formato_DgvArchivos()
        ' Three columns matching the first three fields of the archivos table. Column 2 holds the
        ' path that a double-click opens.
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")
        dgv_Archivos.Columns(0).Visible = False
    End Sub
    'Cargar todas las partidas en datagrid
    Private Sub cargar_dgvDetalle()
        Dim cmdDetalle As New SqlClient.SqlCommand("select id_detalle, cantidad, producto, motivo, nombre_departamento from requisicion_detalle inner join departamento on requisicion_detalle.id_departamento = departamento.id_departamento where id_requi= @id_requi", conexion)
        cmdDetalle.Parameters.AddWithValue("@id_requi", CStr(idRequi))

        Dim results As SqlClient.SqlDataReader

        ' This reader stays open while a second reader runs for each row, so the shared connection
        ' must allow more than one open reader at a time.
        results = cmdDetalle.ExecuteReader()

        While results.Read()

            Dim cmdProductos As New SqlClient.SqlCommand("Select prod_nombre from productos where id_producto=@id_producto", conexion)
            ' The producto column holds a product id, and the grid shows the matching name, left
            ' blank when no product matches.
            cmdProductos.Parameters.AddWithValue("@id_producto", results(2).ToString())
            Dim resultsProductos As SqlClient.SqlDataReader = cmdProductos.ExecuteReader()

            resultsProductos.Read()
            dgv_Detalle.Rows.Add(results(0), results(1), If(resultsProductos.HasRows, resultsProductos(0), DBNull.Value), results(3), results(4))
            resultsProductos.Close()
        End While
        results.Close()
    End Sub
    'Cargando datos en ventana
    Private Sub CARGAR_REQUISICION()
        Dim results As SqlClient.SqlDataReader = Nothing
        Try
            ' The inner join to the provider table means a requisition without a matching provider
            ' returns no row.
            Dim comando As New SqlClient.SqlCommand("select fecha_solicita, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, ProviderName, requisicion.id_proveedor, fecha_autorizacion, fecha_validacion FROM REQUISICION INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] pr ON requisicion.Provider_ID = pr.id_proveedor WHERE ID_REQUI=@id_requi ", conexion)
            comando.Parameters.AddWithValue("@id_requi", CStr(idRequi))

            lblFechaSolic.Text = "-"    'Limpieza de la caja de texto fecha de solicitud
            lblFechaRevi.Text = "-"     'Limpiza de la caja de texto fecha de revision
            lblFechaAutoriza.Text = "-" 'Limpiza de la caja de texto fecha de autorizacion
            results = comando.ExecuteReader()
            ' If no row came back, reading results(0) throws, and the Catch shows the message
            ' instead.
            results.Read() 'Iniciando lector
            If results(0) IsNot DBNull.Value Then
                lblFechaSolic.Text = Format(results(0), "dd/MM/yyyy HH:mm:ss") 'Si la fecha de solicitud tiene un dato lo coloca en la etiqueta
            End If
            If results(4) IsNot DBNull.Value Then   'Si la requisicion tiene una revision colocara su fecha
                lblFechaRevi.Text = Format(results(4), "dd/MM/yyyy HH:mm:ss")
            End If
            If results(8) IsNot DBNull.Value Then   'Si la requisicion tiene fecha de autorizacion mostrara la fecha
                lblFechaAutoriza.Text = Format(results(8), "dd/MM/yyyy HH:mm:ss")
            End If
            If results(9) IsNot DBNull.Value Then   'Si la requisicion tiene fecha de validacion mostrara la fecha
                lblFechaCompras.Text = Format(results(9), "dd/MM/yyyy HH:mm:ss")
            End If

            txtObservacionesS.Text = results(1).ToString() 'Cargando en caja de texto el valor obtenido
            ' CInt on a NULL requester throws, which also ends up in the Catch, so the user lookup
            ' below never runs.
            usuarioRequi = CInt(results(2)) 'Obteniendo el usuario que solicita la requisicion
            ' The # placeholders drop leading zeros and add group separators. 12500 shows as "$
            ' 12,500", while 0 shows as "$ " with no digits.
            lblMontoEstimado.Text = Format(results(5), "$ ###,###")
            lblProveedor.Text = CStr(results(6))
            idProveedor = CInt(results(7))

            results.Close()

            'Cargar informacion del usuario
            Dim cmdUsuarios As New SqlClient.SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@id_usuario ", conexion)
            ' This depends on usuarioRequi having been set just above from the same requisition
            ' row.
            cmdUsuarios.Parameters.AddWithValue("@id_usuario", CStr(usuarioRequi))
            Dim resultsUsuarios As SqlClient.SqlDataReader
            resultsUsuarios = cmdUsuarios.ExecuteReader()
            resultsUsuarios.Read()
            lblDepartamento.Text = CStr(resultsUsuarios(0))
            If Not resultsUsuarios.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(CStr(resultsUsuarios(1))) Then
                ' No separator is inserted, so FilePath must end with one. For example, a folder
                ' ending in a backslash plus sig.png gives the full file path.
                pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & resultsUsuarios(1)
            End If
            txtSolicitante.Text = resultsUsuarios(2)
            lblSolicita.Text = resultsUsuarios(2)
            resultsUsuarios.Close()
        Catch ex As Exception
            ' This only closes the requisition reader, in case the failure happened before its own
            ' Close ran.
            If results IsNot Nothing AndAlso Not results.IsClosed Then results.Close()
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    'Cargando archivos
    Private Sub cargar_dgvArchivos()
        ' The select * column order decides the values: fields 0, 1 and 2 are taken as id, file
        ' name and path.
        Dim cmdArchivos As New SqlClient.SqlCommand("select * from archivos where id_requi=@id_requi", conexion)
        cmdArchivos.Parameters.AddWithValue("@id_requi", CStr(idRequi))
        Dim resultsArchivos As SqlClient.SqlDataReader = cmdArchivos.ExecuteReader()
        While resultsArchivos.Read()
            dgv_Archivos.Rows.Add(resultsArchivos(0), resultsArchivos(1), resultsArchivos(2))
        End While
        resultsArchivos.Close()
    End Sub
    Private Sub obtener_FirmaAutorizante()
        Dim results2 As SqlClient.SqlDataReader = Nothing
        Try
            ' The authorizer is joined through id_autorizante. If none is set, the inner join
            ' returns no row, reading column 0 throws, the Catch shows the message, and the
            ' validator query below is skipped.
            Dim command As New SqlClient.SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@id_requi ", conexion)
            command.Parameters.AddWithValue("@id_requi", CStr(idRequi))
            Dim results As SqlClient.SqlDataReader
            results = command.ExecuteReader()
            results.Read()
            If Not results.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(CStr(results(0))) Then
                pctFirmaAutori.ImageLocation = ConfigurationManager.AppSettings("FilePath") & results(0)
            End If
            txtAutorizante.Text = results(1)
            lblAutoriza.Text = results(1)
            results.Close()

            ' The same lookup is repeated for the user stored in id_validacion, and it fills the
            ' purchasing signature and name.
            Dim command2 As New SqlClient.SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@id_requi ", conexion)
            command2.Parameters.AddWithValue("@id_requi", CStr(idRequi))
            results2 = command2.ExecuteReader()
            results2.Read()
            If Not results2.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(CStr(results2(0))) Then
                pctFirmaCompra.ImageLocation = ConfigurationManager.AppSettings("FilePath") & results2(0)
            End If
            txtValida.Text = results2(1)
            lblCompras.Text = results2(1)
            results2.Close()
        Catch ex As Exception
            If results2 IsNot Nothing AndAlso Not results2.IsClosed Then results2.Close()
            MessageBox.Show(ex.Message)
        End Try


    End Sub
    Private Sub cargar_fechas()
        ' Only the first returned row is read.
        Dim comando As New SqlClient.SqlCommand("select entrega_estimada, fecha_recepcion, FECHA_ENTREGA, FECHA_CONCRETADA from fechas_requisicion where id_requi=@id_requi", conexion)
        comando.Parameters.AddWithValue("@id_requi", CStr(idRequi))
        Dim results As SqlClient.SqlDataReader
        results = comando.ExecuteReader()
        ' These values are shown as stored. A missing row or a NULL date leaves its label as it was.
        If results.Read() Then
            If results(0) IsNot DBNull.Value Then lblEntregaEstimada.Text = CStr(results(0))
            If results(1) IsNot DBNull.Value Then lblFechaEntrega.Text = CStr(results(1))
            If results(3) IsNot DBNull.Value Then lblFechaPedido.Text = CStr(results(3))
        End If
        results.Close()
    End Sub
#End Region
    ''' <summary>
    ''' Grid layouts come before the loaders that add rows. Each loader closes its reader before the
    ''' next one runs on the same connection.
    ''' </summary>
    Private Sub frmRequiConcretadas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblFolio.Text = idRequi 'Cargando folio en etiqueta
        formato_DgvDetalle() 'Creando formato dgv detalle
        formato_DgvArchivos() 'Creando formato dgv archivos
        CARGAR_REQUISICION() 'Cargar datos
        cargar_dgvDetalle() 'Cargar detalles en dgv
        cargar_dgvArchivos() 'Cargar archivos en dgv
        obtener_FirmaAutorizante()
        cargar_fechas()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Setting DialogResult closes the form when it was opened with ShowDialog, and the caller
        ' receives OK.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub
    'Enlace a archivo adjunto
    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick
        ' RowIndex is -1 for a header double-click, and an empty grid has no current row, so both
        ' cases exit.
        If e.RowIndex < 0 OrElse dgv_Archivos.RowCount = 0 Then Exit Sub
        ' The stored path from column 2 of the current row is passed to Process.Start, which opens
        ' it with whatever the system associates with that file.
        System.Diagnostics.Process.Start(dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(2).Value)
    End Sub
End Class
