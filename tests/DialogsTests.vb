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
    Public Sub ProveedoresInsertsSupplier()
        abrirConexion()
        Using f As New frmProveedores(Nothing)
            f.Show()
            C(f, "txtNombre").Text = "PROVEEDOR PRUEBA DIALOGOS"
            C(f, "txtCiudad").Text = "URUAPAN"
            Clic(f, "btnGuardar")
        End Using
        Assert.Equal("URUAPAN", Sql("SELECT City FROM [BD_RenveMex].[dbo].[UTIL_Provider] WHERE ProviderName = 'PROVEEDOR PRUEBA DIALOGOS'"))
    End Sub
End Class
