''' <summary>
''' The requester's name for the supplier rating (frmRequiEntregadaS); see frmCalificarProV.
''' </summary>
Public Class calificarProveedor
    Inherits frmCalificarProV

    Public Sub New()
        Solicitante = True
    End Sub
End Class
