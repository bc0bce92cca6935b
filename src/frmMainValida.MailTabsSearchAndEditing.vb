Imports System.Data.SqlClient
Imports System.Net.Mail

Partial Public Class frmMainValida
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button8 As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents btnFilter As Button
    Friend WithEvents DTFecha2 As DateTimePicker
    Friend WithEvents DTFecha1 As DateTimePicker
    Friend WithEvents CheckBoxEnAlmacen As CheckBox
    Friend WithEvents CheckBoxTransito As CheckBox
    Friend WithEvents CheckBoxPendientes As CheckBox
    Friend WithEvents chkEmision As CheckBox
    Friend WithEvents chkFechaEntrega As CheckBox

    Private lastFoundIndexOnSearch As Integer
    Private checkboxStatesTabPage0 As New Dictionary(Of String, Boolean)
    Private checkboxStatesTabPage1 As New Dictionary(Of String, Boolean)

    ''' <summary>
    ''' Builds the approval notice for the requisition in idRequi and queues one row per recipient
    ''' through DbManager.InsertEmailFailed with status "Attempt". It needs conexion to be open
    ''' already, and the five lookups run on it one after another.
    ''' </summary>
    Private Sub SendCorreo()
        'EMISOR
        Dim EmailEmisor As String = String.Empty
        Dim NameEmisor As String = String.Empty

        'JEFE DE ÁREA / COORDINADOR
        Dim EmailJefeArea As String = String.Empty
        Dim NameJefeArea As String = String.Empty
        'REPRESENTANTE DIRECCION
        Dim EmailRepDir As String = String.Empty
        Dim NameRepDir As String = String.Empty

        '###################################################################################################################
        '### SACAR APARTIR DEL FOLIO DE LA REQUISICION EL NOMBRE Y CORREO DEL INICIADOR

        Dim idUser As Integer = 0
        Dim idAutorizante1 As Integer = 0
        Dim idCoordinador As Integer = 0
        Dim id_UnidadNegocio As Integer = 0
        'BUSCAMOS EL ID DEL USUARIO EN BASE AL FOLIO
        Using comand As New SqlClient.SqlCommand("SELECT IdUserCreated, id_unidadNegocio, observacion_autoriza FROM requisicion WHERE id_requi = @idRequi", conexion)
            comand.Parameters.AddWithValue("@idRequi", idRequi)
            Using dtr As SqlDataReader = comand.ExecuteReader()
                If dtr.Read() Then
                    ' The reader values go through ToString and then an implicit conversion to
                    ' Integer. A NULL column becomes "", and the conversion from "" throws
                    ' InvalidCastException.
                    idUser = dtr("IdUserCreated").ToString()
                    id_UnidadNegocio = dtr("id_unidadNegocio").ToString()
                End If
            End Using
        End Using
        '### BUSCAMOS EL CORREO DEL USUARIO EN BASE AL USER ID
        Using comand As New SqlClient.SqlCommand("SELECT nombre_completo, correo, id_autorizante1, CoordinadorAutorizante FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            comand.Parameters.AddWithValue("@usuarioRequi", idUser)
            Using dtr As SqlDataReader = comand.ExecuteReader()
                If dtr.Read() Then
                    NameEmisor = dtr("nombre_completo").ToString()
                    EmailEmisor = dtr("correo").ToString()
                    idAutorizante1 = dtr("id_autorizante1").ToString()
                    idCoordinador = dtr("CoordinadorAutorizante").ToString()
                End If
            End Using
        End Using
        ' The area-chief recipient is looked up only when the creator has a nonzero
        ' CoordinadorAutorizante, and is that coordinator. When the coordinator is
        ' 0, EmailJefeArea stays empty and no row is queued for it.
        If idCoordinador <> 0 Then
            Using comand As New SqlClient.SqlCommand("SELECT nombre_completo, correo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
                comand.Parameters.AddWithValue("@usuarioRequi", idCoordinador)
                Using dtr As SqlDataReader = comand.ExecuteReader()
                    If dtr.Read() Then
                        NameJefeArea = dtr("nombre_completo").ToString()
                        EmailJefeArea = dtr("correo").ToString()
                    End If
                End Using
            End Using
        End If

        'Rep dir//
        Using comand As New SqlClient.SqlCommand("SELECT nombre_completo, correo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            comand.Parameters.AddWithValue("@usuarioRequi", idAutorizante1)
            Using dtr As SqlDataReader = comand.ExecuteReader()
                If dtr.Read() Then
                    NameRepDir = dtr("nombre_completo").ToString()
                    EmailRepDir = dtr("correo").ToString()
                End If
            End Using
        End Using

        Dim objHTML As String
        objHTML = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'><tr style='background-color: #eee;'><th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th><th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th><th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th></tr>"
        Using cmd5 As New SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            cmd5.Parameters.AddWithValue("@idRequi", idRequi)
            Using dtr5 As SqlDataReader = cmd5.ExecuteReader()
                Dim cantidad As Integer
                Dim producto As Integer
                Dim motivo As String
                While dtr5.Read()
                    ' These are direct reads with no DBNull check. A NULL cantidad, producto or
                    ' motivo throws here and ends the whole method before anything is queued.
                    cantidad = dtr5("cantidad")
                    producto = dtr5("producto")
                    motivo = dtr5("motivo")

                    Dim nomProd As String
                    Dim unidadNom As String
                    Dim descripcion As String
                    ' cmd6 executes while dtr5 is still open on the same connection. The
                    ' connection must therefore allow multiple active result sets, or this throws
                    ' because a DataReader is already open.
                    Using cmd6 As New SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos INNER JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)
                        cmd6.Parameters.AddWithValue("@idProducto", producto)
                        Using dtr6 As SqlDataReader = cmd6.ExecuteReader()
                            ' The productos/unidades lookup is an inner join, so a detail line
                            ' whose product or unit has no match adds no row. That item is left
                            ' out of the emailed table without any notice.
                            If dtr6.Read() Then
                                nomProd = dtr6("prod_nombre").ToString()
                                unidadNom = dtr6("UNIDAD_TIPO").ToString()
                                descripcion = If(IsDBNull(dtr6("prod_descripcion")), "NA", dtr6("prod_descripcion").ToString())
                                ' Creamos la fila de la tabla HTML con la información obtenida
                                objHTML &= "<tr style='border: 1px solid #ccc;'>" +
                                            $"<td style='border: 1px solid #ccc; padding: 5px;'>{cantidad}</td>" +
                                            $"<td style='border: 1px solid #ccc; padding: 5px;'>{nomProd} ({unidadNom})</td>" +
                                            $"<td style='border: 1px solid #ccc; padding: 5px;'>{motivo}</td>" +
                                            "</tr>"
                            End If
                        End Using
                    End Using

                End While
            End Using
        End Using
        ' Cerramos la tabla HTML
        objHTML &= "</table>"

        Dim SMTP As SmtpClient
        Dim eMailMsg As MailMessage
        SMTP = New SmtpClient("smtp.company.example")
        SMTP.Port = 587 ' "Puerto: 587"
        SMTP.Credentials = New System.Net.NetworkCredential("notificaciones@company.example", System.Configuration.ConfigurationManager.AppSettings("notificaciones@company.example"))
        SMTP.EnableSsl = True
        SMTP.Timeout = 10000
        eMailMsg = New MailMessage
        eMailMsg.From = New MailAddress("notificaciones@company.example")

        eMailMsg.Subject = $"AUTORIZADA, REQUISICION CON FOLIO: #{idRequi}"
        eMailMsg.Body = $"<h1><font color=""#FDA856"">Saludos</font></h1>" &
                        $"<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">Autorizado</font> tu petición de requisición de materiales</h3>" &
                        $"<font color=""#666666""><b>Solicita:</b> {NameEmisor}</font><br>" &
                        $"<h3><b>Lista de productos que han sido solicitados:</b></h3>{objHTML}" +
                        $"<br><font color=""#1C658C"">Para mas información revisar el software de <b>REQUISICIONES</b></font>"
        eMailMsg.IsBodyHtml = True ' Indicamos que el cuerpo del correo contiene HTML
        eMailMsg.Priority = MailPriority.Normal

        Dim AdpManager As New DbManager
        ' Each non-empty address gets its own queued row with the same HTML body. An empty address
        ' means no row, so zero to three rows result.
        If Not String.IsNullOrEmpty(EmailRepDir) Then
            AdpManager.InsertEmailFailed(EmailRepDir, $"REQ AUTORIZADA FOLIO #{idRequi}", eMailMsg.Body, "Attempt")
        End If
        If Not String.IsNullOrEmpty(EmailEmisor) Then
            AdpManager.InsertEmailFailed(EmailEmisor, $"REQ AUTORIZADA FOLIO #{idRequi}", eMailMsg.Body, "Attempt")
        End If
        ' The chief's row is skipped when the address equals the creator's, so that person gets
        ' one copy, not two. Equals is an ordinal, case-sensitive comparison. EmailEmisor is never
        ' Nothing here, because it starts as String.Empty and is only assigned from ToString.
        ' It is also skipped when it equals EmailRepDir.
        If Not String.IsNullOrEmpty(EmailJefeArea) And Not EmailEmisor.Equals(EmailJefeArea) And Not EmailRepDir.Equals(EmailJefeArea) Then
            AdpManager.InsertEmailFailed(EmailJefeArea, $"REQ AUTORIZADA FOLIO #{idRequi} ", eMailMsg.Body, "Attempt")
        End If

    End Sub

    ''' <summary>
    ''' SelectedIndex already holds the new tab when this runs. Case 0 therefore saves into the
    ''' dictionary of tab 1, the tab being left, and restores tab 0. Any index other than 0 or 1
    ''' does nothing.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Guardar el estado del CheckBox antes de cambiar de pestaña
        Select Case TabControl1.SelectedIndex
            Case 0
                SaveCheckboxStates(checkboxStatesTabPage1)
                RestoreCheckboxStates(checkboxStatesTabPage0)
            Case 1
                SaveCheckboxStates(checkboxStatesTabPage0)
                RestoreCheckboxStates(checkboxStatesTabPage1)
        End Select
    End Sub

    Private Sub SaveCheckboxStates(ByRef checkboxStates As Dictionary(Of String, Boolean))
        checkboxStates("CheckBoxPendientes") = CheckBoxPendientes.Checked
        checkboxStates("CheckBoxTransito") = CheckBoxTransito.Checked
        checkboxStates("CheckBoxEnAlmacen") = CheckBoxEnAlmacen.Checked
    End Sub

    Private Sub RestoreCheckboxStates(ByRef checkboxStates As Dictionary(Of String, Boolean))
        ' A key that was never saved restores as unchecked. The first visit to a tab therefore
        ' clears all three status checkboxes.
        CheckBoxPendientes.Checked = If(checkboxStates.ContainsKey("CheckBoxPendientes"), checkboxStates("CheckBoxPendientes"), False)
        CheckBoxTransito.Checked = If(checkboxStates.ContainsKey("CheckBoxTransito"), checkboxStates("CheckBoxTransito"), False)
        CheckBoxEnAlmacen.Checked = If(checkboxStates.ContainsKey("CheckBoxEnAlmacen"), checkboxStates("CheckBoxEnAlmacen"), False)
    End Sub


    ''' <summary>
    ''' enumDateType is a two-bit flag. chkEmision adds 1 and chkFechaEntrega adds 2, so both
    ''' checked gives 3. The reload only happens while tab 0 is selected.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxPendientes.CheckedChanged, CheckBoxEnCotizacion.CheckedChanged, CheckBoxTransito.CheckedChanged, CheckBoxEnAlmacen.CheckedChanged, chkEntregadas.CheckedChanged
        If TabControl1.SelectedIndex = 0 Then
            Dim enumDateType As Int32
            If chkEmision.Checked Then
                enumDateType += 1
            End If
            If chkFechaEntrega.Checked Then
                enumDateType += 2
            End If
            'Si recibimos un valor (Fechas) en los enums se le aplica el filtro, de lo contrario, no implementamos
            Dim fechaInicio = DTFecha1.Value
            Dim fechaFin = DTFecha2.Value
            ' With neither date box checked, the picker values are ignored and Nothing is passed
            ' for all three arguments, which loads the full history. The other callers pass the
            ' dates even when enumDateType is 0.
            If enumDateType > 0 Then
                dvPartidas_Load(fechaInicio, fechaFin, enumDateType, "")
            Else
                'MANDAMOS LOS ENUMS SIN FECHAS PARA SELECCIONAR TODO EL HISTORIAL
                dvPartidas_Load(Nothing, Nothing, Nothing, "")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the header row (RowIndex -1) is custom painted. Setting Handled stops the default
    ''' header drawing from painting over it.
    ''' </summary>
    Private Sub dgvListas_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
        'Detectamos cuando procedemos a dibujar, si es en la cabecera, procdemos a modificar el dibujado.
        If e.RowIndex = -1 Then
            e.PaintBackground(e.CellBounds, False)

            Dim colorEncabezado As Color = ColorTranslator.FromHtml("#344C64")
            Using backBrush = New SolidBrush(colorEncabezado)
                e.Graphics.FillRectangle(backBrush, e.CellBounds)
            End Using

            Dim cellText = e.FormattedValue.ToString
            Using foreBrush = New SolidBrush(Color.White)
                Dim sf = New StringFormat With {
                .Alignment = StringAlignment.Center,
                .LineAlignment = StringAlignment.Center
                }
                e.Graphics.DrawString(cellText,
                  e.CellStyle.Font, foreBrush, e.CellBounds, sf)
            End Using
            e.Handled = True
        End If
    End Sub
    Private Sub dgvListas_CellPainting1(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvListas.CellPainting
        'Detectamos cuando procedemos a dibujar, si es en la cabecera, procdemos a modificar el dibujado.
        If e.RowIndex = -1 Then
            e.PaintBackground(e.CellBounds, False)

            Dim colorEncabezado As Color = ColorTranslator.FromHtml("#61677A")
            Using backBrush = New SolidBrush(colorEncabezado)
                e.Graphics.FillRectangle(backBrush, e.CellBounds)
            End Using

            Dim cellText = e.FormattedValue.ToString
            Using foreBrush = New SolidBrush(Color.White)
                Dim sf = New StringFormat With {
                .Alignment = StringAlignment.Center,
                .LineAlignment = StringAlignment.Center
                }
                e.Graphics.DrawString(cellText, e.CellStyle.Font, foreBrush, e.CellBounds, sf)
            End Using
            e.Handled = True
        End If

        ' The alignment is set again every time a body cell paints. Header cells are left out.
        If e.RowIndex >= 0 Then
            'No es encabezado, es una fila normal y alineamos
            dgvListas.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End If
    End Sub
    Private Sub dgvAlmacen_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvAlmacen.CellPainting
        'Detectamos cuando procedemos a dibujar, si es en la cabecera, procdemos a modificar el dibujado.
        If e.RowIndex = -1 Then
            e.PaintBackground(e.CellBounds, False)

            Dim colorEncabezado As Color = ColorTranslator.FromHtml("#61677A")
            Using backBrush = New SolidBrush(colorEncabezado)
                e.Graphics.FillRectangle(backBrush, e.CellBounds)
            End Using

            Dim cellText = e.FormattedValue.ToString
            Using foreBrush = New SolidBrush(Color.White)
                Dim sf = New StringFormat With {
                .Alignment = StringAlignment.Center,
                .LineAlignment = StringAlignment.Center
                }
                e.Graphics.DrawString(cellText, e.CellStyle.Font, foreBrush, e.CellBounds, sf)
            End Using
            e.Handled = True
        End If
        If e.RowIndex >= 0 Then
            'No es encabezado, es una fila normal y alineamos
            dgvAlmacen.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End If
    End Sub
    ''' <summary>
    ''' ShowInTaskbar is turned off before minimizing, so the minimized window leaves no taskbar
    ''' button.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        'Minimize Windows
        Me.ShowInTaskbar = False
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        Dim dlg As DialogResult = frmNuevaRequisicion.ShowDialog()
        If dlg = DialogResult.OK Then

        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        frmRequisicionesA.Show()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        frmRequisicionesS.Show()
    End Sub

    <Obsolete("THIS METHOD IS DEPRECATED UNTIL NEW VERSION COMING.")>
    Private Sub dgvListas_CellClick(sender As Object, e As DataGridViewCellEventArgs)
        Dim autorizaRequi As Boolean = False
    End Sub

#Region "Filters date Requis"

    ''' <summary>
    ''' The search resumes one row after the last hit. When no further match exists, the index
    ''' resets to -1 so the next search starts again from the first row. An empty or whitespace-only
    ''' search string only clears the selection.
    ''' </summary>
    Private Sub BuscarSiguienteFolio()
        Dim searchStr As String = txtBuscar.Text.Trim().ToLower()

        ' Limpiar la selección actual
        dgvPartidas.ClearSelection()

        ' Si la cadena de búsqueda está vacía, no hay nada que buscar
        If String.IsNullOrEmpty(searchStr) Then
            ' Reiniciar el índice de búsqueda
            lastFoundIndexOnSearch = -1
            Return
        End If

        ' Obtener el índice de inicio para buscar la siguiente coincidencia
        Dim startIndex As Integer = lastFoundIndexOnSearch + 1

        ' Iterar sobre cada fila del DataGridView desde el índice de inicio
        For i As Integer = startIndex To dgvPartidas.Rows.Count - 1
            ' The condition uses Or, not OrElse, so all six named cells are read for every row.
            ' The grid must contain every one of these columns, or row.Cells(name) throws.
            Dim row As DataGridViewRow = dgvPartidas.Rows(i)

            ' Verificar las celdas que deseas buscar
            If (row.Cells("folio_compras").Value IsNot Nothing AndAlso row.Cells("folio_compras").Value.ToString().Trim().ToLower().Contains(searchStr)) Or
               (row.Cells("Material").Value IsNot Nothing AndAlso row.Cells("Material").Value.ToString().Trim().ToLower().Contains(searchStr)) Or
               (row.Cells("Proveedor").Value IsNot Nothing AndAlso row.Cells("Proveedor").Value.ToString().Trim().ToLower().Contains(searchStr)) Or
                (row.Cells("codigo_producto").Value IsNot Nothing AndAlso row.Cells("codigo_producto").Value.ToString().Trim().ToLower().Contains(searchStr)) Or
               (row.Cells("Departamento").Value IsNot Nothing AndAlso row.Cells("Departamento").Value.ToString().Trim().ToLower().Contains(searchStr)) Or
                (row.Cells("Solicitante").Value IsNot Nothing AndAlso row.Cells("Solicitante").Value.ToString().Trim().ToLower().Contains(searchStr)) Then

                ' Si encontramos una coincidencia, seleccionar esa fila y salir del bucle
                row.Selected = True
                ' Scrolls the match to the top of the visible area.
                dgvPartidas.FirstDisplayedScrollingRowIndex = row.Index

                ' Actualizar el índice de búsqueda
                lastFoundIndexOnSearch = i
                Return
            End If
        Next

        ' Si no se encontraron más coincidencias, reiniciar el índice de búsqueda
        lastFoundIndexOnSearch = -1
    End Sub

    Private Sub txtBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBuscar.KeyDown
        ' Verificar si se presionó la tecla Enter
        If e.KeyCode = Keys.Enter Then
            ' Evitar el comportamiento predeterminado del Enter (generalmente un salto de línea)
            e.Handled = True
            Dim fechaInicio = DTFecha1.Value
            Dim fechaFin = DTFecha2.Value
            Dim enumDateType As Integer
            If chkEmision.Checked Then
                enumDateType += 1
            End If
            If chkFechaEntrega.Checked Then
                enumDateType += 2
            End If
            ' Enter reloads the grid with the typed text as a filter. It does not step through
            ' matches.
            dvPartidas_Load(fechaInicio, fechaFin, enumDateType, txtBuscar.Text)
        End If
    End Sub

    Private Sub RefreshPage()

        Dim fechaInicio = DTFecha1.Value
        Dim fechaFin = DTFecha2.Value
        'Declaramos el valor del enum
        Dim enumDateType As Int32
        If chkEmision.Checked Then
            enumDateType += 1
        End If
        If chkFechaEntrega.Checked Then
            enumDateType += 2
        End If

        ' The button is disabled first, so it stays disabled when the count is zero. COUNT always
        ' returns one row, so ExecuteScalar never returns Nothing here.
        Button8.Enabled = False
        Dim strQuery As String = "SELECT COUNT(prod_nuevo) FROM productos WHERE prod_nuevo = 0 AND IsDisabled = 0"
        Using CmdConsult As New SqlCommand(strQuery, conexion)
            Dim result As Integer = CmdConsult.ExecuteScalar()
            If result > 0 Then
                Button8.Enabled = True
                Button8.Text = "Productos por verificar (" + result.ToString + ")"
            End If
        End Using
        Dim manager As New RequisicionesManager
        manager.GetTotalRequisInStatus(fechaInicio, fechaFin, enumDateType)
        dvPartidas_Load(fechaInicio, fechaFin, enumDateType, txtBuscar.Text)
    End Sub

    Private Sub Button4_Click_1(sender As Object, e As EventArgs) Handles Button4.Click
        RefreshPage()
    End Sub
    Private Sub btnDashbaord_Click(sender As Object, e As EventArgs) Handles btnDashbaord.Click
        ' Only one dashboard is allowed at a time. The check is by exact type, as explained in
        ' IsFormOpen.
        If Not IsFormOpen(GetType(frmDashboard)) Then
            ' If the form is not open, then open it.
            Dim dashboardForm = New frmDashboard()
            dashboardForm.Show()
        Else
            System.Windows.MessageBox.Show("El dashboard ya esta abierto.")
        End If
    End Sub
    ''' <summary>
    ''' Compares the exact runtime type with Is, so a form derived from formType does not count as
    ''' open.
    ''' </summary>
    Private Function IsFormOpen(formType As Type) As Boolean
        For Each openForm As Form In Application.OpenForms
            If openForm.GetType() Is formType Then
                Return True ' The form is open.
            End If
        Next
        Return False ' The form is not open.
    End Function
    Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnFilter.Click
        Dim fechaInicio = DTFecha1.Value
        Dim fechaFin = DTFecha2.Value
        'Declaramos el valor del tipo de fecha en tabla
        Dim enumDateType As Int32
        If chkEmision.Checked Then
            enumDateType += 1
        End If
        If chkFechaEntrega.Checked Then
            enumDateType += 2
        End If

        dvPartidas_Load(fechaInicio, fechaFin, enumDateType, txtBuscar.Text)
    End Sub
    Private Sub chkEmision_CheckedChanged(sender As Object, e As EventArgs) Handles chkEmision.CheckedChanged
        ' The filter button is enabled while any of the four filter checkboxes is checked.
        btnFilter.Enabled = chkEmision.Checked Or chkFechaEntrega.Checked Or chkUrgentes.Checked Or chkRevision.Checked
        'MANDAMOS LOS ENUMS SIN FECHAS PARA SELECCIONAR TODO EL HISTORIAL
        If Not chkEmision.Checked And Not chkFechaEntrega.Checked Then
            dvPartidas_Load(Nothing, Nothing, Nothing, "")
        End If
    End Sub

    Private Sub chkFechaEntrega_CheckedChanged(sender As Object, e As EventArgs) Handles chkFechaEntrega.CheckedChanged
        btnFilter.Enabled = chkEmision.Checked Or chkFechaEntrega.Checked Or chkUrgentes.Checked Or chkRevision.Checked
        'MANDAMOS LOS ENUMS SIN FECHAS PARA SELECCIONAR TODO EL HISTORIAL
        If Not chkEmision.Checked And Not chkFechaEntrega.Checked Then
            dvPartidas_Load(Nothing, Nothing, Nothing, "")
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The text in the Estatus cell chooses the dialog. After the dialog returns OK, the grid
    ''' reloads with the same date filter but with an empty search text. Any exception raised by the
    ''' dialogs or the reload is caught below and shown in a message box, and the grid is not
    ''' reloaded.
    ''' </summary>
    Private Sub OpenListaCompra(enumDateType As Integer, fechaInicio As DateTime, fechaFin As DateTime)
        dgvPartidas.BeginEdit(True)

        If dgvPartidas.RowCount > 0 Then
            ' idRequi is a shared field. It is set before the dialog opens and keeps this row's
            ' folio afterwards.
            idRequi = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value
            ' Status matching is exact and case-sensitive. Any other text reaches Case Else and
            ' only shows a warning.
            Dim estatus_row As String = dgvPartidas.CurrentRow.Cells("Estatus").Value
            Try
                Select Case estatus_row
                    Case "PENDIENTE"
                        If frmCrearListasCompra.ShowDialog() = DialogResult.OK Then
                            If enumDateType > 0 Then
                                dvPartidas_Load(fechaInicio, fechaFin, enumDateType, "")
                            Else
                                'MANDAMOS LOS ENUMS SIN FECHAS PARA SELECCIONAR TODO EL HISTORIAL
                                dvPartidas_Load(Nothing, Nothing, Nothing, "")
                            End If
                        End If
                    Case "EN COTIZACION"
                        If frmCrearListasCompra.ShowDialog() = DialogResult.OK Then
                            If enumDateType > 0 Then
                                dvPartidas_Load(fechaInicio, fechaFin, enumDateType, "")
                            Else
                                'MANDAMOS LOS ENUMS SIN FECHAS PARA SELECCIONAR TODO EL HISTORIAL
                                dvPartidas_Load(Nothing, Nothing, Nothing, "")
                            End If
                        End If

                    Case "EN TRANSITO"
                        If frmRequiValidadaV.ShowDialog() = DialogResult.OK Then
                            If enumDateType > 0 Then
                                dvPartidas_Load(fechaInicio, fechaFin, enumDateType, "")
                            Else
                                'MANDAMOS LOS ENUMS SIN FECHAS PARA SELECCIONAR TODO EL HISTORIAL
                                dvPartidas_Load(Nothing, Nothing, Nothing, "")
                            End If
                        End If

                    Case "EN ALMACEN"
                        ' Convert.ToInt32 throws on a DBNull or non-numeric cell. The exception is
                        ' handled by the surrounding Try.
                        Dim Ifolio As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
                        Dim Ilista As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("id_lista").Value)
                        IId_ListaCompraRecepcion = Ilista
                        idRequi = Ifolio
                        Dim resultadoRecepcion As DialogResult = frmRecepcionPedido.ShowDialog()
                        If resultadoRecepcion = DialogResult.OK Or resultadoRecepcion = DialogResult.Abort Then
                            If enumDateType > 0 Then
                                dvPartidas_Load(fechaInicio, fechaFin, enumDateType, "")
                            Else
                                'MANDAMOS LOS ENUMS SIN FECHAS PARA SELECCIONAR TODO EL HISTORIAL
                                dvPartidas_Load(Nothing, Nothing, Nothing, "")
                            End If
                        End If

                    Case "ENTREGADAS"
                        Dim Ifolio As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
                        Dim Ilista As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("id_lista").Value)
                        IId_ListaCompraRecepcion = Ilista
                        idRequi = Ifolio
                        Dim resultadoRecepcion As DialogResult = frmRecepcionPedido.ShowDialog()
                        If resultadoRecepcion = DialogResult.OK Or resultadoRecepcion = DialogResult.Abort Then
                            If enumDateType > 0 Then
                                dvPartidas_Load(fechaInicio, fechaFin, enumDateType, "")
                            Else
                                'MANDAMOS LOS ENUMS SIN FECHAS PARA SELECCIONAR TODO EL HISTORIAL
                                dvPartidas_Load(Nothing, Nothing, Nothing, "")
                            End If
                        End If

                    Case Else
                        System.Windows.MessageBox.Show("Estatus no reconocido: " & estatus_row, "Advertencia", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Exclamation)
                End Select

            Catch ex As Exception
                System.Windows.MessageBox.Show("Ocurrió un error: " & ex.Message, "Error", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
            End Try
        End If
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        frmBuscarProducto.Show()
    End Sub
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        frmProductos.Show()
    End Sub
#Region "events validators"
    Private WithEvents editingTextBox As TextBox

    ' Evento EditingControlShowing para obtener el TextBox del DataGridView
    Private Sub dgvPartidas_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvPartidas.EditingControlShowing
        ' DirectCast throws if the editing control of a column is not a TextBox. Each assignment
        ' rebinds the WithEvents handlers to the newest editing control.
        editingTextBox = DirectCast(e.Control, TextBox)
    End Sub

    ' Evento KeyPress para validar el texto mientras se escribe
    Private Sub editingTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles editingTextBox.KeyPress
        ' Only digits and control characters such as Backspace are accepted. This applies to every
        ' text column, not only the quantity column.
        If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ' Evento Leave para verificar cuando el usuario sale del control de edición
    Private Sub editingTextBox_Leave(sender As Object, e As EventArgs) Handles editingTextBox.Leave
        Dim currentCell As DataGridViewCell = dgvPartidas.CurrentCell
        Dim currentCellColumnName = dgvPartidas.Columns(currentCell.ColumnIndex).Name
        Dim status As Integer
        Dim id_ListaCompra As Integer

        ' Only the column at index 20 is written to the database. The check is by position, so
        ' reordering the columns changes which column this applies to.
        If currentCell.ColumnIndex = 20 Then
            Dim id_partida = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("id_partida").Value)
            Dim query As String = "SELECT status_partida, id_ListaCompra FROM requisicion_detalle WHERE id_detalle = @id"
            Dim cmd As New SqlCommand(query, conexion)
            cmd.Parameters.AddWithValue("@id", id_partida)
            Dim dr As SqlDataReader = cmd.ExecuteReader()

            dr.Read()

            ' A NULL status or list id leaves the value at 0. Under the rule below, a detail line
            ' with no purchase list is editable at any status. For example, status 5 with no list
            ' passes, but status 4 with list 12 is refused.
            If Not dr(0) Is System.DBNull.Value Then
                status = CInt(dr(0))
            End If

            If Not dr(1) Is System.DBNull.Value Then
                id_ListaCompra = CInt(dr(1))
            End If
            dr.Close()


            'SI SOLO ES TRANSITO PUEDE CAMBIAR CANTIDADES, DESPUES DEL ESTATUS EN ALMACEN (ENTREGADO O PARCIAL) YA NO SE PUEDEN TOCAR
            If status <= 3 Or (status > 3 And id_ListaCompra = 0) Then
                If Not (dgvPartidas.CurrentRow Is Nothing) Then
                    ' Obtener el nuevo valor ingresado en la celda
                    Dim nuevoValor As String
                    nuevoValor = editingTextBox.Text

                    ' Actualizar la cantidad en la base de datos usando SQL
                    Dim canti As Integer
                    ' Empty text, or a number beyond Int32 range, fails TryParse and nothing is
                    ' written. A value of 0 is accepted and saved.
                    If Integer.TryParse(nuevoValor, canti) Then
                        Dim query3 As String = "UPDATE requisicion_detalle SET cantidad = @cantidad WHERE id_detalle = @id"
                        Using con As New SqlCommand(query3, conexion)
                            con.Parameters.AddWithValue("@cantidad", canti)
                            con.Parameters.AddWithValue("@id", id_partida)
                            con.ExecuteNonQuery()
                        End Using
                    End If
                End If
            Else
                System.Windows.MessageBox.Show("No puedes editar una cantidad una vez ya fue")
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Up/Down arrow presses restart this timer. A burst of presses less than 220 ms apart produces
    ''' a single DataGridClick, 220 ms after the last press.
    ''' </summary>
    Private WithEvents TimePressedKey As Timer

    'Method to apply time when the Key's is pressed.

    Private Sub dgvPartidas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvPartidas.KeyDown
        ' Verificar si se presionó la tecla Enter
        If e.KeyCode = Keys.Enter Then
            ' Evitar el comportamiento predeterminado del Enter (generalmente un salto de línea)
            e.Handled = True
            'Declaramos el valor del tipo de fecha en tabla
            Dim enumDateType As Int32
            If chkEmision.Checked Then
                enumDateType += 1
            End If
            If chkFechaEntrega.Checked Then
                enumDateType += 2
            End If
            Dim fechaInicio = DTFecha1.Value
            Dim fechaFin = DTFecha2.Value
            OpenListaCompra(enumDateType, fechaInicio, fechaFin)
        End If

        If e.KeyCode = Keys.Down Then
            ' Stop before Start resets the countdown, so each press pushes the tick back by
            ' another 220 ms.
            TimePressedKey.Interval = 220
            TimePressedKey.Stop()
            TimePressedKey.Start()
        End If

        If e.KeyCode = Keys.Up Then
            TimePressedKey.Interval = 220
            TimePressedKey.Stop()
            TimePressedKey.Start()
        End If
    End Sub

    Private Sub TimePressedKey_Tick(sender As Object, e As EventArgs) Handles TimePressedKey.Tick
        ' The timer stops first, so each burst of key presses triggers DataGridClick only once.
        TimePressedKey.Stop()
        ' An arrow key on an empty grid leaves no current row to show.
        If dgvPartidas.CurrentRow IsNot Nothing Then DataGridClick()
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs)
    End Sub

End Class
