Imports System.IO
Imports REQUISICIONES.Tests.WarehouseJobsTests

' The CONTPAQi syncs: products (frmMainAlmacen "Sync Prods Comer.") and purchases (the admin panel's "SINCRONIZAR COMPRAS
' CONTPAQi", frmSynContpaq), whose SDK stand-in (stubs/OutsideLibs/SDKCommer.vb) journals what it is sent.
Public Class ContpaqiTests

    ' Product sync (almacen, "Sync Prods Comer.", Yes): products of the user's business line without a CONTPAQi code get
    ' their own code as CCODIGOPRODUCTO.
    <Fact>
    Public Sub ProductSyncGivesContpaqiCodes()
        Dim codigo = "PAP-CAR-" & Date.Now.Ticks Mod 100000
        Valor("INSERT INTO productos (prod_codigo, prod_nombre, id_unidad, id_categoriaProducto, idTipoGiroNegocio, CCODIGOPRODUCTO) VALUES (@p0, 'CARPETAS', 1, 1, 1, NULL)", codigo)
        Using m = Principal(Of frmMainAlmacen)("almacen")
            Responder("Yes", "continuar")
            Responder("OK", "Productos sincronizados correctamente.")
            Ejecutar(Sub() Clic(m, "Button4"))
            Dim hasta = Date.Now.AddSeconds(10)
            Do While m.LabelEspere.Visible AndAlso Date.Now < hasta   ' the label's 4 s, so nothing runs on the closed window
                Bombear()
            Loop
        End Using
        Assert.Equal(codigo, Valor("SELECT CCODIGOPRODUCTO FROM productos WHERE prod_codigo = @p0", codigo))
    End Sub

    ' Purchase sync (admin, "SINCRONIZAR COMPRAS CONTPAQi", a pending packaging order clicked, "SINCRONIZAR"): the
    ' purchase document and its movement are posted to CONTPAQi and the lines and the list are flagged as synced.
    <Fact>
    Public Sub PurchaseSyncPostsPackagingOrder()
        Dim folio = RequisicionDeEmpaque(7)
        Dim lista = WarehouseJobsTests.Lista(folio)
        Valor("UPDATE ListaCompra SET FacturaRecibida = 1, Xml_Id = 2 WHERE id_ListaCompra = @p0", lista)   ' the invoice linked
        Valor("UPDATE requisicion_detalle SET Xml_Id = 2 WHERE id_ListaCompra = @p0", lista)
        Dim journal = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "contpaqi", "journal.tsv")
        Dim antes = If(File.Exists(journal), File.ReadAllLines(journal).Length, 0)
        Luego(Of frmSynContpaq)(Sub(f)
                                    Dim g = f.dgvOrdenMaterial
                                    ClicCelda(g, g.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("id_ListaCompra").Value) = lista).Index, g.Columns("orden_compra").Index)
                                    Clic(f, "btnSyncSingle")
                                    f.Close()
                                End Sub)
        Using m = Principal(Of frmPanelAdministrador)("admin")
            Ejecutar(Sub() Clic(m, "btnSynContpaq"))
        End Using
        Assert.Contains("Compra capturada correctamente.", Mensajes)
        Dim nuevas = File.ReadAllLines(journal).Skip(antes).Where(Function(l) Not l.StartsWith("#")).Select(Function(l) String.Join(" ", l.Split(ControlChars.Tab).Skip(1))).ToList()
        Assert.Equal(2, nuevas.Count)
        Assert.Matches("^DOC \d+ 102 OC 0 \d\d/\d\d/\d{4} P00003 1 ", nuevas(0))
        Assert.Matches("^MOV \d+ \d+ EMP001 7 2 12\.5$", nuevas(1))
        Assert.Equal("1 1", Valor("SELECT CONCAT(l.IsCompraSyncContpaq, ' ', MIN(d.IsCompraSyncContpaq)) FROM ListaCompra l JOIN requisicion_detalle d ON d.id_ListaCompra = l.id_ListaCompra WHERE l.id_ListaCompra = @p0 GROUP BY l.IsCompraSyncContpaq", lista))
    End Sub

    ' Purchase sync as above with a line of 2.5 units: the movement carries 2.5 units, not a rounded 2, and the synced
    ' order leaves the pending grid (here the last one), so it cannot be posted twice.
    <Fact>
    Public Sub PurchaseSyncKeepsFractionalQuantity()
        Dim lista = WarehouseJobsTests.Lista(RequisicionDeEmpaque(7))
        Valor("UPDATE ListaCompra SET FacturaRecibida = 1, Xml_Id = 2 WHERE id_ListaCompra = @p0", lista)
        Valor("UPDATE requisicion_detalle SET Xml_Id = 2, cantidad = 2.5 WHERE id_ListaCompra = @p0", lista)
        Dim journal = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "contpaqi", "journal.tsv")
        Dim antes = If(File.Exists(journal), File.ReadAllLines(journal).Length, 0)
        Luego(Of frmSynContpaq)(Sub(f)
                                    Dim g = f.dgvOrdenMaterial
                                    ClicCelda(g, g.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("id_ListaCompra").Value) = lista).Index, g.Columns("orden_compra").Index)
                                    Clic(f, "btnSyncSingle")
                                    Assert.DoesNotContain(g.Rows.Cast(Of DataGridViewRow), Function(r) CInt(r.Cells("id_ListaCompra").Value) = lista)
                                    f.Close()
                                End Sub)
        Using m = Principal(Of frmPanelAdministrador)("admin")
            Ejecutar(Sub() Clic(m, "btnSynContpaq"))
        End Using
        Assert.Contains(File.ReadAllLines(journal).Skip(antes), Function(l) l.EndsWith(vbTab & "EMP001" & vbTab & "2.5" & vbTab & "2" & vbTab & "12.5"))
    End Sub

    ' Purchase sync of an order whose second line has no price: CONTPAQi refuses that movement, so the document is
    ' deleted with the movement it got and both lines stay pending; once the price is set, "SINCRONIZAR" again posts
    ' each line once.
    <Fact>
    Public Sub PurchaseSyncRefusedMovementLeavesNoPartialDocument()
        Dim lista = WarehouseJobsTests.Lista(RequisicionDeEmpaque(7, 3))
        Valor("UPDATE ListaCompra SET FacturaRecibida = 1, Xml_Id = 2 WHERE id_ListaCompra = @p0", lista)
        Valor("UPDATE requisicion_detalle SET Xml_Id = 2 WHERE id_ListaCompra = @p0", lista)
        Dim sinPrecio = CInt(Valor("SELECT MAX(id_detalle) FROM requisicion_detalle WHERE id_ListaCompra = @p0", lista))
        Valor("UPDATE requisicion_detalle SET precio_unitario = 0 WHERE id_detalle = @p0", sinPrecio)
        Dim journal = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "contpaqi", "journal.tsv")
        Dim antes = If(File.Exists(journal), File.ReadAllLines(journal).Length, 0)
        Dim pendientes = 0
        Luego(Of frmSynContpaq)(Sub(f)
                                    Dim g = f.dgvOrdenMaterial
                                    ClicCelda(g, g.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("id_ListaCompra").Value) = lista).Index, g.Columns("orden_compra").Index)
                                    Clic(f, "btnSyncSingle")
                                    pendientes = CInt(Valor("SELECT COUNT(*) FROM requisicion_detalle WHERE id_ListaCompra = @p0 AND IsCompraSyncContpaq = 0", lista))
                                    Valor("UPDATE requisicion_detalle SET precio_unitario = 12.5 WHERE id_detalle = @p0", sinPrecio)
                                    Clic(f, "btnSyncSingle")
                                    f.Close()
                                End Sub)
        Using m = Principal(Of frmPanelAdministrador)("admin")
            Ejecutar(Sub() Clic(m, "btnSynContpaq"))
        End Using
        Assert.Contains(Mensajes, Function(t) t.Contains("el precio del movimiento no puede ser cero"))
        Assert.Equal(2, pendientes)
        Assert.Contains("Compra capturada correctamente.", Mensajes)
        ' The movements that stand in CONTPAQi: those of documents not deleted afterwards.
        Dim nuevas = File.ReadAllLines(journal).Skip(antes).Where(Function(l) Not l.StartsWith("#")).Select(Function(l) l.Split(ControlChars.Tab)).ToList()
        Dim borrados = nuevas.Where(Function(c) c(1) = "DEL").Select(Function(c) c(2)).ToList()
        Assert.Equal({"EMP001 7", "EMP001 3"}, nuevas.Where(Function(c) c(1) = "MOV" AndAlso Not borrados.Contains(c(2))).Select(Function(c) c(4) & " " & c(5)))
    End Sub
End Class
