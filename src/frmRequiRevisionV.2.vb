' Loads one requisition, chosen by the shared idRequi, into a review form and lets the user finish
' it. On load it fills the header, the item grid, the attached-file grid, the authorizer name and
' the estimated delivery date from SQL Server through the shared connection conexion. The user can
' change the supplier, attach or remove PDFs and edit the amount; every amount edit looks up which
' approver would receive it. Sending writes amount, approver, supplier and status 2 back to
' REQUISICION and records the delivery date. CARGAR_REQUISICION must run before the amount handler
' and completar_requisicion, because it sets the shared usuarioRequi that both use.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO

Public Class frmRequiRevisionV
    ''' <summary>
    ''' Supplier id written back on send; set from the loaded requisition and replaced only when
    ''' BuscarProveedor returns OK.
    ''' </summary>
    Private idProveedorRequi As Object
    ''' <summary>
    ''' Clearing the columns of an unbound grid also drops its rows, so calling this again gives an
    ''' empty grid. The hidden column 0 keeps id_detalle next to each visible row.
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
    ''' The hidden ID column holds id_archivo, which eliminar_archivo reads from the current row to
    ''' know which record to delete.
    ''' </summary>
    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")

        dgv_Archivos.Columns(0).Visible = False


    End Sub
    ''' <summary>
    ''' Precondition: the requisition must exist and its id_proveedor must match a row in the
    ''' supplier table, because the inner join returns nothing otherwise and the reads below assume
    ''' one row.
    ''' </summary>
    Private Sub CARGAR_REQUISICION()
        Dim cmd As New SqlCommand("select fecha_solicita, observacion_solicita, id_usuario, observacion_autoriza, fecha_revision, monto_aprobado, ProviderName, requisicion.id_proveedor, fecha_autorizacion, fecha_validacion" & " " &
                                  "FROM REQUISICION" & " " &
                                  "INNER JOIN [BD_RenveMex].[dbo].[UTIL_Provider] PR ON requisicion.id_proveedor = PR.Provider_ID" & " " &
                                  "WHERE ID_REQUI=@idRequi ", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim dr As SqlDataReader = cmd.ExecuteReader
        dr.Read()
        ' A date is shown with 24-hour time, for example 14:05:09.
        lblFechaSolic.Text = Format(dr(0), "dd/MM/yyyy HH:mm:ss")
        TextBox5.Text = dr(1)
        ' Set before txtMonto is assigned below, so the TextChanged handler fired by that
        ' assignment already has the requester's id for its approver lookup.
        usuarioRequi = dr(2)
        lblProveedor.Text = dr(6)
        idProveedorRequi = dr(7)

        txtProveedor.Text = dr(6)
        txtObservacionesA.Text = dr(3)

        ' Only fecha_revision is checked for NULL; when it is NULL the label keeps its designer
        ' text.
        If Not IsDBNull(dr(4)) Then lblFechaRevi.Text = Format(dr(4), "dd/MM/yyyy HH:mm:ss")
        ' Assigning the text fires txtMonto_TextChanged, which fills txtAutoriza from the
        ' requester's approvers.
        txtMonto.Text = dr(5)

        ' With only # placeholders, 12500 shows as "$ 12,500" and zero shows as "$ " with no
        ' digits.
        lblMontoEstimado.Text = Format(dr(5), "$ ###,###")
        dr.Close()
        'ahora se obtendra la firma del solicitante
        Dim cmd2 As New SqlCommand("SELECT NOMBRE_DEPARTAMENTO, FIRMA_USUARIO, nombre_completo" & " " &
                                   "FROM Usuarios" & " " &
                                   "INNER JOIN Departamento ON usuarios.id_departamento = Departamento.id_departamento" & " " &
                                   "where id_usuario=@idUsuario ", conexion)
        ' Second query uses the requester id read above to get the department, the signature file
        ' and the full name.
        cmd2.Parameters.AddWithValue("@idUsuario", usuarioRequi)
        Dim dr2 As SqlDataReader = cmd2.ExecuteReader
        dr2.Read()
        lblDepartamento.Text = dr2(0)
        If Not dr2.IsDBNull(1) Then
            If Not String.IsNullOrWhiteSpace(dr2(1)) Then
                ' The location is the FilePath setting and the stored file name joined with
                ' nothing between them, so any folder separator must already be part of one of the
                ' two values.
                pctFirmaSolic.ImageLocation = String.Format("{0}{1}", ConfigurationManager.AppSettings("FilePath"), dr2(1))
            End If
        End If
        txtSolicitante.Text = dr2(2)
        lblSolicita.Text = dr2(2)
        dr2.Close()
    End Sub
    ''' <summary>
    ''' Adds rows in the order the reader returns them. The values go to the columns by position, so
    ''' formato_DgvDetalle must have run first.
    ''' </summary>
    Private Sub cargar_dgvDetalle()
        Dim cmd As New SqlCommand("select id_detalle, cantidad, producto, motivo, nombre_departamento" & " " &
                                  "from requisicion_detalle" & " " &
                                  "inner join departamento on requisicion_detalle.id_departamento=departamento.id_departamento" & " " &
                                  "where id_requi= @idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim rd As SqlDataReader = cmd.ExecuteReader
        While rd.Read()
            dgv_Detalle.Rows.Add(rd(0), rd(1), rd(2), rd(3), rd(4))
        End While
        rd.Close()
    End Sub
    Private Sub cargar_dgvArchivos()
        ' select * relies on the table's first three columns being id, file name and path, in the
        ' same order as the grid columns.
        Dim cmd As New SqlCommand("select * from archivos where id_requi=@idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim rd As SqlDataReader = cmd.ExecuteReader
        While rd.Read()
            dgv_Archivos.Rows.Add(rd(0), rd(1), rd(2))
        End While
        rd.Close()
    End Sub
    ''' <summary>
    ''' Only nombre_completo is used. With no matching row txtAutoriza keeps what the amount handler
    ''' put there. Because load calls this after CARGAR_REQUISICION, a stored authorizer overrides
    ''' the one computed from the amount. Errors are shown instead of stopping the load.
    ''' </summary>
    Private Sub obtener_FirmaAutorizante()
        Try

            Dim cmd2 As New SqlCommand("SELECT  FIRMA_USUARIO, nombre_completo" & " " &
                               "FROM requisicion" & " " &
                               "INNER JOIN Usuarios ON requisicion.id_autorizante = usuarios.id_usuario" & " " &
                               "where id_REQUI=@idRequi ", conexion)
            cmd2.Parameters.AddWithValue("@idRequi", idRequi)
            Dim dr2 As SqlDataReader = cmd2.ExecuteReader
            If dr2.Read() Then txtAutoriza.Text = dr2(1)

            dr2.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Writes the review result. The approver is chosen by comparing the entered amount with the
    ''' first approver's monto_autorizado.
    ''' </summary>
    Private Sub completar_requisicion()
        Dim f_entregaEstimada As Date = dtpEntregaEstimada.Value
        Dim idAut1 As Integer = idAutorizante1(usuarioRequi)
        Dim idAut2 As Integer = idAutorizante2(usuarioRequi)


        ' An empty box or any text whose numeric value is zero stops here with a message, and
        ' nothing is written.
        If txtMonto.Text = "" OrElse txtMonto.Text = 0 Then
            MsgBox("Ingresar Monto")
        Else

            ' Reads the limit of the requester's first approver, the only limit this method
            ' compares against.
            Dim cmdA As New SqlCommand("SELECT monto_autorizado" & " " &
                                   "FROM Usuarios" & " " &
                                   "where id_usuario=@idUsuario ", conexion)
            cmdA.Parameters.AddWithValue("@idUsuario", idAut1)
            Dim drA As SqlDataReader = cmdA.ExecuteReader
            drA.Read()
            ' Amounts up to the first approver's limit go to idAut1, and amounts above it go to
            ' idAut2. The text is converted to a number to compare with the limit.
            If txtMonto.Text <= drA(0) Then
                ' This branch and the next run the same UPDATE and differ only in the approver id.
                ' Each sets status 2, marks the requisition unread and llena_full, and stores the
                ' supplier, which may have been changed through BuscarProveedor.
                Dim forzar As New SqlCommand("UPDATE REQUISICION SET status_requi=2, monto_aprobado=@monto, requi_leida='0', id_autorizante = @idAutorizante, llena_full=1, id_proveedor=@idProveedor" & " " &
                                             "WHERE id_requi = @idRequi ", conexion)
                forzar.Parameters.AddWithValue("@monto", txtMonto.Text)
                forzar.Parameters.AddWithValue("@idAutorizante", idAut1)
                forzar.Parameters.AddWithValue("@idProveedor", idProveedorRequi)
                forzar.Parameters.AddWithValue("@idRequi", idRequi)
                Dim r2 As Integer
                r2 = forzar.ExecuteNonQuery
                'Insertar fecha entrega estimada
                Dim fechas As New SqlCommand("INSERT INTO fechas_requisicion (entrega_estimada, id_requi) VALUES (@entregaEstimada, @idRequi)", conexion)
                fechas.Parameters.AddWithValue("@entregaEstimada", f_entregaEstimada)
                fechas.Parameters.AddWithValue("@idRequi", idRequi)
                Dim r3 As Integer
                r3 = fechas.ExecuteNonQuery
            ElseIf txtMonto.Text > drA(0) Then
                Dim forzar As New SqlCommand("UPDATE REQUISICION SET status_requi=2, monto_aprobado=@monto, requi_leida='0', id_autorizante = @idAutorizante, llena_full=1, id_proveedor=@idProveedor" & " " &
                                             "WHERE id_requi = @idRequi ", conexion)
                forzar.Parameters.AddWithValue("@monto", txtMonto.Text)
                forzar.Parameters.AddWithValue("@idAutorizante", idAut2)
                forzar.Parameters.AddWithValue("@idProveedor", idProveedorRequi)
                forzar.Parameters.AddWithValue("@idRequi", idRequi)
                Dim r2 As Integer
                r2 = forzar.ExecuteNonQuery
                'Insertar fecha entrega estimada
                Dim fechas As New SqlCommand("INSERT INTO fechas_requisicion (entrega_estimada, id_requi) VALUES (@entregaEstimada, @idRequi)", conexion)
                fechas.Parameters.AddWithValue("@entregaEstimada", f_entregaEstimada)
                fechas.Parameters.AddWithValue("@idRequi", idRequi)
                Dim r3 As Integer
                r3 = fechas.ExecuteNonQuery
            End If
            drA.Close()
        End If

    End Sub
    ''' <summary>
    ''' When several date rows exist, the one read last is left in both controls. When none exist,
    ''' the label and picker keep their current values.
    ''' </summary>
    Private Sub cargar_fechas()
        Dim cmd As New SqlCommand("select entrega_estimada from fechas_requisicion where id_requi=@idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim rd As SqlDataReader = cmd.ExecuteReader

        While rd.Read

            lblEntregaEstimada.Text = rd(0)

            ' The picker value is what completar_requisicion saves, so the previous estimate
            ' appears as the default.
            dtpEntregaEstimada.Value = rd(0)
        End While

        rd.Close()
    End Sub
    ''' <summary>
    ''' Opens the supplier search and, on OK, reads the shared idProveedor to show its name. Only
    ''' txtProveedor and the id to be saved change; lblProveedor keeps the loaded name.
    ''' </summary>
    Private Sub BuscarProveedor()

        If frmBuscarProveedor.ShowDialog = DialogResult.OK Then
            Dim cmd As New SqlCommand("select ProviderName from [BD_RenveMex].[dbo].[UTIL_Provider] where Provider_ID= @idProveedor", conexion)
            cmd.Parameters.AddWithValue("@idProveedor", idProveedor)
            Dim dr As SqlDataReader = cmd.ExecuteReader
            dr.Read()
            txtProveedor.Text = dr.Item(0)
            idProveedorRequi = idProveedor
            dr.Close()
        End If
    End Sub
    ''' <summary>
    ''' Uploads a chosen PDF by FTP under a generated name and records it in Archivos for the
    ''' current requisition.
    ''' </summary>
    Private Sub insertar_Archivo()

        Dim RutaArchivo As String, nombreArchivo As String = ""
        OpenFileDialog1.Title = "Seleccione archivo PDF"
        OpenFileDialog1.Filter = "Archivo Log (*.PDF)|*.pdf"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then 'si seleccionamos archivo
            Dim fecha As String = Format(DateTime.Today, "ddMMyy") 'obtener la fecha y guardarla en formato ddmmyy
            Dim extension As String = IO.Path.GetExtension(OpenFileDialog1.FileName) 'tomamos extension del archivo y comparamos si es PDF
            ' The comparison ignores case, so a file ending in ".PDF" is accepted as well.
            If String.Equals(extension, ".pdf", StringComparison.OrdinalIgnoreCase) Then
                Randomize()
                ' Rnd returns a value in [0, 1), so this gives a whole number from 1 to 999.
                Dim numAleatorio As Integer = CInt(Int(999 * Rnd()) + 1)
                ' For requisition 45, user 7 and random number 12 the name is the ddMMyy date
                ' followed by " 45 7_12.pdf". The random part lowers the chance that two uploads
                ' on the same day collide.
                Dim nuevoNombre As String = fecha & " " & idRequi & " " & usuarioID & "_" & numAleatorio & ".pdf" 'creamos nuevo nombre
                nombreArchivo = "/Requisiciones/" & nuevoNombre 'ruta y nombre actualizado que sera enviado a la nube
                RutaArchivo = ConfigurationManager.AppSettings("FilePath") 'ruta de archivo para local
                Try

                    Dim ftp As New FTP_Helper
                    ' The target is the FTPHost setting joined to "/Requisiciones/" and the new
                    ' name. If the upload throws, the method leaves before the insert, so no
                    ' record is made without an uploaded file.
                    ftp.SaveFile(OpenFileDialog1.FileName, ConfigurationManager.AppSettings("FTPHost") & nombreArchivo)


                Catch ex As Exception
                    MessageBox.Show("Ocurrio un error al guardar el archivo, favor de intentarlo mas tarde.")
                    Exit Sub
                End Try
                'insertamos a la base de datos
                Dim cmdArchivo As New SqlCommand("INSERT INTO Archivos (nombre_archivo, ruta_archivo, id_requi) VALUES (@nombreArchivo, @rutaArchivo, @idRequi)", conexion)
                ' nombre_archivo gets the bare name. ruta_archivo gets the "/Requisiciones/" path,
                ' which the double-click handler appends to FilePath to open the file.
                cmdArchivo.Parameters.AddWithValue("@nombreArchivo", nuevoNombre)
                cmdArchivo.Parameters.AddWithValue("@rutaArchivo", nombreArchivo)
                cmdArchivo.Parameters.AddWithValue("@idRequi", idRequi)
                Dim r As Integer
                r = cmdArchivo.ExecuteNonQuery
            Else
                MsgBox("Formato de archivo incorrecto")
            End If
        Else
            MsgBox("No seleccionaste nada")
        End If

    End Sub
    ''' <summary>
    ''' Same layout as formato_DgvArchivos. The add and remove buttons call it to empty the grid
    ''' before reloading, so rows are not duplicated.
    ''' </summary>
    Private Sub formato_DgvArchivo()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")

        dgv_Archivos.Columns(0).Visible = False
    End Sub
    ''' <summary>
    ''' Same query and column mapping as cargar_dgvArchivos, used for reloads after adding or
    ''' removing a file.
    ''' </summary>
    Private Sub cargar_dgvArchivo()
        Dim cmd As New SqlCommand("select * from archivos where id_requi=@idRequi", conexion)
        cmd.Parameters.AddWithValue("@idRequi", idRequi)
        Dim rd As SqlDataReader = cmd.ExecuteReader
        While rd.Read()
            dgv_Archivos.Rows.Add(rd(0), rd(1), rd(2))
        End While
        rd.Close()
    End Sub
    ''' <summary>
    ''' With no current row, CurrentRow is Nothing. The resulting exception is caught and its
    ''' message shown, the same as a failed delete.
    ''' </summary>
    Private Sub eliminar_archivo()
        Try
            'Codigo para eliminar el archivo de la base de datos y ruta
            Dim idArchivo As Object = dgv_Archivos.CurrentRow.Cells.Item("ID").Value
            Dim cmd2 As New SqlCommand("DELETE from archivos where id_archivo = @idArchivo ", conexion)
            cmd2.Parameters.AddWithValue("@idArchivo", idArchivo)
            ' The DELETE is run through a reader that is closed at once. It removes only the
            ' record whose id matches the hidden ID cell.
            Dim dr As SqlDataReader = cmd2.ExecuteReader
            dr.Close()
            Dim ruta As String = dgv_Archivos.CurrentRow.Cells.Item("ruta").Value
            ' The file named by the row's stored path is deleted only when that path names an
            ' existing file; otherwise nothing on disk changes.
            If System.IO.File.Exists(ruta) Then
                System.IO.File.Delete(ruta)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub frmRequiRevisionV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtProveedor.Text = ""
        ' This fires txtMonto_TextChanged before any requisition data is read. That handler exits
        ' at once while usuarioRequi is 0.
        txtMonto.Text = 0
        'se cargaran los datos pre capturados.
        lblFolio.Text = idRequi
        ' The grids are formatted before loading because the load methods add values by column
        ' position.
        formato_DgvDetalle()
        formato_DgvArchivos()

        ' Must come first: it sets usuarioRequi and idProveedorRequi, which the later methods and
        ' the send button depend on.
        CARGAR_REQUISICION()
        cargar_dgvDetalle()
        cargar_dgvArchivos()
        obtener_FirmaAutorizante()

        cargar_fechas()


    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Missing attachments, supplier or amount only add a confirmation step; sending is still
        ' allowed.
        If dgv_Archivos.RowCount <= 0 Or txtProveedor.Text = "" Or txtMonto.Text = "" Then
            If MsgBox("Aun faltan datos importantes ¿Desea enviar requisición de todas formas?", MsgBoxStyle.OkCancel, "Requisiciones") = MsgBoxResult.Ok Then
                completar_requisicion()
                ' Repeats the amount check in completar_requisicion, so the form stays open after
                ' the "Ingresar Monto" message and closes only when data was written.
                If txtMonto.Text <> "" AndAlso txtMonto.Text <> 0 Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        Else
            If MsgBox("¿Desea enviar requisición?", MsgBoxStyle.OkCancel, "Requisiciones") = MsgBoxResult.Ok Then
                completar_requisicion()
                If txtMonto.Text <> "" AndAlso txtMonto.Text <> 0 Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Setting DialogResult on a modally shown form closes it, so no explicit Close is needed.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub lblProveedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblProveedor.LinkClicked

        If frmConsultaProveedor.ShowDialog() = DialogResult.OK Then
        End If
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        BuscarProveedor()
    End Sub

    ''' <summary>
    ''' The grid is rebuilt and reloaded even when the dialog was cancelled, which leaves it
    ''' unchanged.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        insertar_Archivo()
        formato_DgvArchivo()
        cargar_dgvArchivo()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        eliminar_archivo()
        formato_DgvArchivo()
        cargar_dgvArchivo()
    End Sub

    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    ''' <summary>
    ''' e.RowIndex is -1 for a header double-click, so the check skips headers.
    ''' </summary>
    Private Sub dgv_Archivos_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Archivos.CellDoubleClick
        If dgv_Archivos.RowCount <> 0 AndAlso e.RowIndex >= 0 Then
            With dgv_Archivos
                ' Cell 2 holds ruta_archivo, relative to the FilePath folder. Process.Start opens it
                ' with the application the shell associates with it.
                Dim z As DataGridViewCell = .Rows(e.RowIndex).Cells(2)
                System.Diagnostics.Process.Start(ConfigurationManager.AppSettings("FilePath") & z.Value)
            End With
        End If
    End Sub

    Private Sub txtMonto_TextChanged(sender As Object, e As EventArgs) Handles txtMonto.TextChanged
        ' Reset on every edit; it gets a new value only when the text is numeric and a requisition
        ' is loaded.
        idAutorizante = 0
        ' usuarioRequi is 0 before CARGAR_REQUISICION has run, as when load first sets the amount
        ' to 0.
        If usuarioRequi = 0 Then
            Exit Sub
        Else
            ' Text that is not numeric leaves the shown approver name and color unchanged; only
            ' idAutorizante has been cleared.
            If Not IsNumeric(txtMonto.Text) Then

            Else
                Dim montoComparar As Double
                'VALIDAC IONES CON EL MONTO **********
                Dim cmd As New SqlCommand("SELECT id_autorizante1, id_autorizante2" & " " &
                               "FROM Usuarios" & " " &
                               "where id_usuario=@idUsuario ", conexion)
                cmd.Parameters.AddWithValue("@idUsuario", usuarioRequi)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()

                Dim cmda As New SqlCommand("SELECT nombre_completo, monto_autorizado" & " " &
                               "FROM Usuarios" & " " &
                               "where id_usuario=@idUsuario ", conexion)
                ' dr(0) is the requester's id_autorizante1; its limit decides which approver is
                ' shown.
                cmda.Parameters.AddWithValue("@idUsuario", dr(0))
                Dim drr As SqlDataReader = cmda.ExecuteReader
                drr.Read()
                montoComparar = drr(1)

                ' The approver follows the requester's first approver's monto_autorizado. For
                ' example, with a limit of 10,000 an amount of 8,000 shows approver 1 in black,
                ' and 12,000 shows approver 2 in blue. The text is converted to a number for the
                ' comparison.
                If txtMonto.Text <= montoComparar Then
                    txtAutoriza.Text = drr(0)
                    idAutorizante = dr(0)
                    txtAutoriza.ForeColor = Color.Black
                Else
                    ' Above the limit, the name shown is that of the requester's id_autorizante2,
                    ' read from the first reader.
                    Dim cmdb As New SqlCommand("SELECT nombre_completo" & " " &
                               "FROM Usuarios" & " " &
                               "where id_usuario=@idUsuario ", conexion)
                    cmdb.Parameters.AddWithValue("@idUsuario", dr(1))
                    Dim drb As SqlDataReader = cmdb.ExecuteReader
                    drb.Read()
                    txtAutoriza.ForeColor = Color.Blue
                    txtAutoriza.Text = drb(0)
                    idAutorizante = dr(1)
                    drb.Close()
                End If
                drr.Close()
                dr.Close()
            End If
        End If

    End Sub
End Class
