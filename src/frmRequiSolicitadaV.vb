Imports System.Configuration
Imports System.Data.SqlClient

''' <summary>
''' Shows one requisition, selected by idRequi, so a buyer can attach supplier quotations and send
''' it on for approval. On Load the two grids get their columns, and then the items, header labels,
''' attached files and approver name are read from the database through conexion. The requester id
''' that CARGAR_REQUISICION stores in usuarioRequi is needed later, both for the signature and for
''' choosing the approver. To attach a quotation, the buyer picks a supplier (which sets
''' idProveedor), uploads a PDF (which sets SnombreFinal and SRutaFinal) and presses AGREGAR, which
''' inserts an archivos row and reloads the grid. Sending compares the amount with the first
''' approver's limit and updates REQUISICION and fechas_requisicion for the chosen approver.
''' </summary>
Public Class frmRequiSolicitadaV

    ''' <summary>
    ''' Relative FTP path of the last uploaded PDF. buscarArchivo sets it and Button4_Click stores
    ''' it as ruta_archivo.
    ''' </summary>
    Dim SRutaFinal As String = ""
    ''' <summary>
    ''' File name of the last uploaded PDF, written by buscarArchivo and inserted as nombre_archivo.
    ''' Button4_Click clears txtTipoArchivo after each insert, so every new quotation needs a new
    ''' upload before it passes the check.
    ''' </summary>
    Dim SnombreFinal As String = ""
    ''' <summary>
    ''' Requisition amount kept after txtMonto is reset to 0 by Button4_Click. It is read by
    ''' completar_requisicion when txtMonto holds 0.
    ''' </summary>
    Dim montoRequi As String = "0"

    '_____________________________________________________________________________
    '_______________FORMATO DGV'S__________________________________________________

    Private Sub formato_DgvDetalle()
        '___________________________________________________________________________________________________________________________
        dgv_Detalle.Columns.Clear()
        ' Clearing first means a second call rebuilds the columns instead of adding them twice.
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("IDPRODUCTO", "IDPRODUCTO")
        '_________
        dgv_Detalle.Columns(0).Visible = False
        ' ID and IDPRODUCTO are hidden; ID keeps the detail key on each row without showing it.
        dgv_Detalle.Columns(4).Visible = False
    End Sub

    ''' <summary>
    ''' Column order must match the seven values cargar_dgvArchivos adds per row. eliminar_archivo
    ''' reads the hidden ID and RUTA cells by name.
    ''' </summary>
    Private Sub formato_DgvArchivos()
        '___________________________________________________________________________________________________________________________
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("proveedor", "PROVEEDOR")
        dgv_Archivos.Columns.Add("monto", "MONTO ESTIMADO")
        dgv_Archivos.Columns.Add("FechaEntrega", "ENTREGA ESTIMADA")
        dgv_Archivos.Columns.Add("tipoArchivo", "TIPO DE DOCUMENTO")
        dgv_Archivos.Columns.Add("RUTA", "RUTA DOCUMENTO")
        '_________
        dgv_Archivos.Columns(0).Visible = False
        ' RUTA holds the full local path, built as the FilePath setting plus RUTA_ARCHIVO, which
        ' eliminar_archivo uses to delete the file.
        dgv_Archivos.Columns(6).Visible = False
    End Sub

    Private Sub cargar_dgvDetalle()
        Dim dr1 As SqlDataReader
        Dim dr2 As SqlDataReader
        Dim cmd1 As SqlCommand
        Dim cmd2 As SqlCommand
        ' The producto column holds a product id, which is turned into a display name by the
        ' lookup inside the loop.
        cmd1 = New SqlCommand("select id_detalle, cantidad, producto, motivo from requisicion_detalle where id_requi= @idRequi", conexion)
        cmd1.Parameters.AddWithValue("@idRequi", idRequi)
        dr1 = cmd1.ExecuteReader

        Do While dr1.Read()
            cmd2 = New SqlCommand("Select prod_nombre from productos where id_producto=@idProducto", conexion)
            ' dr1(2) is producto, used as id_producto to fetch prod_nombre for the PRODUCTO
            ' column.
            cmd2.Parameters.AddWithValue("@idProducto", dr1(2))
            dr2 = cmd2.ExecuteReader
            dr2.Read()
            dgv_Detalle.Rows.Add(dr1(0), dr1(1), dr2(0), dr1(3))
            dr2.Close()
        Loop
        dr1.Close()
    End Sub

    ''' <summary>
    ''' Only the first row of the header join is read. It fills the dates, observations and amount
    ''' and sets usuarioRequi, which the department query below and completar_requisicion both rely
    ''' on.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()
        Dim drEncabezado As SqlDataReader
        Dim cmdEncabezado As SqlCommand
        cmdEncabezado = New SqlCommand("select FECHA_EMISION, OBSERVACION_SOLICITA, ID_USUARIO, OBSERVACION_AUTORIZA, FECHA_REVISION, monto_aprobado FROM REQUISICION INNER JOIN FECHAS_REQUISICION ON REQUISICION.ID_REQUI = FECHAS_REQUISICION.ID_REQUI WHERE REQUISICION.ID_REQUI=@idRequi ", conexion)
        cmdEncabezado.Parameters.AddWithValue("@idRequi", idRequi)
        drEncabezado = cmdEncabezado.ExecuteReader

        drEncabezado.Read()
        ' The pattern gives day/month/four-digit year with 24-hour time, the same format used for
        ' the other dates on this form.
        lblFechaSolic.Text = Format(drEncabezado(0), "dd/MM/yyyy HH:mm:ss")
        TextBox5.Text = drEncabezado(1) '' OBSERVACION SOLICITA
        usuarioRequi = drEncabezado(2) '' ID_USUARIO
        ' FECHA_REVISION is null until a review date is written, so the label keeps its designer
        ' "-" in that case.
        If Not IsDBNull(drEncabezado(4)) Then
            lblFechaRevi.Text = Format(drEncabezado(4), "dd/MM/yyyy HH:mm:ss")
        End If
        ' Replaces the 0 that Load placed in txtMonto with the stored monto_aprobado.
        txtMonto.Text = drEncabezado(5)
        montoRequi = txtMonto.Text
        drEncabezado.Close()
        Dim drMaestro As SqlDataReader
        Dim cmdMaestro As SqlCommand
        cmdMaestro = New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo FROM Usuarios INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento where id_usuario=@idUsuario ", conexion)
        cmdMaestro.Parameters.AddWithValue("@idUsuario", usuarioRequi)
        drMaestro = cmdMaestro.ExecuteReader
        drMaestro.Read()
        lblDepartamento.Text = drMaestro(0)
        'NOMBRE DEPARTAMENTO
        If (Not drMaestro.IsDBNull(1)) AndAlso (Not String.IsNullOrWhiteSpace(CType(drMaestro(1), String))) Then
            ' The signature image path is the FilePath setting followed by the FIRMA_USUARIO file
            ' name. When there is no value, the picture stays empty.
            pctFirmaSolic.ImageLocation = String.Format("{0}{1}", ConfigurationManager.AppSettings("FilePath"), drMaestro(1))
        End If

        ' The requester name appears both under the signature line and in the header panel.
        txtSolicitante.Text = drMaestro(2)
        lblSolicita.Text = drMaestro(2)
        'USUARIO SOLICITO
        drMaestro.Close()

    End Sub

    Private Sub cargar_dgvArchivos()
        Try
            Dim dr1 As SqlDataReader
            Dim cmd1 As SqlCommand
            ' Inner joins with the provider table in BD_RenveMex and with TIPOARCHIVO mean a file
            ' row appears only if both its provider and its type match.
            cmd1 = New SqlCommand("select id_archivo, nombre_archivo, ProviderName, monto_estimado, entrega_estimada, tipo_Archivo, RUTA_ARCHIVO from ARCHIVOS ARCH INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] PROV ON  arch.id_proveedor=prov.Provider_ID INNER JOIN TIPOARCHIVO TARCH ON arch.id_tipoArchivo=tarch.id_tipoarchivo where id_requi=@idRequi", conexion)
            cmd1.Parameters.AddWithValue("@idRequi", idRequi)
            dr1 = cmd1.ExecuteReader

            Do While dr1.Read()
                ' The seven values follow formato_DgvArchivos order. The last value prefixes
                ' RUTA_ARCHIVO with the FilePath setting; for example, a stored
                ' "/Requisiciones/x.pdf" becomes FilePath & "/Requisiciones/x.pdf".
                dgv_Archivos.Rows.Add({dr1(0), dr1(1), dr1(2), dr1(3), Format(dr1(4), "dd/MM/yyyy HH:mm:ss"), dr1(5), ConfigurationManager.AppSettings("FilePath") & dr1(6)})
            Loop
            dr1.Close()

        Catch ex As Exception
            ' Errors are shown to the user and the grid keeps whatever rows were added before the
            ' failure.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub obtener_FirmaAutorizante()
        Dim drFirmaAutori As SqlDataReader
        Dim cmdFirmaAutori As SqlCommand
        Try
            ' The approver comes from requisicion.id_autorizante, which completar_requisicion
            ' sets, and the name fills the middle signature caption.
            cmdFirmaAutori = New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo FROM requisicion INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario where id_REQUI=@idRequi ", conexion)
            cmdFirmaAutori.Parameters.AddWithValue("@idRequi", idRequi)
            drFirmaAutori = cmdFirmaAutori.ExecuteReader()
            If drFirmaAutori.Read() Then
                txtAutoriza.Text = drFirmaAutori(1)
            End If
            drFirmaAutori.Close()


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '_____________________________________________________________________________
    '_______________________________________________________________________________
    Private Sub BuscarProveedor()
        ' The lookup runs only when the supplier dialog returns OK; the same idProveedor is later
        ' stored by the insert and by the send update.
        If frmBuscarProveedor.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim dr As SqlDataReader
            Dim cmd As SqlCommand

            cmd = New SqlCommand("select ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_ID= @idProveedor", conexion)
            cmd.Parameters.AddWithValue("@idProveedor", idProveedor)
            dr = cmd.ExecuteReader

            dr.Read()
            txtProveedor.Text = dr(0)
            dr.Close()

        End If
    End Sub
    Private Sub buscarArchivo()
        OpenFileDialog1.Title = "Seleccione archivo PDF"
        OpenFileDialog1.Filter = "Archivo Log (*.PDF)|*.pdf"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Six-digit day stamp that prefixes the uploaded file name.
            Dim dia As String = Format(DateTime.Today, "ddMMyy")
            Dim extension As String = System.IO.Path.GetExtension(OpenFileDialog1.FileName)

            If String.Equals(extension, ".pdf", StringComparison.OrdinalIgnoreCase) Then
                ' Millisecond is 0 to 999, and the And mask leaves it unchanged. For requisition
                ' 15, user 7 and millisecond 342, the name is the day stamp followed by
                ' _15_7_342.pdf.
                Dim Mili As Integer = DateTime.Now.Millisecond And Integer.MaxValue
                SnombreFinal = dia & "_" & idRequi & "_" & usuarioID & "_" & Mili & ".pdf"
                SRutaFinal = "/Requisiciones/" & SnombreFinal
                Dim sArchFin As String = ConfigurationManager.AppSettings("FilePath")
                Try
                    Dim ftp As New FTP_Helper
                    ' The PDF is sent to the FTPHost setting plus /Requisiciones/ and the
                    ' generated name.
                    ftp.SaveFile(OpenFileDialog1.FileName, ConfigurationManager.AppSettings("FTPHost") & SRutaFinal)

                Catch ex As Exception
                    MessageBox.Show("Ocurrio un error al guardar el archivo, favor de intentarlo mas tarde.")
                    SnombreFinal = ""
                    SRutaFinal = ""
                    txtTipoArchivo.Text = ""
                    Return
                End Try
                ' Button4_Click checks this text box to decide whether a file has been attached.
                txtTipoArchivo.Text = SnombreFinal

            Else
                MsgBox("Formato de archivo incorrecto")
            End If
        Else
            MsgBox("No seleccionaste nada")
        End If
    End Sub
    ''' <summary>
    ''' Removes the selected quotation: first its archivos row by the hidden ID, then the local file
    ''' at the RUTA path if one exists. With no current row the cell access throws and the catch
    ''' shows the message.
    ''' </summary>
    Private Sub eliminar_archivo()
        Try
            Dim drArchivo As SqlDataReader
            Dim cmdArchivo As SqlCommand
            Dim IDartchivo
            IDartchivo = (dgv_Archivos.CurrentRow.Cells("ID").Value)
            cmdArchivo = New SqlCommand("DELETE from archivos where id_archivo = @idArchivo ", conexion)
            cmdArchivo.Parameters.AddWithValue("@idArchivo", IDartchivo)
            ' ExecuteReader runs the DELETE; the reader is closed at once so the connection can
            ' take the next command.
            drArchivo = cmdArchivo.ExecuteReader
            drArchivo.Close()
            '_____________________________________________________________________________________________________
            Dim ruta As String
            ruta = dgv_Archivos.CurrentRow.Cells("ruta").Value
            If System.IO.File.Exists(ruta) Then
                System.IO.File.Delete(ruta)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub completar_requisicion()
        ' The picker value is kept as a Date for the entrega_estimada parameter.
        Dim FechaEntrega As Date = dtpEntregaEstimada.Value
        Dim fechaHoy As String = Format(Today, "dd/MM/yyyy HH:mm:ss")
        Dim monto As String = If(Val(txtMonto.Text) = 0, montoRequi, txtMonto.Text)
        ' usuarioRequi must already be set by CARGAR_REQUISICION; these two ids are the candidate
        ' approvers returned for the requester.
        Dim idAutoriza1 As Integer = idAutorizante1(usuarioRequi)
        Dim idAutoriza2 As Integer = idAutorizante2(usuarioRequi)

        Dim drEncabezado As SqlDataReader
        Dim cmdEncabezado As SqlCommand

        ' The first approver's monto_autorizado is the limit that decides which approver receives
        ' the requisition.
        cmdEncabezado = New SqlCommand("SELECT monto_autorizado FROM Usuarios where id_usuario=@idUsuario ", conexion)
        cmdEncabezado.Parameters.AddWithValue("@idUsuario", idAutoriza1)
        drEncabezado = cmdEncabezado.ExecuteReader

        drEncabezado.Read()

        ' Example: with a limit of 5000, an amount of 3000 goes to idAutoriza1 and 8000 goes to
        ' idAutoriza2. Both branches set status 1, mark it unread, store the amount, approver and
        ' supplier, and write the delivery and revision dates.
        If monto <= drEncabezado(0) Then
            'autorizale solicitante
            Dim cmd1 As SqlCommand
            cmd1 = New SqlCommand("UPDATE REQUISICION SET status_requi=1, monto_aprobado=@monto, requi_leida='0', id_autorizante = @idAutorizante, id_proveedor= @idProveedor, llena_full=1 WHERE id_requi = @idRequi ", conexion)
            cmd1.Parameters.AddWithValue("@monto", monto)
            cmd1.Parameters.AddWithValue("@idAutorizante", idAutoriza1)
            cmd1.Parameters.AddWithValue("@idProveedor", idProveedor)
            cmd1.Parameters.AddWithValue("@idRequi", idRequi)
            cmd1.ExecuteNonQuery()
            Dim cmd2 As SqlCommand
            cmd2 = New SqlCommand("update fechas_requisicion set entrega_estimada=@entrega,  fecha_revision=@revision WHERE id_requi = @idRequi ", conexion)
            cmd2.Parameters.AddWithValue("@entrega", FechaEntrega)
            cmd2.Parameters.AddWithValue("@revision", fechaHoy)
            cmd2.Parameters.AddWithValue("@idRequi", idRequi)
            cmd2.ExecuteNonQuery()
        ElseIf monto > drEncabezado(0) Then
            'autorizale gerente
            Dim cmd3 As SqlCommand
            cmd3 = New SqlCommand("UPDATE REQUISICION SET status_requi=1, monto_aprobado=@monto, requi_leida='0', id_autorizante = @idAutorizante, id_proveedor= @idProveedor, llena_full=1 WHERE id_requi = @idRequi ", conexion)
            cmd3.Parameters.AddWithValue("@monto", monto)
            cmd3.Parameters.AddWithValue("@idAutorizante", idAutoriza2)
            cmd3.Parameters.AddWithValue("@idProveedor", idProveedor)
            cmd3.Parameters.AddWithValue("@idRequi", idRequi)
            cmd3.ExecuteNonQuery()
            Dim cmd4 As SqlCommand
            cmd4 = New SqlCommand("update fechas_requisicion set entrega_estimada=@entrega,  fecha_revision=@revision WHERE id_requi = @idRequi ", conexion)
            cmd4.Parameters.AddWithValue("@entrega", FechaEntrega)
            cmd4.Parameters.AddWithValue("@revision", fechaHoy)
            cmd4.Parameters.AddWithValue("@idRequi", idRequi)
            cmd4.ExecuteNonQuery()
        End If


        drEncabezado.Close()

    End Sub


    Private Sub RequisicionSolicitadaV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '____________________________________
        txtProveedor.Text = ""
        ' CARGAR_REQUISICION, called below, overwrites this 0 with the stored amount.
        txtMonto.Text = 0
        dtpEntregaEstimada.Value = Today
        txtTipoArchivo.Text = ""
        lblFolio.Text = idRequi
        '____________________________________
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

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        buscarArchivo()
    End Sub

    Private Sub txtMonto_GotFocus(sender As Object, e As EventArgs) Handles txtMonto.GotFocus
        txtMonto.SelectionStart = 0
        ' Selecting the whole text on focus lets typing replace the amount instead of appending to
        ' it.
        txtMonto.SelectionLength = txtMonto.Text.Length
    End Sub

    Private Sub txtMonto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMonto.KeyPress
        ' Only digit keys and control keys such as Backspace get through, so no decimal point can
        ' be typed.
        e.Handled = (Not IsNumeric(e.KeyChar) And Not (Char.IsControl(e.KeyChar)))
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Val of an empty or non-numeric text is 0, so a blank amount also fails the check along
        ' with a missing supplier or upload.
        If txtProveedor.Text = "" Or Val(txtMonto.Text) = 0 Or Val(txtMonto.Text) = 0 Or txtTipoArchivo.Text = "" Then
            MsgBox("AGREGAR DATOS NECESARIOS")
        Else
            Try
                ' The amount is converted to Integer before the insert. id_tipoArchivo is fixed at
                ' 1 and terminado_archivos at 0 in the statement below.
                Dim A As Integer = txtMonto.Text
                Dim B As Date = dtpEntregaEstimada.Value

                Dim cmd2 As SqlCommand
                cmd2 = New SqlCommand("INSERT INTO archivos (nombre_archivo, ruta_archivo, terminado_archivos, monto_estimado , entrega_estimada, id_tipoArchivo, id_requi, id_proveedor) VALUES (@nombre, @ruta, '0', @monto, @entrega , '1' , @idRequi, @idProveedor)", conexion)
                cmd2.Parameters.AddWithValue("@nombre", SnombreFinal)
                cmd2.Parameters.AddWithValue("@ruta", SRutaFinal)
                cmd2.Parameters.AddWithValue("@monto", A)
                cmd2.Parameters.AddWithValue("@entrega", dtpEntregaEstimada.Value)
                cmd2.Parameters.AddWithValue("@idRequi", idRequi)
                cmd2.Parameters.AddWithValue("@idProveedor", idProveedor)
                cmd2.ExecuteNonQuery()
                montoRequi = txtMonto.Text
                ' Rebuilding the columns before reloading clears the old rows, so the new file is
                ' not shown twice.
                formato_DgvArchivos()
                cargar_dgvArchivos()
                ' Resetting the inputs forces a new supplier, amount and upload for the next
                ' quotation.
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
        eliminar_archivo()
        ' The grid is rebuilt from the database so it matches what the delete left.
        formato_DgvArchivos()
        cargar_dgvArchivos()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Sending needs at least one attached quotation; with an empty grid the click does
        ' nothing.
        If dgv_Archivos.RowCount > 0 Then
            If MsgBox("¿Desea enviar requisición?", MsgBoxStyle.OkCancel, "Requisiciones") = MsgBoxResult.Ok Then
                completar_requisicion()
                ' OK tells the caller that the requisition was sent.
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' When the form is shown with ShowDialog, setting DialogResult closes it and returns
        ' Cancel.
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
End Class
