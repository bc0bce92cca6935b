''' <summary>
''' Shows the invoices (XML records) linked to one purchase list, the concepts of one invoice, and
''' the purchase list's requisition line items, with a checkbox on each line that ties it to that
''' invoice. The constructor calls SeedData, which fills the invoice grid and then loads both detail
''' grids for the selected invoice, or else for the first one. Clicking an invoice cell either runs
''' a button action or reloads the detail grids for that row. Each checkbox change is written at
''' once to requisicion_detalle.Xml_Id. _IsPageLoad stops handlers from acting while grids are
''' rebound, and _IsChangeProgramatically skips the single event caused by undoing a declined tick.
''' </summary>
Public Class frmInsertarFactura_v3
    ''' <summary>
    ''' Purchase list id given to the constructor; it filters both the invoice and line-item queries
    ''' and is passed on to the add-invoice form.
    ''' </summary>
    Private _listaComprasID As Integer
    ''' <summary>
    ''' True while grids are being rebound, so CellValueChanged writes nothing and CellClick does
    ''' nothing during that time.
    ''' </summary>
    Private _IsPageLoad As Boolean
    ''' <summary>
    ''' Set just before code unticks a checkbox; the next CellValueChanged on that column clears it
    ''' and returns without touching the database.
    ''' </summary>
    Private _IsChangeProgramatically As Boolean
    Private _xmlId As Integer
    ''' <summary>
    ''' Loads all data inside the constructor, so the grids are already filled when the form is
    ''' first shown.
    ''' </summary>
    Public Sub New(data As Integer, form As frmRecepcionPedido)
        InitializeComponent()
        _listaComprasID = data
        SeedData()
    End Sub
    ''' <summary>
    ''' Loads the invoice list, then concepts and line items for one invoice. If there are no
    ''' invoices, CargarFacturas returns 0 and both detail queries run with Xml_Id 0.
    ''' </summary>
    Sub SeedData()
        Try
            _IsPageLoad = True

            Dim selecXml = CargarFacturas()
            ' A selected row's Xml_Id replaces the first-row id returned by CargarFacturas.
            If dgFacturasLista.SelectedRows.Count > 0 Then
                Dim row = dgFacturasLista.SelectedRows(0)
                selecXml = row.Cells("Xml_Id").Value
            End If

            CargarConceptos(CInt(selecXml))
            CargarPartidas(CInt(selecXml))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' Reset outside the Try, so a failed load does not leave the grid events switched off.
        _IsPageLoad = False
    End Sub

    ''' <summary>
    ''' Returns the first invoice's Xml_Id, or 0 when there are no rows or the query fails. With no
    ''' rows the grid is not rebound and keeps its previous data. Each button column is added only
    ''' if absent, because SeedData runs again after a new invoice and would otherwise add duplicate
    ''' columns.
    ''' </summary>
    Function CargarFacturas()
        Dim firstXml_id As Integer = 0
        Try
            ' SQL para buscar las facturas asociadas a esta lista de compra
            Dim facturaQuery As String = "SELECT id_ListaCompra, FAC.Xml_Id, X.Folio, X.ProviderName, X.TotalMXN, X.TotalUSD, X.Moneda, X.UUID, X.GroupFile_ID
            FROM SHOP_FacturasAndOrdenCompra FAC
            LEFT JOIN [BD_RenveMex].[dbo].[FIN_XML] X ON X.Xml_Id = FAC.Xml_Id
            WHERE id_ListaCompra  = @IdListaCompra"
            ' The LEFT JOIN keeps link rows even when no matching FIN_XML record exists; their
            ' invoice columns then come back NULL.
            Using cmd As New SqlClient.SqlCommand(facturaQuery, conexion)
                cmd.Parameters.AddWithValue("@IdListaCompra", _listaComprasID) ' Establecer valor como parámetro

                Dim adapter As New SqlClient.SqlDataAdapter(cmd)
                Dim dt As New DataTable
                adapter.Fill(dt)

                If dt.Rows.Count > 0 Then
                    Me.dgFacturasLista.DataSource = dt
                    If Not Me.dgFacturasLista.Columns.Contains("btnEliminar") Then
                        Dim btnColumn As New DataGridViewButtonColumn()
                        btnColumn.Name = "btnEliminar"
                        btnColumn.HeaderText = "Eliminar"
                        btnColumn.Text = "Eliminar"
                        btnColumn.UseColumnTextForButtonValue = True
                        Me.dgFacturasLista.Columns.Add(btnColumn)
                    End If

                    If Not Me.dgFacturasLista.Columns.Contains("btnCargarContpaq") Then
                        Dim btnColumn As New DataGridViewButtonColumn()
                        btnColumn.Name = "btnCargarContpaq"
                        btnColumn.HeaderText = "Sincronizar"
                        btnColumn.Text = "Sync comercial"
                        btnColumn.UseColumnTextForButtonValue = True
                        Me.dgFacturasLista.Columns.Add(btnColumn)
                    End If

                    If Not Me.dgFacturasLista.Columns.Contains("btnPdf") Then
                        Dim btnColumn As New DataGridViewButtonColumn()
                        btnColumn.Name = "btnPdf"
                        btnColumn.HeaderText = "Ver Factura"
                        btnColumn.Text = "Ver Factura"
                        btnColumn.UseColumnTextForButtonValue = True
                        Me.dgFacturasLista.Columns.Add(btnColumn)
                    End If

                    If Not Me.dgFacturasLista.Columns.Contains("btnPdfPartidas") Then
                        Dim btnColumn As New DataGridViewButtonColumn()
                        btnColumn.Name = "btnPdfPartidas"
                        btnColumn.HeaderText = "Ver Partidas"
                        btnColumn.Text = "Ver Partidas"
                        btnColumn.UseColumnTextForButtonValue = True
                        Me.dgFacturasLista.Columns.Add(btnColumn)
                    End If

                    If dt.Rows.Count > 0 Then
                        ' The first row's Xml_Id becomes the default invoice for the detail grids.
                        firstXml_id = CInt(dt.Rows(0)("Xml_Id"))
                    End If
                End If

            End Using

        Catch ex As Exception
            MessageBox.Show("Error al insertar datos: " & ex.Message)
        End Try
        Return firstXml_id
    End Function

    ''' <summary>
    ''' Always rebinds, so an invoice without concepts clears the grid. Column sizing runs only when
    ''' there are rows, because an empty result may not produce the named columns. The visible
    ''' weights add up to 100 (40 + 4×15).
    ''' </summary>
    Public Sub CargarConceptos(xmlId As Integer)
        Try
            ' Query para obtener los conceptos (productos) de la factura
            Dim conceptosQuery As String = "SELECT  ConceptoXml_Id, Cantidad,  NombreProductoSat AS Nombre,ValorUnitario, TotalMXN, TotalUSD
            FROM [BD_RenveMex].[dbo].[FIN_ConceptosXml] 
            WHERE Xml_Id = @XmlId"

            Using cmd As New SqlClient.SqlCommand(conceptosQuery, conexion)
                cmd.Parameters.AddWithValue("@XmlId", xmlId)

                Dim adapter As New SqlClient.SqlDataAdapter(cmd)
                Dim dt As New DataTable
                adapter.Fill(dt)

                Me.dgvConceptos.DataSource = dt
                If dt.Rows.Count > 0 Then

                    ' Modificar propiedades de las columnas
                    Me.dgvConceptos.Columns("ConceptoXml_Id").Visible = False
                    Me.dgvConceptos.Columns("Nombre").FillWeight = 40
                    Me.dgvConceptos.Columns("Cantidad").FillWeight = 15
                    Me.dgvConceptos.Columns("ValorUnitario").FillWeight = 15
                    Me.dgvConceptos.Columns("TotalMXN").FillWeight = 15
                    Me.dgvConceptos.Columns("TotalUSD").FillWeight = 15
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show("Error al insertar datos: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lists every line item of the purchase list, not just those of this invoice. IsXmlAssociated
    ''' is 1 only when the line's Xml_Id equals the given invoice. A line appears only if its
    ''' requisition has a principal file (opc_Principal = 1) in the same list, which also provides
    ''' the currency. With no rows the grid keeps its previous data.
    ''' </summary>
    Public Sub CargarPartidas(xmlId As Integer)
        Try
            Dim partidasQuery As String = "SELECT  
                RD.id_detalle,
                RD.cantidad, 
                P.prod_nombre, 
                RD.precio_unitario, 
                M.simbologia,
                RD.importe, 
                RD.importemx,
                CASE 
                    WHEN RD.Xml_Id = @XmlId THEN 1 
                    ELSE 0 
                END AS IsXmlAssociated
            FROM requisicion_detalle RD
            INNER JOIN Productos P ON P.id_producto = RD.producto
            INNER JOIN Archivos A ON A.id_requi = RD.id_requi AND A.opc_Principal = 1
            INNER JOIN Moneda M ON M.id_Moneda = A.id_Moneda 
            WHERE RD.id_ListaCompra = @IdListaCompra 
            AND A.id_ListaCompra = @IdListaCompra"

            Using cmd As New SqlClient.SqlCommand(partidasQuery, conexion)
                cmd.Parameters.AddWithValue("@IdListaCompra", _listaComprasID)
                cmd.Parameters.AddWithValue("@XmlId", xmlId)

                Dim adapter As New SqlClient.SqlDataAdapter(cmd)
                Dim dt As New DataTable
                adapter.Fill(dt)

                If dt.Rows.Count > 0 Then
                    Me.dgvPartidas.DataSource = dt
                    'If there is a column isXmlAssociated, save and then assign the checks to the columns, then Delete the column and create a new one as CheckBox column
                    If Me.dgvPartidas.Columns.Contains("IsXmlAssociated") Then
                        ' Save the current values in a dictionary
                        Dim vals As New Dictionary(Of Integer, Boolean)
                        ' The flags are saved by id_detalle because the bound column is replaced
                        ' below. A repeated id_detalle makes Add throw, and that error ends in the
                        ' Catch message.
                        For Each row As DataRow In dt.Rows
                            ' The CASE yields an integer; assigning it to Boolean turns 1 into
                            ' True and 0 into False.
                            Dim isAssoc As Boolean = row("IsXmlAssociated")
                            Dim id As Integer = row("id_detalle").ToString
                            vals.Add(id, isAssoc)
                        Next

                        Me.dgvPartidas.Columns.Remove("IsXmlAssociated")

                        ' The checkbox column binds to the same data field, and TrueValue 1 /
                        ' FalseValue 0 map the integer straight to the check state.
                        Dim assocColumn As New DataGridViewCheckBoxColumn
                        assocColumn.HeaderText = "Asociar XML"
                        assocColumn.Name = "IsXmlAssociated"
                        assocColumn.DataPropertyName = "IsXmlAssociated"
                        assocColumn.TrueValue = 1
                        assocColumn.FalseValue = 0
                        assocColumn.ThreeState = False
                        ' Inserted at index 0 so the checkbox is the first column.
                        Me.dgvPartidas.Columns.Insert(0, assocColumn)

                        Me.dgvPartidas.Columns("id_detalle").Visible = False
                        Me.dgvPartidas.Columns("cantidad").FillWeight = 10
                        Me.dgvPartidas.Columns("prod_nombre").FillWeight = 40
                        Me.dgvPartidas.Columns("precio_unitario").FillWeight = 20
                        Me.dgvPartidas.Columns("simbologia").FillWeight = 10
                        Me.dgvPartidas.Columns("importe").FillWeight = 10
                        Me.dgvPartidas.Columns("importemx").FillWeight = 10
                        ' Visible weights add up to 110 (10+40+20+10+10+10+10), so each share is
                        ' its weight divided by 110.
                        Me.dgvPartidas.Columns("IsXmlAssociated").FillWeight = 10

                        Me.dgvPartidas.Columns("cantidad").HeaderText = "Cantidad"
                        Me.dgvPartidas.Columns("prod_nombre").HeaderText = "Producto"
                        Me.dgvPartidas.Columns("precio_unitario").HeaderText = "Precio Unitario"
                        Me.dgvPartidas.Columns("simbologia").HeaderText = "Moneda"
                        Me.dgvPartidas.Columns("importe").HeaderText = "Importe"
                        Me.dgvPartidas.Columns("importemx").HeaderText = "Importe MXN"
                        Me.dgvPartidas.Columns("IsXmlAssociated").HeaderText = ""

                        ' Recover the values in the table
                        For Each currentRow As DataGridViewRow In Me.dgvPartidas.Rows
                            ' The empty new-row placeholder has no id_detalle, so it is skipped.
                            If Not currentRow.IsNewRow Then
                                Dim id As Integer = Convert.ToInt32(currentRow.Cells("id_detalle").Value)
                                If vals.ContainsKey(id) Then
                                    currentRow.Cells("IsXmlAssociated").Value = vals(id)
                                Else
                                    ' Lines missing from the saved flags show as unticked.
                                    currentRow.Cells("IsXmlAssociated").Value = False
                                End If
                            End If
                        Next

                    End If


                End If
            End Using
        Catch ex As Exception
            MessageBox.Show("Error al insertar datos: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saves one checkbox change. A tick stores the current invoice's Xml_Id on the line and an
    ''' untick stores NULL. If the line already belongs to a different invoice, the user is asked
    ''' first: Yes overwrites the old link, No undoes the tick. Every change in other columns is
    ''' ignored.
    ''' </summary>
    Private Sub dgvPartidas_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPartidas.CellValueChanged
        ' Changed programatically
        If Me._IsPageLoad Then
            Return
        End If

        ' Consumes only the one event raised by the revert below, then clears the flag so later
        ' user clicks are saved again.
        If Me._IsChangeProgramatically And e.RowIndex >= 0 AndAlso dgvPartidas.Columns(e.ColumnIndex).Name = "IsXmlAssociated" Then
            Me._IsChangeProgramatically = False
            Return
        End If


        If e.RowIndex >= 0 AndAlso dgvPartidas.Columns(e.ColumnIndex).Name = "IsXmlAssociated" Then
            Dim row As DataGridViewRow = dgvPartidas.Rows(e.RowIndex)
            ' The cell already holds the committed new value, because the dirty-state handler
            ' commits on the click itself.
            Dim isAssociated As Boolean = Convert.ToBoolean(row.Cells("IsXmlAssociated").Value)
            Dim idDetalle As Integer = Convert.ToInt32(row.Cells("id_detalle").Value)
            ' Comes from the invoice grid's CurrentRow, which can differ from the selected row
            ' used to load this grid.
            Dim xmlId = GetSelectedXmlId()
            Dim newXml As Object = If(isAssociated, xmlId, DBNull.Value)


            ' Check if this line is already associated to another xml row
            Try
                Dim seleAssoc As New SqlClient.SqlCommand("SELECT id_detalle FROM requisicion_detalle WHERE Xml_Id <> @XmlId AND Xml_ID IS NOT NULL AND id_detalle = @IdDetalle", Modulo.conexion)
                seleAssoc.Parameters.AddWithValue("@XmlId", xmlId)
                seleAssoc.Parameters.AddWithValue("@IdDetalle", idDetalle)
                ' ExecuteScalar returns Nothing when no row matches, which means there is no
                ' conflicting invoice.
                Dim currentVal As Object = seleAssoc.ExecuteScalar()
                If currentVal IsNot Nothing Then
                    'Handle more than one Xml with the partida
                    Dim resp = MessageBox.Show("Esta partida ya esta asociada a otra factura.. ¿Desea reasignar la factura a esta partida y eliminarlo de la anterior?", "Reasignar Factura", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    ' The Yes branch is empty on purpose and falls through to the UPDATE, which
                    ' replaces the old invoice id.
                    If resp = DialogResult.Yes Then

                    Else
                        ' The flag must be set before the cell is changed, because that assignment
                        ' raises CellValueChanged again.
                        _IsChangeProgramatically = True
                        row.Cells("IsXmlAssociated").Value = False
                        Return
                    End If
                End If


                'Update the partida with the Xml
                Dim update As New SqlClient.SqlCommand("UPDATE requisicion_detalle SET Xml_Id = @XmlId WHERE id_detalle = @IdDetalle", conexion)
                ' DBNull clears the link, so unticking removes the line from every invoice.
                update.Parameters.AddWithValue("@XmlId", newXml)
                update.Parameters.AddWithValue("@IdDetalle", idDetalle)
                update.ExecuteNonQuery()

            Catch ex As Exception
                MessageBox.Show("Error actualizando Xml: " & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns an Integer, or DBNull when there is no current row or its Xml_Id is null. The return
    ''' type is Object so the result can go straight into a SQL parameter.
    ''' </summary>
    Private Function GetSelectedXmlId()
        Dim selected As Object = DBNull.Value
        If dgFacturasLista.CurrentRow IsNot Nothing Then
            Dim val As Object = dgFacturasLista.CurrentRow.Cells("Xml_Id").Value
            If Not val Is DBNull.Value Then
                Return Convert.ToInt32(val)
            End If
        End If
        Return selected
    End Function

    ''' <summary>
    ''' Commits only when a cell is dirty or being edited, so clicks on cells that were not edited
    ''' commit nothing.
    ''' </summary>
    Private Sub dgvPartidas_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvPartidas.CurrentCellDirtyStateChanged, dgvPartidas.CellContentClick
        If dgvPartidas.IsCurrentCellDirty OrElse dgvPartidas.IsCurrentCellInEditMode Then
            ' Commits the checkbox on the click itself. Otherwise CellValueChanged would fire only
            ' when the cell loses focus. Mono's grid ticks a checkbox without raising the dirty
            ' state, so its content click commits it.
            dgvPartidas.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub dgFacturasLista_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgFacturasLista.CellClick
        ' Header clicks (index -1) and clicks during a reload are ignored.
        If Me._IsPageLoad OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        Dim dt As DataGridView = CType(sender, DataGridView)
        Dim row As DataGridViewRow = dt.Rows(e.RowIndex)
        Dim idValue As Object = row.Cells("GroupFile_ID").Value
        ' A null or missing GroupFile_ID becomes 0; only the PDF branch uses this id.
        Dim id As Integer = If(idValue Is Nothing OrElse IsDBNull(idValue), 0, Convert.ToInt32(idValue))

        If dgFacturasLista.Columns(e.ColumnIndex).Name = "btnEliminar" Then
            ' Obtener el ID de la factura seleccionada
            Dim selectedRow As DataGridViewRow = dgFacturasLista.Rows(e.RowIndex)
            Dim xmlId As Integer = Convert.ToInt32(selectedRow.Cells("Xml_Id").Value)
            Dim idListaCompra As Integer = Convert.ToInt32(selectedRow.Cells("id_ListaCompra").Value)

            ' Confirmar eliminación
            Dim resp As DialogResult = MessageBox.Show("¿Deseas eliminar esta factura de la lista?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If resp = DialogResult.Yes Then
                Try
                    ' Eliminar la factura de la tabla SHOP_FacturasAndOrdenCompra
                    Dim query As String = "DELETE FROM SHOP_FacturasAndOrdenCompra WHERE Xml_Id = @XmlId AND id_ListaCompra = @IdListaCompra"
                    Using cmd As New SqlClient.SqlCommand(query, conexion)
                        cmd.Parameters.AddWithValue("@XmlId", xmlId)
                        cmd.Parameters.AddWithValue("@IdListaCompra", idListaCompra)
                        cmd.ExecuteNonQuery()
                    End Using

                    ' Quitar la asociación de la factura en requisicion_detalle
                    Dim query2 As String = "UPDATE requisicion_detalle
                    SET Xml_Id = NULL
                    WHERE id_ListaCompra = @IdListaCompra 
                    AND Xml_Id = @XmlId"
                    Using cmd As New SqlClient.SqlCommand(query2, conexion)
                        cmd.Parameters.AddWithValue("@XmlId", xmlId)
                        cmd.Parameters.AddWithValue("@IdListaCompra", idListaCompra)  ' Asegurarse de pasar siempre el id_ListaCompra
                        cmd.ExecuteNonQuery()
                    End Using

                    ' The row is removed from the grid without re-querying; the detail grids still
                    ' show what they had before.
                    dgFacturasLista.Rows.RemoveAt(e.RowIndex)
                Catch ex As Exception
                    MessageBox.Show("Error al eliminar: " & ex.Message)
                End Try
            End If


        ElseIf dgFacturasLista.Columns(e.ColumnIndex).Name = "btnCargarContpaq" Then
            MessageBox.Show("No disponible...")

        ElseIf dgFacturasLista.Columns(e.ColumnIndex).Name = "btnPdf" Then
            Dim dm As DbManager = New DbManager
            ' GetFile receives the GroupFile_ID and the extension, and reports success and
            ' messages through _result and _message.
            Dim attach = dm.GetFile(id, ".pdf")
            If dm._result And Not attach.Equals("") Then
                Dim pdfProcess = New Process
                ' UseShellExecute opens the file path with the system's default viewer instead of
                ' trying to run it as a program.
                pdfProcess.StartInfo = New ProcessStartInfo(attach) With {.UseShellExecute = True}
                pdfProcess.Start()
            Else
                MessageBox.Show($"{dm._message}")
            End If

        ElseIf dgFacturasLista.Columns(e.ColumnIndex).Name = "btnPdfPartidas" Then
            ' Obtener el ID de la factura seleccionada
            Dim selectedRow As DataGridViewRow = dgFacturasLista.Rows(e.RowIndex)
            Dim xmlId As Integer = Convert.ToInt32(selectedRow.Cells("Xml_Id").Value)

            Dim manager As New RequisicionesManager
            ' Passes the invoice's Xml_Id, not the purchase list id.
            manager.GetListaCompra(xmlId)

        Else
            ' The flag stops the rebinding of line items from being treated as user ticks.
            _IsPageLoad = True
            If dgFacturasLista.SelectedRows.Count > 0 Then
                Dim selectedrow = dgFacturasLista.SelectedRows(0)
                ' Uses SelectedRows, while the checkbox handler reads CurrentRow through
                ' GetSelectedXmlId.
                Dim selecXml = selectedrow.Cells("Xml_Id").Value
                CargarConceptos(CInt(selecXml))
                CargarPartidas(CInt(selecXml))
            End If

            _IsPageLoad = False
        End If
    End Sub

    Private Sub btnNewBill_Click(sender As Object, e As EventArgs) Handles btnNewBill.Click
        ' Opens the add-invoice form modally for the same purchase list; only an OK result
        ' triggers a full reload, which reuses the existing button columns.
        Dim addBillForm As New frmInsertarFactura_v2(_listaComprasID, Me)
        Dim resp = addBillForm.ShowDialog
        If resp = DialogResult.OK Then
            SeedData()
        End If
    End Sub

    Private Sub btnSaveMultpleDb_Click(sender As Object, e As EventArgs) Handles btnSaveMultpleDb.Click
        ' Setting DialogResult closes this modal form and returns OK to its caller. Nothing is
        ' saved here, because each tick was already written when it was made.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
