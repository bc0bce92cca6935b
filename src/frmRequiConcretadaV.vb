''' <summary>
''' Shows a finished requisition, chosen by idRequi, as a read-only form. On load it sets the folio
''' label and builds the detail grid columns. It then fills the header labels, detail rows, signer
''' names and delivery dates, each from its own query on the shared connection conexion. Each loader
''' closes its reader before the next query runs, because the queries share one connection.
''' CARGAR_REQUISICION stores usuarioRequi and idProveedor, and its second query uses usuarioRequi
''' to find the requester's department and name.
''' </summary>
Public Class frmRequiConcretadaV
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("departamento", "DEPARTAMENTO")

        ' The hidden first column holds id_detalle for each row, so the row key stays with the row
        ' without being shown.
        dgv_Detalle.Columns(0).Visible = False
    End Sub
    Private Sub cargar_dgvDetalle()
        ' Values are added by position, so the select order must match the columns built by
        ' formato_DgvDetalle, which has to run first. The grid is not cleared here, so a second
        ' call would add the same rows again.
        Dim cmd1 As New SqlClient.SqlCommand("select id_detalle, cantidad, producto, motivo, nombre_departamento from requisicion_detalle inner join departamento on requisicion_detalle.id_departamento=departamento.id_departamento where id_requi= @id_requi", conexion)
        cmd1.Parameters.AddWithValue("@id_requi", idRequi)
        Dim reader As SqlClient.SqlDataReader = cmd1.ExecuteReader

        While reader.Read
            dgv_Detalle.Rows.Add(reader(0), reader(1), reader(2), reader(3), reader(4))

        End While
        reader.Close()
    End Sub
    Private Sub CARGAR_REQUISICION()
        Dim reader As SqlClient.SqlDataReader = Nothing
        Try
            ' "-" stays on screen when a date column is null. lblFechaCompras is not reset here,
            ' so a null fecha_validacion leaves its designer text.
            lblFechaSolic.Text = "-"
            lblFechaRevi.Text = "-"
            lblFechaAutoriza.Text = "-"

            ' The inner join to the provider table means a requisition with no matching
            ' Provider_ID returns no row. Read then returns False, reading reader(0) throws, and
            ' the message box shows the error.
            Dim cmd As New SqlClient.SqlCommand("select fecha_solicita, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, ProviderName, requisicion.id_proveedor, fecha_autorizacion, fecha_validacion FROM REQUISICION INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] pr ON requisicion.id_proveedor = pr.Provider_ID WHERE ID_REQUI=@id_requi ", conexion)
            cmd.Parameters.AddWithValue("@id_requi", idRequi)
            reader = cmd.ExecuteReader

            reader.Read()
            If reader(0) IsNot DBNull.Value Then
                lblFechaSolic.Text = Format(reader(0), "dd/MM/yyyy HH:mm:ss")
            End If
            If reader(4) IsNot DBNull.Value Then
                lblFechaRevi.Text = Format(reader(4), "dd/MM/yyyy HH:mm:ss")
            End If
            If reader(8) IsNot DBNull.Value Then
                lblFechaAutoriza.Text = Format(reader(8), "dd/MM/yyyy HH:mm:ss")
            End If
            If reader(9) IsNot DBNull.Value Then
                lblFechaCompras.Text = Format(reader(9), "dd/MM/yyyy HH:mm:ss")
            End If

            txtObservacionesS.Text = reader(1).ToString()
            usuarioRequi = reader(2)
            ' For example, 12500 is shown as "$ 12,500". Since every # is optional, 0 is shown as
            ' "$ " with no digits.
            lblMontoEstimado.Text = Format(reader(5), "$ ###,###")
            lblProveedor.Text = reader(6)
            idProveedor = reader(7)

            ' This reader must be closed before cmd2 runs, because both commands use conexion.
            reader.Close()

            Dim cmd2 As New SqlClient.SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@id_usuario ", conexion)
            cmd2.Parameters.AddWithValue("@id_usuario", usuarioRequi)
            Dim reader2 As SqlClient.SqlDataReader = cmd2.ExecuteReader

            reader2.Read()
            lblDepartamento.Text = reader2(0)
            lblSolicita.Text = reader2(2)

            reader2.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' This only acts when an exception left the first reader open.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        End Try
    End Sub
    Private Sub obtener_FirmaAutorizante()
        Dim reader As SqlClient.SqlDataReader = Nothing
        Dim reader1 As SqlClient.SqlDataReader = Nothing
        Try
            ' FIRMA_USUARIO is selected, but only nombre_completo (index 1) is shown.
            Dim cmd As New SqlClient.SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@id_requi ", conexion)
            cmd.Parameters.AddWithValue("@id_requi", idRequi)
            reader = cmd.ExecuteReader

            reader.Read()
            lblAutoriza.Text = reader(1)
            reader.Close()

            ' This is the same lookup as above, but it joins on id_validacion, and the name goes
            ' to the purchasing label.
            Dim cmd1 As New SqlClient.SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@id_requi ", conexion)
            cmd1.Parameters.AddWithValue("@id_requi", idRequi)
            reader1 = cmd1.ExecuteReader

            reader1.Read()
            lblCompras.Text = reader1(1)
            reader1.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Whichever reader an exception left open is closed here.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            If reader1 IsNot Nothing AndAlso Not reader1.IsClosed Then reader1.Close()
        End Try
    End Sub
    Private Sub cargar_fechas()
        ' FECHA_ENTREGA (index 2) is read but not shown. fecha_recepcion fills lblFechaEntrega.
        Dim cmd As New SqlClient.SqlCommand("select entrega_estimada, fecha_recepcion, FECHA_ENTREGA, FECHA_CONCRETADA from fechas_requisicion where id_requi=@id_requi", conexion)
        cmd.Parameters.AddWithValue("@id_requi", idRequi)
        Dim reader As SqlClient.SqlDataReader = cmd.ExecuteReader

        ' With no fechas_requisicion row, all three labels keep their designer text.
        If reader.Read() Then
            If reader(0) IsNot DBNull.Value Then lblEntregaEstimada.Text = reader(0)
            If reader(1) IsNot DBNull.Value Then lblFechaEntrega.Text = reader(1)
            If reader(3) IsNot DBNull.Value Then lblFechaValidacionPedido.Text = reader(3)
        End If
        reader.Close()
    End Sub
    ''' <summary>
    ''' Order matters: the grid columns must exist before cargar_dgvDetalle adds rows. Only the last
    ''' two loaders catch their own errors; an error in the others goes up to Load.
    ''' </summary>
    Private Sub frmRequiConcretadaV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblFolio.Text = idRequi
        formato_DgvDetalle()
        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        obtener_FirmaAutorizante()
        cargar_fechas()
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Abort tells the caller the form was closed without any action.
        Me.DialogResult = DialogResult.Abort
    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblProveedor.LinkClicked
        ' The provider dialog's result is checked, but nothing is done when it returns OK.
        If frmConsultaProveedor.ShowDialog() = Windows.Forms.DialogResult.OK Then

        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Closing the attachments dialog with OK also closes this form, returning OK to its
        ' caller.
        If frmArchivosAdj.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class
