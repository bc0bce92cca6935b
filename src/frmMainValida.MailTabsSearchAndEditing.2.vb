' Builds and queues the "requisition authorized" notification, and handles the main form's tabs,
' grid painting, search, date filters, per-status dialogs and quantity edits. SendCorreo reads the
' requisition named by the shared idRequi and resolves up to three recipients through a chain of
' lookups on the shared conexion. It builds an HTML product table and records one row per
' recipient through DbManager.InsertEmailFailed. The filter handlers encode the two date
' checkboxes as a flag value: 1 for emission, 2 for delivery and 3 for both. They pass it with
' DTFecha1 and DTFecha2 to dvPartidas_Load, and a flag of 0 with Nothing dates loads the default
' listing. lastFoundIndexOnSearch, idRequi, IId_ListaCompraRecepcion and editingTextBox are form
' fields shared across handlers and set before the code that reads them.
Imports System.Net
Imports System.Net.Mail
Imports System.Data.SqlClient

Partial Public Class frmMainValida
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads data for idRequi in a fixed order: requisition, then creator, coordinator,
    ''' id_autorizante1 user, and finally detail lines. Each reader is disposed before the next
    ''' top-level command runs on conexion, which must already be open.
    ''' </summary>
    Private Sub SendCorreo()
        Dim userCorreo As String = String.Empty
        Dim NOMBRECORREO As String = String.Empty
        Dim CoordinadorCorreo As String = String.Empty
        Dim NOMBRECoordinador As String = String.Empty
        Dim NombreSolicitante As String = String.Empty
        Dim CorreoSolicitante As String = String.Empty

        ' All ids start at 0. If no requisition row exists, IdUserCreated stays 0 and the user
        ' lookup searches for id_usuario = 0.
        Dim IdUserCreated As Integer = 0
        Dim Id_Validador As Integer = 0
        Dim CoordinadorAutorizante As Integer = 0
        Dim Id_UnidadNegocio As Integer = 0


        Using cmdObtnData As New SqlCommand("SELECT IdUserCreated, id_unidadNegocio, observacion_autoriza FROM requisicion WHERE id_requi = @idRequi", conexion)
            cmdObtnData.Parameters.AddWithValue("@idRequi", idRequi)
            Using readObtnData As SqlDataReader = cmdObtnData.ExecuteReader()
                If readObtnData.Read() Then
                    ' The column is turned into a string and then implicitly converted to Integer.
                    ' A NULL becomes an empty string, and converting that to Integer throws.
                    IdUserCreated = readObtnData("IdUserCreated").ToString()
                    Id_UnidadNegocio = readObtnData("id_unidadNegocio").ToString()
                End If
            End Using
        End Using

        ' The creator's own row. A nonzero CoordinadorAutorizante enables the next lookup, of
        ' that coordinator.
        Using cmdGetUserInfo As New SqlCommand("SELECT nombre_completo, correo, id_autorizante1, CoordinadorAutorizante FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            cmdGetUserInfo.Parameters.AddWithValue("@usuarioRequi", IdUserCreated)
            Using readerUser As SqlDataReader = cmdGetUserInfo.ExecuteReader()
                If readerUser.Read() Then
                    NOMBRECORREO = readerUser("nombre_completo").ToString()
                    userCorreo = readerUser("correo").ToString()
                    ' Id_Validador and CoordinadorAutorizante go through the same
                    ' string-to-Integer conversion, so a NULL in either column throws here.
                    Id_Validador = readerUser("id_autorizante1").ToString()
                    CoordinadorAutorizante = readerUser("CoordinadorAutorizante").ToString()
                End If
            End Using
        End Using

        ' Zero means no coordinator. Then NOMBRECoordinador and CoordinadorCorreo stay empty, and
        ' the IsNullOrEmpty test further down drops the coordinator as a recipient.
        If CoordinadorAutorizante <> 0 Then
            Using cmdCoordinador As New SqlCommand("SELECT nombre_completo, correo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
                cmdCoordinador.Parameters.AddWithValue("@usuarioRequi", CoordinadorAutorizante)
                Using readerCoor As SqlDataReader = cmdCoordinador.ExecuteReader()
                    If readerCoor.Read() Then
                        NOMBRECoordinador = readerCoor("nombre_completo").ToString()
                        CoordinadorCorreo = readerCoor("correo").ToString()
                    End If
                End Using
            End Using
        End If

        ' Runs whether or not the flag is set. It reads the id_autorizante1 user.
        Using cmdCoordinador As New SqlCommand("SELECT nombre_completo, correo FROM Usuarios WHERE id_usuario = @usuarioRequi", conexion)
            ' If the creator row was not found, Id_Validador is still 0. In that case the name and
            ' address stay empty and that recipient is skipped.
            cmdCoordinador.Parameters.AddWithValue("@usuarioRequi", Id_Validador)
            Using readerCoor As SqlDataReader = cmdCoordinador.ExecuteReader()
                If readerCoor.Read() Then
                    NombreSolicitante = readerCoor("nombre_completo").ToString()
                    CorreoSolicitante = readerCoor("correo").ToString()
                End If
            End Using
        End Using

        ' The header row and opening tag are written once here. Each detail line appends one row
        ' in the loop below, and the closing tag is added after the loop.
        Dim tablaProductos As String = "<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'>" &
                                       "<tr style='background-color: #eee;'>" &
                                       "<th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD</th>" &
                                       "<th style='border: 1px solid #ccc; padding: 5px;'>DESCRICPCION / MATERIAL SOLICITADO</th>" &
                                       "<th style='border: 1px solid #ccc; padding: 5px;'>MOTIVO</th>" &
                                       "</tr>"

        Using cmdObtnData As New SqlCommand("SELECT cantidad, producto, motivo FROM requisicion_detalle WHERE id_requi = @idRequi", conexion)
            cmdObtnData.Parameters.AddWithValue("@idRequi", idRequi)
            Using readObtnData As SqlDataReader = cmdObtnData.ExecuteReader()
                While readObtnData.Read()
                    ' These values come straight from the reader with implicit conversions, so
                    ' cantidad and producto must hold numeric values.
                    Dim cantidad As Integer = readObtnData("cantidad")
                    Dim idProducto As Integer = readObtnData("producto")
                    Dim motivo As String = readObtnData("motivo")

                    ' This reader opens while readObtnData is still open on the same conexion.
                    ' SqlClient allows that only when the connection string enables multiple
                    ' active result sets; otherwise ExecuteReader throws.
                    Using cmdProducto As New SqlCommand("SELECT prod_nombre, UNIDAD_TIPO, prod_descripcion FROM productos INNER JOIN unidades ON productos.id_unidad = unidades.id_unidad WHERE id_producto = @idProducto", conexion)
                        cmdProducto.Parameters.AddWithValue("@idProducto", idProducto)
                        Using readerProducto As SqlDataReader = cmdProducto.ExecuteReader()
                            ' Because of the INNER JOIN, a detail whose product has no row in
                            ' productos, or whose product's id_unidad has no row in unidades, adds
                            ' no table row. No error is raised for it.
                            If readerProducto.Read() Then
                                Dim nombreProducto As String = readerProducto("prod_nombre").ToString()
                                Dim unidadProducto As String = readerProducto("UNIDAD_TIPO").ToString()
                                Dim descripcionProducto As String = If(IsDBNull(readerProducto("prod_descripcion")), "NA", readerProducto("prod_descripcion").ToString())

                                ' For example, cantidad 5, prod_nombre "Tornillo", UNIDAD_TIPO
                                ' "PZA" and motivo "Reparación" produce the cells "5", "Tornillo
                                ' (PZA)" and "Reparación". Values are inserted as they are,
                                ' without HTML encoding.
                                tablaProductos &= "<tr style='border: 1px solid #ccc;'>" &
                                                  String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0}</td>", cantidad) &
                                                  String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0} ({1})</td>", nombreProducto, unidadProducto) &
                                                       String.Format("<td style='border: 1px solid #ccc; padding: 5px;'>{0}</td>", motivo) &
                                                  "</tr>"
                            End If
                        End Using
                    End Using
                End While
            End Using
        End Using
        tablaProductos &= "</table>"


        Dim SmtpServer As New SmtpClient("mail.company.example")

        SmtpServer.Port = 587
        SmtpServer.Credentials = New NetworkCredential("notificaciones@company.example", System.Configuration.ConfigurationManager.AppSettings("notificaciones@company.example"))
        SmtpServer.EnableSsl = True
        SmtpServer.Timeout = 10000

        Dim mail As New MailMessage()
        mail.From = New MailAddress("notificaciones@company.example")
        mail.Subject = $"AUTORIZADA, REQUISICION CON FOLIO: #{idRequi}"
        ' The "Solicita" line shows NOMBRECORREO, which is the creator's nombre_completo. The
        ' product table built above is placed after it.
        mail.Body = $"<h1><font color=""#FDA856"">Saludos</font></h1>" &
                    $"<h3><font color=""#1C658C"">Se ha <font color=""#357C3C"">Autorizado</font> tu petición de requisición de materiales</h3>" &
                    $"<font color=""#666666""><b>Solicita:</b> {NOMBRECORREO}</font><br>" &
                    $"<h3><b>Lista de productos que han sido solicitados:</b></h3>{tablaProductos}" &
                    "<br><font color=""#1C658C"">Para mas información revisar el software de <b>REQUISICIONES</b></font>"
        mail.IsBodyHtml = True
        mail.Priority = MailPriority.Normal

        ' Each recipient gets one InsertEmailFailed call with status "Attempt", the subject "REQ
        ' AUTORIZADA FOLIO #n" and the HTML body. mail.Subject is not passed. The message is not
        ' handed to the SMTP client in this method.
        Dim emailSpam As DbManager = New DbManager()

        ' The id_autorizante1 user and the creator are not compared with each other. If their
        ' addresses are the same, two rows are recorded for that address.
        If Not String.IsNullOrEmpty(CorreoSolicitante) Then
            emailSpam.InsertEmailFailed(CorreoSolicitante, $"REQ AUTORIZADA FOLIO #{idRequi}", mail.Body, "Attempt")
        End If

        If Not String.IsNullOrEmpty(userCorreo) Then
            emailSpam.InsertEmailFailed(userCorreo, $"REQ AUTORIZADA FOLIO #{idRequi}", mail.Body, "Attempt")
        End If
        ' The coordinator is skipped when the address equals the creator's exactly, which is a
        ' case-sensitive match. It is also skipped when it equals CorreoSolicitante.
        If Not String.IsNullOrEmpty(CoordinadorCorreo) And Not userCorreo.Equals(CoordinadorCorreo) And Not CorreoSolicitante.Equals(CoordinadorCorreo) Then
            emailSpam.InsertEmailFailed(CoordinadorCorreo, $"REQ AUTORIZADA FOLIO #{idRequi} ", mail.Body, "Attempt")
        End If
    End Sub
    ''' <summary>
    ''' Both tabs share the same three checkboxes and keep their states in separate dictionaries.
    ''' Entering tab 0 first stores the current boxes as tab 1's state, then restores tab 0's. This
    ''' assumes the previous tab was the other one of the pair; other indexes do nothing.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs)
        Select Case TabControl1.SelectedIndex
            Case 0
                SaveCheckboxStates(checkboxStatesTabPage1)
                RestoreCheckboxStates(checkboxStatesTabPage0)
            Case 1
                SaveCheckboxStates(checkboxStatesTabPage0)
                RestoreCheckboxStates(checkboxStatesTabPage1)
        End Select
    End Sub
    ''' <summary>
    ''' Writes into the dictionary the caller passed in, keyed by control name, and overwrites any
    ''' earlier values. The dictionary is a reference type, so the caller sees the writes with or
    ''' without ByRef.
    ''' </summary>
    Private Sub SaveCheckboxStates(ByRef checkboxStates As Dictionary(Of String, Boolean))
        checkboxStates("CheckBoxPendientes") = CheckBoxPendientes.Checked
        checkboxStates("CheckBoxTransito") = CheckBoxTransito.Checked
        checkboxStates("CheckBoxEnAlmacen") = CheckBoxEnAlmacen.Checked
    End Sub
    ''' <summary>
    ''' A missing key reads as False. On the first visit, while a tab's dictionary is still empty,
    ''' all three boxes are cleared.
    ''' </summary>
    Private Sub RestoreCheckboxStates(ByRef checkboxStates As Dictionary(Of String, Boolean))
        CheckBoxPendientes.Checked = If(checkboxStates.ContainsKey("CheckBoxPendientes"), checkboxStates("CheckBoxPendientes"), False)
        CheckBoxTransito.Checked = If(checkboxStates.ContainsKey("CheckBoxTransito"), checkboxStates("CheckBoxTransito"), False)
        CheckBoxEnAlmacen.Checked = If(checkboxStates.ContainsKey("CheckBoxEnAlmacen"), checkboxStates("CheckBoxEnAlmacen"), False)
    End Sub
    ''' <summary>
    ''' The date flags add up: emission alone gives 1, delivery alone gives 2, and both give 3. The
    ''' grid reloads only while tab 0 is selected; on other tabs checkbox changes are ignored.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs)
        Dim enumDateType As Integer
        If TabControl1.SelectedIndex = 0 Then
            If chkEmision.Checked Then
                enumDateType += 1
            End If

            If chkFechaEntrega.Checked Then
                enumDateType += 2
            End If
            Dim fechaInicio As DateTime = DTFecha1.Value
            Dim fechaFin As DateTime = DTFecha2.Value

            If enumDateType > 0 Then
                Call dvPartidas_Load(fechaInicio, fechaFin, enumDateType, "")
            Else
                ' Nothing passed for a DateTime parameter arrives as DateTime.MinValue, and flag 0
                ' tells dvPartidas_Load not to filter by date.
                Call dvPartidas_Load(Nothing, Nothing, 0, "") '-- POR DEFAULT CARGA EL LISTADO ACTUAL DE ENTREGAS
            End If
        End If
    End Sub
    ''' <summary>
    ''' Row index -1 is the header row. Its background is filled and its text is drawn centered in
    ''' white. Setting Handled stops the grid's own header drawing from painting over it. Data cells
    ''' are left to default painting.
    ''' </summary>
    Private Sub dgvListas_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)

        ' Check if it's the header row
        If e.RowIndex = -1 Then
            e.PaintBackground(e.CellBounds, False)

            Using backgroundBrush As New SolidBrush(ColorTranslator.FromHtml("#344C64"))
                e.Graphics.FillRectangle(backgroundBrush, e.CellBounds)
            End Using

            Dim cellText As String = e.FormattedValue.ToString()

            Using textBrush As New SolidBrush(Color.White)
                Dim textFormat As New StringFormat()
                textFormat.Alignment = StringAlignment.Center
                textFormat.LineAlignment = StringAlignment.Center

                e.Graphics.DrawString(cellText, e.CellStyle.Font, textBrush, e.CellBounds, textFormat)
            End Using

            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Paints headers the same way as dgvListas_CellPainting but with a different fill color. It
    ''' also sets each data cell's own style to centered, which overrides the column and default
    ''' styles for that cell.
    ''' </summary>
    Private Sub dgvListas_CellPainting1(sender As Object, e As DataGridViewCellPaintingEventArgs)

        ' Check if it's the header row
        If e.RowIndex = -1 Then
            e.PaintBackground(e.CellBounds, False)

            Using backgroundBrush As New SolidBrush(ColorTranslator.FromHtml("#61677A"))
                e.Graphics.FillRectangle(backgroundBrush, e.CellBounds)
            End Using

            Dim cellText As String = e.FormattedValue.ToString()

            Using textBrush As New SolidBrush(Color.White)
                Dim textFormat As New StringFormat()
                textFormat.Alignment = StringAlignment.Center
                textFormat.LineAlignment = StringAlignment.Center

                e.Graphics.DrawString(cellText, e.CellStyle.Font, textBrush, e.CellBounds, textFormat)
            End Using

            e.Handled = True
        End If

        If e.RowIndex >= 0 Then
            dgvListas.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End If

    End Sub
    ''' <summary>
    ''' Uses the same header painting and centering of data cells as dgvListas_CellPainting1,
    ''' applied to dgvAlmacen.
    ''' </summary>
    Private Sub dgvAlmacen_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)

        ' Check if it's the header row
        If e.RowIndex = -1 Then
            e.PaintBackground(e.CellBounds, False)

            Using backgroundBrush As New SolidBrush(ColorTranslator.FromHtml("#61677A"))
                e.Graphics.FillRectangle(backgroundBrush, e.CellBounds)
            End Using

            Dim cellText As String = e.FormattedValue.ToString()

            Using textBrush As New SolidBrush(Color.White)
                Dim textFormat As New StringFormat()
                textFormat.Alignment = StringAlignment.Center
                textFormat.LineAlignment = StringAlignment.Center

                e.Graphics.DrawString(cellText, e.CellStyle.Font, textBrush, e.CellBounds, textFormat)
            End Using

            e.Handled = True
        End If

        If e.RowIndex >= 0 Then
            dgvAlmacen.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End If
    End Sub
    ''' <summary>
    ''' Minimizes the form and removes its taskbar button at the same time, so the minimized window
    ''' has no taskbar entry.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs)
        ShowInTaskbar = False
        Me.WindowState = FormWindowState.Minimized
    End Sub
    Private Sub Button3_Click_1(sender As Object, e As EventArgs)
        If frmNuevaRequisicion.ShowDialog() = DialogResult.OK Then
        End If
    End Sub

    ''' <summary>
    ''' frmRequisicionesA here is Visual Basic's default form instance, so repeated clicks show the
    ''' same window instead of creating new ones.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs)
        frmRequisicionesA.Show()
    End Sub
    Private Sub Button7_Click(sender As Object, e As EventArgs)
        frmRequisicionesS.Show()
    End Sub

    <Obsolete("THIS METHOD IS DEPRECATED UNTIL NEW VERSION COMING.")>
    Private Sub dgvListas_CellClick(sender As Object, e As DataGridViewCellEventArgs)
        Dim EsValidador As Boolean = False
    End Sub

    ''' <summary>
    ''' Finds the next match after the last one found, so each call moves forward through the grid.
    ''' For example, with matches at rows 2 and 7, calls select 2, then 7, then nothing (the index
    ''' resets to -1), and the next call selects 2 again.
    ''' </summary>
    Private Sub BuscarSiguienteFolio()
        ' Both the search text and the cell text are lowercased, which makes matching
        ' case-insensitive.
        Dim searchText As String = txtBuscar.Text.Trim().ToLower()

        ' Clearing the selection first leaves only the new match highlighted. When nothing
        ' matches, no row stays selected.
        dgvPartidas.ClearSelection()

        If String.IsNullOrEmpty(searchText) Then
            lastFoundIndexOnSearch = -1
            Return
        End If

        ' If the grid was reloaded with fewer rows, startIndex can be past the end. The loop then
        ' does not run and the index resets to -1.
        Dim startIndex As Integer = lastFoundIndexOnSearch + 1

        For rowIndex As Integer = startIndex To dgvPartidas.Rows.Count - 1
            Dim row As DataGridViewRow = dgvPartidas.Rows(rowIndex)

            ' All six columns must exist in the grid, or Cells(name) throws. Because Or does not
            ' short-circuit, every column is checked. codigo_producto is compared untrimmed,
            ' but lowercased like the search text, so letters in a code match in any
            ' case.
            If (row.Cells("folio_compras").Value IsNot Nothing AndAlso row.Cells("folio_compras").Value.ToString().Trim().ToLower().Contains(searchText)) Or
               (row.Cells("Material").Value IsNot Nothing AndAlso row.Cells("Material").Value.ToString().Trim().ToLower().Contains(searchText)) Or
               (row.Cells("Proveedor").Value IsNot Nothing AndAlso row.Cells("Proveedor").Value.ToString().Trim().ToLower().Contains(searchText)) Or
               (row.Cells("codigo_producto").Value IsNot Nothing AndAlso row.Cells("codigo_producto").Value.ToString().ToLower().Contains(searchText)) Or
               (row.Cells("Departamento").Value IsNot Nothing AndAlso row.Cells("Departamento").Value.ToString().Trim().ToLower().Contains(searchText)) Or
               (row.Cells("Solicitante").Value IsNot Nothing AndAlso row.Cells("Solicitante").Value.ToString().Trim().ToLower().Contains(searchText)) Then
                row.Selected = True
                ' Scrolls the grid so the matched row becomes the top visible row.
                dgvPartidas.FirstDisplayedScrollingRowIndex = row.Index

                lastFoundIndexOnSearch = rowIndex
                Return
            End If
        Next

        lastFoundIndexOnSearch = -1
    End Sub

    ''' <summary>
    ''' Enter reloads the grid with the current date flags and the untrimmed search box text. Unlike
    ''' CheckBox_CheckedChanged, the picker dates are passed even when the flag value is 0.
    ''' </summary>
    Private Sub txtBuscar_KeyDown(sender As Object, e As KeyEventArgs)
        Dim enumDateType As Integer
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Dim fechaInicio As DateTime = DTFecha1.Value
            Dim fechaFin As DateTime = DTFecha2.Value

            If chkEmision.Checked Then
                enumDateType += 1
            End If

            If chkFechaEntrega.Checked Then
                enumDateType += 2
            End If
            Call dvPartidas_Load(fechaInicio, fechaFin, enumDateType, txtBuscar.Text)
        End If
    End Sub

    Private Sub btnDashbaord_Click(sender As Object, e As EventArgs)
        If Not IsFormOpen(GetType(frmDashboard)) Then
            Dim dashboardForm As New frmDashboard()
            dashboardForm.Show()
        Else
            System.Windows.MessageBox.Show("El dashboard ya esta abierto.")
        End If
    End Sub
    ''' <summary>
    ''' Compares exact runtime types with Is, so an open form of a class derived from formType does
    ''' not count as open.
    ''' </summary>
    Private Function IsFormOpen(formType As Type) As Boolean
        For Each form As Form In Application.OpenForms
            If form.GetType() Is formType Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Reloads with both the date flags and the search text. With neither box checked the flag
    ''' value is 0, but the picker dates are still passed.
    ''' </summary>
    Private Sub btnFilter_Click(sender As Object, e As EventArgs)

        Dim fechaInicio As DateTime = DTFecha1.Value
        Dim fechaFin As DateTime = DTFecha2.Value
        Dim enumDateType As Integer
        If chkEmision.Checked Then
            enumDateType += 1
        End If

        If chkFechaEntrega.Checked Then
            enumDateType += 2
        End If

        Call dvPartidas_Load(fechaInicio, fechaFin, enumDateType, txtBuscar.Text)
    End Sub

    ''' <summary>
    ''' The filter button is enabled only while at least one date box is checked. Clearing the last
    ''' one reloads the default listing with an empty search. Clearing one while the other stays
    ''' checked leaves the grid as it is until the filter is run.
    ''' </summary>
    Private Sub chkEmision_CheckedChanged(sender As Object, e As EventArgs)
        btnFilter.Enabled = chkEmision.Checked Or chkFechaEntrega.Checked
        If Not (chkEmision.Checked Or chkFechaEntrega.Checked) Then
            Call dvPartidas_Load(Nothing, Nothing, 0, "")
        End If

    End Sub
    ''' <summary>
    ''' Has the same logic as chkEmision_CheckedChanged, so either box can trigger the reset.
    ''' </summary>
    Private Sub chkFechaEntrega_CheckedChanged(sender As Object, e As EventArgs)
        btnFilter.Enabled = chkEmision.Checked Or chkFechaEntrega.Checked
        If Not (chkEmision.Checked Or chkFechaEntrega.Checked) Then
            Call dvPartidas_Load(Nothing, Nothing, 0, "")
        End If

    End Sub
    ''' <summary>
    ''' Opens the dialog that matches the current row's Estatus. idRequi is set from FOLIOOC before
    ''' any dialog opens. The grid reloads after the dialog with the caller's date flags, but
    ''' without the search text.
    ''' </summary>
    Private Sub OpenListaCompra(enumDateType As Integer, fechaInicio As DateTime, fechaFin As DateTime)
        dgvPartidas.BeginEdit(True)
        If dgvPartidas.RowCount > 0 Then
            idRequi = dgvPartidas.CurrentRow.Cells("FOLIOOC").Value
            Dim estatus As String = dgvPartidas.CurrentRow.Cells("Estatus").Value


            Try
                ' Estatus must match one of these uppercase strings exactly. PENDIENTE and EN
                ' COTIZACION both open frmCrearListasCompra; any other value only shows a warning.
                Select Case estatus
                    Case "PENDIENTE"
                        If frmCrearListasCompra.ShowDialog() = DialogResult.OK Then
                            If (enumDateType > 0) Then
                                dvPartidas_Load(fechaInicio, fechaFin, enumDateType, "")
                            Else
                                dvPartidas_Load(Nothing, Nothing, 0, "")
                            End If
                        End If
                    Case "EN COTIZACION"
                        If frmCrearListasCompra.ShowDialog() = DialogResult.OK Then
                            If (enumDateType > 0) Then
                                dvPartidas_Load(fechaInicio, fechaFin, enumDateType, "")
                            Else
                                dvPartidas_Load(Nothing, Nothing, 0, "")
                            End If
                        End If
                    Case "EN TRANSITO"
                        If frmRequiValidadaV.ShowDialog() = DialogResult.OK Then
                            If (enumDateType > 0) Then
                                dvPartidas_Load(fechaInicio, fechaFin, enumDateType, "")
                            Else
                                dvPartidas_Load(Nothing, Nothing, 0, "")
                            End If
                        End If
                    Case "EN ALMACEN"
                        ' Convert.ToInt32 throws on DBNull or non-numeric values in FOLIOOC or
                        ' id_lista. The Catch below reports that error, and the grid is not
                        ' reloaded.
                        Dim idRequisi As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
                        Dim idListaCompra As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("id_lista").Value)

                        ' IId_ListaCompraRecepcion and idRequi are both set before
                        ' frmRecepcionPedido opens.
                        IId_ListaCompraRecepcion = idListaCompra
                        idRequi = idRequisi
                        If frmRecepcionPedido.ShowDialog() = DialogResult.OK Or True Then
                            If (enumDateType > 0) Then
                                dvPartidas_Load(fechaInicio, fechaFin, enumDateType, "")
                            Else
                                dvPartidas_Load(Nothing, Nothing, 0, "")
                            End If
                        End If
                    Case "ENTREGADAS"

                        Dim idRequisi As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("FOLIOOC").Value)
                        Dim idListaCompra As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("id_lista").Value)

                        IId_ListaCompraRecepcion = idListaCompra
                        idRequi = idRequisi
                        If frmRecepcionPedido.ShowDialog() = DialogResult.OK Or True Then
                            If (enumDateType > 0) Then
                                dvPartidas_Load(fechaInicio, fechaFin, enumDateType, "")
                            Else
                                dvPartidas_Load(Nothing, Nothing, 0, "")
                            End If

                        End If
                    Case Else
                        System.Windows.MessageBox.Show("Estatus no reconocido: " & estatus, "Advertencia", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Warning)
                End Select
            Catch ex As Exception
                ' Any exception from a dialog, a conversion or a reload ends up here as a message
                ' box, and the rest of the branch is skipped.
                System.Windows.MessageBox.Show("Ocurrió un error: " & ex.Message, "Error", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
            End Try
        End If
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs)
        frmBuscarProducto.Show()
    End Sub
    Private Sub Button2_Click_1(sender As Object, e As EventArgs)
        frmProductos.Show()
    End Sub
    Private Sub dgvPartidas_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs)
        ' editingTextBox is declared WithEvents, so assigning the new editing control moves its
        ' KeyPress and Leave handlers to that control.
        editingTextBox = e.Control
    End Sub
    Private Sub editingTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles editingTextBox.KeyPress
        ' Only digits and control keys such as Backspace get through, so a minus sign or decimal
        ' point cannot be typed. Pasted text does not pass through KeyPress; the TryParse in
        ' editingTextBox_Leave checks it.
        If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then
            ' Cancel the key press event
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Saves a quantity edit straight to requisicion_detalle when the editor loses focus, separate
    ''' from the grid's own commit. Only the column at position 20 is handled, so adding or
    ''' reordering columns before it changes which column gets saved.
    ''' </summary>
    Private Sub editingTextBox_Leave(sender As Object, e As EventArgs) Handles editingTextBox.Leave
        Dim statusPartida As Integer
        Dim idListaCompra As Integer
        Dim currentCell As DataGridViewCell = dgvPartidas.CurrentCell


        ' Get the name of the current column
        Dim columnName As String = dgvPartidas.Columns(currentCell.ColumnIndex).Name

        ' Compare the column index or name
        If currentCell.ColumnIndex = 20 Then
            Dim idPartida As Integer = Convert.ToInt32(dgvPartidas.CurrentRow.Cells("id_partida").Value)

            Dim getStatusCommand As New SqlCommand("SELECT status_partida, id_ListaCompra FROM requisicion_detalle WHERE id_detalle = @id", conexion)
            getStatusCommand.Parameters.AddWithValue("@id", idPartida)
            ' This reader is closed before the UPDATE below runs on the same connection. Read's
            ' result is not checked, so a missing id_detalle makes getStatusReader(0) throw.
            Dim getStatusReader As SqlDataReader = getStatusCommand.ExecuteReader()

            getStatusReader.Read()

            ' If status_partida or id_ListaCompra is NULL, the matching variable stays 0. A NULL
            ' list therefore counts as "no purchase list" below.
            If getStatusReader(0) IsNot DBNull.Value Then
                statusPartida = getStatusReader(0)

            End If

            If getStatusReader(1) IsNot DBNull.Value Then

                idListaCompra = getStatusReader(1)

            End If
            getStatusReader.Close()


            ' El usuario está editando la columna "Cantidad"
            If statusPartida <= 3 Or (statusPartida > 3 And idListaCompra = 0) Then
                If dgvPartidas.CurrentRow IsNot Nothing Then
                    Dim cantidadValidaInt As Integer
                    Dim cantidadValidaString As String = editingTextBox.Text
                    ' Only text that parses as an Integer is saved. Empty text, or a value too
                    ' large for Integer such as "99999999999", fails TryParse and nothing is
                    ' written. The grid is not reloaded after the UPDATE.
                    If Integer.TryParse(cantidadValidaString, cantidadValidaInt) Then
                        Dim sqlQueryUpdate As String = "UPDATE requisicion_detalle SET cantidad = @cantidad WHERE id_detalle = @id"
                        Using command As New SqlCommand(sqlQueryUpdate, conexion)
                            command.Parameters.AddWithValue("@cantidad", cantidadValidaInt)
                            command.Parameters.AddWithValue("@id", idPartida)

                            command.ExecuteNonQuery()
                        End Using
                    End If


                End If
            Else
                System.Windows.MessageBox.Show("No puedes editar una cantidad una vez ya fue")
            End If


        End If
    End Sub
    ''' <summary>
    ''' Enter opens the current row through OpenListaCompra with the active date flags. Up and Down
    ''' restart a 220 ms timer, so DataGridClick runs once after arrow navigation stops. For
    ''' example, three Down presses 100 ms apart produce a single tick 220 ms after the last press.
    ''' </summary>
    Private Sub dgvPartidas_KeyDown(sender As Object, e As KeyEventArgs)
        Dim enumDateType As Integer
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            If chkEmision.Checked Then
                enumDateType += 1
            End If

            If chkFechaEntrega.Checked Then
                enumDateType += 2
            End If

            Dim fechaInicio As DateTime = DTFecha1.Value
            Dim fechaFin As DateTime = DTFecha2.Value

            Call OpenListaCompra(enumDateType, fechaInicio, fechaFin)
        End If


        If e.KeyCode = Keys.Down Then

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
        ' Stopping the timer first makes each restart fire only once.
        TimePressedKey.Stop()
        DataGridClick()
    End Sub
    Private Sub Button4_Click_1(sender As Object, e As EventArgs)
        RefreshPage()
    End Sub

    ''' <summary>
    ''' Updates the unverified-products button, then reloads the grid with the current date flags
    ''' and search text. Button8 is disabled first, so when the count is 0 it stays disabled and
    ''' keeps its previous caption.
    ''' </summary>
    Private Sub RefreshPage()
        Dim fechaInicio As DateTime = DTFecha1.Value
        Dim fechaFin As DateTime = DTFecha2.Value
        Dim enumDateType As Integer
        If chkEmision.Checked Then
            enumDateType += 1
        End If

        If chkFechaEntrega.Checked Then
            enumDateType += 2
        End If

        Button8.Enabled = False
        Dim ProductSQL As String = "SELECT COUNT(prod_nuevo) FROM productos WHERE prod_nuevo = 0 AND IsDisabled = 0"

        Using productCmd As New SqlCommand(ProductSQL, conexion)
            ' COUNT always returns one row, so ExecuteScalar never returns Nothing here. For
            ' example, a count of 4 sets the caption to "Productos por verificar (4)".
            Dim count As Integer = productCmd.ExecuteScalar()

            If count > 0 Then
                Button8.Enabled = True
                Button8.Text = "Productos por verificar (" & count.ToString() & ")"
            End If
        End Using
        Dim reqManager = New RequisicionesManager()

        ' Runs with the same dates and flag value as the grid reload that follows.
        reqManager.GetTotalRequisInStatus(fechaInicio, fechaFin, enumDateType)

        Call dvPartidas_Load(fechaInicio, fechaFin, enumDateType, txtBuscar.Text)
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs)

    End Sub

End Class
