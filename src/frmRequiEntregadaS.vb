Imports System.Configuration
Imports System.Runtime.Remoting.Messaging
''' <summary>
''' Shows one delivered requisition as read-only information, filling labels, signature pictures and
''' two grids from the database when the form loads. The Load handler runs a fixed chain of loaders.
''' Each loader issues its own parameterized query keyed on idRequi over the shared conexion.
''' CARGAR_REQUISICION also stores usuarioRequi and idProveedor. The form reports its outcome
''' through DialogResult: OK after a successful supplier rating, Abort on cancel.
''' </summary>
Public Class frmRequiEntregadaS
    ''' <summary>
    ''' cargar_dgvDetalle adds rows by position, so these five columns must stay in the same order
    ''' as the values it passes.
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
    ''' The double-click handler reads the file path from column index 2, so Ruta must stay third.
    ''' </summary>
    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()

        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")

        dgv_Archivos.Columns(0).Visible = False  ' OCULTO ID

    End Sub

    ''' <summary>
    ''' Reads the requisition's lines, then runs a second query per line to turn the stored producto
    ''' value into a product name.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Dim sql, sqlD As String
        Dim cmd, cmdD As SqlClient.SqlCommand
        Dim leer, leerD As SqlClient.SqlDataReader

        sql = "select id_detalle, cantidad, producto, motivo, nombre_departamento from requisicion_detalle inner join departamento on requisicion_detalle.id_departamento = departamento.id_departamento where id_requi= @id_requi"

        cmd = New SqlClient.SqlCommand(sql, conexion)
        cmd.Parameters.AddWithValue("@id_requi", CStr(idRequi))
        leer = cmd.ExecuteReader

        ' Each inner reader opens while leer is still open on the same connection, so conexion
        ' must allow multiple active result sets; leerD is closed before the next outer row.
        While leer.Read
            sqlD = "Select prod_nombre from productos where id_producto=@id_producto"

            cmdD = New SqlClient.SqlCommand(sqlD, conexion)
            cmdD.Parameters.AddWithValue("@id_producto", leer(2).ToString())
            leerD = cmdD.ExecuteReader

            ' Only the first matching product row is read, and its name replaces the raw producto
            ' value in the PRODUCTO column.
            ' A line with no matching product keeps the raw producto value.
            dgv_Detalle.Rows.Add(leer(0), leer(1), If(leerD.Read(), leerD(0), leer(2)), leer(3), leer(4))
            leerD.Close()
        End While

        leer.Close()
    End Sub

    ''' <summary>
    ''' Loads the header row and the requester's data; any database or conversion error shows in a
    ''' message box, and fields not yet reached keep their previous text.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()
        Dim sql, sqlR As String
        Dim cmd, cmdR As SqlClient.SqlCommand
        Dim leer, leerR As SqlClient.SqlDataReader

        Try

            ' Resetting first makes a NULL date show as a dash.
            lblFechaSolic.Text = "-"
            lblFechaRevi.Text = "-"
            lblFechaAutoriza.Text = "-"

            sql = "select fecha_solicita, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, ProviderName, requisicion.id_proveedor, fecha_autorizacion, fecha_validacion FROM REQUISICION INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] pr ON requisicion.id_proveedor = pr.Provider_ID WHERE ID_REQUI=@id_requi "

            cmd = New SqlClient.SqlCommand(sql, conexion)
            cmd.Parameters.AddWithValue("@id_requi", CStr(idRequi))
            leer = cmd.ExecuteReader

            leer.Read()


            'LE METEMOS LAS FECHAS QUE ESTAN YENDO

            If leer(0) IsNot DBNull.Value Then
                lblFechaSolic.Text = Format(leer(0), "dd/MM/yyyy HH:mm:ss")
            End If

            If leer(4) IsNot DBNull.Value Then
                lblFechaRevi.Text = Format(leer(4), "dd/MM/yyyy HH:mm:ss")
            End If

            If leer(8) IsNot DBNull.Value Then
                lblFechaAutoriza.Text = Format(leer(8), "dd/MM/yyyy HH:mm:ss")
            End If

            If leer(9) IsNot DBNull.Value Then
                lblFechaCompras.Text = Format(leer(9), "dd/MM/yyyy HH:mm:ss")
            End If



            txtObservacionesS.Text = leer(1).ToString()
            ' usuarioRequi drives the user query below, which is why the header must be read
            ' first.
            usuarioRequi = leer(2)
            ' Rounds to whole units with the culture's group separator: 1234567.6 becomes "$
            ' 1,234,568", and 0 becomes just "$ " because "#" prints no digit for zero.
            lblMontoEstimado.Text = Format(leer(5), "$ ###,###")
            lblProveedor.Text = leer(6)
            idProveedor = leer(7)

            leer.Close()

            '-----------------------------
            '---OBTENER DATOS USUARIO
            '-----------------------------
            sql = "SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@id_usuario "

            cmd = New SqlClient.SqlCommand(sql, conexion)
            cmd.Parameters.AddWithValue("@id_usuario", CStr(usuarioRequi))
            leer = cmd.ExecuteReader
            leer.Read()

            lblDepartamento.Text = leer(0)

            ' The signature loads only when the file name is non-empty; the path is the FilePath
            ' app setting with the name appended, otherwise the picture stays blank.
            If Not leer.IsDBNull(1) Then
                If Not String.IsNullOrWhiteSpace(leer(1)) Then
                    pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & leer(1)
                End If
            End If

            txtSolicitante.Text = leer(2)
            lblSolicita.Text = leer(2)

            leer.Close()


        Catch ex As Exception
            If leer IsNot Nothing Then leer.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads every column of archivos but takes the first three by position as ID, name and path,
    ''' so the table's column order matters.
    ''' </summary>
    Private Sub cargar_dgvArchivos()
        Dim sql As String
        Dim cmd As SqlClient.SqlCommand
        Dim leer As SqlClient.SqlDataReader

        sql = "select * from archivos where id_requi=@id_requi"

        cmd = New SqlClient.SqlCommand(sql, conexion)
        cmd.Parameters.AddWithValue("@id_requi", CStr(idRequi))
        leer = cmd.ExecuteReader

        While leer.Read
            dgv_Archivos.Rows.Add(leer(0), leer(1), leer(2))
        End While

        leer.Close()
    End Sub
    ''' <summary>
    ''' Reads the authorizer through id_autorizante and the validator through id_validacion, filling
    ''' each one's signature picture and both name labels the way the requester's are filled.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Dim sql As String
        Dim cmd As SqlClient.SqlCommand
        Dim leer As SqlClient.SqlDataReader
        Try

            sql = "SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@id_requi "

            cmd = New SqlClient.SqlCommand(sql, conexion)
            cmd.Parameters.AddWithValue("@id_requi", CStr(idRequi))
            leer = cmd.ExecuteReader
            leer.Read()

            If Not leer.IsDBNull(0) Then
                If Not String.IsNullOrWhiteSpace(leer(0)) Then
                    pctFirmaAutori.ImageLocation = ConfigurationManager.AppSettings("FilePath") & leer(0)
                End If
            End If


            txtAutorizante.Text = leer(1)
            lblAutoriza.Text = leer(1)


            leer.Close()

            sql = "SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@id_requi "

            cmd = New SqlClient.SqlCommand(sql, conexion)
            cmd.Parameters.AddWithValue("@id_requi", CStr(idRequi))
            leer = cmd.ExecuteReader
            leer.Read()

            If Not leer.IsDBNull(0) Then
                If Not String.IsNullOrWhiteSpace(leer(0)) Then
                    pctFirmaCompra.ImageLocation = ConfigurationManager.AppSettings("FilePath") & leer(0)
                End If
            End If

            txtValida.Text = leer(1)
            lblCompras.Text = leer(1)

            leer.Close()
        Catch ex As Exception
            If leer IsNot Nothing Then leer.Close()
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Unlike the other loaders it has no Try, so a missing row, where Read returns False and
    ''' leer(0) throws, raises out of the Load handler.
    ''' </summary>
    Private Sub cargar_fechas()
        Dim sql As String
        Dim cmd As SqlClient.SqlCommand
        Dim leer As SqlClient.SqlDataReader

        sql = "select entrega_estimada, fecha_recepcion, fecha_entrega from fechas_requisicion where id_requi=@id_requi"

        cmd = New SqlClient.SqlCommand(sql, conexion)
        cmd.Parameters.AddWithValue("@id_requi", CStr(idRequi))
        leer = cmd.ExecuteReader
        leer.Read()


        ' Values are assigned as read, without the date format used in CARGAR_REQUISICION.
        lblEntregaEstimada.Text = If(leer.IsDBNull(0), "-", leer(0))
        lblFechaEntrega.Text = If(leer.IsDBNull(1), "-", leer(1))
        lblFechaSolicitante.Text = If(leer.IsDBNull(2), "-", leer(2))


        leer.Close()
    End Sub

    ''' <summary>
    ''' Columns must exist before any rows are added.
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

    ''' <summary>
    ''' Only an OK from the calificarProveedor dialog returns OK to the caller and closes this form;
    ''' any other result leaves it open.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If calificarProveedor.ShowDialog = DialogResult.OK Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub


    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblProveedor.LinkClicked
        If frmConsultaProveedor.ShowDialog = DialogResult.OK Then
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Setting DialogResult on a modally shown form closes it and hands Abort to the caller.
        Me.DialogResult = DialogResult.Abort
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    ''' <summary>
    ''' Opens the current row's stored path with the shell's default program for that file type; the
    ''' RowCount check skips an empty grid.
    ''' </summary>
    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick
        If e.RowIndex >= 0 AndAlso dgv_Archivos.RowCount <> 0 Then
            Process.Start(dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(2).Value)

        End If
    End Sub

End Class
