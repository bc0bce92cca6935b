' Builds each test's data straight in the database through Valor, opens frmMainValida or
' frmMainAlmacen as a logged-in user with Principal, and drives clicks, keys and dialogs through
' Ejecutar. It then reads the grids, labels or exported workbook back. Grid rows are matched to
' database lines by their id_partida cell. Only PurchasingGridListsEveryLine creates data through
' the program's own windows; its requisition is then authorized by direct updates before compras
' opens its grid.
Imports System.IO
Imports ClosedXML.Excel

' The work list of the main windows: the line grids of frmMainValida (compras) and frmMainAlmacen (almacen).
Public Class WorkListTests
    ' A line of a finished, authorized requisition of solicita (unit 1, emitted today) on a purchase list.
    Private Shared Function Linea(status As Integer, motivo As String, ByRef requi As Integer) As Integer
        ' The new requisition's id is passed back through requi, because the export test needs it
        ' to build the "folio-line" search text.
        requi = CInt(Valor("INSERT INTO requisicion (id_usuario, IdUserCreated, status_requi, terminado, id_autorizante, id_unidadNegocio, check_autoriza, observacion_solicita) " &
                           "VALUES (1, 1, 3, 1, 2, 1, 1, 'PRUEBA LISTA'); SELECT SCOPE_IDENTITY()"))
        Valor("INSERT INTO fechas_requisicion (id_requi, fecha_emision, fecha_autorizacion) VALUES (@p0, GETDATE(), GETDATE())", requi)
        ' Each call makes its own purchase list, so the line is never shared with another test's
        ' list.
        Dim lista = CInt(Valor("INSERT INTO ListaCompra (id_requisicion, fecha) VALUES (@p0, GETDATE()); SELECT SCOPE_IDENTITY()", requi))
        ' Returns the line's id_detalle, which the grids show in their id_partida column, as the
        ' asserts on Ids show; the caller picks status_partida (3 or 5 here).
        Return CInt(Valor("INSERT INTO requisicion_detalle (id_requi, producto, cantidad, precio_unitario, importe, motivo, status_partida, id_segmentoNegocio, terminado_detalle, id_ListaCompra) " &
                          "VALUES (@p0, 1, 4, 10, 40, @p1, @p2, 17, 1, @p3); SELECT SCOPE_IDENTITY()", requi, motivo, status, lista))
    End Function

    Private Shared Function Ids(g As DataGridView) As List(Of Integer)
        ' Keeps row order, so IndexOf on the result gives the grid row to click; a row whose
        ' id_partida is DBNull would make CInt throw.
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("id_partida").Value)).ToList()
    End Function

    ' After almacen made a requisition ("GENERAR REQUISICION") and it was authorized, compras' grid lists its line
    ' with the segment the form chose, and the older lines after it.
    <Fact>
    Public Sub PurchasingGridListsEveryLine()
        Dim requi As Integer
        ' Made before the new requisition, so the grid must show an already existing line next to
        ' one created through the windows.
        Dim vieja = Linea(3, "PRUEBA LINEA VIEJA", requi)
        Dim folio As Integer
        Using m = Principal(Of frmMainAlmacen)("almacen")
            ' The step for the requisition window that Button1 opens; the folio is read from
            ' lblFolio before saving, to find the requisition in the database afterwards.
            Cuando(Of frmNuevaRequisicion)(Sub(f)
                                               folio = CInt(Control(Of Label)(f, "lblFolio").Text)
                                               Control(Of TextBox)(f, "txtCantidad").Text = "3"
                                               Control(Of ComboBox)(f, "cmbDescripcionProducto").SelectedValue = 1
                                               Control(Of RichTextBox)(f, "txtMotivo").Text = "PARA EL ALMACEN"
                                               ' Runs from the window's message loop after the step
                                               ' returns, so windows or message boxes the two
                                               ' buttons open get their own steps; any message box
                                               ' left unanswered gets OK or No.
                                               Luego(f, Sub()
                                                            Clic(f, "Button1")
                                                            Control(Of TextBox)(f, "txtObservaciones").Text = "REQUISICION DEL ALMACEN"
                                                            Clic(f, "Button2")
                                                        End Sub)
                                           End Sub)
            Ejecutar(Sub() Clic(m, "Button1"))
        End Using
        ' Gives the new requisition and its line the same status values Linea gives vieja, so both
        ' should meet the same listing conditions.
        Valor("UPDATE requisicion SET status_requi = 3, check_autoriza = 1 WHERE id_requi = @p0", folio)
        Valor("UPDATE requisicion_detalle SET status_partida = 3 WHERE id_requi = @p0", folio)
        ' ExecuteScalar returns the first row's value; a single quantity was entered, so the
        ' requisition is expected to have one line.
        Dim nueva = CInt(Valor("SELECT id_detalle FROM requisicion_detalle WHERE id_requi = @p0", folio))
        Dim v As frmMainValida = Nothing
        ' v is assigned inside the job's lambda, so it is declared beforehand and only used once
        ' Ejecutar has returned.
        Ejecutar(Sub() v = Principal(Of frmMainValida)("compras"))
        Using v
            Dim g = Control(Of DataGridView)(v, "dgvPartidas")
            Assert.Contains(nueva, Ids(g))
            Assert.Contains(vieja, Ids(g))
            Assert.False(IsDBNull(g.Rows(Ids(g).IndexOf(nueva)).Cells("Segmento").Value))
        End Using
    End Sub

    ' A click on a line in frmMainAlmacen, with no status box ticked, shows its purchase and warehouse data.
    <Fact>
    Public Sub LineClickShowsPurchaseAndWarehouseData()
        Dim requi As Integer
        Dim detalle = Linea(5, "PRUEBA DETALLE", requi)
        Using m = Principal(Of frmMainAlmacen)("almacen")
            Dim g = Control(Of DataGridView)(m, "dgvPartidas")
            Assert.False(Control(Of CheckBox)(m, "CheckBoxTransito").Checked)
            ' If detalle is not listed, IndexOf gives -1 and setting
            ' FirstDisplayedScrollingRowIndex inside ClicCelda throws, which fails the job.
            Ejecutar(Sub() ClicCelda(g, Ids(g).IndexOf(detalle), g.Columns("Estatus").Index))
            Assert.Equal({detalle}, Ids(Control(Of DataGridView)(m, "dgvListas")))
            Assert.Equal({detalle}, Ids(Control(Of DataGridView)(m, "dgvAlmacen")))
            ' The text joins observacion_solicita from the requisition ("PRUEBA LISTA") with the
            ' line's motivo.
            Assert.Equal("PRUEBA LISTA, Motivo: PRUEBA DETALLE.", Control(Of Label)(m, "lblObservacion").Text)
        End Using
    End Sub

    ' compras' grid: a click on a line with no purchase note and no revision reason (NULL) shows its data.
    <Fact>
    Public Sub PurchasingLineClickWithoutNotesShowsItsData()
        Dim requi As Integer
        Dim detalle = Linea(5, "PRUEBA DETALLE SIN NOTAS", requi)
        ' Clears both columns after the insert, so the click runs with NULL in them.
        Valor("UPDATE requisicion_detalle SET Descripcion = NULL, RevisionCommentary = NULL WHERE id_detalle = @p0", detalle)
        Using m = Principal(Of frmMainValida)("compras")
            Dim g = Control(Of DataGridView)(m, "dgvPartidas")
            Ejecutar(Sub() ClicCelda(g, Ids(g).IndexOf(detalle), g.Columns("Estatus").Index))
            Assert.Equal({detalle}, Ids(Control(Of DataGridView)(m, "dgvListas")))
            Assert.Equal({detalle}, Ids(Control(Of DataGridView)(m, "dgvAlmacen")))
        End Using
    End Sub

    ' "Exportar concentrado" writes the lines listed (here one, found by its folio) with the extra purchase columns.
    <Fact>
    Public Sub ExportWritesTheListedLines()
        Dim requi As Integer
        Dim detalle = Linea(3, "PRUEBA EXPORTAR", requi)
        Dim desde = Date.Now.AddSeconds(-1)
        Using m = Principal(Of frmMainValida)("compras")
            Dim buscar = Control(Of TextBox)(m, "txtBuscar")
            buscar.Text = requi & "-" & detalle
            Ejecutar(Sub() Tecla(buscar, Keys.Enter))
            Assert.Equal({detalle}, Ids(Control(Of DataGridView)(m, "dgvPartidas")))
            Ejecutar(Sub() Clic(m, "btnExportarExce"))
        End Using
        Dim libro = New DirectoryInfo(Path.GetTempPath()).GetFiles("Libro*.xlsx").Where(Function(x) x.LastWriteTime >= desde).OrderBy(Function(x) x.LastWriteTime).Last()
        Using wb As New XLWorkbook(libro.FullName)
            Dim celdas = wb.Worksheet(1).CellsUsed().Select(Function(c) c.GetString()).ToList()
            Assert.Contains(requi & "-" & detalle, celdas)
            Assert.Contains("PRUEBA EXPORTAR", celdas)
            Assert.Contains("Cantidad Faltante", celdas)
        End Using
    End Sub
End Class
