' Shows a requisition that has already been validated, as a read-only form. On load it prepares
' the two grids, then fills labels, grids and signature images from several SQL queries keyed by
' the shared idRequi value over the shared conexion connection. The connection must already be
' open, because each method calls ExecuteReader directly on it. Each reader is closed before the
' next command runs on that same connection. CARGAR_REQUISICION also stores usuarioRequi and
' idProveedor in fields outside this file.
Imports System.Configuration
Imports System.Data.SqlClient

Public Class frmRequiValidadaA

    '----------------------------FUNCIONES/SUBPROCESOS----------------------------------------------------------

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
    ''' The path column sits at index 2, which is the cell that the double-click handler opens.
    ''' </summary>
    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")
        dgv_Archivos.Columns(0).Visible = False
    End Sub
    ''' <summary>
    ''' Adds one grid row per detail line, copying reader columns 0 to 4 by position. The inner join
    ''' drops any line whose segment id has no matching Segmento_Negocio row.
    ''' </summary>
    Private Sub cargar_dgvDetalle()

        Dim cdDetalle2 As New SqlCommand("select id_detalle, cantidad, producto, motivo, SN.segmentoNegocio
                                         from requisicion_detalle 
                                         inner join Segmento_Negocio SN on requisicion_detalle.id_segmentoNegocio=SN.id_SegmentoNegocio where id_requi= @idRequi", conexion)
        cdDetalle2.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dtrd As SqlDataReader = cdDetalle2.ExecuteReader

        Do While dtrd.Read
            dgv_Detalle.Rows.Add(dtrd.Item(0), dtrd.Item(1), dtrd.Item(2), dtrd.Item(3), dtrd.Item(4))
        Loop
        ' The reader is closed here so the next loader can run its own command on the shared
        ' connection.
        dtrd.Close()
    End Sub
    Private Sub CARGAR_REQUISICION()
        Dim DRED As SqlDataReader = Nothing
        Dim DRED2 As SqlDataReader = Nothing
        Try
            ' Resets these dates to a dash so that a date the query returns as NULL still shows
            ' something.
            lblFechaSolic.Text = "-"
            lblFechaRevi.Text = "-"
            lblFechaAutoriza.Text = "-"


            Dim cd As New SqlCommand("select FR.fecha_emision,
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
            cd.Parameters.AddWithValue("@idRequi", idRequi)
            DRED = cd.ExecuteReader
            ' Only the first row is used. With no row, the Item calls below throw and the Catch
            ' shows the message.
            DRED.Read()

            ' Item indexes follow the SELECT order: 0 is the emission date, 4 the revision date, 8
            ' the authorization date and 9 the validation date.
            If Not DRED.Item(0) Is DBNull.Value Then
                lblFechaSolic.Text = Format(DRED.Item(0), "dd/MM/yyyy HH:mm:ss")
            End If
            If Not DRED.Item(4) Is DBNull.Value Then
                lblFechaRevi.Text = Format(DRED.Item(4), "dd/MM/yyyy HH:mm:ss")
            End If

            If Not DRED.Item(8) Is DBNull.Value Then
                lblFechaAutoriza.Text = Format(DRED.Item(8), "dd/MM/yyyy HH:mm:ss")

            End If

            If Not DRED.Item(9) Is DBNull.Value Then
                lblFechaCompras.Text = Format(DRED.Item(9), "dd/MM/yyyy HH:mm:ss")

            End If

            ' These columns are assigned without a DBNull check, so a NULL here throws into the
            ' Catch.
            txtObservacionesS.Text = DRED.Item(1)
            usuarioRequi = DRED.Item(2)
            lblMontoEstimado.Text = DRED.Item(5)

            ' ProviderName comes from a LEFT JOIN and is DBNull when no provider matches. In that
            ' case the label keeps the text it had before.
            If Not DRED.Item(6) Is Nothing AndAlso DRED.Item(6) IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(DRED.Item(6)) Then
                lblProveedor.Text = DRED.Item(6)
            End If

            idProveedor = DRED.Item(7)
            ' Closed before cd2 runs, because both commands share conexion.
            DRED.Close()

            ' Looks up the requesting user's department, signature file and full name, using the
            ' usuarioRequi value set above.
            Dim cd2 As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@usuarioRequi ", conexion)
            cd2.Parameters.AddWithValue("@usuarioRequi", CStr(usuarioRequi))
            DRED2 = cd2.ExecuteReader

            DRED2.Read()

            lblDepartamento.Text = DRED2.Item(0)

            If Not DRED2.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(DRED2.Item(1)) Then
                ' The image path is AppSettings FilePath joined directly to the stored file name.
                ' For example, "firmas\" and "a.png" give "firmas\a.png", so any separator must
                ' already be part of FilePath.
                pctFirmaSolic.ImageLocation = ConfigurationManager.AppSettings("FilePath") & DRED2.Item(1)
            End If

            txtSolicitante.Text = DRED2.Item(2)
            lblSolicita.Text = DRED2.Item(2)
            DRED2.Close()


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Closes any reader that an exception left open before its own Close call ran.
            If DRED IsNot Nothing AndAlso Not DRED.IsClosed Then DRED.Close()
            If DRED2 IsNot Nothing AndAlso Not DRED2.IsClosed Then DRED2.Close()
        End Try
    End Sub
    Private Sub cargar_dgvArchivos()
        ' With select *, the table's column order decides the grid cells: 0 is the id, 1 the name
        ' and 2 the path.
        Dim cdArchivos As New SqlCommand("select * from archivos where id_requi=@idRequi", conexion)
        cdArchivos.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim dtrArchivos As SqlDataReader = cdArchivos.ExecuteReader

        Do While dtrArchivos.Read
            dgv_Archivos.Rows.Add(dtrArchivos.Item(0), dtrArchivos.Item(1), dtrArchivos.Item(2))
        Loop
        dtrArchivos.Close()
    End Sub
    ''' <summary>
    ''' Runs two queries in turn on the same connection. The first gets the authorizer through
    ''' id_autorizante, and the second gets the validating user through id_validacion. Each fills a
    ''' signature image and two name fields.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Try
            'SE CARGA LA FIRMA DEL AUTORIZANTE
            Dim CDFIRMA As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            CDFIRMA.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            Dim DRFIRMA As SqlDataReader = CDFIRMA.ExecuteReader

            DRFIRMA.Read()

            If Not DRFIRMA.IsDBNull(0) AndAlso Not String.IsNullOrWhiteSpace(DRFIRMA.Item(0)) Then
                pctFirmaAutori.ImageLocation = ConfigurationManager.AppSettings("FilePath") & DRFIRMA.Item(0)
            End If

            txtAutorizante.Text = DRFIRMA.Item(1)
            lblAutoriza.Text = DRFIRMA.Item(1)

            DRFIRMA.Close()
            'SE CARGA LA FIRMA DE COMPRAS/VALIDACION
            Dim cdValida As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_validacion = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            cdValida.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            Dim dtrValida As SqlDataReader = cdValida.ExecuteReader
            dtrValida.Read()
            ' The validator's image path is built the same way as the others, but here the
            ' signature column is not checked for NULL or blank.
            pctFirmaCompra.ImageLocation = ConfigurationManager.AppSettings("FilePath") & dtrValida.Item(0)
            txtValida.Text = dtrValida.Item(1)
            lblCompras.Text = dtrValida.Item(1)
            dtrValida.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub cargar_fechas()
        ' Shows the estimated delivery value for this requisition, taken from the first row
        ' returned.
        Dim cd As New SqlCommand("select entrega_estimada from fechas_requisicion where id_requi=@idRequi", conexion)
        cd.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim dtr As SqlDataReader = cd.ExecuteReader
        dtr.Read()
        lblEntregaEstimada.Text = dtr.Item(0)
        dtr.Close()
    End Sub
    '----------------------------FUNCIONES/SUBPROCESOS----------------------------------------------------------

    Private Sub frmRequiValidadaA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblFolio.Text = idRequi
        ' The grids are formatted before any loader runs, because Rows.Add needs the columns to
        ' exist.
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
        ' With no rows, or on a header, there is no row to open.
        If dgv_Archivos.RowCount = 0 OrElse e.RowIndex < 0 Then

        Else
            ' Passes the stored path from column 2 to Process.Start, which opens it with whatever
            ' the system has set for that file type.
            System.Diagnostics.Process.Start(dgv_Archivos.Rows(e.RowIndex).Cells(2).Value)


        End If
    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblProveedor.LinkClicked
        ' Shows frmConsultaProveedor as a modal dialog through its default instance, and waits
        ' until it closes.
        If frmConsultaProveedor.ShowDialog = DialogResult.OK Then

        End If
    End Sub

End Class
