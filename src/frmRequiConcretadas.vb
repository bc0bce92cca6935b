' Shows one finished requisition read-only: the header, requester, authorizer and validator with
' their signature images, product lines, attached files and tracking dates, all read from SQL
' Server through the shared conexion. The Load handler builds the grid columns first, then runs
' each loader in turn. Every loader keys its query on idRequi, except the detail loader, which
' reads the folio label that Load fills from idRequi. Each loader closes its reader before
' returning so the connection is free for the next command. Double-clicking a file row opens that
' file's stored path.
Imports System.Data.SqlClient
Imports System.Configuration
Public Class frmRequiConcretadas
    ''' <summary>
    ''' Rows are later added as plain object arrays, so the order of these columns must match the
    ''' order of values in cargar_dgvDetalle; the hidden first column carries id_detalle.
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
    ''' The path column must stay at index 2, because the double-click handler opens the value in
    ''' Cells(2).
    ''' </summary>
    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")
        dgv_Archivos.Columns(0).Visible = False
    End Sub
    ''' <summary>
    ''' Filters on lblFolio.Text rather than idRequi, so it only works after Load has copied idRequi
    ''' into the label.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Dim cmDgvDetalle As New SqlCommand("select id_detalle, cantidad, producto, motivo, nombre_departamento from requisicion_detalle inner join departamento on requisicion_detalle.id_departamento = departamento.id_departamento where id_requi= @id_requi", conexion)
        cmDgvDetalle.Parameters.AddWithValue("@id_requi", lblFolio.Text)
        Dim drDgvDetalle As SqlDataReader = cmDgvDetalle.ExecuteReader

        Do While drDgvDetalle.Read
            ' The detail row stores a product id, so each row runs one more query for the product
            ' name. When no product matches, the PRODUCTO cell is DBNull and stays blank.
            Dim getProduct As New SqlCommand("Select prod_nombre from productos where id_producto=@id_producto", conexion)
            getProduct.Parameters.AddWithValue("@id_producto", drDgvDetalle(2))
            Dim drgetProduct As SqlDataReader = getProduct.ExecuteReader
            drgetProduct.Read()
            dgv_Detalle.Rows.Add(New Object() {drDgvDetalle(0), drDgvDetalle(1), If(drgetProduct.HasRows, drgetProduct(0), DBNull.Value), drDgvDetalle(3), drDgvDetalle(4)})
            drgetProduct.Close()
        Loop
        drDgvDetalle.Close()
    End Sub
    Private Sub CARGAR_REQUISICION()
        Dim drRequi As SqlDataReader = Nothing
        Try

            '''' limpiar labels de fechas

            lblFechaSolic.Text = "-"
            lblFechaRevi.Text = "-"
            lblFechaAutoriza.Text = "-"

            ' The provider name comes from a table in another database. Reader positions used
            ' below: 0 request date, 1 notes, 2 requesting user, 4 review date, 5 amount, 6
            ' provider name, 7 provider id, 8 authorization date and 9 validation date.
            Dim cmRequi As New SqlCommand("select fecha_solicita, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, ProviderName, requisicion.id_proveedor, fecha_autorizacion, fecha_validacion FROM REQUISICION INNER JOIN [BD_AgroExport].[dbo].[UTIL_Provider] pr ON requisicion.Provider_ID = pr.id_proveedor WHERE ID_REQUI=@id_requi ", conexion)
            cmRequi.Parameters.AddWithValue("@id_requi", idRequi)
            drRequi = cmRequi.ExecuteReader
            drRequi.Read()
            ''''obtener fechas 
            If drRequi(0) IsNot DBNull.Value Then lblFechaSolic.Text = Format(drRequi(0), "dd/MM/yyyy HH:mm:ss")
            ' Dates print day first on a 24-hour clock, so 14:07:09 keeps its hour as 14. A null
            ' date leaves the "-" set above.
            If drRequi(4) IsNot DBNull.Value Then lblFechaRevi.Text = Format(drRequi(4), "dd/MM/yyyy HH:mm:ss")
            If drRequi(8) IsNot DBNull.Value Then lblFechaAutoriza.Text = Format(drRequi(8), "dd/MM/yyyy HH:mm:ss")
            If drRequi(9) IsNot DBNull.Value Then lblFechaCompras.Text = Format(drRequi(9), "dd/MM/yyyy HH:mm:ss")
            '''' obtener los demas valores
            txtObservacionesS.Text = drRequi(1).ToString()
            usuarioRequi = drRequi(2)
            ' The custom pattern groups thousands, so 12500 shows as "$ 12,500", and a zero amount
            ' shows only "$ ".
            lblMontoEstimado.Text = Format(drRequi(5), "$ ###,###")
            lblProveedor.Text = drRequi(6)
            idProveedor = drRequi(7)
            ' Closed here because usuarioRequi, read above, is needed for the next command on the
            ' same connection.
            drRequi.Close()
            '' obtener departamento y datos de solicitante
            Dim cmDepartamento As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@id_usuario ", conexion)
            cmDepartamento.Parameters.AddWithValue("@id_usuario", usuarioRequi)
            Dim drDepartamento As SqlDataReader = cmDepartamento.ExecuteReader
            drDepartamento.Read()
            lblDepartamento.Text = drDepartamento(0)
            ' The picture path is the FilePath app setting followed by the stored file name. A
            ' null or blank name leaves the picture box empty.
            If Not drDepartamento.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(drDepartamento(1)) Then pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & drDepartamento(1)
            txtSolicitante.Text = drDepartamento(2)
            lblSolicita.Text = drDepartamento(2)

            drDepartamento.Close()

        Catch ex As Exception
            ' The error is caught here, so Load keeps running the remaining loaders after the
            ' message box.
            If drRequi IsNot Nothing AndAlso Not drRequi.IsClosed Then drRequi.Close()
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub cargar_dgvArchivos()
        ' Uses the first three columns of archivos, by position, as ID, file name and path.
        Dim cmDgvArchivos As New SqlCommand("select * from archivos where id_requi=@id_requi", conexion)
        cmDgvArchivos.Parameters.AddWithValue("@id_requi", idRequi)
        Dim drDgvArchivos As SqlDataReader = cmDgvArchivos.ExecuteReader
        Do While drDgvArchivos.Read
            dgv_Archivos.Rows.Add(New Object() {drDgvArchivos(0), drDgvArchivos(1), drDgvArchivos(2)})
        Loop
        drDgvArchivos.Close()
    End Sub
    Private Sub obtener_FirmaAutorizante()
        Dim drvalidante As SqlDataReader = Nothing
        Try
            '''obtener datos del autorizante y su firma
            Dim cmAutorizante As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@id_requi ", conexion)
            cmAutorizante.Parameters.AddWithValue("@id_requi", idRequi)
            Dim drAutorizante As SqlDataReader = cmAutorizante.ExecuteReader
            drAutorizante.Read()
            If Not drAutorizante.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(drAutorizante(0)) Then pctFirmaAutori.ImageLocation = ConfigurationManager.AppSettings("FilePath") & drAutorizante(0)
            txtAutorizante.Text = drAutorizante(1)
            lblAutoriza.Text = drAutorizante(1)

            drAutorizante.Close()
            '''' obtener datos  y firma del validante
            Dim cmValidante As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@id_requi ", conexion)
            cmValidante.Parameters.AddWithValue("@id_requi", idRequi)
            drvalidante = cmValidante.ExecuteReader
            drvalidante.Read()
            If Not drvalidante.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(drvalidante(0)) Then pctFirmaCompra.ImageLocation = ConfigurationManager.AppSettings("FilePath") & drvalidante(0)
            txtValida.Text = drvalidante(1)
            lblCompras.Text = drvalidante(1)

            drvalidante.Close()

        Catch ex As Exception
            If drvalidante IsNot Nothing AndAlso Not drvalidante.IsClosed Then drvalidante.Close()
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub cargar_fechas()
        ' Reads four dates but shows three: position 1 goes to lblFechaEntrega and position 3 to
        ' lblFechaPedido. The values are assigned as they come, without formatting.
        Dim cmFechas As New SqlCommand("select entrega_estimada, fecha_recepcion, FECHA_ENTREGA, FECHA_CONCRETADA from fechas_requisicion where id_requi=@id_requi", conexion)
        cmFechas.Parameters.AddWithValue("@id_requi", idRequi)
        Dim drFechas As SqlDataReader = cmFechas.ExecuteReader
        ' With no tracking row, or with null values, the labels keep whatever text they already
        ' had.
        If drFechas.Read() Then
            If drFechas(0) IsNot DBNull.Value Then lblEntregaEstimada.Text = drFechas(0)
            If drFechas(1) IsNot DBNull.Value Then lblFechaEntrega.Text = drFechas(1)
            If drFechas(3) IsNot DBNull.Value Then lblFechaPedido.Text = drFechas(3)
        End If
        drFechas.Close()
    End Sub
    ''' <summary>
    ''' lblFolio must be set before cargar_dgvDetalle, and the columns must exist before any rows
    ''' are added.
    ''' </summary>
    Private Sub frmRequiConcretadas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblFolio.Text = idRequi
        formato_DgvDetalle()
        formato_DgvArchivos()
        CARGAR_REQUISICION()

        cargar_dgvDetalle()
        cargar_dgvArchivos()
        obtener_FirmaAutorizante()
        cargar_fechas()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Setting DialogResult closes a form shown with ShowDialog and returns OK to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick
        ' Comparing with Nothing compares RowCount with 0, so this needs a non-header cell and at
        ' least one row.
        If e.RowIndex >= 0 AndAlso dgv_Archivos.RowCount <> Nothing Then
            ' Uses the current row, not e.RowIndex. Process.Start hands the path to the shell,
            ' which opens the file with its associated program.
            Process.Start(dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(2).Value)
        End If
    End Sub
End Class
