' Displays one requisition, chosen by the shared idRequi, by filling labels and a detail grid from
' several queries over the shared connection conexion. The Load handler sets up the grid columns,
' then runs the header query, the detail rows, the signer names and the delivery dates, in that
' order. The header query also sets usuarioRequi and idProveedor, and the requester lookup that
' follows it is keyed on usuarioRequi. The buttons and links open other dialogs modally, and when
' one of those returns OK this form closes with OK.
Imports System.Data.SqlClient

Public Class frmRequiEntregadaV

    Private Sub formato_DgvDetalle()

        ' Clearing first keeps the columns from doubling if this runs again. The order of the
        ' columns must match the order of the five values that cargar_dgvDetalle adds to each row.
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("departamento", "DEPARTAMENTO")

        'ocultar columnas innecesarias
        dgv_Detalle.Columns(0).Visible = False

    End Sub

    Private Sub cargar_dgvDetalle()

        'EN DETALLE SOLO CARGA LA DESCRIPCION DE PRODUCTOS
        Dim sqlComando As New SqlCommand("select id_detalle, cantidad, producto, motivo, nombre_departamento from requisicion_detalle inner join departamento on requisicion_detalle.id_departamento=departamento.id_departamento where id_requi= @idRequi", conexion)
        sqlComando.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim SQLreader As SqlDataReader = sqlComando.ExecuteReader
        Do While SQLreader.Read

            ' Each row's values fill the columns by position, in the order the query selects them.
            ' Rows are appended without clearing, so this relies on running once, after
            ' formato_DgvDetalle.
            dgv_Detalle.Rows.Add(SQLreader(0), SQLreader(1), SQLreader(2), SQLreader(3), SQLreader(4))

        Loop

        SQLreader.Close()

    End Sub


    Private Sub CARGAR_REQUISICION()

        Try
            ' These labels start as "-" so that a NULL date is shown as a dash.
            lblFechaSolic.Text = "-"
            lblFechaRevi.Text = "-"
            lblFechaAutoriza.Text = "-"

            ' Both joins are INNER, so if the requisition has no matching provider no row comes
            ' back. Read then returns False, the first column access throws, and the Catch below
            ' reports it.
            Dim SqlComando As New SqlCommand("select fecha_solicita, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, ProviderName, requisicion.id_proveedor, fecha_autorizacion, fecha_validacion FROM REQUISICION INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] pr ON requisicion.id_proveedor = pr.Provider_ID WHERE ID_REQUI=@idRequi ", conexion)
            SqlComando.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            Using SQLreader As SqlDataReader = SqlComando.ExecuteReader
            SQLreader.Read()


            'fecha solicitud, fecha revisión, fecha autorización
            If IsDBNull(SQLreader(0)) = False Then
                ' The date is shown with the day before the month and a 24-hour clock.
                lblFechaSolic.Text = Format(SQLreader(0), "dd/MM/yyyy HH:mm:ss")
            End If
            If IsDBNull(SQLreader(4)) = False Then
                lblFechaRevi.Text = Format(SQLreader(4), "dd/MM/yyyy HH:mm:ss")
            End If
            If IsDBNull(SQLreader(8)) = False Then
                lblFechaAutoriza.Text = Format(SQLreader(8), "dd/MM/yyyy HH:mm:ss")
            End If

            If IsDBNull(SQLreader(9)) = False Then
                lblFechaCompras.Text = Format(SQLreader(9), "dd/MM/yyyy HH:mm:ss")
            End If

            'observaciones del solicitante
            txtObservacionesS.Text = SQLreader(1).ToString()
            ' This must be set before SQLComando2 runs, because that query filters on it. If this
            ' query throws, the requester lookup is skipped.
            usuarioRequi = SQLreader(2)
            ' With "###,###" every digit is optional, so an amount of 12500 shows as "$ 12,500"
            ' and an amount of 0 shows as just "$ ".
            lblMontoEstimado.Text = Format(SQLreader(5), "$ ###,###")
            lblProveedor.Text = SQLreader(6)
            idProveedor = SQLreader(7)

            End Using

            Dim SQLComando2 As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@usuarioRequi ", conexion)
            SQLComando2.Parameters.AddWithValue("@usuarioRequi", CStr(usuarioRequi))
            Using SQLreader2 As SqlDataReader = SQLComando2.ExecuteReader
            SQLreader2.Read()
            lblDepartamento.Text = SQLreader2(0)
            lblSolicita.Text = SQLreader2(2)
            End Using

        Catch ex As Exception
            ' A failure in either query is only shown as a message. The form stays open with
            ' whatever labels were already filled.
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' OBTENER LOS NOMBRES DEL AUTORIZANTE Y DEL USUARIO DE COMPRAS PARA MOSTRAR QUIEN LA VALIDO Y AUTORIZO
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()

        Try


            'cargar las firmas
            Dim SQLComando4 As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            SQLComando4.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            Using SQLreader4 As SqlDataReader = SQLComando4.ExecuteReader
            SQLreader4.Read()
            lblAutoriza.Text = SQLreader4(1)
            End Using

            Dim SQLComando3 As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            SQLComando3.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            Using SQLreader3 As SqlDataReader = SQLComando3.ExecuteReader
            SQLreader3.Read()
            lblCompras.Text = SQLreader3(1)
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub cargar_fechas()

        Dim SQLComando6 As New SqlCommand("select entrega_estimada, fecha_recepcion, fecha_entrega from fechas_requisicion where id_requi=@idRequi", conexion)
        SQLComando6.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim SQLreader6 As SqlDataReader = SQLComando6.ExecuteReader
        SQLreader6.Read()

        ' These values are shown in their default string form, not dd/MM/yyyy, and a NULL one as
        ' "-". A missing row throws, and this method has no Try of its own.
        lblEntregaEstimada.Text = If(SQLreader6.IsDBNull(0), "-", SQLreader6(0))
        lblFechaEntrega.Text = If(SQLreader6.IsDBNull(1), "-", SQLreader6(1))
        lblFechaSolicitante.Text = If(SQLreader6.IsDBNull(2), "-", SQLreader6(2))

        SQLreader6.Close()

    End Sub
    Private Sub frmRequiEntregadaV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The folio label is set before any query runs, so it shows even if the loads fail.
        lblFolio.Text = idRequi
        formato_DgvDetalle()
        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        obtener_FirmaAutorizante()
        cargar_fechas()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The rating dialog runs modally. Only an OK result closes this form and passes OK back to
        ' the caller.
        If frmCalificarProV.ShowDialog() = DialogResult.OK Then
            DialogResult = DialogResult.OK
            Close()

        End If
    End Sub

    ''' <summary>
    ''' Setting DialogResult on a modal form closes it, and the caller receives Abort.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'regresar a la ventana anterior
        DialogResult = DialogResult.Abort
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub dgv_Archivos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        ' Same pattern as Button3, but with the attachments dialog.
        If frmArchivosAdj.ShowDialog() = DialogResult.OK Then
            DialogResult = DialogResult.OK
            Close()
        End If

    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblProveedor.LinkClicked
        ' The provider dialog's result is ignored, so this form stays open either way.
        If frmConsultaProveedor.ShowDialog() = DialogResult.OK Then

        End If
    End Sub
End Class
