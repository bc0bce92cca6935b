' Uses a white bitmap the size of the picture box as the drawing surface: mouse-down records a
' start point, and each move with the left button held draws a 3-pixel segment from that point and
' advances it. Saving encodes the bitmap as PNG in memory, uploads it to the FTPHost setting plus
' the generated path, then writes the path to the user's row and to SrutaFirma. An upload error
' throws before the database is updated.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Captures the user's signature with the mouse. GUARDAR uploads it by FTP as a PNG under
''' /Requisiciones/ and stores that path in Usuarios.firma_usuario, which the other forms read
''' as FilePath &amp; firma_usuario.
''' </summary>
Public Class frmDibujarFirma
    Private firma As Bitmap
    Private ultimo As Point

    Private Sub frmDibujarFirma_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Limpiar()
    End Sub

    Private Sub Limpiar()
        ' A new bitmap replaces the old one, so clearing discards every stroke; its size is taken
        ' from the picture box at the moment of the call.
        firma = New Bitmap(pctFirma.Width, pctFirma.Height)
        Using g = Graphics.FromImage(firma)
            g.Clear(Color.White)
        End Using
        pctFirma.Image = firma
    End Sub

    Private Sub pctFirma_MouseDown(sender As Object, e As MouseEventArgs) Handles pctFirma.MouseDown
        ultimo = e.Location
    End Sub

    Private Sub pctFirma_MouseMove(sender As Object, e As MouseEventArgs) Handles pctFirma.MouseMove
        ' Moves without the left button held draw nothing.
        If e.Button <> MouseButtons.Left Then Exit Sub
        Using g = Graphics.FromImage(firma), lapiz As New Pen(Color.Black, 3)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            g.DrawLine(lapiz, ultimo, e.Location)
        End Using
        ultimo = e.Location
        ' Repaints the box so the segment just drawn on the bitmap shows.
        pctFirma.Invalidate()
    End Sub

    Private Sub btnLimpiar_Click(sender As Object, e As EventArgs) Handles btnLimpiar.Click
        Limpiar()
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Try
            ' The name joins the user id with a timestamp down to the millisecond, so repeated
            ' saves by one user get distinct file names.
            Dim ruta As String = "/Requisiciones/FIRMA_" & usuarioID & "_" & Now.ToString("yyMMddHHmmssfff") & ".png"
            Using ms As New MemoryStream()
                firma.Save(ms, Imaging.ImageFormat.Png)
                Dim ftp As New FTP_Helper
                ftp.SaveFile(ms.ToArray(), ConfigurationManager.AppSettings("FTPHost") & ruta)
            End Using
            Dim cmd As New SqlCommand("UPDATE Usuarios SET firma_usuario = @firma WHERE id_usuario = @id_usuario", conexion)
            cmd.Parameters.AddWithValue("@firma", ruta)
            cmd.Parameters.AddWithValue("@id_usuario", usuarioID)
            cmd.ExecuteNonQuery()
            SrutaFirma = ruta
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MsgBox("Error al guardar la firma: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
