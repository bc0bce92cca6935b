' Shows a stored requisition read-only in a dialog. On load it resets the labels to "-", defines
' the detail grid's columns, then loads header data, detail lines and signatures, in that order.
' Every query uses the shared `conexion`, which must already be open because the code never opens
' it, and the shared `idRequi`, which must be set before the form loads. `CARGAR_REQUISICION`
' stores the requester's id in `usuarioRequi` and then uses it for its second query. Each button
' and the Escape key closes the dialog with its own DialogResult.
Imports System.Data.SqlClient
Imports System.Configuration

Public Class frmRequiAutorizada

    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("0", "ID")
        dgv_Detalle.Columns.Add("1", "CANTIDAD")
        dgv_Detalle.Columns.Add("2", "PRODUCTO")
        dgv_Detalle.Columns.Add("3", "PARA/MOTIVO")
        ' The hidden ID column keeps `id_detalle` for each row without displaying it.
        dgv_Detalle.Columns(0).Visible = False
    End Sub
    Private Sub cargar_dgvDetalle()
        Dim tomarid As New SqlCommand("select id_detalle, cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        tomarid.Parameters.AddWithValue("@idRequi", idRequi)
        ' While this reader is open, a second reader runs on the same connection for every row.
        ' That works only if the connection allows multiple active result sets.
        Dim dr As SqlDataReader = tomarid.ExecuteReader
        While dr.Read
            Dim tomarnombre As New SqlCommand("Select prod_nombre from productos where id_producto=@idProducto", conexion)
            ' The `producto` column holds a product id, which is looked up here to get the
            ' product's display name.
            tomarnombre.Parameters.AddWithValue("@idProducto", dr.Item(2))
            Dim dr2 As SqlDataReader
            dr2 = tomarnombre.ExecuteReader
            dr2.Read()
            ' If no product matches, for example when `producto` holds 15 and `productos` has no
            ' id 15, the name cell gets DBNull and shows blank.
            dgv_Detalle.Rows.Add(dr(0), dr(1), If(dr2.HasRows, dr2(0), DBNull.Value), dr(3))
            dr2.Close()
        End While
        dr.Close()
    End Sub
    Private Sub CARGAR_REQUISICION()
        '--------- CARGA LOS DATOS GENERALES DE LA REQUISICION
        Dim REQUISICION_DETALLE As New SqlCommand("select fecha_emision, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, fecha_autorizacion FROM REQUISICION LEFT JOIN fechas_requisicion on requisicion.id_requi= fechas_requisicion.id_requi  WHERE requisicion.id_requi=@idRequi ", conexion)
        REQUISICION_DETALLE.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dr As SqlDataReader = REQUISICION_DETALLE.ExecuteReader
        ' The result of Read is ignored, so the code assumes the requisition row exists. Reading
        ' items with no row throws.
        dr.Read()
        ' The LEFT JOIN leaves the dates from `fechas_requisicion` null when they have not been
        ' recorded. Each null date leaves its label at the "-" set on load.
        If dr.Item(0) IsNot DBNull.Value Then
            lblFechaSolic.Text = Format(dr.Item(0), "dd/MM/yyyy HH:mm:ss")
        End If
        If dr.Item(4) IsNot DBNull.Value Then
            lblFechaRevi.Text = Format(dr.Item(4), "dd/MM/yyyy HH:mm:ss")
        End If
        If dr.Item(6) IsNot DBNull.Value Then
            lblFechaAutoriza.Text = Format(dr.Item(6), "dd/MM/yyyy HH:mm:ss")
        End If
        txtObservacionesS.Text = dr.Item(1).ToString()
        ' The query below needs this value, so the first reader must be closed before it runs.
        usuarioRequi = dr.Item(2)
        dr.Close()
        '------DATOS DEL USUARIO QUE LA REALIZO
        Dim USER_REQUI As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
        USER_REQUI.Parameters.AddWithValue("@idUsuario", usuarioRequi)
        Dim dr2 As SqlDataReader = USER_REQUI.ExecuteReader
        If dr2.Read() Then
        lblDepartamento.Text = dr2.Item(0)

        ' The signature image path is the `FilePath` app setting joined to the stored file name. A
        ' null or blank name leaves the picture empty.
        If Not dr2.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(dr2.Item(1)) Then
            pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & dr2.Item(1)
        End If
        txtSolicitante.Text = dr2.Item(2)


        lblSolicita.Text = dr2.Item(2)
        End If
        dr2.Close()
    End Sub
    Private Sub obtener_FirmaAutorizante()
        Dim dr As SqlDataReader = Nothing
        Try
            ''----FIRMA USUARIO---'
            Dim FIRMA_USER As New SqlCommand("SELECT  U.FIRMA_USUARIO, U.nombre_completo, UC.firma_usuario, UC.nombre_completo FROM requisicion R
                                            INNER JOIN Usuarios U ON U.id_usuario = R.id_autorizante 
                                            LEFT JOIN Usuarios UC ON UC.id_usuario = R.IdUserAuthCompras  WHERE id_requi=@idRequi", conexion)
            FIRMA_USER.Parameters.AddWithValue("@idRequi", idRequi)

            dr = FIRMA_USER.ExecuteReader

            ' The INNER JOIN on `id_autorizante` returns no row when no authorizer is set. Reading
            ' then throws, the catch shows the message, and the labels keep "-".
            dr.Read()

            If Not dr.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(dr.Item(0)) Then
                pctFirmaAutori.ImageLocation = ConfigurationManager.AppSettings("FilePath") & dr.Item(0)
            End If
            If Not dr.IsDBNull(2) AndAlso Not String.IsNullOrWhiteSpace(dr.Item(2)) Then
                pctFirmaCompra.ImageLocation = ConfigurationManager.AppSettings("FilePath") & dr.Item(2)
            End If
            lblAutoriza.Text = dr.Item(1)
            txtAutorizante.Text = dr.Item(1)

            ' The purchasing name is shown only when that user's signature file is present,
            ' because the same column-2 check is reused here.
            If Not dr.IsDBNull(2) AndAlso Not String.IsNullOrWhiteSpace(dr.Item(2)) Then
                lblCompras.Text = dr.Item(3)
            End If


            ''----FIRMA USUARIO---'
            dr.Close()
        Catch ex As Exception
            ' The reader is closed on error so that the shared connection can still run later
            ' commands.
            If dr IsNot Nothing Then dr.Close()
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub frmRequiAutorizada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Chr(27) is Escape, which closes the dialog with Abort instead of Cancel.
        If e.KeyChar = Chr(27) Then
            DialogResult = DialogResult.Abort
        End If
    End Sub


    Private Sub frmRequiAutorizada_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblSolicita.Text = "-"
        lblAutoriza.Text = "-"
        lblCompras.Text = "-"
        lblDepartamento.Text = "-"
        lblFechaSolic.Text = "-"
        lblFechaAutoriza.Text = "-"
        lblCompras.Text = "-"
        lblFechaRevi.Text = "-"
        idProveedor = 0
        lblFolio.Text = idRequi
        ' The columns must exist before `cargar_dgvDetalle` adds rows that fill them by position.
        formato_DgvDetalle()
        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        obtener_FirmaAutorizante()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        If frmConsultaProveedor.ShowDialog = DialogResult.OK Then


        End If
    End Sub
End Class
