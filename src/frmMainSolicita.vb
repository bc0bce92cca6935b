Imports System.Data.SqlClient

''' <summary>
''' Main window of user type 1 (solicitante), opened by frmLogin.
''' </summary>
Public Class frmMainSolicita

    Private Sub frmMainSolicita_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim cmd As New SqlCommand("select nombre_completo from USUARIOS where id_usuario= @id_usuario", conexion)
            cmd.Parameters.AddWithValue("@id_usuario", usuarioID)
            lblUsuario.Text = cmd.ExecuteScalar()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnNuevaRequisicion_Click(sender As Object, e As EventArgs) Handles btnNuevaRequisicion.Click
        Abrir(frmNuevaRequisicion)
    End Sub

    Private Sub btnMisRequisiciones_Click(sender As Object, e As EventArgs) Handles btnMisRequisiciones.Click
        Abrir(frmRequisicionesS)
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

    Private Sub frmMainSolicita_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If MsgBox("¿Esta seguro de salir del programa?", vbCritical + vbYesNo) = vbYes Then
            End
        Else
            e.Cancel = True
        End If
    End Sub
End Class
