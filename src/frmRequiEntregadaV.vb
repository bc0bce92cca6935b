Imports System.Data.SqlClient

''' <summary>
''' Reads the requisition in idRequi through the shared connection conexion, which must already be
''' open, since ExecuteReader needs an open connection; loading also sets usuarioRequi and
''' idProveedor as side effects.
''' </summary>
Public Class frmRequiEntregadaV
    Private Sub formato_DgvDetalle()

        ' Clearing first stops a second load from adding the five columns again; removing the
        ' columns also removes any rows left from before.
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("departamento", "DEPARTAMENTO")
        ' The ID column stays in the grid so each row still carries its id_detalle, but the user
        ' does not see it.
        dgv_Detalle.Columns(0).Visible = False

    End Sub

    Private Sub cargar_dgvDetalle()
        ' The five selected fields fill, in order, the five columns made by formato_DgvDetalle, so
        ' that method must run first. Because of the inner join, a detail line with no matching
        ' departamento row is not shown.
        Dim comando As New SqlCommand("select id_detalle, cantidad, producto, motivo, nombre_departamento from requisicion_detalle inner join departamento on requisicion_detalle.id_departamento=departamento.id_departamento where id_requi= @idRequi", conexion)
        comando.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim reader As SqlDataReader = comando.ExecuteReader

        Do While reader.Read
            dgv_Detalle.Rows.Add(reader(0), reader(1), reader(2), reader(3), reader(4))
        Loop
        ' A SqlConnection allows one open reader at a time, so each reader here is closed before
        ' the next command runs on conexion.
        reader.Close()

    End Sub


    Private Sub CARGAR_REQUISICION()
        Try

            lblFechaSolic.Text = "-"

            lblFechaRevi.Text = "-"
            lblFechaAutoriza.Text = "-"
            ' The inner join to the provider table means a requisition with no matching provider
            ' returns no row. Read then returns False, and the first field access throws, which
            ' the Catch below shows as a message.
            Dim comando_copiaE As New SqlCommand("select fecha_solicita, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, ProviderName, requisicion.id_proveedor, fecha_autorizacion, fecha_validacion FROM REQUISICION INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] pr ON requisicion.id_proveedor = pr.Provider_ID WHERE ID_REQUI=@idRequi ", conexion)
            comando_copiaE.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            Dim reader_copiaE As SqlDataReader = comando_copiaE.ExecuteReader
            Try
            reader_copiaE.Read()
            ' A null date leaves the "-" set just above. A date that is present is shown as
            ' day/month/year with a 24-hour time.
            If reader_copiaE(0) IsNot DBNull.Value Then lblFechaSolic.Text = Format(reader_copiaE(0), "dd/MM/yyyy HH:mm:ss")
            If reader_copiaE(4) IsNot DBNull.Value Then lblFechaRevi.Text = Format(reader_copiaE(4), "dd/MM/yyyy HH:mm:ss")
            If reader_copiaE(8) IsNot DBNull.Value Then lblFechaAutoriza.Text = Format(reader_copiaE(8), "dd/MM/yyyy HH:mm:ss")
            If reader_copiaE(9) IsNot DBNull.Value Then lblFechaCompras.Text = Format(reader_copiaE(9), "dd/MM/yyyy HH:mm:ss")
            txtObservacionesS.Text = reader_copiaE(1).ToString()
            usuarioRequi = reader_copiaE(2)
            ' For example, 12500.5 becomes "$ 12,501" with the current culture's group separator.
            ' A zero amount gives "$ " because "#" prints no digits for zero.
            lblMontoEstimado.Text = Format(reader_copiaE(5), "$ ###,###")
            lblProveedor.Text = reader_copiaE(6)
            idProveedor = reader_copiaE(7)
            Finally
            reader_copiaE.Close()
            End Try
            ' The department shown in the header is the requester's department, looked up through
            ' usuarioRequi, which must be set above before this query runs.
            Dim comando2 As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
            comando2.Parameters.AddWithValue("@idUsuario", CStr(usuarioRequi))
            Dim reader2 As SqlDataReader = comando2.ExecuteReader
            Try
            reader2.Read()
            lblDepartamento.Text = reader2(0)
            lblSolicita.Text = reader2(2)
            Finally
            reader2.Close()
            End Try


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Each role has its own query. If the first query fails, for example because id_autorizante
    ''' matches no user, the exception skips the second query and lblCompras keeps "-".
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Try


            Dim comando As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            comando.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            Dim reader As SqlDataReader = comando.ExecuteReader
            Try
            reader.Read()
            lblAutoriza.Text = reader(1)
            Finally
            reader.Close()
            End Try

            Dim comando2 As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            comando2.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            Dim reader2 As SqlDataReader = comando2.ExecuteReader
            Try
            reader2.Read()
            lblCompras.Text = reader2(1)
            Finally
            reader2.Close()
            End Try

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This method catches no errors, unlike the two above. A missing fechas_requisicion row
    ''' raises an exception out of the Load handler; a null date shows as "-".
    ''' </summary>
    Private Sub cargar_fechas()
        Dim comando4 As New SqlCommand("select entrega_estimada, fecha_recepcion, fecha_entrega from fechas_requisicion where id_requi=@idRequi", conexion)
        comando4.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim reader4 As SqlDataReader = comando4.ExecuteReader
        reader4.Read()
        lblEntregaEstimada.Text = If(reader4.IsDBNull(0), "-", reader4(0))
        lblFechaEntrega.Text = If(reader4.IsDBNull(1), "-", reader4(1))
        lblFechaSolicitante.Text = If(reader4.IsDBNull(2), "-", reader4(2))

        reader4.Close()
    End Sub

    ''' <summary>
    ''' The grid columns are built before rows are added. Every query reads by idRequi, so idRequi
    ''' must be set before the form is shown.
    ''' </summary>
    Private Sub frmRequiEntregadaV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblFolio.Text = idRequi
        formato_DgvDetalle()
        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        obtener_FirmaAutorizante()
        cargar_fechas()
    End Sub

    ''' <summary>
    ''' This form closes with OK only when the rating dialog returns OK. Any other result leaves it
    ''' open.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If frmCalificarProV.ShowDialog = DialogResult.OK Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Setting DialogResult on a modal form closes it, so no Close call is needed.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.DialogResult = DialogResult.Abort
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)


    End Sub

    ''' <summary>
    ''' An OK from the attachments dialog also ends this form with OK, the same result as concluding
    ''' the order.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If frmArchivosAdj.ShowDialog = DialogResult.OK Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The result is not used, and this form stays open whatever the supplier dialog returns.
    ''' </summary>
    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblProveedor.LinkClicked
        If frmConsultaProveedor.ShowDialog = DialogResult.OK Then

        End If
    End Sub
End Class
