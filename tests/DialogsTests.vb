Imports System.Configuration
Imports System.Data.SqlClient

' Issue 7 dialogs, through their own handlers: each test shows the form, fills its controls, clicks
' its button and reads back what the job stored.
Public Class DialogsTests
    Private Shared Function C(f As Form, nombre As String) As Object
        Return f.Controls.Find(nombre, True)(0)
    End Function

    ' Clicks a button; a message box it opens is closed after 5 s, so a failing job cannot hang the run.
    Private Shared Sub Clic(f As Form, boton As String)
        Dim t As New Timer With {.Interval = 5000}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               For Each o In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot f).ToList()
                                   o.Close()
                               Next
                           End Sub
        t.Start()
        C(f, boton).PerformClick()
        t.Dispose()
    End Sub

    Private Shared Function Sql(texto As String) As Object
        Return New SqlCommand(texto, conexion).ExecuteScalar()
    End Function

    Private Shared Function NuevaRequisicion() As Integer
        abrirConexion()
        Return CInt(Sql("INSERT INTO requisicion (id_usuario, IdUserCreated, status_requi, terminado, id_proveedor) VALUES (1, 1, 7, 1, 2); SELECT SCOPE_IDENTITY()"))
    End Function

    <Fact>
    Public Sub InsertarCantidadStoresReceivedQuantity()
        Dim requi = NuevaRequisicion()
        Dim lista = CInt(Sql("INSERT INTO ListaCompra (id_requisicion) VALUES (" & requi & "); SELECT SCOPE_IDENTITY()"))
        IIdRequisicionDetalle = CInt(Sql("INSERT INTO requisicion_detalle (id_requi, producto, cantidad, id_ListaCompra, status_partida) VALUES (" & requi & ", 1, 10, " & lista & ", 5); SELECT SCOPE_IDENTITY()"))
        Using f As New frmInsertarCantidad
            f.Show()
            C(f, "nudCantidad").Value = 4
            Clic(f, "btnAceptar")
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        Assert.Equal(4D, CDec(Sql("SELECT cantidad_recibida FROM requisicion_detalle WHERE id_detalle = " & IIdRequisicionDetalle)))
        Assert.Equal(4D, CDec(Sql("SELECT historial_Cantidad FROM HistorialEntrega WHERE id_DetalleRequsicion = " & IIdRequisicionDetalle)))
        Assert.Equal(36D, CDec(Sql("SELECT porcentaje FROM ListaCompra WHERE id_ListaCompra = " & lista)))
    End Sub

    <Fact>
    Public Sub ElegirUnidadMedidaSetsProductUnit()
        abrirConexion()
        Sql("UPDATE productos SET id_unidad = NULL WHERE id_producto = 7")
        Using f As New frmElegirUnidadMedida(7, "DETERGENTE")
            f.Show()
            C(f, "cmbUnidad").SelectedValue = 3
            Clic(f, "btnAceptar")
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        Assert.Equal(3, CInt(Sql("SELECT id_unidad FROM productos WHERE id_producto = 7")))
    End Sub

    <Fact>
    Public Sub CalificarProveedorRatesAndConcludes()
        idRequi = NuevaRequisicion()
        idProveedor = 2
        Using f As New calificarProveedor
            f.Show()
            C(f, "nudCalidad").Value = 6
            Clic(f, "btnAceptar")
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        Assert.Equal(6.0, CDbl(Sql("SELECT EvaluationQuality FROM [BD_RenveMex].[dbo].[UTIL_Provider] WHERE Provider_ID = 2")))
        Assert.Equal(1, CInt(Sql("SELECT calificada_solicita FROM requisicion WHERE status_requi = 8 AND id_requi = " & idRequi)))
    End Sub

    <Fact>
    Public Sub DibujarFirmaStoresSignatureFile()
        abrirConexion()
        usuarioID = 5
        Using f As New frmDibujarFirma
            f.Show()
            Clic(f, "btnGuardar")
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        Dim ruta = Sql("SELECT firma_usuario FROM Usuarios WHERE id_usuario = 5").ToString
        Assert.True(IO.File.Exists(ConfigurationManager.AppSettings("FilePath") & ruta), ruta)
    End Sub
End Class
