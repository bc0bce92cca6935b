Imports System.Data.SqlClient

' J7 Create a requisition: frmNuevaRequisicion reserves a folio when it loads, "AGREGAR" adds a line and
' "GUARDAR REQUISICION" saves it. The message boxes the form shows on the way are closed by a timer.
Public Class NuevaRequisicionTests
    <Fact>
    Public Sub AddsLineAndSavesRequisition()
        abrirConexion()
        Assert.True(usuarioRegistrado("compras"))
        Dim cierraAvisos As New System.Windows.Forms.Timer With {.Interval = 300}
        AddHandler cierraAvisos.Tick, Sub()
                                          For Each aviso In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso Not TypeOf x Is frmNuevaRequisicion).ToList()
                                              aviso.Close()
                                          Next
                                      End Sub
        cierraAvisos.Start()
        Dim folio As Integer
        Using f As New frmNuevaRequisicion
            f.Show()
            folio = CInt(f.lblFolio.Text)
            f.txtCantidad.Text = "2"
            f.cmbDescripcionProducto.SelectedValue = 1
            f.txtMotivo.Text = "PARA LA OFICINA"
            f.Button1.PerformClick()
            Assert.Equal(1, f.dgv_Detalle.Rows.Count)
            f.txtObservaciones.Text = "REQUISICION DE PRUEBA"
            f.Button2.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        cierraAvisos.Stop()
        Assert.Equal("REQUISICION DE PRUEBA", New SqlCommand("SELECT observacion_solicita FROM requisicion WHERE terminado = 1 AND id_requi = " & folio, conexion).ExecuteScalar())
        Assert.Equal(1, CInt(New SqlCommand("SELECT COUNT(*) FROM requisicion_detalle WHERE terminado_detalle = 1 AND status_partida = 1 AND cantidad = 2 AND id_requi = " & folio, conexion).ExecuteScalar()))
    End Sub
End Class
