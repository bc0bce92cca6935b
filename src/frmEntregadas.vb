Imports System.Data.SqlClient

''' <summary>
''' Fills a read-only view of one requisition, chosen by the shared idRequi, from the database
''' reached through the shared conexion, which must already be open. The Load handler runs the steps
''' in a fixed order: it builds the grid columns, reads the header and the requester, fills the
''' product rows, then the authorizer and validator names and finally the delivery dates. Each step
''' opens a reader, reads what it needs and closes it before the next command runs.
''' CARGAR_REQUISICION also stores usuarioRequi and idProveedor for later use.
''' </summary>
Public Class frmEntregadas

    ''' <summary>
    ''' Clearing first lets a repeated call rebuild the columns without duplicates; the hidden first
    ''' column keeps id_detalle in each row without showing it.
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

    Private Sub cargar_dgvDetalle()

        ' The five selected columns line up, in order, with the five columns made by
        ' formato_DgvDetalle, so that method has to run first.
        Dim comando2 As New SqlCommand("select id_detalle, cantidad, producto, motivo, nombre_departamento from requisicion_detalle inner join departamento on requisicion_detalle.id_departamento=departamento.id_departamento where id_requi= @idRequi", conexion)
        comando2.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim resultado2 As SqlDataReader = comando2.ExecuteReader
        While resultado2.Read = True
            dgv_Detalle.Rows.Add(resultado2(0), resultado2(1), resultado2(2), resultado2(3), resultado2(4))
        End While
        resultado2.Close()
    End Sub

    ''' <summary>
    ''' Errors are caught here and shown in a message box, so the Load handler goes on with the next
    ''' steps afterwards.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()
        Dim resultado As SqlDataReader = Nothing
        Dim resultado2 As SqlDataReader = Nothing
        Try

            ' Dates left NULL in the database keep this dash.
            lblFechaSolic.Text = "-"
            lblFechaRevi.Text = "-"
            lblFechaAutoriza.Text = "-"
            ' The inner join on the provider table leaves out a requisition whose id_proveedor has
            ' no match; then Read returns False, reading a column throws, and the message box
            ' shows the error.
            Dim comando As New SqlCommand("select fecha_solicita, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, ProviderName, requisicion.id_proveedor, fecha_autorizacion, fecha_validacion FROM REQUISICION INNER JOIN [BD_AgroExport].[dbo].[UTIL_Provider] pr ON requisicion.id_proveedor = pr.Provider_ID WHERE ID_REQUI=@idRequi ", conexion)
            comando.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            resultado = comando.ExecuteReader

            resultado.Read()
            ' Dates are shown as day/month/four-digit year and 24-hour time with seconds.
            If resultado(0) IsNot DBNull.Value Then lblFechaSolic.Text = Format(resultado(0), "dd/MM/yyyy HH:mm:ss")
            If resultado(4) IsNot DBNull.Value Then lblFechaRevi.Text = Format(resultado(4), "dd/MM/yyyy HH:mm:ss")

            If resultado(8) IsNot DBNull.Value Then lblFechaAutoriza.Text = Format(resultado(8), "dd/MM/yyyy HH:mm:ss")

            If resultado(9) IsNot DBNull.Value Then lblFechaCompras.Text = Format(resultado(9), "dd/MM/yyyy HH:mm:ss")

            ' Column 2 is the requester's id_usuario; the second query below needs it, so it has
            ' to be read first.
            usuarioRequi = resultado(2)
            lblProveedor.Text = resultado(6)
            idProveedor = resultado(7)

            resultado.Close()

            Dim comando2 As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
            comando2.Parameters.AddWithValue("@idUsuario", CStr(usuarioRequi))
            resultado2 = comando2.ExecuteReader
            resultado2.Read()
            lblDepartamento.Text = resultado2(0)

            lblSolicita.Text = resultado2(2)
            resultado2.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If resultado IsNot Nothing Then resultado.Close()
            If resultado2 IsNot Nothing Then resultado2.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Both lookups join on a different user column of the same requisition and use only
    ''' nombre_completo, column 1.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Dim resultado As SqlDataReader = Nothing
        Dim resultado2 As SqlDataReader = Nothing

        Try
            Dim comando As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            comando.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            resultado = comando.ExecuteReader
            resultado.Read()
            lblAutoriza.Text = resultado(1)

            resultado.Close()

            Dim comando2 As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            comando2.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            resultado2 = comando2.ExecuteReader
            resultado2.Read()
            lblCompras.Text = resultado2(1)
            resultado2.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If resultado IsNot Nothing Then resultado.Close()
            If resultado2 IsNot Nothing Then resultado2.Close()
        End Try
    End Sub

    Private Sub cargar_fechas()
        Dim comando As New SqlCommand("select entrega_estimada, fecha_recepcion, fecha_entrega from fechas_requisicion where id_requi=@idRequi", conexion)
        comando.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim resultado As SqlDataReader = comando.ExecuteReader
        ' Read is called once, so only the first matching row of fechas_requisicion is shown.
        If resultado.Read() Then
            If resultado(0) IsNot DBNull.Value Then lblEntregaEstimada.Text = resultado(0)
            If resultado(1) IsNot DBNull.Value Then lblFechaEntrega.Text = resultado(1)
            If resultado(2) IsNot DBNull.Value Then lblFechaSolicitante.Text = resultado(2)
        End If
        resultado.Close()
    End Sub

    ''' <summary>
    ''' The folio label is set straight from idRequi before any query runs.
    ''' </summary>
    Private Sub frmEntregadas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblFolio.Text = idRequi
        formato_DgvDetalle()
        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        obtener_FirmaAutorizante()
        cargar_fechas()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Setting DialogResult closes the form when it was opened with ShowDialog.
        Me.DialogResult = DialogResult.Abort
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub
End Class
