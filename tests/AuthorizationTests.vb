Imports System.Reflection

' Authorization: the queue frmRequisicionesA as autoriza opens it from frmMainAutoriza and as compras
' (second authorizer of solicita) from frmMainValida's "AUTORIZAR", and the dialogs its VER opens.
Public Class AuthorizationTests
    ' A finished requisition of solicita (autorizante1: autoriza, autorizante2: compras) with one line, in a status, saved
    ' as frmNuevaRequisicion saves one (no supplier chosen: id_proveedor 0).
    Private Shared Function Requisicion(status As Integer) As Integer
        Dim id = CInt(Valor("INSERT INTO requisicion (id_usuario, IdUserCreated, status_requi, terminado, id_autorizante, id_unidadNegocio, check_autoriza, observacion_solicita, id_proveedor) " &
                            "VALUES (1, 1, @p0, 1, 2, 1, @p1, 'PRUEBA AUTORIZACION', 0); SELECT SCOPE_IDENTITY()", status, If(status >= 3, 1, 0)))
        Valor("INSERT INTO fechas_requisicion (id_requi, fecha_emision) VALUES (@p0, GETDATE())", id)
        Valor("INSERT INTO requisicion_detalle (id_requi, producto, cantidad, motivo, status_partida, id_segmentoNegocio, terminado_detalle) VALUES (@p0, 1, 2, 'PRUEBA', @p1, 17, 1)", id, status)
        Return id
    End Function

    Private Shared Function Folios(g As DataGridView) As List(Of Integer)
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells(1).Value)).ToList()
    End Function

    Private Shared Function Fila(g As DataGridView, folio As Integer) As Integer
        Return Folios(g).IndexOf(folio)
    End Function

    ' The user picks an item of a drop-down list (the value, then the SelectionChangeCommitted that only a user's pick raises).
    Private Shared Sub Elegir(combo As ComboBox, valor As Object)
        combo.SelectedValue = valor
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(combo, {EventArgs.Empty})
        Bombear()
    End Sub

    ' autoriza's queue lists the requisitions waiting for it and counts them; AUTORIZAR authorizes one (header,
    ' dates, lines, mail queued to purchasing) and the list is rebuilt without it.
    <Fact>
    Public Sub QueueAuthorizesARequisition()
        Dim a = Requisicion(1), b = Requisicion(1)
        Dim antes, despues As List(Of Integer)
        Dim cuentas As New List(Of String)
        Using m = Principal(Of frmMainAutoriza)("autoriza")
            Cuando(Of frmRequisicionesA)(Sub(f)
                                             Dim g = Control(Of DataGridView)(f, "dgv_Requisiciones")
                                             antes = Folios(g)
                                             cuentas.Add(g.RowCount & "=" & Control(Of Label)(f, "Label4").Text)
                                             Luego(f, Sub()
                                                          ClicCelda(g, Fila(g, a), 8)
                                                          despues = Folios(g)
                                                          cuentas.Add(g.RowCount & "=" & Control(Of Label)(f, "Label4").Text)
                                                      End Sub)
                                         End Sub)
            Responder("OK", "autorizar")
            Ejecutar(Sub() Clic(m, "btnAutorizar"))
        End Using
        Assert.Contains(a, antes) : Assert.Contains(b, antes)
        Assert.DoesNotContain(a, despues) : Assert.Contains(b, despues)
        Assert.All(cuentas, Sub(c) Assert.Equal(c.Split("="c)(0), c.Split("="c)(1)))
        Assert.Equal(3, CInt(Valor("SELECT status_requi FROM requisicion WHERE id_requi = @p0 AND check_autoriza = 1", a)))
        Assert.Equal(3, CInt(Valor("SELECT status_partida FROM requisicion_detalle WHERE id_requi = @p0", a)))
        Assert.False(IsDBNull(Valor("SELECT fecha_autorizacion FROM fechas_requisicion WHERE id_requi = @p0", a)))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM FailedEmails WHERE Subject = @p0", "Se ha autorizado una requisición con Folio: #" & a)))
        Assert.Equal(1, CInt(Valor("SELECT status_requi FROM requisicion WHERE id_requi = @p0", b)))
    End Sub

    ' With TODAS ticked (AUTORIZADA chosen before): the queue lists the filled requisitions of autoriza's requesters
    ' once each, in revision or validated (as purchasing leaves them: llena_full 1, a supplier), and VER opens the
    ' view of the status; unticking it goes back to the AUTORIZADA list, which holds the validated one without
    ' check_autoriza (no estimated delivery date recorded).
    <Fact>
    Public Sub AllListsEachRequisitionOnceAndOpensItsView()
        Dim r = Requisicion(2), v = Requisicion(4)
        Valor("UPDATE requisicion SET llena_full = 1, id_proveedor = 1, check_autoriza = 0 WHERE id_requi IN (@p0, @p1)", r, v)
        Dim todas As List(Of Integer) = Nothing, autorizadas As List(Of Integer) = Nothing
        Dim vista As Form = Nothing
        Using m = Principal(Of frmMainAutoriza)("autoriza")
            Cuando(Of frmRequisicionesA)(Sub(f)
                                             Dim g = Control(Of DataGridView)(f, "dgv_Requisiciones")
                                             Elegir(Control(Of ComboBox)(f, "cmbFiltro"), 3)
                                             Control(Of CheckBox)(f, "CheckBox1").Checked = True
                                             todas = Folios(g)
                                             Luego(f, Sub()
                                                          ClicCelda(g, Fila(g, v), 7)
                                                          Control(Of CheckBox)(f, "CheckBox1").Checked = False
                                                          autorizadas = Folios(g)
                                                          f.Close()
                                                      End Sub)
                                         End Sub)
            Cuando(Of frmRequiValidadaA)(Sub(f)
                                             vista = f
                                             f.DialogResult = DialogResult.Cancel
                                         End Sub)
            Try
                Ejecutar(Sub() Clic(m, "btnAutorizar"))
            Finally
                vista?.Dispose()
            End Try
        End Using
        Assert.Equal(1, todas.Where(Function(x) x = r).Count())
        Assert.Equal(1, todas.Where(Function(x) x = v).Count())
        Assert.Contains(v, autorizadas)
    End Sub

    ' VER on a requested requisition opens frmFirmarRequisicion with its lines; "Firmar y Autorizar" authorizes it
    ' and the queue is rebuilt without it.
    <Fact>
    Public Sub SignAndAuthorizeFromTheDetail()
        Dim a = Requisicion(1)
        Dim firmar As Form = Nothing
        Dim lineas = -1
        Dim despues As List(Of Integer)
        Using m = Principal(Of frmMainAutoriza)("autoriza")
            Cuando(Of frmRequisicionesA)(Sub(f)
                                             Dim g = Control(Of DataGridView)(f, "dgv_Requisiciones")
                                             Luego(f, Sub()
                                                          ClicCelda(g, Fila(g, a), 7)
                                                          despues = Folios(g)
                                                          f.Close()
                                                      End Sub)
                                         End Sub)
            Cuando(Of frmFirmarRequisicion)(Sub(f)
                                                firmar = f
                                                lineas = Control(Of DataGridView)(f, "dgv_Detalle").RowCount
                                                Luego(f, Sub() Clic(f, "Button2"))
                                            End Sub)
            Responder("OK", "autorizar")
            Try
                Ejecutar(Sub() Clic(m, "btnAutorizar"))
            Finally
                firmar?.Dispose()
            End Try
        End Using
        Assert.Equal(1, lineas)
        Assert.DoesNotContain(a, despues)
        Assert.Equal(3, CInt(Valor("SELECT status_requi FROM requisicion WHERE id_requi = @p0 AND check_autoriza = 1", a)))
        Assert.Equal(3, CInt(Valor("SELECT status_partida FROM requisicion_detalle WHERE id_requi = @p0", a)))
    End Sub

    ' Purchasing (frmMainValida "AUTORIZAR", VER) cannot sign, only reject or return: RECHAZAR with a reason sends
    ' the requisition back (status 2, its lines 2, the revision date of that requisition only); "Habilitar Edicion"
    ' returns another one for editing and leaves its status.
    <Fact>
    Public Sub PurchasingRejectsOrReturnsForEditing()
        Dim a = Requisicion(1), b = Requisicion(1)
        Dim abiertas As New List(Of Form)
        Dim firmaActiva = True
        Using m = Principal(Of frmMainValida)("compras")
            Try
                Dim g As DataGridView = Nothing
                Cuando(Of frmRequisicionesA)(Sub(f)
                                                 abiertas.Add(f)
                                                 g = Control(Of DataGridView)(f, "dgv_Requisiciones")
                                             End Sub)
                Ejecutar(Sub() Clic(m, "Button6"))
                For Each paso In {(a, "Button1", "FALTA COTIZACION"), (b, "btnAllowEdit", "CAMBIAR CANTIDAD")}
                    Cuando(Of frmFirmarRequisicion)(Sub(f)
                                                        abiertas.Add(f)
                                                        firmaActiva = Control(Of Button)(f, "Button2").Enabled
                                                        Luego(f, Sub() Clic(f, "Button1"))
                                                    End Sub)
                    Cuando(Of frmCapturaObservacion)(Sub(f)
                                                         Control(Of TextBox)(f, "TextBox1").Text = paso.Item3
                                                         Luego(f, Sub() Clic(f, paso.Item2))
                                                     End Sub)
                    Ejecutar(Sub() ClicCelda(g, Fila(g, paso.Item1), 7))
                    abiertas.Last().Dispose() ' the dialog that frmRequisicionesA keeps: the next VER opens a fresh one
                    If paso.Item1 = a Then Assert.True(IsDBNull(Valor("SELECT fecha_revision FROM fechas_requisicion WHERE id_requi = @p0", b)))
                Next
            Finally
                abiertas.ForEach(Sub(f) f.Dispose())
            End Try
        End Using
        Assert.False(firmaActiva)
        Assert.Equal(2, CInt(Valor("SELECT status_requi FROM requisicion WHERE id_requi = @p0 AND observacion_autoriza = 'FALTA COTIZACION'", a)))
        Assert.Equal(2, CInt(Valor("SELECT status_partida FROM requisicion_detalle WHERE id_requi = @p0", a)))
        Assert.False(IsDBNull(Valor("SELECT fecha_revision FROM fechas_requisicion WHERE id_requi = @p0", a)))
        Assert.True(CBool(Valor("SELECT IsEditable FROM requisicion WHERE id_requi = @p0 AND observacion_autoriza = 'CAMBIAR CANTIDAD'", b)))
        Assert.Equal(1, CInt(Valor("SELECT status_requi FROM requisicion WHERE id_requi = @p0", b)))
    End Sub

    ' RECHAZAR in VER's detail for a requester without a mail address: the rejection is stored and the detail closes.
    <Fact>
    Public Sub RejectsARequisitionOfARequesterWithoutMail()
        Dim a = Requisicion(1)
        Dim firmar As Form = Nothing
        Valor("UPDATE Usuarios SET correo = NULL WHERE id_usuario = 1")
        Try
            Using m = Principal(Of frmMainAutoriza)("autoriza")
                Luego(Of frmRequisicionesA)(Sub(f)
                                                Dim g = Control(Of DataGridView)(f, "dgv_Requisiciones")
                                                ClicCelda(g, Fila(g, a), 7)
                                                f.Close()
                                            End Sub)
                Cuando(Of frmFirmarRequisicion)(Sub(f)
                                                    firmar = f
                                                    Luego(f, Sub() Clic(f, "Button1"))
                                                End Sub)
                Luego(Of frmCapturaObservacion)(Sub(f)
                                                    Control(Of TextBox)(f, "TextBox1").Text = "SIN CORREO"
                                                    Clic(f, "Button1")
                                                End Sub)
                Ejecutar(Sub() Clic(m, "btnAutorizar"))
            End Using
        Finally
            firmar?.Dispose()
            Valor("UPDATE Usuarios SET correo = 'solicita@empresa.example' WHERE id_usuario = 1")
        End Try
        Assert.Equal(2, CInt(Valor("SELECT status_requi FROM requisicion WHERE id_requi = @p0 AND observacion_autoriza = 'SIN CORREO'", a)))
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM FailedEmails WHERE EmailAddress = ''")))
    End Sub

    ' With AUTORIZADA chosen the queue lists what autoriza authorized; VER shows a validated requisition
    ' (frmRequiValidadaA) and an authorized one (frmRequiAutorizada) read only.
    <Fact>
    Public Sub ViewsAuthorizedAndValidatedRequisitions()
        Dim c = Requisicion(3), d = Requisicion(4)
        Dim vistas As New List(Of String)
        Dim dialogos As New List(Of Form)
        Dim leer = Sub(f As Form)
                       dialogos.Add(f)
                       vistas.Add(Control(Of Label)(f, "lblFolio").Text & " " & Control(Of Label)(f, "lblSolicita").Text)
                   End Sub
        Using m = Principal(Of frmMainAutoriza)("autoriza")
            Cuando(Of frmRequisicionesA)(Sub(f)
                                             Dim g = Control(Of DataGridView)(f, "dgv_Requisiciones")
                                             Elegir(Control(Of ComboBox)(f, "cmbFiltro"), 3)
                                             Luego(f, Sub()
                                                          ClicCelda(g, Fila(g, d), 7)
                                                          ClicCelda(g, Fila(g, c), 7)
                                                          f.Close()
                                                      End Sub)
                                         End Sub)
            Cuando(Of frmRequiValidadaA)(Sub(f)
                                             leer(f)
                                             f.DialogResult = DialogResult.Cancel ' its close box: ACEPTAR has no handler
                                         End Sub)
            Cuando(Of frmRequiAutorizada)(Sub(f)
                                              leer(f)
                                              Luego(f, Sub() Clic(f, "Button1"))
                                          End Sub)
            Try
                Ejecutar(Sub() Clic(m, "btnAutorizar"))
            Finally
                dialogos.ForEach(Sub(f) f.Dispose())
            End Try
        End Using
        Assert.Equal({d & " SOLICITA PRUEBA", c & " SOLICITA PRUEBA"}, vistas)
    End Sub

    ' The steps of signing a requisition in revision: autoriza's VER opens frmRequiRevision, whose "Firmar y Autorizar"
    ' authorizes it; deshacer then puts back what the test changed, whether the steps passed or not.
    Private Shared Sub FirmarRevision(a As Integer, deshacer As Action)
        Dim revision As Form = Nothing
        Using m = Principal(Of frmMainAutoriza)("autoriza")
            Cuando(Of frmRequisicionesA)(Sub(f)
                                             Dim g = Control(Of DataGridView)(f, "dgv_Requisiciones")
                                             Luego(f, Sub()
                                                          ClicCelda(g, Fila(g, a), 7)
                                                          f.Close()
                                                      End Sub)
                                         End Sub)
            Cuando(Of frmRequiRevision)(Sub(f)
                                            revision = f
                                            Luego(f, Sub() Clic(f, "Button2"))
                                        End Sub)
            Responder("OK", "autorizar")
            Try
                Ejecutar(Sub() Clic(m, "btnAutorizar"))
            Finally
                revision?.Dispose()
                deshacer()
            End Try
        End Using
    End Sub

    ' A requisition returned for revision with no observation or amount recorded opens in frmRequiRevision, and
    ' "Firmar y Autorizar" authorizes it.
    <Fact>
    Public Sub AuthorizesARevisionWithoutObservationOrAmount()
        Dim a = Requisicion(2)
        Valor("UPDATE requisicion SET observacion_solicita = NULL, monto_aprobado = NULL WHERE id_requi = @p0", a)
        ' Then back to the amount and observation of the other requisitions of solicita's lists.
        FirmarRevision(a, Sub() Valor("UPDATE requisicion SET observacion_solicita = 'PRUEBA AUTORIZACION', monto_aprobado = 0 WHERE id_requi = @p0", a))
        Assert.Equal(3, CInt(Valor("SELECT status_requi FROM requisicion WHERE id_requi = @p0 AND check_autoriza = 1", a)))
        Assert.Equal(3, CInt(Valor("SELECT status_partida FROM requisicion_detalle WHERE id_requi = @p0", a)))
    End Sub

    ' A revision whose line has no motive and names a product without a unit is authorized in frmRequiRevision,
    ' and the mail queued to purchasing lists that line.
    <Fact>
    Public Sub AuthorizesARevisionWithALineWithoutMotiveOrUnit()
        Dim a = Requisicion(2)
        Dim unidad = Valor("SELECT id_unidad FROM productos WHERE id_producto = 7")
        Valor("UPDATE requisicion_detalle SET motivo = NULL, producto = 7 WHERE id_requi = @p0", a)
        Valor("UPDATE productos SET id_unidad = NULL WHERE id_producto = 7")
        FirmarRevision(a, Sub() Valor("UPDATE productos SET id_unidad = @p0 WHERE id_producto = 7", unidad))
        Assert.Equal(3, CInt(Valor("SELECT status_requi FROM requisicion WHERE id_requi = @p0 AND check_autoriza = 1", a)))
        Assert.Contains("DETERGENTE", CStr(Valor("SELECT Body FROM FailedEmails WHERE Subject = @p0", "Se ha autorizado una requisición con Folio: #" & a)))
    End Sub

    ' An authorized requisition whose line names a product no longer in the catalog still opens read only in
    ' frmRequiAutorizada, the line without a name.
    <Fact>
    Public Sub ViewsAnAuthorizedRequisitionWithAMissingProduct()
        Dim c = Requisicion(3)
        Valor("UPDATE requisicion_detalle SET producto = 999999 WHERE id_requi = @p0", c)
        Dim lineas As New List(Of Object)
        Dim vista As Form = Nothing
        Using m = Principal(Of frmMainAutoriza)("autoriza")
            Cuando(Of frmRequisicionesA)(Sub(f)
                                             Dim g = Control(Of DataGridView)(f, "dgv_Requisiciones")
                                             Elegir(Control(Of ComboBox)(f, "cmbFiltro"), 3)
                                             Luego(f, Sub()
                                                          ClicCelda(g, Fila(g, c), 7)
                                                          f.Close()
                                                      End Sub)
                                         End Sub)
            Cuando(Of frmRequiAutorizada)(Sub(f)
                                              vista = f
                                              For Each r As DataGridViewRow In Control(Of DataGridView)(f, "dgv_Detalle").Rows
                                                  lineas.Add(r.Cells(2).Value)
                                              Next
                                              Luego(f, Sub() Clic(f, "Button1"))
                                          End Sub)
            Try
                Ejecutar(Sub() Clic(m, "btnAutorizar"))
            Finally
                vista?.Dispose()
            End Try
        End Using
        Assert.Equal(1, lineas.Count)
        Assert.True(IsDBNull(lineas(0)))
    End Sub
End Class
