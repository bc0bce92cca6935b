' Loads the supplier's name, contact data and three scores on open, lets the user adjust the
' scores, then on accept writes the supplier back with the new scores before flagging the
' requisition. An error from the supplier update stops the handler before the requisition is
' touched. When no supplier was loaded, the rating step is skipped and only the requisition is
' updated.
Imports System.Data.SqlClient

''' <summary>
''' "Concretar pedido": rates the supplier of idRequi (idProveedor, loaded by the calling
''' Entregada form) through DbManager.UpdateProvider, then marks the requisition concretada
''' (status 8) and rated by purchasing (calificada_valida), or by the requester when opened as
''' calificarProveedor (calificada_solicita).
''' </summary>
Public Class frmCalificarProV
    ''' <summary>
    ''' Set to True by the calificarProveedor constructor; it picks which rating flag column the
    ''' accept handler sets.
    ''' </summary>
    Protected Solicitante As Boolean = False
    Private proveedor As DataRow

    Private Sub frmCalificarProV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim db As New DbManager()
        db.GetProviders(idProveedor)
        ' A failed lookup or an empty result leaves proveedor as Nothing and the spinners at their
        ' designer defaults.
        If Not Equals(db._result, True) OrElse db._dataTable.Rows.Count = 0 Then Exit Sub
        proveedor = db._dataTable.Rows(0)
        lblProveedor.Text = proveedor("ProviderName").ToString
        ' Val of empty or non-numeric text gives 0, and a value outside a spinner's Minimum to
        ' Maximum range throws.
        nudRespuesta.Value = Val(proveedor("RespondTime").ToString)
        nudCalidad.Value = Val(proveedor("EvaluationQuality").ToString)
        nudPrecio.Value = Val(proveedor("EvaluationPrice").ToString)
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Try
            If proveedor IsNot Nothing Then
                Dim db As New DbManager()
                ' Every field other than the three scores goes back as loaded; RFC is sent empty
                ' when the result has no RFC column.
                db.UpdateProvider(idProveedor, proveedor("ProviderName").ToString, If(proveedor.Table.Columns.Contains("RFC"), proveedor("RFC").ToString, ""), proveedor("Address").ToString, proveedor("City").ToString, proveedor("ContactName").ToString, nudRespuesta.Value, nudPrecio.Value, nudCalidad.Value, usuarioID)
                If Not Equals(db._result, True) Then
                    MsgBox("Error al calificar. " & db._message, MsgBoxStyle.Critical)
                    Exit Sub
                End If
            End If
            Dim cmd As New SqlCommand(If(Solicitante, "UPDATE requisicion SET status_requi = 8, calificada_solicita = 1 WHERE id_requi = @id_requi", "UPDATE requisicion SET status_requi = 8, calificada_valida = 1 WHERE id_requi = @id_requi"), conexion)
            cmd.Parameters.AddWithValue("@id_requi", idRequi)
            cmd.ExecuteNonQuery()
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
