''' <summary>
''' Main window of user type 1 (solicitante), opened by frmLogin.
''' </summary>
Public Class frmMainSolicita

    Private Sub frmMainSolicita_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Fills lblUsuario with the full name for usuarioID.
        MostrarUsuario(lblUsuario)
    End Sub

    Private Sub btnNuevaRequisicion_Click(sender As Object, e As EventArgs) Handles btnNuevaRequisicion.Click
        ' The dialog is modal and disposed on close, so each click starts from a fresh form.
        Abrir(frmNuevaRequisicion)
    End Sub

    Private Sub btnMisRequisiciones_Click(sender As Object, e As EventArgs) Handles btnMisRequisiciones.Click
        Abrir(frmRequisicionesS)
    End Sub

    Private Sub btnFirma_Click(sender As Object, e As EventArgs) Handles btnFirma.Click
        ' Lets the requester draw and store a signature.
        Abrir(frmDibujarFirma)
    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        ' The inherited closing prompt runs here, and yes ends the whole program.
        Me.Close()
    End Sub
End Class
