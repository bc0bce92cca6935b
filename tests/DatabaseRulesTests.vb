Imports System.Data.SqlClient

' Rules carried by the stored procedures of db/02_procedures.sql, exercised through the program's managers and
' the SQL Server stand-in: the purchasing grid (SHOP_GetRequisDetalle and its filters), the purchasing
' authorization (SHOP_AuthorizeRequi) and the percentages of purchase lists (SHOP_FixPercentages,
' SHOP_CalculatePercentageListaCompra). Each test makes its own requisition, found again by a unique reason text.
Public Class DatabaseRulesTests
    Private Shared Function Conn() As SqlConnection
        If conexion Is Nothing OrElse conexion.State <> ConnectionState.Open Then abrirConexion()
        usuarioRegistrado("compras")
        Return conexion
    End Function

    Private Shared Function Scalar(sql As String, ParamArray args() As Object) As Object
        Dim cmd As New SqlCommand(sql, Conn())
        For i = 0 To args.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, args(i))
        Next
        Return cmd.ExecuteScalar()
    End Function

    ' A finished requisition of the requester (unit 2) emitted on 2001-01-10, authorized (status 3), not yet
    ' verified by purchasing; returns its id.
    Private Shared Function NewRequisition(Optional unit As Integer = 2) As Integer
        Dim id = CInt(Scalar("INSERT INTO REQUISICION (id_usuario, status_requi, terminado) VALUES (@p0, 3, 1); SELECT SCOPE_IDENTITY()",
                             CInt(Scalar("SELECT id_usuario FROM Usuarios WHERE nombre_usuario = 'solicita'"))))
        Scalar("UPDATE REQUISICION SET id_unidadNegocio = @p0, id_autorizante = 2, check_autoriza = 1, IsVerified = 0 WHERE id_requi = @p1", unit, id)
        Scalar("INSERT INTO fechas_requisicion (id_requi, fecha_emision, fecha_revision, fecha_autorizacion) VALUES (@p0, @p1, @p1, @p1)",
               id, "10/01/2001 09:30:00")
        Return id
    End Function

    Private Shared Function NewLine(idRequi As Integer, motivo As String, status As Integer, Optional priority As Integer = 1,
                                    Optional cantidad As Decimal = 1, Optional precio As Decimal = 0, Optional idLista As Integer = 0) As Integer
        Return CInt(Scalar("INSERT INTO REQUISICION_DETALLE (cantidad, precio_unitario, importe, producto, motivo, id_requi, terminado_detalle, recibido, " &
                           "id_listaCompra, cantidad_recibida, precio_unitario_almacen, porcentaje, id_segmentoNegocio, status_partida, CantidadOriginal, id_prioridad) " &
                           "VALUES (@p0, @p1, @p2, 1, @p3, @p4, 1, 0, @p5, 0, 0, 0, 48, @p6, @p0, @p7); SELECT SCOPE_IDENTITY()",
                           cantidad, precio, cantidad * precio, motivo, idRequi, idLista, status, priority))
    End Function

    Private Shared Function Ids(ParamArray values() As Integer) As DataTable
        Dim dt As New DataTable()
        dt.Columns.Add("id", GetType(Integer))
        For Each v In values
            dt.Rows.Add(v)
        Next
        Return dt
    End Function

    ' The id_detalle of the rows the grid procedure returns for the search text, sorted.
    Private Shared Function Grid(status As DataTable, units As DataTable, search As String, Optional showAll As Boolean = True,
                                 Optional urgent As Boolean = False, Optional revision As Boolean = False,
                                 Optional dateType As Integer = 0, Optional fromDate As Date? = Nothing, Optional toDate As Date? = Nothing) As List(Of Integer)
        Dim m As New RequisicionesManager()
        m.GetRequisicionDetalle(status, units, fromDate, toDate, dateType, showAll, search, urgent, revision)
        ' An empty result makes the manager read Rows(0) of nothing ("Error: There is no row at position 0.").
        Assert.DoesNotContain("SQL Error", m._message)
        Return m._dataTable.Rows.Cast(Of DataRow)().Where(Function(r) m._dataTable.Columns.Contains("id_detalle")) _
            .Select(Function(r) CInt(r("id_detalle"))).OrderBy(Function(x) x).ToList()
    End Function

    <Fact>
    Public Sub PurchasingGridAppliesStatusUnitUrgencyDateAndRevisionFilters()
        Dim tag = "RULES-GRID-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim req = NewRequisition()
        Dim pending = NewLine(req, tag, 3)
        Dim urgentInTransit = NewLine(req, tag, 5, priority:=2)
        NewLine(req, tag, 1) ' not yet authorized: never listed
        Dim draft = NewRequisition()
        Scalar("UPDATE REQUISICION SET terminado = 0 WHERE id_requi = @p0", draft)
        NewLine(draft, tag, 3) ' unfinished requisition: never listed

        Assert.Equal({pending}, Grid(Ids(3), Ids(2), tag))
        Assert.Equal({pending, urgentInTransit}, Grid(Ids(3, 5), Ids(2), tag))
        Assert.Equal({pending, urgentInTransit}, Grid(Ids(), Ids(), tag))        ' no status / unit chosen: all
        Assert.Empty(Grid(Ids(3, 5), Ids(1), tag))                                 ' other business unit
        Assert.Equal({urgentInTransit}, Grid(Ids(), Ids(), tag, urgent:=True))     ' priority 2 only
        Assert.Empty(Grid(Ids(), Ids(), tag, showAll:=False))                     ' not verified by purchasing
        Assert.Equal({pending, urgentInTransit}, Grid(Ids(), Ids(), tag, dateType:=1, fromDate:=New Date(2001, 1, 1), toDate:=New Date(2001, 1, 10)))
        Assert.Empty(Grid(Ids(), Ids(), tag, dateType:=1, fromDate:=New Date(2001, 1, 11), toDate:=New Date(2001, 2, 28)))

        Dim mv As New SqlCommand("SHOP_MoveRevision", Conn()) With {.CommandType = CommandType.StoredProcedure}
        mv.Parameters.AddWithValue("@idDetalle", pending) : mv.Parameters.AddWithValue("@Motivo", "precio") : mv.Parameters.AddWithValue("@IdUserCreated", usuarioID)
        mv.ExecuteNonQuery()
        Assert.Equal({pending}, Grid(Ids(), Ids(), tag, revision:=True))

        Dim m As New RequisicionesManager()
        m.GetRequisicionDetalle(Ids(3), Ids(2), Nothing, Nothing, 0, True, tag, False, False)
        Dim row = m._dataTable.Rows(0)
        Assert.Equal(3, Convert.ToInt32(row("status_partida")))
        Assert.Equal("VILLITA FRESH FOOD", row("UnidadNegocio"))
        Assert.Equal(req, Convert.ToInt32(row("id_requi")))
        Assert.True(CBool(row("IsRevision")))
        Assert.False(CBool(row("IsVerified")))
        Assert.Equal(0, Convert.ToInt32(row("idOrdenServicio")))
    End Sub

    <Fact>
    Public Sub PurchasingAuthorizationCoversTheWholeRequisitionAndNeedsAnAuthorizedOne()
        Dim tag = "RULES-AUTH-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim req = NewRequisition()
        Dim first = NewLine(req, tag, 3)
        Dim second = NewLine(req, tag, 3)
        Conn()
        Dim m As New RequisicionesManager()
        m.AuthorizeRequi(first, True, usuarioID)
        Assert.True(CBool(m._result), m._message)
        Assert.Equal(1, Convert.ToInt32(Scalar("SELECT IsVerified FROM requisicion WHERE id_requi = @p0", req)))
        Assert.Equal(usuarioID, Convert.ToInt32(Scalar("SELECT IdUserAuthCompras FROM requisicion WHERE id_requi = @p0", req)))
        Assert.Equal({first, second}, Grid(Ids(), Ids(), tag, showAll:=False)) ' both lines now visible to everyone

        m.AuthorizeRequi(second, False, usuarioID)
        Assert.True(CBool(m._result), m._message)
        Assert.Equal(0, Convert.ToInt32(Scalar("SELECT IsVerified FROM requisicion WHERE id_requi = @p0", req)))
        Assert.Empty(Grid(Ids(), Ids(), tag, showAll:=False))

        Dim requested = NewRequisition()
        Scalar("UPDATE REQUISICION SET status_requi = 1 WHERE id_requi = @p0", requested)
        m.AuthorizeRequi(NewLine(requested, tag, 1), True, usuarioID)
        Assert.False(CBool(m._result))
        Assert.Equal(0, Convert.ToInt32(Scalar("SELECT IsVerified FROM requisicion WHERE id_requi = @p0", requested)))
        m.AuthorizeRequi(-1, True, usuarioID)
        Assert.False(CBool(m._result))
    End Sub

    <Fact>
    Public Sub ListPercentagesFollowReceivedQuantitiesAndTheInvoice()
        Dim tag = "RULES-PCT-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim req = NewRequisition()
        Dim lista = CInt(Scalar("INSERT INTO ListaCompra (id_requisicion, monto_total, fecha, status_lista) VALUES (@p0, '0', @p1, 4); SELECT SCOPE_IDENTITY()",
                                req, "10/01/2001 10:00:00"))
        Dim paper = NewLine(req, tag, 5, cantidad:=10, precio:=120, idLista:=lista)
        Dim tool = NewLine(req, tag, 5, cantidad:=4, precio:=85, idLista:=lista)
        Scalar("UPDATE requisicion_detalle SET cantidad_recibida = 10 WHERE id_detalle = @p0", paper)
        Scalar("UPDATE requisicion_detalle SET cantidad_recibida = 2 WHERE id_detalle = @p0", tool)

        ' As frmRequisicionMaterialEmpaque.restorePorcentajes calls it: (requisition, list).
        Dim m As New RequisicionesManager()
        m.RecalculatePercentage(req, lista)
        Assert.True(CBool(m._result), m._message)
        Assert.Equal(1540D, Convert.ToDecimal(Scalar("SELECT monto_total FROM ListaCompra WHERE id_ListaCompra = @p0", lista)))
        Assert.Equal(77D, Convert.ToDecimal(Scalar("SELECT porcentaje FROM ListaCompra WHERE id_ListaCompra = @p0", lista))) ' 12 of 14 * 90
        Assert.Equal(0, Convert.ToInt32(Scalar("SELECT estatus FROM ListaCompra WHERE id_ListaCompra = @p0", lista)))
        Assert.Equal(90D, Convert.ToDecimal(Scalar("SELECT porcentaje FROM requisicion_detalle WHERE id_detalle = @p0", paper)))
        Assert.Equal(45D, Convert.ToDecimal(Scalar("SELECT porcentaje FROM requisicion_detalle WHERE id_detalle = @p0", tool)))
        Assert.Equal(5, Convert.ToInt32(Scalar("SELECT status_partida FROM requisicion_detalle WHERE id_detalle = @p0", paper)))
        Assert.Equal(77D, Convert.ToDecimal(Scalar("SELECT porcentaje FROM requisicion WHERE id_requi = @p0", req)))

        ' frmEditarPartida: a new price, then the inline EXEC with named arguments.
        Scalar("UPDATE requisicion_detalle SET precio_unitario = @p0 WHERE id_detalle = @p1", 100D, paper)
        Dim fix As New SqlCommand("EXEC SHOP_FixPercentages @idListaCompraOriginal = @idListaCompra, @idRequi = @idRequi ", Conn())
        fix.Parameters.AddWithValue("@idListaCompra", lista) : fix.Parameters.AddWithValue("@idRequi", req)
        fix.ExecuteNonQuery()
        Assert.Equal(1340D, Convert.ToDecimal(Scalar("SELECT monto_total FROM ListaCompra WHERE id_ListaCompra = @p0", lista)))

        ' Invoice received, then frmMainValida "Cancelar Pendientes" on the tool line.
        Scalar("UPDATE ListaCompra SET FacturaRecibida = 1 WHERE id_ListaCompra = @p0", lista)
        Scalar("UPDATE requisicion_detalle SET cantidad = cantidad_recibida, fecha_recepcion = GETDATE() WHERE id_detalle = @p0", tool)
        Using cmd As New SqlCommand("SHOP_CalculatePercentageListaCompra", Conn())
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@idListaCompraOriginal", lista)
            cmd.Parameters.AddWithValue("@idRequi", req)
            cmd.ExecuteNonQuery()
        End Using
        Assert.Equal(100D, Convert.ToDecimal(Scalar("SELECT porcentaje FROM ListaCompra WHERE id_ListaCompra = @p0", lista)))
        Assert.Equal(1, Convert.ToInt32(Scalar("SELECT estatus FROM ListaCompra WHERE id_ListaCompra = @p0", lista)))
        Assert.Equal(6, Convert.ToInt32(Scalar("SELECT status_partida FROM requisicion_detalle WHERE id_detalle = @p0", paper)))
        Assert.Equal(6, Convert.ToInt32(Scalar("SELECT status_partida FROM requisicion_detalle WHERE id_detalle = @p0", tool)))
        Assert.Equal(100D, Convert.ToDecimal(Scalar("SELECT porcentaje FROM requisicion WHERE id_requi = @p0", req)))
    End Sub
End Class
