' Shows one requisition, chosen by the shared idRequi value, in read-only form. On load it fills
' header dates, provider, requester and department, then the detail grid, the authorizer and
' validator names, and the estimated and actual delivery dates. Every query runs on the shared
' conexion, which must already be open. Each reader is closed before the next command starts
' because they share that connection. Button1 ends the dialog with an Abort result.
Imports System.Data.SqlClient
Public Class frmEntregadas

    ''' <summary>
    ''' The hidden first column holds id_detalle. The column order must match the positional
    ''' Rows.Add in cargar_dgvDetalle.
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

        ' The inner join drops any detail line whose id_departamento has no matching departamento
        ' row. Values are added to the grid by position.
        Dim cmd_p As New SqlCommand("select id_detalle, cantidad, producto, motivo, nombre_departamento from requisicion_detalle inner join departamento on requisicion_detalle.id_departamento=departamento.id_departamento where id_requi= @idRequi", conexion)
        cmd_p.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim dr_p As SqlDataReader
        dr_p = cmd_p.ExecuteReader

        While dr_p.Read
            dgv_Detalle.Rows.Add(dr_p(0), dr_p(1), dr_p(2), dr_p(3), dr_p(4))
        End While
        dr_p.Close()
    End Sub

    Private Sub CARGAR_REQUISICION()
        Dim dr As SqlDataReader = Nothing
        Dim dr2 As SqlDataReader = Nothing
        Try
            ' The three date labels reset to a dash so that a null date shows as a dash.
            ' lblFechaCompras is not reset here.
            lblFechaSolic.Text = "-"
            lblFechaRevi.Text = "-"
            lblFechaAutoriza.Text = "-"
            ' The inner join to the provider table means a requisition without a matching provider
            ' returns no row. dr(0) then throws, and the Catch shows the message.
            Dim cmd As New SqlCommand("select fecha_solicita, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, ProviderName, requisicion.id_proveedor, fecha_autorizacion, fecha_validacion FROM REQUISICION INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] pr ON requisicion.id_proveedor = pr.Provider_ID WHERE ID_REQUI=@idRequi ", conexion)
            cmd.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            dr = cmd.ExecuteReader
            dr.Read()
            If Not dr(0) Is DBNull.Value Then
                ' The pattern gives day/month/year with a 24-hour time and seconds.
                lblFechaSolic.Text = Format(dr(0), "dd/MM/yyyy HH:mm:ss")
            End If
            If Not dr(4) Is DBNull.Value Then
                lblFechaRevi.Text = Format(dr(4), "dd/MM/yyyy HH:mm:ss")
            End If
            If Not dr(8) Is DBNull.Value Then
                lblFechaAutoriza.Text = Format(dr(8), "dd/MM/yyyy HH:mm:ss")
            End If
            If Not dr(9) Is DBNull.Value Then
                lblFechaCompras.Text = Format(dr(9), "dd/MM/yyyy HH:mm:ss")

            End If

            ' usuarioRequi is kept in a shared field so the second query can find the requester's
            ' name and department.
            usuarioRequi = CInt(dr(2))
            lblProveedor.Text = CStr(dr(6))
            idProveedor = CInt(dr(7))
            ' Closing here frees the shared connection for cmd2.
            dr.Close()

            Dim cmd2 As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@usuarioRequi ", conexion)
            cmd2.Parameters.AddWithValue("@usuarioRequi", CStr(usuarioRequi))
            dr2 = cmd2.ExecuteReader
            dr2.Read()
            lblDepartamento.Text = CStr(dr2(0))
            lblSolicita.Text = CStr(dr2(2))
            dr2.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' A reader is already closed on success. These calls matter when an exception skipped
            ' the inner Close, and a second Close does nothing.
            If dr IsNot Nothing Then dr.Close()
            If dr2 IsNot Nothing Then dr2.Close()
        End Try
    End Sub

    Private Sub obtener_FirmaAutorizante()
        Dim dr As SqlDataReader = Nothing
        Dim dr2 As SqlDataReader = Nothing
        Try
            Dim cmd As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            cmd.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            dr = cmd.ExecuteReader
            dr.Read()
            ' If the first lookup fails, the exception skips the validator lookup too.
            lblAutoriza.Text = CStr(dr(1))
            dr.Close()


            ' The user in id_validacion is the one shown in lblCompras.
            Dim cmd2 As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            cmd2.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            dr2 = cmd2.ExecuteReader
            dr2.Read()
            lblCompras.Text = CStr(dr2(1))
            dr2.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If dr IsNot Nothing Then dr.Close()
            If dr2 IsNot Nothing Then dr2.Close()
        End Try
    End Sub


    Private Sub cargar_fechas()

        ' A missing row or a null date leaves the matching labels as they are.
        Dim cmd As New SqlCommand("select entrega_estimada, fecha_recepcion, fecha_entrega from fechas_requisicion where id_requi=@idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim dr As SqlDataReader
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            ' CStr uses the current culture's date format, unlike the fixed pattern used for the
            ' header dates.
            If dr(0) IsNot DBNull.Value Then lblEntregaEstimada.Text = CStr(dr(0))
            If dr(1) IsNot DBNull.Value Then lblFechaEntrega.Text = CStr(dr(1))
            If dr(2) IsNot DBNull.Value Then lblFechaSolicitante.Text = CStr(dr(2))
        End If
        dr.Close()

    End Sub
    ''' <summary>
    ''' formato_DgvDetalle must run before cargar_dgvDetalle because Rows.Add needs the five
    ''' columns. cargar_dgvDetalle and cargar_fechas have no Try, so their errors leave Load.
    ''' </summary>
    Private Sub frmEntregadas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblFolio.Text = CStr(idRequi)
        formato_DgvDetalle()
        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        obtener_FirmaAutorizante()
        cargar_fechas()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' When the form is shown with ShowDialog, setting DialogResult closes it and returns
        ' Abort.
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
    End Sub
End Class
