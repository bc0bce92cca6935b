' Lists the files attached to requisition idRequi and opens one when its cell is double-clicked.
' Loading builds the three grid columns first, then fills rows from the archivos table, so the
' query's column order must match the grid's.
Imports System.Data.SqlClient
Public Class frmArchivosAdj
    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()

        'para insertar las columnas de nuestro datagrid
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")
        dgv_Archivos.Columns(0).Visible = False

    End Sub

    Private Sub cargar_dgvArchivos()

        'para consultar los archivos de la requisición
        Dim cmd As New SqlCommand("select * from archivos where id_requi=@id_requi", conexion)
        cmd.Parameters.AddWithValue("@id_requi", CStr(idRequi))
        ' ExecuteReader needs conexion to be open already, and the reader is closed afterwards so
        ' the shared connection can run later commands.
        Dim dr As SqlDataReader = cmd.ExecuteReader

        While dr.Read
            dgv_Archivos.Rows.Add(dr(0), dr(1), dr(2))

        End While
        dr.Close()

    End Sub
    Private Sub dgv_Archivos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentClick

    End Sub

    Private Sub dgv_Archivos_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Archivos.CellContentDoubleClick

        If dgv_Archivos.RowCount <> 0 Then
            ' Cell 2 of the current row holds the stored path, which the shell opens with its
            ' associated program.
            Process.Start(dgv_Archivos.Rows.Item(dgv_Archivos.CurrentRow.Index).Cells(2).Value)
        Else
        End If

    End Sub

    Private Sub frmArchivosAdj_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        formato_DgvArchivos()
        cargar_dgvArchivos()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
