' Warehouse jobs (type-4 user, frmMainAlmacen) that run through frmRecepcionPedido (from the grid's
' "Recepcion" button) and frmCapturaObservacion, then the percentage rules reception rests on.
Public Class WarehouseJobsTests

    ' A packaging-material requisition of the warehouse user saved as frmRequisicionMaterialEmpaque saves it
    ' (RequisicionesManager.SaveRequiMaterialEmpaque): one purchase list in transit from supplier 3, warehouse 2,
    ' with a line of boxes (product 4, $12.50) per quantity. Returns the requisition's folio.
    Friend Shared Function RequisicionDeEmpaque(ParamArray cantidades() As Integer) As Integer
        Dim folio = CInt(Valor("INSERT INTO requisicion (id_usuario, status_requi, terminado) VALUES (4, 1, 1); SELECT SCOPE_IDENTITY()"))
        For Each c In cantidades
            Valor("INSERT INTO requisicion_detalle (id_requi, producto, cantidad, precio_unitario, motivo, status_partida, id_segmentoNegocio) VALUES (@p0, 4, @p1, 12.5, 'EMPAQUE', 1, 17)", folio, c)
        Next
        Call New RequisicionesManager().SaveRequiMaterialEmpaque(folio, 4, 1, "2", 1, 3, 1)
        Return folio
    End Function

    Friend Shared Function Lista(folio As Integer) As Integer
        Return CInt(Valor("SELECT id_ListaCompra FROM ListaCompra WHERE id_requisicion = @p0", folio))
    End Function

    Private Shared Function Linea(folio As Integer, n As Integer, campo As String) As Object
        Return Valor("SELECT " & campo & " FROM requisicion_detalle WHERE id_requi = @p0 ORDER BY id_detalle LIMIT 1 OFFSET " & n, folio)
    End Function

    ' Reception's start: frmMainAlmacen, lines "En transito", the folio searched, "Recepcion" on its first line; then
    ' what the user does there.
    Friend Shared Sub Recepcion(folio As Integer, accion As Action(Of frmRecepcionPedido))
        Using m = Principal(Of frmMainAlmacen)("almacen")
            Control(Of CheckBox)(m, "CheckBoxTransito").Checked = True
            Control(Of TextBox)(m, "txtBuscar").Text = CStr(folio)
            Tecla(Control(Of TextBox)(m, "txtBuscar"), Keys.Enter)
            Dim grid = Control(Of DataGridView)(m, "dgvPartidas")
            Luego(Of frmRecepcionPedido)(Sub(f)
                                             accion(f)
                                             f.Close()
                                         End Sub)
            Ejecutar(Sub() ClicCelda(grid, 0, grid.Columns("btnInsertar").Index))
        End Using
    End Sub

    ' Receiving from that start: "Insertar" on line n of the list, the quantity typed and accepted.
    Private Shared Sub Recibir(folio As Integer, n As Integer, cantidad As Integer)
        Luego(Of frmInsertarCantidad)(Sub(f)
                                          f.nudCantidad.Value = cantidad
                                          f.txtComentarios.Text = "RECIBIDO EN ANDEN"
                                          Clic(f, "btnAceptar")
                                      End Sub)
        Recepcion(folio, Sub(f) ClicCelda(f.DgvDetalle, n, 7))
    End Sub

    ' almacen's "Recepcion": the requisition's purchase list with its supplier and delivered %, its lines
    ' as received/ordered, and the delivery evidence with its path under FilePath.
    <Fact>
    Public Sub ReceptionShowsListLinesAndEvidence()
        Dim folio = RequisicionDeEmpaque(10)
        Valor("INSERT INTO HistorialRecibaSolicitante (id_DetalleRequsicion, id_Lista, Historial_Cantidad, Comentarios, Ruta_Archivo) VALUES (@p0, @p1, 0, 'FOTO ENTREGA', '/evidencias/foto.png')", Linea(folio, 0, "id_detalle"), Lista(folio))
        Dim vistas As New List(Of String)
        Recepcion(folio, Sub(f)
                             vistas.Add(f.dgvListaCompra.Rows(0).Cells(2).Value & " " & f.dgvListaCompra.Rows(0).Cells("pct").Value)
                             vistas.Add(f.DgvDetalle.Rows(0).Cells(2).Value & " " & f.DgvDetalle.Rows(0).Cells(3).Value)
                             vistas.Add(f.dgv_Archivos.Rows(0).Cells("TIPO").Value & " " & f.dgv_Archivos.Rows(0).Cells("RUTA").Value)
                         End Sub)
        Assert.Equal({"EMPAQUES DE MICHOACAN SA DE CV 0.00", "0/10.00 CAJA DE CARTON AGUACATE",
                      "EVIDENCIA " & Configuration.ConfigurationManager.AppSettings("FilePath") & "/evidencias/foto.png"}, vistas)
    End Sub

    ' Recepcion, line "Insertar": the whole quantity of a line whose invoice is in puts the line in the
    ' warehouse (status 6, 100 %), logs the delivery, closes the list at 100 % and stamps fecha_concretada on
    ' the packaging requisition's line.
    <Fact>
    Public Sub ReceivingWholeLineStoresItAndClosesList()
        Dim folio = RequisicionDeEmpaque(10)
        Valor("UPDATE ListaCompra SET FacturaRecibida = 1 WHERE id_ListaCompra = @p0", Lista(folio))
        Recibir(folio, 0, 10)
        Dim detalle = Linea(folio, 0, "id_detalle")
        Assert.Contains("LISTA DE COMPRAS ENTREGADA COMPLETA", Mensajes)
        Assert.Equal("10.00 6 100.00", Linea(folio, 0, "CONCAT(cantidad_recibida, ' ', status_partida, ' ', porcentaje)"))
        Assert.Equal("10.00 RECIBIDO EN ANDEN", Valor("SELECT CONCAT(historial_Cantidad, ' ', Comentarios) FROM HistorialEntrega WHERE id_DetalleRequsicion = @p0", detalle))
        Assert.Equal("100.00 1", Valor("SELECT CONCAT(porcentaje, ' ', estatus) FROM ListaCompra WHERE id_requisicion = @p0", folio))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(fecha_concretada) FROM fechas_requisicion WHERE id_requiDetalle = @p0", detalle)))
    End Sub

    ' Receiving rules: without the invoice a whole line weighs 90, so it stays in transit; a part of a line weighs its
    ' share of 90; the list takes the share of all it received and stays open below 100.
    <Fact>
    Public Sub BelowHundredLinesStayInTransitAndListOpen()
        Dim folio = RequisicionDeEmpaque(10, 10)
        Recibir(folio, 0, 10)
        Recibir(folio, 1, 4)
        Assert.Equal("5 90.00", Linea(folio, 0, "CONCAT(status_partida, ' ', porcentaje)"))
        Assert.Equal("5 36.00", Linea(folio, 1, "CONCAT(status_partida, ' ', porcentaje)"))
        Assert.Equal("63.00 0", Valor("SELECT CONCAT(porcentaje, ' ', estatus) FROM ListaCompra WHERE id_requisicion = @p0", folio))
        Assert.Equal(0, CInt(Valor("SELECT COUNT(fecha_concretada) FROM fechas_requisicion WHERE id_requi = @p0", folio)))
    End Sub

    ' Recepcion, list column "Historial Entrega": the deliveries of the list with product, quantity and comment.
    <Fact>
    Public Sub DeliveryHistoryListsReceivedQuantities()
        Dim folio = RequisicionDeEmpaque(10)
        Valor("INSERT INTO HistorialEntrega (id_DetalleRequsicion, id_lista, historial_Cantidad, Comentarios) VALUES (@p0, @p1, 3, 'PRIMERA ENTREGA')", Linea(folio, 0, "id_detalle"), Lista(folio))
        Dim fila As String = Nothing
        Luego(Of frmHistorialEntregas)(Sub(f)
                                           Dim r = f.dgv_historialEntrega.Rows(0)
                                           fila = r.Cells(3).Value & " " & r.Cells(5).Value & " " & r.Cells(6).Value & " " & r.Cells(7).Value
                                           Clic(f, "Button1")
                                       End Sub)
        Recepcion(folio, Sub(f) ClicCelda(f.dgvListaCompra, 0, 10))
        Assert.Equal(folio & " CAJA DE CARTON AGUACATE 3.00 PRIMERA ENTREGA", fila)
    End Sub

    ' The same with a delivered line deleted since: its delivery shows no product, not the one listed before it.
    <Fact>
    Public Sub DeliveryHistoryShowsNoProductForADeletedLine()
        Dim folio = RequisicionDeEmpaque(10, 10)
        For n = 0 To 1
            Valor("INSERT INTO HistorialEntrega (id_DetalleRequsicion, id_lista, historial_Cantidad, Comentarios) VALUES (@p0, @p1, 3, 'ENTREGA')", Linea(folio, n, "id_detalle"), Lista(folio))
        Next
        Valor("DELETE FROM requisicion_detalle WHERE id_detalle = @p0", Linea(folio, 1, "id_detalle"))
        Dim productos As New List(Of String)
        Luego(Of frmHistorialEntregas)(Sub(f)
                                           productos.AddRange(f.dgv_historialEntrega.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(5).Value)))
                                           Clic(f, "Button1")
                                       End Sub)
        Recepcion(folio, Sub(f) ClicCelda(f.dgvListaCompra, 0, 10))
        Assert.Equal({"CAJA DE CARTON AGUACATE", ""}, productos)
    End Sub
End Class
