' Shows one requisition, picked by idRequi, for review and lets the current user (usuarioID) mark
' it validated. On Load the two grids get their columns first, then the detail lines, the header
' and requester data, the attached files, the authorizer's signature and the validator's name are
' read one after another. Every query runs on the shared conexion, which the form never opens, so
' it must already be open. Each reader is closed before the next command runs on that connection.
' Validating writes status 4 and closes the form with DialogResult.OK.
Imports System.Configuration
Imports System.IO.Path
Imports System.Data.SqlClient

Public Class frmRequiAutorizadaV
    ''' <summary>
    ''' Columns must stay in the same order as the SELECT in cargar_dgvDetalle, because rows are
    ''' added by position; column 0 holds id_detalle and is hidden.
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
    ''' Column 2 (Ruta) is the value that a double-click in the grid opens.
    ''' </summary>
    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")
        dgv_Archivos.Columns(0).Visible = False
    End Sub

    ''' <summary>
    ''' The inner join leaves out any detail line whose id_departamento has no matching department
    ''' row.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Dim comando As SqlCommand
        Dim dr As SqlDataReader
        comando = New SqlCommand("select id_detalle, cantidad, producto, motivo, nombre_departamento from requisicion_detalle inner join departamento on requisicion_detalle.id_departamento=departamento.id_departamento where id_requi= @idRequi", conexion)
        comando.Parameters.AddWithValue("@idRequi", idRequi)
        dr = comando.ExecuteReader
        While dr.Read()
            dgv_Detalle.Rows.Add(dr(0), dr(1), dr(2), dr(3), dr(4))
        End While
        dr.Close()
    End Sub
    ''' <summary>
    ''' The three date labels are set to PENDIENTE first, so any date that comes back NULL keeps
    ''' that text.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()
        Dim dr As SqlDataReader = Nothing
        Try
            Dim comando As SqlCommand

            lblFechaSolic.Text = "PENDIENTE"
            lblFechaRevi.Text = "PENDIENTE"
            lblFechaAutoriza.Text = "PENDIENTE"

            ' The inner join to the provider table means a requisition with no matching provider
            ' returns no row, so dr(0) raises an error that the Catch shows as a message.
            comando = New SqlCommand("select fecha_solicita, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, ProviderName, requisicion.id_proveedor, fecha_autorizacion FROM REQUISICION INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] PR ON requisicion.id_proveedor = PR.Provider_ID WHERE ID_REQUI=@idRequi ", conexion)
            comando.Parameters.AddWithValue("@idRequi", idRequi)
            dr = comando.ExecuteReader
            dr.Read()

            'SOLICITANTE 
            If Not dr(0) Is DBNull.Value Then
                lblFechaSolic.Text = Format(dr(0), "dd/MM/yyyy HH:mm:ss")
            End If
            'AUTORIZANTE 
            If Not dr(3) Is DBNull.Value Then
            End If
            'Revision
            If Not dr(4) Is DBNull.Value Then
                lblFechaRevi.Text = Format(dr(4), "dd/MM/yyyy HH:mm:ss")
            End If
            'Fecha de autorizacion
            If Not dr(8) Is DBNull.Value Then
                lblFechaAutoriza.Text = Format(dr(8), "dd/MM/yyyy HH:mm:ss")
            End If
            'SOLICITANTE 
            txtObservacionesS.Text = dr(1).ToString()
            ' usuarioRequi feeds the second query below. The amount pattern "$ ###,###" rounds to
            ' whole units and groups thousands, so 12500.5 shows as "$ 12,501", and 0 shows as "$
            ' " because # prints no zero digits.
            usuarioRequi = dr(2)
            'MONTO ESTIMADO 
            lblMontoEstimado.Text = Format(dr(5), "$ ###,###")
            'proveedor
            lblProveedor.Text = dr(6)
            idProveedor = dr(7)
            ' This reader must be closed before the next ExecuteReader on the same connection.
            dr.Close()

            comando = New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
            comando.Parameters.AddWithValue("@idUsuario", usuarioRequi)
            dr = comando.ExecuteReader
            dr.Read()
            lblDepartamento.Text = dr(0)
            If Not dr.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(dr(1)) Then
                ' The stored file name is appended straight after the FilePath setting with no
                ' separator added, so the setting must end with one.
                pctFirmaSolic.ImageLocation = $"{ConfigurationManager.AppSettings("FilePath")}{dr(1)}"
            End If
            txtSolicitante.Text = dr(2)
            lblSolicita.Text = dr(2)
            dr.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' This closes a reader left open by an exception, so the loaders that run after this
            ' one can still use conexion.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' This reads only the first row. With no row, dr(0) raises an exception and there is no Try
    ''' here to catch it.
    ''' </summary>
    Private Sub cargar_fechas()
        Dim comando As SqlCommand
        Dim dr As SqlDataReader

        comando = New SqlCommand("select entrega_estimada from fechas_requisicion where id_requi=@idRequi", conexion)
        comando.Parameters.AddWithValue("@idRequi", idRequi)
        dr = comando.ExecuteReader
        dr.Read()
        lblEntregaEstimada.Text = dr(0)
        dr.Close()
    End Sub

    ''' <summary>
    ''' The authorizer is found through requisicion.id_autorizante, not through the requester.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Dim dr As SqlDataReader = Nothing
        Try
            Dim comando As SqlCommand
            'de donde obtengo la firma del autorizante
            comando = New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            comando.Parameters.AddWithValue("@idRequi", idRequi)
            dr = comando.ExecuteReader
            dr.Read()
            ' IsDBNull is checked first, so String.IsNullOrWhiteSpace never receives a DBNull
            ' value.
            If Not dr.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(dr(0)) Then
                pctFirmaAutori.ImageLocation = $"{ConfigurationManager.AppSettings("FilePath")}{dr(0)}"
            End If

            txtAutorizante.Text = dr(1)
            lblAutoriza.Text = dr(1)
            dr.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The validator is the logged-in usuarioID. If the user has no row, txtValida keeps its
    ''' current text.
    ''' </summary>
    Private Sub obtener_firmaValidacion()
        Try
            Dim comando As SqlCommand
            Dim dr As SqlDataReader

            comando = New SqlCommand("select firma_usuario, nombre_completo from USUARIOS where id_usuario= @idUsuario ", conexion)
            comando.Parameters.AddWithValue("@idUsuario", usuarioID)
            dr = comando.ExecuteReader

            If dr.Read Then
                txtValida.Text = dr(1)
            End If
            dr.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' select * relies on the table's column order: the first three columns go to ID, name and
    ''' path.
    ''' </summary>
    Private Sub cargar_dgvArchivos()
        Dim comando As SqlCommand
        Dim dr As SqlDataReader

        comando = New SqlCommand("select * from archivos where id_requi=@idRequi", conexion)
        comando.Parameters.AddWithValue("@idRequi", idRequi)
        dr = comando.ExecuteReader

        While dr.Read
            Me.dgv_Archivos.Rows.Add(dr(0), dr(1), dr(2))
        End While
        dr.Close()
    End Sub
    ''' <summary>
    ''' Formatting must come before loading, since adding rows by position needs the columns to
    ''' exist.
    ''' </summary>
    Private Sub frmRequiAutorizadaV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblFolio.Text = idRequi
        Me.formato_DgvDetalle()
        Me.formato_DgvArchivos()
        Me.cargar_dgvDetalle()
        Me.CARGAR_REQUISICION()
        Me.cargar_dgvArchivos()
        obtener_FirmaAutorizante()
        obtener_firmaValidacion()
    End Sub

    Private Sub validar_requisicion()
        ' The timestamp is sent as text in day/month/year 24-hour form, so the database converts
        ' it to a date.
        Dim fecha_validacion As String = Format(Now, "dd/MM/yyyy HH:mm:ss")
        ' Status 4 together with the validator's id and time are written in one UPDATE, limited to
        ' this requisition.
        Dim comando As New SqlCommand("UPDATE REQUISICION SET status_requi=4, fecha_validacion=@fechaValidacion, id_validacion=@idValidacion  WHERE id_requi = @idRequi ", conexion)
        comando.Parameters.AddWithValue("@fechaValidacion", fecha_validacion)
        comando.Parameters.AddWithValue("@idValidacion", usuarioID)
        comando.Parameters.AddWithValue("@idRequi", idRequi)
        comando.ExecuteNonQuery()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' The update runs only when the user presses OK. Setting DialogResult then closes the modal
    ''' form and reports success to the caller.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        If MsgBox("¿Desea validar requisición?", MsgBoxStyle.OkCancel, "Requisiciones") = MsgBoxResult.Ok Then
            Call validar_requisicion()
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Setting Cancel closes the form without writing anything.
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick
        ' The row check skips double-clicks on the header, where RowIndex is -1.
        If e.RowIndex >= 0 AndAlso dgv_Archivos.RowCount > 0 Then
            ' The path in column 2 of the current row is passed to Process.Start, which opens it
            ' with the program the system associates with that file.
            Process.Start(dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(2).Value)
        End If
    End Sub

    ''' <summary>
    ''' The provider form is shown modally, and this form waits until it closes.
    ''' </summary>
    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblProveedor.LinkClicked
        If frmConsultaProveedor.ShowDialog = DialogResult.OK Then

        End If
    End Sub
End Class
