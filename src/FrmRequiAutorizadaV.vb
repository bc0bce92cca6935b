Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Configuration

''' <summary>
''' Shows one requisition, looked up by idRequi over the open connection conexion, and lets the user
''' validate it. Load first builds the grid columns, then fills the items, header data, requester
''' signature, attachments, authorizer signature and validator name. Each lookup opens a
''' SqlDataReader and closes it before the next query, since the connection carries one reader at a
''' time. CARGAR_REQUISICION stores usuarioRequi and idProveedor from the requisition row and uses
''' usuarioRequi for its second query. Validation writes usuarioID as validator and closes the form
''' with OK.
''' </summary>
Public Class frmRequiAutorizadaV

    ''' <summary>
    ''' Columns must exist before cargar_dgvDetalle adds rows, because Rows.Add fills cells by
    ''' position; the hidden ID column takes id_detalle.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("departamento", "DEPARTAMENTO")
        dgv_Detalle.Columns.Item(0).Visible = False
    End Sub
    ''' <summary>
    ''' Same layout rule as the detail grid; column 2 holds the path that the double-click handler
    ''' opens.
    ''' </summary>
    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()

        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")

        dgv_Archivos.Columns.Item(0).Visible = False
    End Sub
    Private Sub cargar_dgvDetalle()
        ' The inner join drops any item whose id_departamento has no matching department.
        Dim comando As New SqlCommand("select id_detalle, cantidad, producto, motivo, nombre_departamento from requisicion_detalle inner join departamento on requisicion_detalle.id_departamento=departamento.id_departamento where id_requi= @idRequi", conexion)
        comando.Parameters.AddWithValue("@idRequi", idRequi)
        Dim renglon As SqlDataReader
        ' Has no Try, so a query error here leaves the Load handler.
        renglon = comando.ExecuteReader
        While renglon.Read
            dgv_Detalle.Rows.Add(renglon(0), renglon(1), renglon(2), renglon(3), renglon(4))
        End While
        renglon.Close()
    End Sub
    Private Sub CARGAR_REQUISICION()
        Dim row_requisicion As SqlDataReader = Nothing
        Dim row As SqlDataReader = Nothing
        Try
            ' Each date label starts as PENDIENTE and keeps that text when its column is null.
            lblFechaSolic.Text = "PENDIENTE"
            lblFechaRevi.Text = "PENDIENTE"
            lblFechaAutoriza.Text = "PENDIENTE"

            'Agregagado de la tabla de requisicion a la informacion
            Dim comando As New SqlCommand("select fecha_solicita, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, ProviderName, requisicion.id_proveedor, fecha_autorizacion FROM REQUISICION INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] PR ON requisicion.id_proveedor = PR.Provider_ID WHERE ID_REQUI=@idRequi ", conexion)
            comando.Parameters.AddWithValue("@idRequi", idRequi)

            ' The inner join with the provider table means a requisition whose id_proveedor has no
            ' provider gives no row, so Read returns False, the next column read throws, and the
            ' Catch reports it.
            row_requisicion = comando.ExecuteReader
            row_requisicion.Read()
            If row_requisicion(0) IsNot DBNull.Value Then
                lblFechaSolic.Text = Format(row_requisicion(0), "dd/MM/yyyy HH:mm:ss")
            End If
            If row_requisicion(3) IsNot DBNull.Value Then ' OBSERVACION DE AUTORIZACION

            End If
            If row_requisicion(4) IsNot DBNull.Value Then
                lblFechaRevi.Text = Format(row_requisicion(4), "dd/MM/yyyy HH:mm:ss")
            End If
            If row_requisicion(8) IsNot DBNull.Value Then
                lblFechaAutoriza.Text = Format(row_requisicion(8), "dd/MM/yyyy HH:mm:ss")
            End If
            txtObservacionesS.Text = Convert.ToString(row_requisicion(1))
            usuarioRequi = row_requisicion(2)
            ' Format "$ ###,###" groups thousands with no decimals, so 1234567 shows as "$
            ' 1,234,567"; a value of 0 shows only "$ ".
            lblMontoEstimado.Text = Format(row_requisicion(5), "$ ###,###")
            lblProveedor.Text = row_requisicion(6)
            ' Kept in idProveedor; no other method shown here reads it.
            idProveedor = row_requisicion(7)
            row_requisicion.Close()
            ' fin de tabla



            Dim comando2 As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@usuario ", conexion)
            comando2.Parameters.AddWithValue("@usuario", usuarioRequi)

            row = comando2.ExecuteReader
            row.Read()
            lblDepartamento.Text = row(0)
            'sumar direccion
            If Not row.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(row(1)) Then
                ' The file name is appended straight to the FilePath setting with no separator, so
                ' FilePath must end in one: "C:\firmas\" plus "f1.png" gives "C:\firmas\f1.png".
                pctFirmaSolic.ImageLocation = String.Format("{0}{1}", ConfigurationManager.AppSettings("FilePath"), row(1))
            End If
            txtSolicitante.Text = row(2)
            lblSolicita.Text = row(2)
            row.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If row_requisicion IsNot Nothing Then row_requisicion.Close()
            If row IsNot Nothing Then row.Close()
        End Try
    End Sub
    Private Sub cargar_fechas()
        Dim comando As New SqlCommand("select entrega_estimada from fechas_requisicion where id_requi=@idRequi", conexion)
        comando.Parameters.AddWithValue("@idRequi", idRequi)
        Dim row As SqlDataReader
        row = comando.ExecuteReader
        row.Read()
        lblEntregaEstimada.Text = row(0)
        row.Close()
    End Sub
    Private Sub obtener_FirmaAutorizante()
        Dim row As SqlDataReader = Nothing
        Try
            ' The signature comes from the user in requisicion.id_autorizante, not from the
            ' requester.
            Dim comando3 As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            comando3.Parameters.AddWithValue("@idRequi", idRequi)
            row = comando3.ExecuteReader
            row.Read()
            ' A null or blank signature leaves the picture box empty but still shows the name.
            If Not row.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(row(0)) Then
                pctFirmaAutori.ImageLocation = String.Format("{0}{1}", ConfigurationManager.AppSettings("FilePath"), row(0))
            End If
            txtAutorizante.Text = row(1)
            lblAutoriza.Text = row(1)
            row.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If row IsNot Nothing Then row.Close()
        End Try
    End Sub
    Private Sub obtener_firmaValidacion()
        Try
            ' Looks up the user in usuarioID, the same id that validar_requisicion writes as
            ' validator.
            Dim comando5 As New SqlCommand("select firma_usuario, nombre_completo from USUARIOS where id_usuario= @usuario ", conexion)
            comando5.Parameters.AddWithValue("@usuario", usuarioID)
            Dim row As SqlDataReader

            row = comando5.ExecuteReader
            ' Unlike the other lookups, a missing user is skipped and txtValida keeps its "-"
            ' text.
            If row.Read Then
                txtValida.Text = row(1)
            End If
            row.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub cargar_dgvArchivos()
        ' Columns are read by position, so the first three columns of archivos must be id, file
        ' name and path, in that order.
        Dim comando4 As New SqlCommand("select * from archivos where id_requi=@idRequi", conexion)
        comando4.Parameters.AddWithValue("@idRequi", idRequi)
        Dim row As SqlDataReader

        row = comando4.ExecuteReader

        While (row.Read())
            dgv_Archivos.Rows.Add(row(0), row(1), row(2))
        End While
        row.Close()

    End Sub
    Private Sub frmRequiAutorizadaV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblFolio.Text = idRequi
        formato_DgvDetalle()
        formato_DgvArchivos()
        cargar_dgvDetalle()
        CARGAR_REQUISICION()
        cargar_dgvArchivos()
        obtener_FirmaAutorizante()
        obtener_firmaValidacion()


    End Sub

    Private Sub validar_requisicion()
        ' Today has no time part, so the string always ends in 00:00:00.
        Dim fecha As String = Format(Today, "dd/MM/yyyy HH:mm:ss")
        ' Sets status_requi to 4 and records the date and validating user in one statement.
        Dim comando6 As New SqlCommand("UPDATE REQUISICION SET status_requi=4, fecha_validacion=@fecha, id_validacion=@usuario  WHERE id_requi = @idRequi ", conexion)
        comando6.Parameters.AddWithValue("@fecha", fecha)
        comando6.Parameters.AddWithValue("@usuario", usuarioID)
        comando6.Parameters.AddWithValue("@idRequi", idRequi)
        comando6.ExecuteNonQuery()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        ' The update runs only on OK; Cancel leaves the database untouched and the form open.
        If MsgBox("¿Desea validar requisición?", vbOKCancel, "Requisiciones") = vbOK Then
            validar_requisicion()
            ' Setting DialogResult closes a form shown with ShowDialog and lets the caller see the
            ' validation happened.
            Me.DialogResult = DialogResult.OK

        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick
        If e.RowIndex >= 0 AndAlso dgv_Archivos.RowCount <> 0 Then
            ' Reads the row by CurrentRow rather than e.RowIndex, and cell 2 is the RUTA column.
            With dgv_Archivos.Rows(dgv_Archivos.CurrentRow.Index).Cells(2)
                Dim ruta As String = Convert.ToString(.Value)
                ' Only a rooted path to a file that exists is opened; anything else is silently
                ' ignored.
                If Not String.IsNullOrWhiteSpace(ruta) AndAlso System.IO.Path.IsPathRooted(ruta) AndAlso System.IO.File.Exists(ruta) Then
                    Dim inicio As New ProcessStartInfo(System.IO.Path.GetFullPath(ruta))
                    ' UseShellExecute lets Windows open the file with the program linked to its
                    ' extension.
                    inicio.UseShellExecute = True
                    Process.Start(inicio)
                End If
            End With
        End If
    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblProveedor.LinkClicked
        ' Opens the supplier lookup as a modal dialog; nothing here acts on its result.
        If frmConsultaProveedor.ShowDialog = DialogResult.OK Then

        End If
    End Sub
End Class
