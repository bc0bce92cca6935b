Imports System.Data.SqlClient
Imports System.Reflection

' Warehouse jobs (type-4 user, frmMainAlmacen) that run through frmRecepcionPedido and frmCapturaObservacion.
Public Class WarehouseJobsTests

    Private Shared Function Scalar(sql As String, ParamArray args() As Object) As Object
        Using cmd As New SqlCommand(sql, conexion)
            For i = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, args(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' A requisition with one purchase list at the given percentage and one line of it, with its dates row.
    Private Shared Function NewListaCompra(porcentaje As Integer, ByRef idDetalle As Integer) As Integer
        Dim idReq As Integer = CInt(Scalar("INSERT INTO requisicion (id_usuario, status_requi, terminado) VALUES (@p0, 4, 1); SELECT SCOPE_IDENTITY();", usuarioID))
        Dim idLista As Integer = CInt(Scalar("INSERT INTO ListaCompra (id_requisicion, porcentaje, estatus) VALUES (@p0, @p1, 0); SELECT SCOPE_IDENTITY();", idReq, porcentaje))
        idDetalle = CInt(Scalar("INSERT INTO requisicion_detalle (id_requi, producto, cantidad, motivo, id_ListaCompra, status_partida) VALUES (@p0, 1, 5, 'prueba', @p1, 5); SELECT SCOPE_IDENTITY();", idReq, idLista))
        Scalar("INSERT INTO fechas_requisicion (id_requi, id_requiDetalle) VALUES (@p0, @p1)", idReq, idDetalle)
        Return idLista
    End Function

    ' Runs a job that may show a message box, closing each box it opens.
    Private Shared Sub AnsweringMessages(job As Action)
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Try
            job()
        Finally
            t.Stop()
            t.Dispose()
        End Try
    End Sub

    Private Shared Sub ValidarEntregaCompleta(idLista As Integer)
        IId_ListaCompra = idLista
        Using frm As New frmRecepcionPedido()
            Dim m = GetType(frmRecepcionPedido).GetMethod("validarEntregaCompleta", BindingFlags.NonPublic Or BindingFlags.Instance)
            AnsweringMessages(Sub() m.Invoke(frm, New Object() {Nothing}))
        End Using
    End Sub

    ' J39: a list that reaches 100 % is closed, its lines get the reception date and their dates row fecha_concretada.
    <Fact>
    Public Sub ListAtHundredPercentIsClosedAndStamped()
        abrirConexion()
        usuarioRegistrado("almacen")
        Dim idDetalle As Integer
        Dim idLista = NewListaCompra(100, idDetalle)

        ValidarEntregaCompleta(idLista)

        Assert.Equal(1, CInt(Scalar("SELECT estatus FROM ListaCompra WHERE id_ListaCompra = @p0", idLista)))
        Assert.False(IsDBNull(Scalar("SELECT fecha_recepcion FROM requisicion_detalle WHERE id_detalle = @p0", idDetalle)))
        Assert.False(IsDBNull(Scalar("SELECT fecha_concretada FROM fechas_requisicion WHERE id_requiDetalle = @p0", idDetalle)))
    End Sub

    ' J39: below 100 % the list stays open and nothing is stamped.
    <Fact>
    Public Sub ListBelowHundredPercentStaysOpen()
        abrirConexion()
        usuarioRegistrado("almacen")
        Dim idDetalle As Integer
        Dim idLista = NewListaCompra(90, idDetalle)

        ValidarEntregaCompleta(idLista)

        Assert.Equal(0, CInt(Scalar("SELECT estatus FROM ListaCompra WHERE id_ListaCompra = @p0", idLista)))
        Assert.True(IsDBNull(Scalar("SELECT fecha_recepcion FROM requisicion_detalle WHERE id_detalle = @p0", idDetalle)))
    End Sub
End Class
