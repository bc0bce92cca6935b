' A dialog that lists the invoices for one purchase list, lets the user filter them by text,
' attach an invoice to the purchase list or to a service order, and open an invoice's PDF. On load
' and on each search, LLenar_facturas fills the grid through DbManager and shows the requester's
' name. formato_dgvFacturas then relabels the columns, appends the button columns and wires the
' click handler. Attaching an invoice to the purchase list calls DbManager.AsocFacturaRequi and
' then ModifyPercentages, which recalculates progress on ListaCompra, requisicion_detalle and
' requisicion. All SQL runs on the shared connection conexion, and the state shared across calls
' is _listaComprasID, idRequi, unidadNegocioUsuario and asociarFacturaServicio.
Imports System.Data.SqlClient

Public Class frmInsertarFactura_v2
    ''' <summary>
    ''' ID of the ListaCompra row whose invoices are listed; it filters the grid and is the target
    ''' of association and percentage updates. It stays 0 when the parameterless constructor is
    ''' used.
    ''' </summary>
    Private _listaComprasID As Integer
    Private _formParent As frmInsertarFactura_v3

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' data is stored as the purchase list ID; it must be set before Load runs, because Load
    ''' queries with it immediately.
    ''' </summary>
    Sub New(ByVal data As Integer, form As frmInsertarFactura_v3)
        InitializeComponent()
        _formParent = form
        _listaComprasID = data
    End Sub

    Private Sub frmInsertarFactura_v2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LLenar_facturas()
        formato_dgvFacturas()
    End Sub
    Private Sub txtBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscar.KeyPress
        ' Only Enter (character 13) runs the search; marking the key handled stops the TextBox
        ' from processing the Enter itself.
        If (e.KeyChar = Chr(13)) Then
            Dim search As String = txtBuscar.Text.Trim()
            LLenar_facturas(search)
            ' The button columns and handler are removed before reformatting, because
            ' formato_dgvFacturas adds them unconditionally and would otherwise duplicate them.
            RemoveHandler dgv_Facturas.CellContentClick, AddressOf Me.dgv_CellContentClick
            If dgv_Facturas.Columns.Contains("btnAsociarRequi") Then dgv_Facturas.Columns.Remove("btnAsociarRequi")
            If dgv_Facturas.Columns.Contains("btnAsociarOrden") Then dgv_Facturas.Columns.Remove("btnAsociarOrden")
            If dgv_Facturas.Columns.Contains("btnVerPdf") Then dgv_Facturas.Columns.Remove("btnVerPdf")
            formato_dgvFacturas()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' An empty search is the default used on Load. If GetFacturas reports failure, the grid and
    ''' the not-found label keep their previous state. The requester lookup still runs either way.
    ''' </summary>
    Private Sub LLenar_facturas(Optional ByVal search As String = "")
        Dim db = New DbManager()
        db.GetFacturas(_listaComprasID, search)
        If db._result Then
            dgv_Facturas.DataSource = db._dataTable
            If (db._dataTable.Rows.Count = 0) Then
                lblNotFound.Visible = True
            Else
                lblNotFound.Visible = False
            End If
        End If

        ' Folio is built as requisition ID, dash, detail ID (requi 12 with detail 345 gives
        ' "12-345"), but only column 0, the user's full name, is read below.
        Dim comando = New SqlCommand("SELECT  U.nombre_completo, Folio = CONVERT(varchar(13), Rd.id_requi) + '-' + CONVERT(varchar(13), Rd.id_detalle) FROM [ListaCompra] LC
          INNER JOIN [Requisicion] R ON R.id_requi = LC.id_requisicion			
          INNER JOIN [requisicion_detalle] Rd ON Rd.id_ListaCompra = LC.id_ListaCompra
          INNER JOIN [Usuarios] U ON U.id_usuario = R.id_usuario
          WHERE LC.id_ListaCompra = @idListaCompra", conexion)
        comando.Parameters.AddWithValue("@idListaCompra", _listaComprasID)
        Dim reader As SqlDataReader = comando.ExecuteReader()

        ' Every matching detail row overwrites the label, so the name from the last row returned
        ' is the one shown; with no rows the label keeps its previous text.
        While reader.Read()
            lblUserSolicitude.Text = reader(0)
        End While

        reader.Close()

    End Sub
    ''' <summary>
    ''' Formatting is skipped while the grid has no columns. Otherwise each named column must exist
    ''' in the DataTable from GetFacturas, since a missing name returns Nothing and setting its
    ''' header throws.
    ''' </summary>
    Public Sub formato_dgvFacturas()
        If dgv_Facturas.Columns.Count > 0 Then
            dgv_Facturas.Columns("DateFactura").HeaderText = "Fecha factura"
            dgv_Facturas.Columns("ProviderName").HeaderText = "Razón social"
            dgv_Facturas.Columns("ProviderRFC").HeaderText = "RFC"
            dgv_Facturas.Columns("Folio").HeaderText = "Folio"
            dgv_Facturas.Columns("Total").HeaderText = "Total"
            dgv_Facturas.Columns("Moneda").HeaderText = "Moneda"
            dgv_Facturas.Columns("Empresa").HeaderText = "Empresa"
            dgv_Facturas.Columns("Empresa").Width = 300
            dgv_Facturas.Columns("Requi").HeaderText = "Requisicion"

            ' The first two columns are hidden by position, not by name, so they depend on the
            ' column order returned by GetFacturas.
            dgv_Facturas.Columns(0).Visible = False
            dgv_Facturas.Columns(1).Visible = False

            ' When asociarFacturaServicio is True, the Asociar column opens frmAsociarOrden (service order).
            If asociarFacturaServicio = False Then
                Dim btnAsociarRequi As New DataGridViewButtonColumn()
                btnAsociarRequi.HeaderText = ""
                btnAsociarRequi.Name = "btnAsociarRequi"
                btnAsociarRequi.Text = "Asociar"
                btnAsociarRequi.UseColumnTextForButtonValue = True
                dgv_Facturas.Columns.Add(btnAsociarRequi)
            Else
                dgv_Facturas.Columns.Add(New DataGridViewButtonColumn() With {.HeaderText = "", .Name = "btnAsociarOrden", .Text = "Asociar", .UseColumnTextForButtonValue = True})
            End If

            Dim btnVerpdf As New DataGridViewButtonColumn()
            btnVerpdf.HeaderText = ""
            btnVerpdf.Visible = True
            btnVerpdf.Width = 60
            btnVerpdf.Name = "btnVerPdf"
            btnVerpdf.Text = "Ver"
            btnVerpdf.UseColumnTextForButtonValue = True
            dgv_Facturas.Columns.Add(btnVerpdf)

            ' Calling it again without first removing the button columns and this handler would
            ' add them a second time, so each click would run twice.
            AddHandler dgv_Facturas.CellContentClick, AddressOf Me.dgv_CellContentClick
        End If
    End Sub
    ''' <summary>
    ''' Runs for a click on any cell content, not just buttons, so Xml_Id, Folio and GroupFile_ID
    ''' are read first on every click. A null in any of them throws, which the Catch reports in a
    ''' message box.
    ''' </summary>
    Private Sub dgv_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        Try
            If e.RowIndex >= 0 AndAlso e.RowIndex < CType(sender, DataGridView).Rows.Count Then
                Dim selectedRow As DataGridViewRow = CType(sender, DataGridView).Rows(e.RowIndex)
                Dim xmlId = selectedRow.Cells("Xml_Id").Value.ToString()
                Dim folio = selectedRow.Cells("Folio").Value.ToString()
                Dim idListaCompraPrev As Integer = 0
                ' The cell text is converted implicitly to Integer, so a non-numeric value throws
                ' here before any button action runs.
                Dim id_GroupFile As Integer = selectedRow.Cells("GroupFile_ID").Value.ToString()
                Dim ColumClick As String = dgv_Facturas.Columns(e.ColumnIndex).Name

                If ColumClick.Equals("btnAsociarRequi") Then
                    Dim comando As New SqlCommand("select id_ListaCompra from ListaCompra where Xml_Id= @xmlId", conexion)
                    comando.Parameters.AddWithValue("@xmlId", xmlId)
                    Dim reader As SqlDataReader = comando.ExecuteReader()
                    While reader.Read()
                        idListaCompraPrev = reader(0)
                    End While
                    reader.Close()

                    Dim db = New DbManager()
                    ' If the association fails, the method returns before any percentage or status
                    ' is changed, so progress is only recalculated after a successful link.
                    db.AsocFacturaRequi(xmlId, _listaComprasID, Nothing)
                    If Not db._result Then
                        MessageBox.Show($"Error. {db._message}")
                        Return
                    End If
                    ModifyPercentages()

                    ' For business unit 4, details whose received quantity equals the ordered
                    ' quantity are marked status 7, and their requester delivery date is stamped
                    ' with the server time.
                    If unidadNegocioUsuario = 4 Then
                        ' Actualizar status_partida a 7 donde cantidad_recibida = cantidad
                        Dim updateCommand As New SqlCommand("UPDATE requisicion_detalle SET status_partida = 7  WHERE id_ListaCompra = @listaCompra AND cantidad_recibida = cantidad", conexion)
                        updateCommand.Parameters.AddWithValue("@listaCompra", _listaComprasID)
                        Dim rowsUpdated As Integer = updateCommand.ExecuteNonQuery()

                        ' Verificar si se actualizaron registros
                        If rowsUpdated > 0 Then
                            ' Obtener los IDs de requisición detalle actualizados
                            Dim selectCommandText As String = "SELECT id_detalle FROM requisicion_detalle  WHERE id_ListaCompra = @listaCompra AND cantidad_recibida = cantidad"

                            Dim selectCommand As New SqlCommand(selectCommandText, conexion)
                            selectCommand.Parameters.AddWithValue("@listaCompra", _listaComprasID)
                            Using reader2 As SqlDataReader = selectCommand.ExecuteReader()
                                ' Iterar a través de los IDs y actualizar la fecha_entrega_solicitante
                                While reader2.Read()
                                    Dim id As Integer = reader2.Item("id_detalle")
                                    Dim updateCommandFechasText As String = "UPDATE fechas_requisicion SET fecha_entrega_solicitante = GETDATE() WHERE id_requiDetalle = @idDetalle "
                                    Dim updateCommandFechas As New SqlCommand(updateCommandFechasText, conexion)
                                    updateCommandFechas.Parameters.AddWithValue("@idDetalle", CStr(id))
                                    updateCommandFechas.ExecuteNonQuery()
                                End While
                            End Using
                        End If

                    End If

                    ' Setting DialogResult closes the dialog when it was shown modally and tells
                    ' the caller an invoice was attached.
                    DialogResult = DialogResult.OK
                End If
                If ColumClick.Equals("btnVerPdf") Then
                    Dim db = New DbManager()
                    ' GetFile returns the PDF path for the file group; an empty string means no
                    ' file was found, and the DbManager message is shown instead.
                    Dim filePath As Object = db.GetFile(id_GroupFile, ".pdf")
                    If db._result And Not filePath.Equals("") Then
                        Dim pdf As Process = New Process()
                        ' UseShellExecute makes the operating system open the path with whatever
                        ' program is registered for PDF files.
                        pdf.StartInfo = New ProcessStartInfo(filePath) With {
                            .UseShellExecute = True
                        }

                        pdf.Start()
                    Else
                        MessageBox.Show($"{db._message}")
                    End If
                End If
                If ColumClick.Equals("btnAsociarOrden") Then
                    ' The service-order form needs a numeric invoice ID, so CInt throws on a
                    ' non-numeric Xml_Id and the Catch shows the message.
                    Dim formOrden = New frmAsociarOrden(CInt(xmlId), folio)
                    formOrden.ShowDialog()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show($"Error. {ex.Message}")
        End Try


    End Sub


    ''' <summary>
    ''' Progress counts 10 points for having the invoice plus 90 points scaled by the fraction of
    ''' quantity received. For example, 25 of 50 units received gives CInt(25*90/50) = 45, plus 10,
    ''' so 55. With a total quantity of 0 the result is just 10. The method then rolls the list
    ''' percentages up to the requisition.
    ''' </summary>
    Private Sub ModifyPercentages()
        Dim porcentaje As Integer = 0
        Dim idListaCompra As Integer = _listaComprasID
        Dim facturaRecibida As Boolean = False
        Dim porcentajetCalculo As Double = 0
        Dim cantidadSumatoria As Double = 0
        Dim cantidadRecibidaSumatoria As Double = 0
        Dim porcentajeFactura As Double = 0
        Dim porcentaje_Actual_requi As Double = 0
        Dim porcentajeReq As Double = 0

        ' The invoice flag is set first, because the 10 points added below assume the invoice has
        ' been received.
        Dim command_Factura_recibida As New SqlCommand("UPDATE ListaCompra SET FacturaRecibida = 1 WHERE id_ListaCompra = @idListaCompra ", conexion)
        command_Factura_recibida.Parameters.AddWithValue("@idListaCompra", CStr(idListaCompra))
        command_Factura_recibida.ExecuteNonQuery()

        porcentajetCalculo = 0
        Dim command As New SqlCommand("select cantidad, cantidad_recibida from requisicion_detalle where id_listaCompra= @idListaCompra", conexion)
        command.Parameters.AddWithValue("@idListaCompra", CStr(idListaCompra))
        Dim reader_Porcentaje As SqlDataReader = command.ExecuteReader()
        While reader_Porcentaje.Read()
            cantidadSumatoria += reader_Porcentaje(0)
            cantidadRecibidaSumatoria += reader_Porcentaje(1)
        End While
        reader_Porcentaje.Close()

        porcentajeFactura = 10
        If cantidadSumatoria > 0 Then
            porcentajetCalculo = CInt((cantidadRecibidaSumatoria * 90) / cantidadSumatoria) + porcentajeFactura
        Else
            porcentajetCalculo = porcentajeFactura
        End If

        comando = New SqlCommand("UPDATE ListaCompra SET porcentaje=@porcentaje where id_listaCompra= @idListaCompra", conexion)
        comando.Parameters.AddWithValue("@porcentaje", porcentajetCalculo)
        comando.Parameters.AddWithValue("@idListaCompra", idListaCompra)
        comando.ExecuteNonQuery()

        ' Only detail rows that reach exactly 100 are updated. They become status 7 when the
        ' quantity delivered to the requester equals the quantity received, and 6 otherwise.
        ' NULLIF turns a zero quantity into NULL, so such rows fail the filter instead of dividing
        ' by zero.
        Dim sql As String = "UPDATE requisicion_detalle SET porcentaje = ((cantidad_recibida * 90) / NULLIF(cantidad, 0) + @porcentajeFactura), " &
                    "status_partida = CASE WHEN ((cantidad_recibida * 90) / NULLIF(cantidad, 0) + @porcentajeFactura) = 100 AND cantidadEntrega_solicitante = cantidad_recibida THEN 7 ELSE 6 END " &
                    "WHERE id_listaCompra = @idListaCompra AND ((cantidad_recibida * 90) / NULLIF(cantidad, 0) + @porcentajeFactura) = 100"

        comando = New SqlCommand(sql, conexion)
        comando.Parameters.AddWithValue("@porcentajeFactura", porcentajeFactura)
        comando.Parameters.AddWithValue("@idListaCompra", idListaCompra)
        comando.ExecuteNonQuery()


        ' The requisition percentage is the plain average of its purchase lists' non-null
        ' percentages; for example, lists at 55 and 100 give 77.5. The lookup uses idRequi, not
        ' this form's purchase list ID.
        Dim comando_Requi As New SqlCommand("select porcentaje from ListaCompra where id_requisicion= @idRequi", conexion)
        comando_Requi.Parameters.AddWithValue("@idRequi", CStr(idRequi))
        Dim reader_Porcentaje_Requi As SqlDataReader = comando_Requi.ExecuteReader()
        Dim numeroTotal As Double = 0
        While reader_Porcentaje_Requi.Read()
            If Not IsDBNull(reader_Porcentaje_Requi(0)) Then
                If Not String.IsNullOrEmpty(reader_Porcentaje_Requi(0)) Then
                    porcentaje_Actual_requi += reader_Porcentaje_Requi(0)
                    numeroTotal += 1
                End If
            End If
        End While
        reader_Porcentaje_Requi.Close()

        porcentajeReq = porcentaje_Actual_requi / numeroTotal
        comando = New SqlCommand("UPDATE requisicion SET porcentaje=@porcentaje where id_requi= @idRequi", conexion)
        comando.Parameters.AddWithValue("@porcentaje", porcentajeReq)
        comando.Parameters.AddWithValue("@idRequi", idRequi)
        comando.ExecuteNonQuery()

    End Sub
    ''' <summary>
    ''' Detaches the invoice from the purchase list identified by IId_ListaCompra and reports the
    ''' outcome. Failures from the call or from DbManager are shown rather than rethrown.
    ''' </summary>
    Private Sub removeBill_Click(sender As Object, e As EventArgs)
        Try
            Dim db = New DbManager
            db.RemoveFacturaRequi(IId_ListaCompra, Nothing)
            If db._result Then
                MessageBox.Show("Factura removida de la orden de compra correctamete.")
            Else
                MessageBox.Show($"Error. {db._message}")

            End If
        Catch ex As Exception
            MessageBox.Show($"Error. {ex.Message}")
        End Try

    End Sub

    Private Sub frmInsertarFactura_v2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        ' The form is disposed as soon as it closes, so the caller must read DialogResult rather
        ' than any control on the form after it closes.
        MyBase.Dispose()
    End Sub

End Class
