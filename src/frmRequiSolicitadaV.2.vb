' A Windows Forms screen that shows one saved requisition, chosen by the shared idRequi, lets the
' user attach quote PDFs with a provider, estimated amount and delivery date, and then sends the
' requisition to an approver. On load it builds the grid columns and then fills the item grid, the
' header fields, the attachment grid and the approver name through the shared conexion. Attaching
' takes two steps. buscarArchivo uploads a PDF over FTP and stores its generated name and path in
' SnombreFinal and SRutaFinal. Button4_Click then inserts an ARCHIVOS row that reuses those fields
' and the provider picked through BuscarProveedor. Sending, in completar_requisicion, picks the
' approver by comparing the amount with the first approver's monto_autorizado and updates
' REQUISICION and FECHAS_REQUISICION.
Imports System.Configuration
Imports System.Data.SqlClient

Public Class frmRequiSolicitadaV
    ''' <summary>
    ''' These hold the generated file name and server-relative path of the last PDF uploaded by
    ''' buscarArchivo. Button4_Click writes both into the new ARCHIVOS row, so an upload must happen
    ''' before it runs.
    ''' </summary>
    Dim SRutaFinal As String = ""
    Dim SnombreFinal As String = ""
    ' Requisition amount kept for completar_requisicion after Button4_Click resets txtMonto to 0.
    Dim montoRequi As String = "0"
    ''' <summary>
    ''' Columns are cleared before being added, so the method can run more than once without
    ''' duplicating columns. The hidden ID column holds the detail row key.
    ''' </summary>
    Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("IDPRODUCTO", "IDPRODUCTO")
        dgv_Detalle.Columns(0).Visible = False
        dgv_Detalle.Columns(4).Visible = False
    End Sub

    ''' <summary>
    ''' Clearing the columns also drops the rows, so Button4_Click and Button5_Click call this
    ''' before cargar_dgvArchivos to empty the grid before it is reloaded. The hidden RUTA column
    ''' holds the full path that eliminar_archivo reads.
    ''' </summary>
    Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("proveedor", "PROVEEDOR")
        dgv_Archivos.Columns.Add("monto", "MONTO ESTIMADO")
        dgv_Archivos.Columns.Add("FechaEntrega", "ENTREGA ESTIMADA")
        dgv_Archivos.Columns.Add("tipoArchivo", "TIPO DE DOCUMENTO")
        dgv_Archivos.Columns.Add("RUTA", "RUTA DOCUMENTO")
        dgv_Archivos.Columns(0).Visible = False
        dgv_Archivos.Columns(6).Visible = False
    End Sub

    Sub cargar_dgvDetalle()
        ' The producto column holds a product id, and each detail row runs a second query against
        ' productos so the grid shows prod_nombre instead of the id. The inner reader is closed on
        ' each pass before the next one opens.
        Dim cmd As New SqlCommand("select id_detalle, cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim dr As SqlDataReader = cmd.ExecuteReader
        While dr.Read
            Dim cmda As New SqlCommand("Select prod_nombre from productos where id_producto=@idProducto", conexion)
            cmda.Parameters.AddWithValue("@idProducto", dr(2).ToString())
            Dim dra As SqlDataReader = cmda.ExecuteReader
            dra.Read()
            dgv_Detalle.Rows.Add(dr(0), dr(1), dra(0), dr(3))
            dra.Close()
        End While
        dr.Close()
    End Sub

    Sub CARGAR_REQUISICION()
        ' Because of the inner join, the requisition is returned only when it has a
        ' FECHAS_REQUISICION row. That single row supplies the emission date, requester note,
        ' requester id, review date and approved amount.
        Dim cmd As New SqlCommand("select FECHA_EMISION, OBSERVACION_SOLICITA, ID_USUARIO, OBSERVACION_AUTORIZA, FECHA_REVISION, monto_aprobado FROM REQUISICION INNER JOIN FECHAS_REQUISICION ON REQUISICION.ID_REQUI = FECHAS_REQUISICION.ID_REQUI WHERE REQUISICION.ID_REQUI=@idRequi ", conexion)
        cmd.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim dr As SqlDataReader = cmd.ExecuteReader
        dr.Read()
        lblFechaSolic.Text = Format(dr(0), "dd/MM/yyyy HH:mm:ss")
        TextBox5.Text = dr(1)
        ' usuarioRequi is shared state, and both the department query below and
        ' completar_requisicion rely on it being set here.
        usuarioRequi = dr(2)
        ' The review date is shown only once it has been set, so an unreviewed requisition leaves
        ' the label unchanged.
        If Not IsDBNull(dr(4)) Then
            lblFechaRevi.Text = Format(dr(4), "dd/MM/yyyy HH:mm:ss")
        End If
        ' This replaces the 0 that Load put into txtMonto with the stored approved amount.
        Me.txtMonto.Text = dr(5)
        montoRequi = txtMonto.Text
        dr.Close()

        Dim cmdb As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
        cmdb.Parameters.AddWithValue("@idUsuario", CStr(usuarioRequi))
        Dim drb As SqlDataReader = cmdb.ExecuteReader
        drb.Read()
        lblDepartamento.Text = drb(0)
        ' The signature image loads only when a file name is stored, and its location is the
        ' FilePath setting followed by that name.
        If Not drb.IsDBNull(1) AndAlso Not String.IsNullOrWhiteSpace(drb(1)) Then
            pctFirmaSolic.ImageLocation = $"{ConfigurationManager.AppSettings("FilePath")}{drb(1)}"
        End If
        txtSolicitante.Text = drb(2)
        lblSolicita.Text = drb(2)
        drb.Close()

    End Sub

    Sub cargar_dgvArchivos()
        Try

            ' The inner joins leave out any attachment whose provider or document type has no
            ' match. The provider table is reached by a three-part name in another database.
            Dim cmd As New SqlCommand("select id_archivo, nombre_archivo, ProviderName, monto_estimado, entrega_estimada, tipo_Archivo, RUTA_ARCHIVO from ARCHIVOS ARCH INNER JOIN [BD_AgroExport].[dbo].[UTIL_Provider] PROV ON  arch.id_proveedor=prov.Provider_ID INNER JOIN TIPOARCHIVO TARCH ON arch.id_tipoArchivo=tarch.id_tipoarchivo where id_requi=@idRequi", conexion)
            cmd.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            Dim dr As SqlDataReader = cmd.ExecuteReader
            While dr.Read
                ' The hidden path is the FilePath setting joined with the stored RUTA_ARCHIVO, for
                ' example the setting followed by /Requisiciones/ and the generated name.
                dgv_Archivos.Rows.Add(dr(0), dr(1), dr(2), dr(3), Format(dr(4), "dd/MM/yyyy HH:mm:ss"), dr(5), ConfigurationManager.AppSettings("FilePath") & dr(6))
            End While
            dr.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Sub obtener_FirmaAutorizante()
        Try

            Dim cmd As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            cmd.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            Dim dr As SqlDataReader = cmd.ExecuteReader
            ' The approver name is filled only if the requisition's id_autorizante matches a user.
            If dr.Read() Then
                txtAutoriza.Text = dr(1)
            End If
            dr.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub RequisicionSolicitadaV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtProveedor.Text = ""
        ' These defaults leave the attachment inputs empty for Button4_Click's check.
        ' CARGAR_REQUISICION overwrites txtMonto below.
        txtMonto.Text = 0
        dtpEntregaEstimada.Value = Today
        txtTipoArchivo.Text = ""
        lblFolio.Text = idRequi
        ' Column setup must come before the loads because Rows.Add needs the columns to exist.
        ' CARGAR_REQUISICION must run before completar_requisicion can use usuarioRequi.
        formato_DgvDetalle()
        formato_DgvArchivos()
        cargar_dgvDetalle()
        CARGAR_REQUISICION()
        cargar_dgvArchivos()
        obtener_FirmaAutorizante()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        BuscarProveedor()
    End Sub

    Private Sub BuscarProveedor()
        ' After the search dialog closes with OK, the shared idProveedor is read to fetch the
        ' provider name. Button4_Click later stores that same id with the attachment.
        Dim Buscar As DialogResult = frmBuscarProveedor.ShowDialog
        If Buscar = Windows.Forms.DialogResult.OK Then
            Dim cmd As New SqlCommand("select ProviderName from [BD_AgroExport].[dbo].[UTIL_Provider] where Provider_ID= @idProveedor", conexion)
            cmd.Parameters.AddWithValue("@idProveedor", CStr(idProveedor))
            Dim dr As SqlDataReader = cmd.ExecuteReader
            dr.Read()
            txtProveedor.Text = dr(0)
            dr.Close()
        End If

    End Sub

    Private Sub buscarArchivo()
        OpenFileDialog1.Title = "Seleccione archivo PDF"
        OpenFileDialog1.Filter = "Archivo Log (*.PDF)|*.pdf"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' fecha is today's date as six digits: day, month and two-digit year.
            Dim fecha = String.Format("{0:ddMMyy}", System.DateTime.Today.Date)
            Dim extension As String
            Dim servidor As String
            extension = System.IO.Path.GetExtension(OpenFileDialog1.FileName)
            ' This comparison ignores case, so a file ending in ".PDF" is also accepted.
            If String.Equals(extension, ".pdf", StringComparison.OrdinalIgnoreCase) Then
                ' Millisecond is 0 to 999, so the mask leaves it unchanged. For requisition 42,
                ' user 7 and millisecond 315, the name is the six-digit date followed by
                ' _42_7_315.pdf, and the path is /Requisiciones/ plus that name.
                Dim nombre As Integer = System.DateTime.Now.Millisecond() And Integer.MaxValue
                SnombreFinal = fecha & "_" & idRequi & "_" & usuarioID & "_" & nombre & ".pdf"
                SRutaFinal = "/Requisiciones/" & SnombreFinal
                servidor = ConfigurationManager.AppSettings("FilePath")
                Try
                    Dim uploadfile As New FTP_Helper
                    ' The FTP target is the FTPHost setting followed by the path. The name reaches
                    ' txtTipoArchivo only if the upload returns without an exception, and a
                    ' failure clears it so Button4_Click refuses to save.
                    uploadfile.SaveFile(OpenFileDialog1.FileName, ConfigurationManager.AppSettings("FTPHost") & SRutaFinal)
                    txtTipoArchivo.Text = SnombreFinal
                Catch ex As Exception
                    txtTipoArchivo.Text = ""
                    MessageBox.Show("Ocurrio un error al guardar el archivo, favor de intentarlo mas tarde.")
                End Try
            Else
                Dim formatoDoc = MsgBox("Formato de archivo incorrecto")
            End If
        Else
            Dim Respuesta = MsgBox("No seleccionaste nada")
        End If
    End Sub

    Private Sub txtMonto_GotFocus(sender As Object, e As EventArgs) Handles txtMonto.GotFocus
        ' Selecting all the text on focus lets typed digits replace the current amount instead of
        ' being appended to it.
        Me.txtMonto.SelectionStart = 0
        Me.txtMonto.SelectionLength = Len(txtMonto.Text)
    End Sub

    Private Sub txtMonto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMonto.KeyPress
        ' A key passes only when IsNumeric accepts the character, as with digits, or when it is a
        ' control key such as Backspace. Setting Handled swallows anything else.
        e.Handled = Not (IsNumeric(e.KeyChar) Or Char.IsControl(e.KeyChar))
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Saving needs a provider name, an amount that Val reads as non-zero, and an uploaded file
        ' name. An empty amount box and 0 both fail, since Val returns 0 for each.
        If txtProveedor.Text = "" Or Val(txtMonto.Text) = 0 Or Val(txtMonto.Text) = 0 Or txtTipoArchivo.Text = "" Then
            MsgBox("AGREGAR DATOS NECESARIOS")
        Else
            Try
                Dim montoEstimado As Integer
                Dim fechaEntregaEstimada As DateTime
                ' The text is converted to Integer, so an entry of 1500 becomes 1500.
                montoEstimado = txtMonto.Text
                fechaEntregaEstimada = dtpEntregaEstimada.Value
                ' The row is saved with terminado_archivos 0 and id_tipoArchivo 1, while the name,
                ' path and provider come from the last upload and provider search.
                Dim cmdia As New SqlCommand("INSERT INTO archivos (nombre_archivo, ruta_archivo, terminado_archivos, monto_estimado , entrega_estimada, id_tipoArchivo, id_requi, id_proveedor) VALUES (@nombre, @ruta, '0', @monto, @entrega , '1' , @idRequi, @idProveedor)", conexion)
                cmdia.Parameters.AddWithValue("@nombre", SnombreFinal)
                cmdia.Parameters.AddWithValue("@ruta", SRutaFinal)
                cmdia.Parameters.AddWithValue("@monto", CStr(montoEstimado))
                cmdia.Parameters.AddWithValue("@entrega", dtpEntregaEstimada.Value)
                cmdia.Parameters.AddWithValue("@idRequi", CStr(idRequi))
                cmdia.Parameters.AddWithValue("@idProveedor", CStr(idProveedor))
                cmdia.ExecuteNonQuery()
                montoRequi = txtMonto.Text
                formato_DgvArchivos()
                cargar_dgvArchivos()
                ' Clearing the inputs means a new upload and provider choice are needed before the
                ' next attachment passes the check above.
                txtProveedor.Text = ""
                txtMonto.Text = 0
                dtpEntregaEstimada.Value = Today
                txtTipoArchivo.Text = ""
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If


    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' The grid is rebuilt after the deletion so the removed row no longer shows.
        eliminar_archivo()
        formato_DgvArchivos()
        cargar_dgvArchivos()
    End Sub

    Private Sub eliminar_archivo()
        Try
            Dim direccion As String
            ' The current grid row selects the attachment. With no row selected, the access throws
            ' and the Catch shows the message.
            Dim idArchivo = dgv_Archivos.CurrentRow.Cells("ID").Value

            Dim cmd As New SqlCommand("DELETE from archivos where id_archivo = @idArchivo ", conexion)
            cmd.Parameters.AddWithValue("@idArchivo", CStr(idArchivo))
            ' The DELETE runs through a reader that is closed at once, which frees the connection
            ' for later commands.
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            dr.Close()
            'ELIMINANDO ARCHIVO DE LA DIRECCION
            direccion = dgv_Archivos.CurrentRow.Cells("ruta").Value
            ' The local copy is removed only if the path held in the grid exists as a file.
            If IO.File.Exists(direccion) Then

                IO.File.Delete(direccion)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim respuesta
        ' Sending needs at least one attachment, so with an empty grid the click does nothing.
        If Me.dgv_Archivos.RowCount > 0 Then
            respuesta = MsgBox("¿Desea enviar requisición?", MsgBoxStyle.OkCancel, "Requisiciones")
            If respuesta = vbOK Then
                completar_requisicion()
                ' DialogResult OK tells the caller that the requisition was sent.
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If

    End Sub

    Private Sub completar_requisicion()
        Dim FechaEstimada As Date = dtpEntregaEstimada.Value
        ' Today has no time part, so the review stamp always ends in 00:00:00.
        Dim fechaRevision As String = Format(Today, "dd/MM/yyyy HH:mm:ss")
        ' A zero or empty box falls back to montoRequi. If Button4_Click left txtMonto at 0 after
        ' saving 2500, then 2500 is sent.
        Dim monto As String = If(Val(txtMonto.Text) = 0, montoRequi, txtMonto.Text)
        ' Both candidate approvers come from helper functions keyed on the requester loaded in
        ' CARGAR_REQUISICION.
        Dim usuarioDeptoRevision As Integer = idAutorizante1(usuarioRequi)
        Dim usuarioDeptoRevision2 As Integer = idAutorizante2(usuarioRequi)

        ' Only the first approver's limit is read, and it decides between the two ids.
        Dim cmd As New SqlCommand("SELECT monto_autorizado FROM Usuarios where id_usuario=@idUsuario ", conexion)
        cmd.Parameters.AddWithValue("@idUsuario", CStr(usuarioDeptoRevision))
        Dim dr As SqlDataReader = cmd.ExecuteReader
        dr.Read()
        ' The amount is checked against the first approver's limit: up to it goes to the first
        ' approver, above it to the second. With a limit of 5000, an amount of 3000 goes to the
        ' first approver and 8000 to the second. An amount equal to the limit goes to the first
        ' approver.
        If monto <= dr(0) Then

            ' Status 1, requi_leida 0 and llena_full 1 are written together with the approved
            ' amount and provider. Both branches run the same statements except for the approver
            ' id.
            Dim cmda As New SqlCommand("UPDATE REQUISICION SET status_requi=1, monto_aprobado=@monto, requi_leida='0', id_autorizante = @idAutorizante, id_proveedor= @idProveedor, llena_full=1 WHERE id_requi = @idRequi ", conexion)
            cmda.Parameters.AddWithValue("@monto", monto)
            cmda.Parameters.AddWithValue("@idAutorizante", CStr(usuarioDeptoRevision))
            cmda.Parameters.AddWithValue("@idProveedor", CStr(idProveedor))
            cmda.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            cmda.ExecuteNonQuery()
            ' The saved delivery date is whatever the picker shows now, and Button4_Click resets
            ' the picker to today after each attachment.
            Dim cmdb As New SqlCommand("update fechas_requisicion set entrega_estimada=@entrega,  fecha_revision=@revision WHERE id_requi = @idRequi ", conexion)
            cmdb.Parameters.AddWithValue("@entrega", FechaEstimada)
            cmdb.Parameters.AddWithValue("@revision", fechaRevision)
            cmdb.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            cmdb.ExecuteNonQuery()
        ElseIf monto > dr(0) Then
            ' These are the same updates as above, but addressed to the second approver.
            Dim cmda As New SqlCommand("UPDATE REQUISICION SET status_requi=1, monto_aprobado=@monto, requi_leida='0', id_autorizante = @idAutorizante, id_proveedor= @idProveedor, llena_full=1 WHERE id_requi = @idRequi ", conexion)
            cmda.Parameters.AddWithValue("@monto", monto)
            cmda.Parameters.AddWithValue("@idAutorizante", CStr(usuarioDeptoRevision2))
            cmda.Parameters.AddWithValue("@idProveedor", CStr(idProveedor))
            cmda.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            cmda.ExecuteNonQuery()
            Dim cmdb As New SqlCommand("update fechas_requisicion set entrega_estimada=@entrega,  fecha_revision=@revision WHERE id_requi = @idRequi ", conexion)
            cmdb.Parameters.AddWithValue("@entrega", FechaEstimada)
            cmdb.Parameters.AddWithValue("@revision", fechaRevision)
            cmdb.Parameters.AddWithValue("@idRequi", CStr(idRequi))
            cmdb.ExecuteNonQuery()
        End If

        dr.Close()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' When the form is shown with ShowDialog, setting DialogResult closes it without sending
        ' the requisition.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    Private Sub Label22_Click(sender As Object, e As EventArgs) Handles Label22.Click

    End Sub

    Private Sub txtProveedor_TextChanged(sender As Object, e As EventArgs) Handles txtProveedor.TextChanged

    End Sub

    Private Sub txtTipoArchivo_TextChanged(sender As Object, e As EventArgs) Handles txtTipoArchivo.TextChanged

    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click

    End Sub

    Private Sub dtpEntregaEstimada_ValueChanged(sender As Object, e As EventArgs) Handles dtpEntregaEstimada.ValueChanged

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub

    Private Sub Label23_Click(sender As Object, e As EventArgs) Handles Label23.Click

    End Sub

    Private Sub txtMonto_TextChanged(sender As Object, e As EventArgs) Handles txtMonto.TextChanged

    End Sub

    ''' <summary>
    ''' The upload must come first because it fills txtTipoArchivo, which Button4_Click requires
    ''' before saving.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        buscarArchivo()
    End Sub
End Class
