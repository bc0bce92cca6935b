Imports System.Data.SqlClient

''' <summary>
''' What the main windows of user types 1, 2 and 5 share: the user's name in lblUsuario, dialogs
''' opened one at a time, and the exit prompt that ends the program, as frmMainAlmacen asks.
''' </summary>
Public Class frmMainUsuario
    Inherits Form

    Protected Sub MostrarUsuario(lblUsuario As Label)
        Try
            Dim cmd As New SqlCommand("select nombre_completo from USUARIOS where id_usuario= @id_usuario", conexion)
            cmd.Parameters.AddWithValue("@id_usuario", usuarioID)
            lblUsuario.Text = cmd.ExecuteScalar()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Disposing after each use makes the next click open a fresh default instance.
    ''' </summary>
    Protected Sub Abrir(frm As Form)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        If MsgBox("¿Esta seguro de salir del programa?", vbCritical + vbYesNo) = vbYes Then
            End
        Else
            e.Cancel = True
        End If
        MyBase.OnFormClosing(e)
    End Sub
End Class
