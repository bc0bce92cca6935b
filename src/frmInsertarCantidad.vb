' On load it reads the line's ordered and received quantities, list and requisition ids and
' product name, and caps the entry at the quantity still pending. Accept runs three commands in
' order: the running-total update, the history insert, and the percentage procedure, which needs
' the list and requisition ids captured at load. An exception stops the remaining commands, keeps
' the earlier ones, and shows the error while the dialog stays open.
Imports System.Data.SqlClient

''' <summary>
''' Records a received quantity of the line Modulo.IIdRequisicionDetalle (set by
''' frmRecepcionPedido / RecepcionOrdenesCompra): adds it to cantidad_recibida, logs it in
''' HistorialEntrega (read by frmHistorialEntregas) and recalculates the line, list and
''' requisition percentages with SHOP_CalculatePercentageListaCompra. The callers reload and check
''' completion after OK.
''' </summary>
Public Class frmInsertarCantidad
    ''' <summary>
    ''' Filled on load from the line's row; both stay 0 when the line is not found.
    ''' </summary>
    Private idLista, idRequiPartida As Integer

    Private Sub frmInsertarCantidad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtComentarios.Text = ""
        nudCantidad.Value = 0
        Dim cmd As New SqlCommand("SELECT RD.cantidad, RD.cantidad_recibida, RD.id_ListaCompra, RD.id_requi, P.prod_nombre FROM requisicion_detalle RD INNER JOIN productos P ON P.id_producto = RD.producto WHERE RD.id_detalle = @id_detalle", conexion)
        cmd.Parameters.AddWithValue("@id_detalle", IIdRequisicionDetalle)
        Using dr As SqlDataReader = cmd.ExecuteReader()
            If dr.Read() Then
                Dim cantidad As Decimal = dr("cantidad")
                ' A null received amount counts as 0, so a line with nothing received shows
                ' "Recibido: 0 de" and the ordered amount.
                Dim recibida As Decimal = If(IsDBNull(dr("cantidad_recibida")), 0, dr("cantidad_recibida"))
                idLista = dr("id_ListaCompra")
                idRequiPartida = dr("id_requi")
                lblProducto.Text = dr("prod_nombre").ToString
                lblRecibido.Text = "Recibido: " & recibida & " de " & cantidad
                ' The cap is the pending amount, floored at 0. Ordered 10 with 7 received allows
                ' up to 3, and a line already received in full or more allows 0.
                nudCantidad.Maximum = Math.Max(cantidad - recibida, 0)
            End If
        End Using
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Zero is refused, so a line whose cap is 0 cannot be saved.
        If nudCantidad.Value <= 0 Then
            MsgBox("Capture una cantidad mayor a cero", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            ' The amount is added to the stored total in SQL rather than replacing it with a value
            ' computed on screen.
            Dim cmd As New SqlCommand("UPDATE requisicion_detalle SET cantidad_recibida = cantidad_recibida + @cantidad WHERE id_detalle = @id_detalle", conexion)
            cmd.Parameters.AddWithValue("@cantidad", nudCantidad.Value)
            cmd.Parameters.AddWithValue("@id_detalle", IIdRequisicionDetalle)
            cmd.ExecuteNonQuery()
            cmd = New SqlCommand("INSERT INTO HistorialEntrega (historial_fecha, historial_Cantidad, comentarios, id_DetalleRequsicion, id_lista) VALUES (@fecha, @cantidad, @comentarios, @id_detalle, @id_lista)", conexion)
            cmd.Parameters.AddWithValue("@fecha", Now)
            cmd.Parameters.AddWithValue("@cantidad", nudCantidad.Value)
            cmd.Parameters.AddWithValue("@comentarios", txtComentarios.Text.Trim())
            cmd.Parameters.AddWithValue("@id_detalle", IIdRequisicionDetalle)
            cmd.Parameters.AddWithValue("@id_lista", idLista)
            cmd.ExecuteNonQuery()
            ' The recalculation runs last, so the percentages include the quantity just saved.
            cmd = New SqlCommand("SHOP_CalculatePercentageListaCompra", conexion)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@idListaCompraOriginal", idLista)
            cmd.Parameters.AddWithValue("@idRequi", idRequiPartida)
            cmd.ExecuteNonQuery()
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MsgBox("Error al guardar la cantidad: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
