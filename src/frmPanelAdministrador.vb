''' <summary>
''' Admin panel of user type 5, opened by frmLogin.
''' </summary>
Public Class frmPanelAdministrador

    Private Sub frmPanelAdministrador_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MostrarUsuario(lblUsuario)
    End Sub

    Private Sub btnSynContpaq_Click(sender As Object, e As EventArgs) Handles btnSynContpaq.Click
        ' IISingleLista is set to False on every press, just before frmSynContpaq opens. No other
        ' button here touches it, so keep the assignment ahead of Abrir.
        IISingleLista = False
        Abrir(frmSynContpaq)
    End Sub

    Private Sub btnProductos_Click(sender As Object, e As EventArgs) Handles btnProductos.Click
        ' Product search, product check and supplier search open with Show rather than through
        ' Abrir. Show returns at once, so this panel stays usable while they are open.
        frmBuscarProducto.Show()
    End Sub

    Private Sub btnVerificarProductos_Click(sender As Object, e As EventArgs) Handles btnVerificarProductos.Click
        frmVerficarProductos.Show()
    End Sub

    Private Sub btnCategorias_Click(sender As Object, e As EventArgs) Handles btnCategorias.Click
        Abrir(frmCategorias)
    End Sub

    Private Sub btnSubCategorias_Click(sender As Object, e As EventArgs) Handles btnSubCategorias.Click
        Abrir(FrmSubCategorias)
    End Sub

    Private Sub btnProveedores_Click(sender As Object, e As EventArgs) Handles btnProveedores.Click
        frmBuscarProveedor.Show()
    End Sub

    Private Sub btnFirma_Click(sender As Object, e As EventArgs) Handles btnFirma.Click
        Abrir(frmDibujarFirma)
    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
