' Shows a requisition detail's current reception date when the dialog loads, then saves a newly
' picked date through DbManager and returns OK to the caller on success.
Imports System.Data.SqlClient
Public Class frmChangeFechaRecepcion
    Dim idDetalle As Integer
    Public Sub New(id As Integer)
        InitializeComponent()
        ' idDetalle selects the Requisicion_detalle row that both the load query and the save act
        ' on.
        idDetalle = id
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        Dim _fechaRecepcion As Date = dtpFechaRecepcion.Value
        Dim db As New DbManager
        db.ChangeFechaRecepcion(_fechaRecepcion, idDetalle)
        ' On failure the dialog stays open so the user can retry or cancel, because DialogResult
        ' is set only on success.
        If db._result Then
            MsgBox("Fecha Actualizada", vbInformation, "Guardado Correctamente")
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox("Error: " & db._message, vbCritical, "Error")
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub frmChangeFechaRecepcion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' The shared conexion must already be open; Using disposes only the command, not the
            ' connection.
            Using command As New SqlCommand("SELECT Fecha_Recepcion FROM Requisicion_detalle WHERE id_detalle = @idDetalle", conexion)
                command.Parameters.AddWithValue("@idDetalle", idDetalle)

                ' A missing row makes ExecuteScalar return Nothing, which Convert.ToDateTime turns
                ' into DateTime.MinValue; a DBNull date throws and is caught below.
                lbFechaActual.Text = Convert.ToDateTime(command.ExecuteScalar)

            End Using

        Catch ex As SqlException
            MsgBox("SQL Error: " & ex.Message, vbCritical, "Error")
        Catch ex As Exception
            MsgBox(" Error: " & ex.Message, vbCritical, "Error")
        End Try
    End Sub
End Class
