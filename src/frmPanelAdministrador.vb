Imports System.Data.SqlClient

''' <summary>
''' Admin panel of user type 5, opened by frmLogin.
''' </summary>
Public Class frmPanelAdministrador

    Private Sub frmPanelAdministrador_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim cmd As New SqlCommand("select nombre_completo from USUARIOS where id_usuario= @id_usuario", conexion)
            cmd.Parameters.AddWithValue("@id_usuario", usuarioID)
            lblUsuario.Text = cmd.ExecuteScalar()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnSynContpaq_Click(sender As Object, e As EventArgs) Handles btnSynContpaq.Click
        IISingleLista = False
        Abrir(frmSynContpaq)
    End Sub

    Private Sub btnProductos_Click(sender As Object, e As EventArgs) Handles btnProductos.Click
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

    ''' <summary>
    ''' Disposing after each use makes the next click open a fresh default instance.
    ''' </summary>
    Private Sub Abrir(frm As Form)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub frmPanelAdministrador_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If MsgBox("¿Esta seguro de salir del programa?", vbCritical + vbYesNo) = vbYes Then
            End
        Else
            e.Cancel = True
        End If
    End Sub
End Class
