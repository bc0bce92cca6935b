Imports System.Configuration
Imports System.Reflection
Imports UglyToad.PdfPig

' The requester's jobs, each from the main window's button (or a grid button of "my requisitions"), then the
' rules they rest on.
Public Class RequisitionTests
    Implements IDisposable

    ' The windows the program opened for the test, disposed after it (left to the finalizer, Mono's forms end the run).
    Private ReadOnly abiertas As New List(Of Form)

    Public Sub Dispose() Implements IDisposable.Dispose
        abiertas.ForEach(Sub(f) f.Dispose())
    End Sub

    ' What the user does in the next window of type T.
    Private Sub Paso(Of T As Form)(accion As Action(Of T))
        Cuando(Of T)(Sub(f)
                         abiertas.Add(f)
                         accion(f)
                     End Sub)
    End Sub

    ' The same, run once the driver's step has returned, so that the windows and message boxes it opens get their
    ' own steps.
    Private Sub Luego(Of T As Form)(accion As Action(Of T))
        Paso(Of T)(Sub(f) f.BeginInvoke(Sub() accion(f)))
    End Sub

    ' The item of a form's right-click menu (the forms keep the menu in a private field "contextMenu").
    Private Shared Function ItemMenu(f As Form, texto As String) As ToolStripItem
        Dim m = CType(f.GetType().GetField("contextMenu", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), ContextMenuStrip)
        Return m.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = texto)
    End Function

    ' A finished requisition of the user as a new one is saved: its approver, one line (CLORO), its dates row.
    Private Shared Function Requisicion(usuario As Integer, Optional status As Integer = 1) As Integer
        Dim folio = CInt(Valor("INSERT INTO requisicion (id_usuario, IdUserCreated, id_autorizante, status_requi, terminado, id_unidadNegocio, observacion_solicita) VALUES (@p0, @p0, 2, @p1, 1, 1, 'LIMPIEZA DE OFICINAS'); SELECT SCOPE_IDENTITY()", usuario, status))
        Valor("INSERT INTO fechas_requisicion (id_requi, fecha_emision) VALUES (@p0, GETDATE())", folio)
        Valor("INSERT INTO requisicion_detalle (id_requi, producto, cantidad, motivo, status_partida, terminado_detalle, id_segmentoNegocio) VALUES (@p0, 3, 4, 'LIMPIEZA', @p1, 1, 17)", folio, status)
        Return folio
    End Function

    ' A packaging purchase of almacen as its form saves it (10 boxes at 12, list in transit); returns its line.
    Private Shared Function CompraEmpaque() As Integer
        Dim folio = CInt(Valor("INSERT INTO requisicion (id_usuario, status_requi, terminado) VALUES (4, 1, 0); SELECT SCOPE_IDENTITY()"))
        Dim partida = CInt(Valor("INSERT INTO requisicion_detalle (id_requi, producto, cantidad, precio_unitario, motivo, status_partida, id_ListaCompra, id_segmentoNegocio, FechaEntrega) VALUES (@p0, 4, 10, 12, 'CAJAS', 1, 0, 14, GETDATE()); SELECT SCOPE_IDENTITY()", folio))
        Valor("EXEC SHOP_RequiMaterialEmpaque @idRequi = @p0, @IdUsuario = 4, @moneda = 1, @tipoCambio = 1, @IdProveedor = 1, @IdPrioridad = 1, @CodigoAlmacen = '1'", folio)
        Return partida
    End Function

    ' The row of a grid whose cell holds the value.
    Private Shared Function Fila(grid As DataGridView, columna As String, valor As Integer) As Integer
        Return grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(columna).Value IsNot Nothing AndAlso CInt(r.Cells(columna).Value) = valor).Index
    End Function

    ' solicita's GENERAR REQUISICIÓN: a line whose product has no unit (the unit dialog asks for it), then saved.
    <Fact>
    Public Sub NewRequisitionIsSavedWithItsLine()
        Dim producto = CInt(Valor("INSERT INTO productos (prod_nombre, prod_descripcion, id_unidad, id_categoriaProducto, idTipoGiroNegocio) VALUES ('ESCOBA', 'ESCOBA DE MIJO', NULL, 4, 1); SELECT SCOPE_IDENTITY()"))
        Dim folio As Integer
        Using m = Principal(Of frmMainSolicita)("solicita")
            Luego(Of frmNuevaRequisicion)(Sub(f)
                                              folio = CInt(f.lblFolio.Text)
                                              f.txtCantidad.Text = "2"
                                              f.cmbDescripcionProducto.SelectedValue = producto
                                              f.txtMotivo.Text = "PARA LA OFICINA"
                                              Clic(f, "Button1")
                                              f.txtObservaciones.Text = "REQUISICION DE PRUEBA"
                                              Clic(f, "Button2")
                                          End Sub)
            Paso(Of frmElegirUnidadMedida)(Sub(f)
                                               Control(Of ComboBox)(f, "cmbUnidad").SelectedValue = 3
                                               Clic(f, "btnAceptar")
                                           End Sub)
            Ejecutar(Sub() Clic(m, "btnNuevaRequisicion"))
        End Using
        Assert.Equal(3, CInt(Valor("SELECT id_unidad FROM productos WHERE id_producto = @p0", producto)))
        Assert.Equal("REQUISICION DE PRUEBA", Valor("SELECT observacion_solicita FROM requisicion WHERE terminado = 1 AND id_autorizante = 2 AND id_requi = @p0", folio))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM requisicion_detalle WHERE terminado_detalle = 1 AND status_partida = 1 AND cantidad = 2 AND producto = @p1 AND id_requi = @p0", folio, producto)))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM fechas_requisicion WHERE id_requi = @p0", folio)))
    End Sub

    ' MATERIAL EMPAQUE as almacen does it: 10 boxes at 12 in pesos, no exchange rate typed, saved; returns the folio.
    Friend Shared Function CompraEmpaqueEnPesos() As Integer
        Dim folio As Integer
        Using m = Principal(Of frmMainAlmacen)("almacen")
            Ui.Luego(Of frmRequisicionMaterialEmpaque)(Sub(f)
                                                           folio = CInt(f.lblFolio.Text)
                                                           f.cbTipoMoneda.SelectedValue = 1
                                                           f.txtCantidad.Text = "10"
                                                           f.cmbDescripcionProducto.SelectedValue = 4
                                                           f.txtPrecioUnitario.Text = "12"
                                                           f.txtMotivo.Text = "CAJAS PARA EMPAQUE"
                                                           Clic(f, "btnInsertarPartida")
                                                           Clic(f, "btnSave")
                                                       End Sub)
            Ejecutar(Sub() Clic(m, "btnMaterialEmpaque"))
        End Using
        Return folio
    End Function

    ' almacen's MATERIAL EMPAQUE: a purchase in pesos, with no exchange rate typed, goes to a purchase list in transit.
    <Fact>
    Public Sub PackagingPurchaseInPesosIsSaved()
        Dim folio = CompraEmpaqueEnPesos()
        Assert.Equal(120D, CDec(Valor("SELECT monto_total FROM ListaCompra WHERE id_requisicion = @p0", folio)))
        Assert.Equal(1, CInt(Valor("SELECT id_moneda FROM archivos WHERE id_requi = @p0", folio)))
        Assert.Equal(120D, CDec(Valor("SELECT importemx FROM requisicion_detalle WHERE status_partida = 5 AND id_requi = @p0", folio)))
    End Sub

    ' almacen's right-click "Modificar compra", then "Editar partida": the line's quantity and the list amount change.
    <Fact>
    Public Sub EditPackagingLineUpdatesPurchase()
        Dim partida = CompraEmpaque()
        Using m = Principal(Of frmMainAlmacen)("almacen")
            Luego(Of frmRequisicionMaterialEmpaque)(Sub(f)
                                                        ClicDerechoCelda(f.dgv_Detalle, 0, 1)
                                                        ItemMenu(f, "Editar partida").PerformClick()
                                                        Clic(f, "btnSave")
                                                    End Sub)
            Paso(Of frmEditarPartida)(Sub(f)
                                          f.txtCantidad.Text = "15"
                                          Clic(f, "btnSave")
                                      End Sub)
            Ejecutar(Sub()
                         Control(Of CheckBox)(m, "CheckBoxTransito").Checked = True
                         ClicDerechoCelda(m.dgvPartidas, Fila(m.dgvPartidas, "id_partida", partida), 2)
                         ItemMenu(m, "Modificar compra").PerformClick()
                     End Sub)
        End Using
        Assert.Equal(15D, CDec(Valor("SELECT cantidad FROM requisicion_detalle WHERE id_detalle = @p0", partida)))
        Assert.Equal(180D, CDec(Valor("SELECT l.monto_total FROM ListaCompra l JOIN requisicion_detalle d ON d.id_ListaCompra = l.id_ListaCompra WHERE d.id_detalle = @p0", partida)))
    End Sub

    ' almacen's right-click "Eliminar", confirmed: the packaging line is gone.
    <Fact>
    Public Sub DeletePackagingLine()
        Dim partida = CompraEmpaque()
        Using m = Principal(Of frmMainAlmacen)("almacen")
            Responder("Yes", "¿Estas seguro de eliminar?")
            Ejecutar(Sub()
                         Control(Of CheckBox)(m, "CheckBoxTransito").Checked = True
                         ClicDerechoCelda(m.dgvPartidas, Fila(m.dgvPartidas, "id_partida", partida), 2)
                         ItemMenu(m, "Eliminar").PerformClick()
                     End Sub)
        End Using
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM requisicion_detalle WHERE id_detalle = @p0", partida)))
    End Sub

    ' solicita's TUS REQUISICIONES: the list shows the user's new requisition.
    <Fact>
    Public Sub MyRequisitionsListsTheNewOne()
        Dim folio = Requisicion(1)
        Dim folios As New List(Of Integer)
        Using m = Principal(Of frmMainSolicita)("solicita")
            Paso(Of frmRequisicionesS)(Sub(f)
                                           folios.AddRange(f.dgv_Requisiciones.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells(1).Value)))
                                           f.Close()
                                       End Sub)
            Ejecutar(Sub() Clic(m, "btnMisRequisiciones"))
        End Using
        Assert.Contains(folio, folios)
    End Sub

    ' autoriza's TUS REQUISICIONES, a requisition of a requester autoriza coordinates clicked: the panel shows that
    ' requester's name and department.
    <Fact>
    Public Sub MyRequisitionsShowsTheRequesterOfACoordinatedOne()
        Dim usuario = CInt(Valor("INSERT INTO Usuarios (nombre_usuario, [contraseña_usuario], nombre_completo, correo, IdTipoUsuario, id_departamento, id_unidadNegocio, CoordinadorAutorizante) VALUES ('solicitacoord', '1234', 'SOLICITA COORDINADO', 'solicitacoord@empresa.example', 1, 33, 1, 2); SELECT SCOPE_IDENTITY()"))
        Dim folio = Requisicion(usuario)
        Dim solicita = "", departamento = ""
        Using m = Principal(Of frmMainAutoriza)("autoriza")
            Luego(Of frmRequisicionesS)(Sub(f)
                                            ClicCelda(f.dgv_Requisiciones, Fila(f.dgv_Requisiciones, "ID", folio), 3)
                                            solicita = f.lblSolicita.Text
                                            departamento = f.lblDepartamento.Text
                                            f.Close()
                                        End Sub)
            Ejecutar(Sub() Clic(m, "btnMisRequisiciones"))
        End Using
        Assert.Equal({"SOLICITA COORDINADO", "EMPAQUE"}, {solicita, departamento})
    End Sub

    ' solicita's TUS REQUISICIONES, "Editar": a line added and the requisition sent again.
    <Fact>
    Public Sub EditAddsLineAndResubmits()
        Dim folio = Requisicion(1)
        Using m = Principal(Of frmMainSolicita)("solicita")
            Luego(Of frmRequisicionesS)(Sub(f)
                                            ClicCelda(f.dgv_Requisiciones, Fila(f.dgv_Requisiciones, "ID", folio), 12)
                                            f.Close()
                                        End Sub)
            Luego(Of frmRequiRevisionS)(Sub(f)
                                            f.txtCantidad.Text = "2"
                                            f.cmbDescripcionProducto.SelectedValue = 1
                                            f.txtMotivo.Text = "PAPELERIA"
                                            Clic(f, "Button1")
                                            Clic(f, "Button2")
                                        End Sub)
            Ejecutar(Sub() Clic(m, "btnMisRequisiciones"))
        End Using
        Assert.Equal(2, CInt(Valor("SELECT COUNT(*) FROM requisicion_detalle WHERE id_requi = @p0", folio)))
        Assert.True(CBool(Valor("SELECT flag_autorizado FROM requisicion WHERE id_requi = @p0", folio)))
    End Sub

    ' "Editar" of a requisition sent back for review ("EN REVISION"), by a requester who has no first approver: FIRMAR Y
    ' ENVIAR submits it again, and no mail is queued without an address.
    <Fact>
    Public Sub ResubmitWithoutFirstApprover()
        Dim folio = Requisicion(1, 2)
        Valor("UPDATE requisicion SET observacion_autoriza = 'FALTA COTIZACION', requi_leida = 1 WHERE id_requi = @p0", folio)
        Valor("UPDATE Usuarios SET id_autorizante1 = NULL WHERE id_usuario = 1")
        Try
            Using m = Principal(Of frmMainSolicita)("solicita")
                Luego(Of frmRequisicionesS)(Sub(f)
                                                f.cmbFiltro.SelectedValue = 2
                                                Tecla(f.txtSearch, Keys.Enter)
                                                ClicCelda(f.dgv_Requisiciones, Fila(f.dgv_Requisiciones, "ID", folio), 12)
                                                f.Close()
                                            End Sub)
                Luego(Of frmRequiRevisionS)(Sub(f)
                                                f.txtObservacionesS.Text = "LIMPIEZA DE OFICINAS CON COTIZACION"
                                                Clic(f, "Button2")
                                            End Sub)
                Ejecutar(Sub() Clic(m, "btnMisRequisiciones"))
            End Using
        Finally
            Valor("UPDATE Usuarios SET id_autorizante1 = 2 WHERE id_usuario = 1")
        End Try
        Assert.Contains("Actualizado", Mensajes)
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM requisicion WHERE terminado = 1 AND requi_leida = 0 AND observacion_solicita = 'LIMPIEZA DE OFICINAS CON COTIZACION' AND id_requi = @p0", folio)))
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM FailedEmails WHERE (EmailAddress IS NULL OR EmailAddress = '') AND Subject LIKE @p0", "%: #" & folio)))
    End Sub

    ' "Editar" with a quantity typed in words in the line grid: the form stays open and the line keeps its quantity.
    <Fact>
    Public Sub EditQuantityInWordsKeepsLine()
        Dim folio = Requisicion(1)
        Using m = Principal(Of frmMainSolicita)("solicita")
            Luego(Of frmRequisicionesS)(Sub(f)
                                            ClicCelda(f.dgv_Requisiciones, Fila(f.dgv_Requisiciones, "ID", folio), 12)
                                            f.Close()
                                        End Sub)
            Luego(Of frmRequiRevisionS)(Sub(f)
                                            f.dgv_Detalle.CurrentCell = f.dgv_Detalle.Rows(0).Cells("cantidad")
                                            f.dgv_Detalle.CurrentCell.Value = "DOS"
                                            f.Close()
                                        End Sub)
            Ejecutar(Sub() Clic(m, "btnMisRequisiciones"))
        End Using
        Assert.Equal(4, CInt(Valor("SELECT cantidad FROM requisicion_detalle WHERE id_requi = @p0", folio)))
    End Sub

    ' almacen's Tus requisiciones, "Eliminar": the requisition and its lines are gone.
    <Fact>
    Public Sub DeleteRemovesRequisition()
        Dim folio = Requisicion(4)
        Using m = Principal(Of frmMainAlmacen)("almacen")
            Luego(Of frmRequisicionesS)(Sub(f)
                                            ClicCelda(f.dgv_Requisiciones, Fila(f.dgv_Requisiciones, "ID", folio), 13)
                                            f.Close()
                                        End Sub)
            Ejecutar(Sub() Clic(m, "Button3"))
        End Using
        Assert.Contains("Se elimino correctamente.", Mensajes)
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM requisicion WHERE id_requi = @p0", folio)))
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM requisicion_detalle WHERE id_requi = @p0", folio)))
    End Sub

    ' The user (of type 4) prints the requisition from "Tus requisiciones" ("Imprimir"); the files it wrote under C:\requisitions.
    Private Function Imprimir(usuario As String, folio As Integer) As String()
        IO.Directory.CreateDirectory("C:\\requisitions") ' the folder the program makes before its first print
        Dim antes = IO.Directory.GetFiles("C:\\requisitions")
        Using m = Principal(Of frmMainAlmacen)(usuario)
            Luego(Of frmRequisicionesS)(Sub(f)
                                            ClicCelda(f.dgv_Requisiciones, Fila(f.dgv_Requisiciones, "ID", folio), 14)
                                            f.Close()
                                        End Sub)
            Ejecutar(Sub() Clic(m, "Button3"))
        End Using
        Return IO.Directory.GetFiles("C:\\requisitions").Except(antes).ToArray()
    End Function

    ' almacen's Tus requisiciones, "Imprimir": a PDF under C:\requisitions with the folio and its line.
    <Fact>
    Public Sub PrintWritesPdf()
        Dim folio = Requisicion(4)
        Dim pdf = Imprimir("almacen", folio).Single()
        Assert.Matches("requisicion_[-_0-9]+\.pdf$", pdf)
        Using doc = PdfDocument.Open(IO.File.ReadAllBytes(pdf))
            Dim texto = String.Join(" ", doc.GetPages().SelectMany(Function(p) p.GetWords()).Select(Function(w) w.Text))
            Assert.Contains(folio.ToString(), texto)
            Assert.Contains("CLORO", texto)
        End Using
    End Sub

    ' "Imprimir" by a requester who has stored no signature yet: the PDF is still written.
    <Fact>
    Public Sub PrintWithoutSignatureWritesPdf()
        Dim usuario = CInt(Valor("INSERT INTO Usuarios (nombre_usuario, [contraseña_usuario], nombre_completo, correo, IdTipoUsuario, id_departamento, id_unidadNegocio) VALUES ('almacensinfirma', '1234', 'ALMACEN SIN FIRMA', 'almacensinfirma@empresa.example', 4, 33, 1); SELECT SCOPE_IDENTITY()"))
        Assert.Single(Imprimir("almacensinfirma", Requisicion(usuario)))
    End Sub

    ' almacen's Cambiar Firma: the drawn signature is stored as a PNG and named in USUARIOS.firma_usuario.
    <Fact>
    Public Sub SignatureIsDrawnAndStored()
        Using m = Principal(Of frmMainAlmacen)("almacen")
            Paso(Of frmDibujarFirma)(Sub(f)
                                         Dim raton = Sub(metodo As String, x As Integer)
                                                         GetType(Control).GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.pctFirma, New Object() {New MouseEventArgs(MouseButtons.Left, 1, x, 40, 0)})
                                                     End Sub
                                         raton("OnMouseDown", 10) : raton("OnMouseMove", 90) : raton("OnMouseUp", 90)
                                         Clic(f, "btnGuardar")
                                     End Sub)
            Ejecutar(Sub() Clic(m, "Button2"))
        End Using
        Dim ruta = CStr(Valor("SELECT firma_usuario FROM Usuarios WHERE id_usuario = 4"))
        Assert.StartsWith("/Requisiciones/FIRMA_4_", ruta)
        Using firma As New Drawing.Bitmap(ConfigurationManager.AppSettings("FilePath") & ruta)
            Assert.True(firma.GetPixel(50, 40).R < 128, "the stroke is not in the stored signature")
        End Using
    End Sub

    ' GENERAR REQUISICIÓN's refusals, in one new requisition of a purchasing-department requester (who may pick
    ' packaging products): no quantity, no reason, packaging mixed with other products, too short observations;
    ' closing discards the folio.
    <Fact>
    Public Sub NewRequisitionRefusals()
        Valor("INSERT INTO Usuarios (nombre_usuario, [contraseña_usuario], nombre_completo, firma_usuario, id_autorizante1, IdTipoUsuario, id_departamento, id_unidadNegocio) VALUES ('solicita8', '1234', 'SOLICITA COMPRAS', '/firmas/solicita.png', 2, 1, 8, 1)")
        Dim folio As Integer, lineas As New List(Of Integer)
        Using m = Principal(Of frmMainSolicita)("solicita8")
            Luego(Of frmNuevaRequisicion)(Sub(f)
                                              folio = CInt(f.lblFolio.Text)
                                              For Each linea In {({"", "1", "OFICINA"}), ({"2", "1", ""}), ({"2", "1", "OFICINA"}), ({"5", "4", "CAJAS"})}
                                                  f.txtCantidad.Text = linea(0)
                                                  f.cmbDescripcionProducto.SelectedValue = CInt(linea(1))
                                                  f.txtMotivo.Text = linea(2)
                                                  Clic(f, "Button1")
                                                  lineas.Add(f.dgv_Detalle.Rows.Count)
                                              Next
                                              f.txtObservaciones.Text = "CORTA"
                                              Clic(f, "Button2")
                                              f.Close()
                                          End Sub)
            Ejecutar(Sub() Clic(m, "btnNuevaRequisicion"))
        End Using
        Assert.Equal({0, 0, 1, 1}, lineas)
        Assert.Equal(4, Mensajes.Count)
        Assert.StartsWith("El campo cantidad es invalido", Mensajes(0))
        Assert.StartsWith("El campo motivo es invalido", Mensajes(1))
        Assert.StartsWith("No está permitido combinar material de empaque", Mensajes(2))
        Assert.StartsWith("El campo observaciones debe incluir", Mensajes(3))
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM requisicion WHERE id_requi = @p0", folio)))
    End Sub

    ' MATERIAL EMPAQUE's exchange rate: a purchase in dollars is refused without a rate, and with one its amounts in
    ' pesos use it.
    <Fact>
    Public Sub PackagingPurchaseInDollarsNeedsRate()
        Dim folio As Integer, lineas As New List(Of Integer)
        Using m = Principal(Of frmMainAlmacen)("almacen")
            Luego(Of frmRequisicionMaterialEmpaque)(Sub(f)
                                                        folio = CInt(f.lblFolio.Text)
                                                        f.cbTipoMoneda.SelectedValue = 2
                                                        For Each tipoCambio In {"", "17"}
                                                            f.txtTipoCambio.Text = tipoCambio
                                                            f.txtCantidad.Text = "10"
                                                            f.cmbDescripcionProducto.SelectedValue = 4
                                                            f.txtPrecioUnitario.Text = "12"
                                                            f.txtMotivo.Text = "CAJAS PARA EMPAQUE"
                                                            Clic(f, "btnInsertarPartida")
                                                            lineas.Add(f.dgv_Detalle.Rows.Count)
                                                        Next
                                                        Clic(f, "btnSave")
                                                    End Sub)
            Ejecutar(Sub() Clic(m, "btnMaterialEmpaque"))
        End Using
        Assert.Equal({0, 1}, lineas)
        Assert.Contains("Tienes que especificar un tipo de cambio para monedas extranjeras.", Mensajes)
        Assert.Equal(2040D, CDec(Valor("SELECT importemx FROM requisicion_detalle WHERE id_requi = @p0", folio)))
    End Sub

    ' "Editar" and "Eliminar" of the list refuse what is past the requester: editing an authorized requisition,
    ' deleting one already in a purchase list.
    <Fact>
    Public Sub ListRefusesEditingAuthorizedAndDeletingPurchased()
        Dim autorizada = Requisicion(1, 3)
        Dim comprada = Requisicion(1, 3)
        Valor("INSERT INTO ListaCompra (id_requisicion) VALUES (@p0)", comprada)
        Using m = Principal(Of frmMainSolicita)("solicita")
            Luego(Of frmRequisicionesS)(Sub(f)
                                            f.cmbFiltro.SelectedValue = 3
                                            Tecla(f.txtSearch, Keys.Enter)
                                            ClicCelda(f.dgv_Requisiciones, Fila(f.dgv_Requisiciones, "ID", autorizada), 12)
                                            ClicCelda(f.dgv_Requisiciones, Fila(f.dgv_Requisiciones, "ID", comprada), 13)
                                            f.Close()
                                        End Sub)
            Ejecutar(Sub() Clic(m, "btnMisRequisiciones"))
        End Using
        Assert.Equal({"Esta requisición ya esta autorizada. No se puede modificar.", "La requisicion ya esta en proceso de compra y no se puede eliminar"}, Mensajes)
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM requisicion WHERE id_requi = @p0", comprada)))
    End Sub
End Class
