Imports System.Configuration

''' <summary>
''' Read-only detail form for one requisition. Every loader reads idRequi and uses conexion, which
''' must already be open. Each reader is closed before the next query, because a SqlConnection keeps
''' only one open reader unless multiple active result sets are enabled.
''' </summary>
Public Class frmRequiValidadaA

    ''' <summary>
    ''' Clears before adding, so a repeated call does not duplicate columns. The hidden ID column
    ''' holds id_detalle for each row without showing it.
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
    ''' Same pattern for attachments: a hidden ID, then the file name and the file path. The
    ''' double-click handler reads the path from column index 2.
    ''' </summary>
    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")
        dgv_Archivos.Columns(0).Visible = False
    End Sub

    ''' <summary>
    ''' Adds one grid row per detail line in the query's column order, so the segment name lands
    ''' under the DEPARTAMENTO header. The inner join leaves out lines whose segment id has no
    ''' match. There is no Try here, so a query error reaches the Load handler.
    ''' </summary>
    Private Sub cargar_dgvDetalle()

        Dim cmd As New SqlClient.SqlCommand("select id_detalle, cantidad, producto, motivo, SN.segmentoNegocio
                                         from requisicion_detalle 
                                         inner join Segmento_Negocio SN on requisicion_detalle.id_segmentoNegocio=SN.id_SegmentoNegocio where id_requi= @idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim db As SqlClient.SqlDataReader = cmd.ExecuteReader
        Do While db.Read
            dgv_Detalle.Rows.Add(db(0), db(1), db(2), db(3), db(4))
        Loop
        db.Close()

    End Sub

    Private Sub CARGAR_REQUISICION()
        Dim db As SqlClient.SqlDataReader = Nothing
        Dim dbD As SqlClient.SqlDataReader = Nothing
        Try
            ' Resets three date labels so that a null column shows a dash. lblFechaCompras keeps
            ' its designer dash when fecha_validacion is null.
            lblFechaSolic.Text = "-"
            lblFechaRevi.Text = "-"
            lblFechaAutoriza.Text = "-"

            Dim cmd As New SqlClient.SqlCommand("select FR.fecha_emision,
                                            observacion_solicita,
                                            id_usuario,
                                            observacion_autoriza,
                                            fecha_revision,
                                            monto_aprobado,
                                            ProviderName, 
                                            R.id_proveedor,
                                            fecha_autorizacion,
                                            fecha_validacion FROM REQUISICION R
                                            LEFT JOIN fechas_requisicion FR ON FR.id_requi = R.id_requi
                                            LEFT JOIN [BD_RenveMex].[dbo].[UTIL_Provider] PR ON R.id_proveedor = PR.Provider_ID
                                            WHERE R.id_requi=@idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", idRequi)
            db = cmd.ExecuteReader
            ' Only the first row is used. If no requisition matches, reading db(0) throws and the
            ' Catch shows the message.
            db.Read()


            ' Indices follow the select list: 0 is emission, 4 is revision, 8 is authorization and
            ' 9 is validation. A value of day 5, month 3 at 14:07:09 shows as 05/03/yyyy 14:07:09.
            If Not (db(0) Is DBNull.Value) Then
                lblFechaSolic.Text = Format(db(0), "dd/MM/yyyy HH:mm:ss")
            End If
            If Not (db(4) Is DBNull.Value) Then
                lblFechaRevi.Text = Format(db(4), "dd/MM/yyyy HH:mm:ss")
            End If
            If Not (db(8) Is DBNull.Value) Then
                lblFechaAutoriza.Text = Format(db(8), "dd/MM/yyyy HH:mm:ss")
            End If
            If Not (db(9) Is DBNull.Value) Then
                lblFechaCompras.Text = Format(db(9), "dd/MM/yyyy HH:mm:ss")
            End If

            txtObservacionesS.Text = db(1)
            usuarioRequi = db(2)

            lblMontoEstimado.Text = db(5)
            ' The provider name comes through a LEFT JOIN, so it is DBNull when the id has no
            ' match. In that case the link label keeps its designer text.
            If db(6) IsNot Nothing AndAlso db(6) IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(db(6).ToString()) Then
                lblProveedor.Text = db(6)
            End If

            idProveedor = db(7)

            db.Close()

            ' usuarioRequi, set by the previous query, selects the requester. The requester's
            ' department, signature and full name fill both the header and the signature block.
            Dim cmdT As New SqlClient.SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
            cmdT.Parameters.AddWithValue("@idUsuario", usuarioRequi)
            dbD = cmdT.ExecuteReader
            dbD.Read()
            lblDepartamento.Text = dbD(0)
            If Not dbD.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(dbD(1)) Then
                ' The image path is the FilePath app setting with the stored file name appended by
                ' plain concatenation. For example, a setting of X\ and a name of f.png give
                ' X\f.png. A null or blank name leaves the picture empty.
                pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & dbD(1)
            End If
            txtSolicitante.Text = dbD(2)
            lblSolicita.Text = dbD(2)

            dbD.Close()

        Catch ex As Exception
            If db IsNot Nothing AndAlso Not db.IsClosed Then
                db.Close()
            End If
            If dbD IsNot Nothing AndAlso Not dbD.IsClosed Then
                dbD.Close()
            End If
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub cargar_dgvArchivos()

        ' select * fills the grid by position, so the first three columns of archivos land in ID,
        ' name and path.
        Dim cmd As New SqlClient.SqlCommand("select * from archivos where id_requi=@idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim db As SqlClient.SqlDataReader = cmd.ExecuteReader
        Do While db.Read
            dgv_Archivos.Rows.Add(db(0), db(1), db(2))
        Loop
        db.Close()

    End Sub

    ''' <summary>
    ''' Runs the same join twice, first on id_autorizante and then on id_validacion. Each query
    ''' fills a signature, the name under it and a header label. If the second query fails, the
    ''' first one's values are already shown.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Try

            '   AUTORIZANTE
            Dim cmdT As New SqlClient.SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            cmdT.Parameters.AddWithValue("@idRequi", idRequi)
            Dim dbD As SqlClient.SqlDataReader = cmdT.ExecuteReader
            dbD.Read()
            If Not dbD.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(dbD(0)) Then
                pctFirmaAutori.ImageLocation = ConfigurationManager.AppSettings("FilePath") & dbD(0)
            End If
            txtAutorizante.Text = dbD(1)
            lblAutoriza.Text = dbD(1)
            dbD.Close()

            '   VALIDADOR
            Dim cmdT1 As New SqlClient.SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            cmdT1.Parameters.AddWithValue("@idRequi", idRequi)
            Dim dbD1 As SqlClient.SqlDataReader = cmdT1.ExecuteReader
            dbD1.Read()
            If Not dbD1.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(dbD1(0)) Then
                pctFirmaCompra.ImageLocation = ConfigurationManager.AppSettings("FilePath") & dbD1(0)
            End If
            txtValida.Text = dbD1(1)
            lblCompras.Text = dbD1(1)
            dbD1.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub cargar_fechas()

        ' Reads entrega_estimada from the first fechas_requisicion row for this id. No row, or a
        ' null value, raises an exception that this method does not catch.
        Dim cmd As New SqlClient.SqlCommand("select entrega_estimada from fechas_requisicion where id_requi=@idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim db As SqlClient.SqlDataReader = cmd.ExecuteReader
        db.Read()
        lblEntregaEstimada.Text = db(0)
        db.Close()

    End Sub

    ''' <summary>
    ''' The columns are created before any loader runs because Rows.Add with values needs them to
    ''' exist.
    ''' </summary>
    Private Sub frmRequiValidadaA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblFolio.Text = idRequi

        formato_DgvDetalle()
        formato_DgvArchivos()

        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        cargar_dgvArchivos()

        obtener_FirmaAutorizante()

    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick
        ' Stops on an empty grid or a header, where there is no row to open.
        If dgv_Archivos.RowCount = 0 OrElse e.RowIndex < 0 Then
            Return
        End If
        ' Starts the stored path, so the shell opens the file with its associated program. The row
        ' comes from e.RowIndex, the row that was double-clicked.
        System.Diagnostics.Process.Start(dgv_Archivos.Rows(e.RowIndex).Cells(2).Value)
    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblProveedor.LinkClicked

        ' Shows frmConsultaProveedor modally, which blocks this form until that dialog closes.
        If frmConsultaProveedor.ShowDialog() = DialogResult.OK Then

        End If

    End Sub

End Class
