' Fills a grid with the whole Departamento table on load, keeping id_departamento as a hidden
' column so the accept handler can still read it by name. CANCELAR closes without touching the
' shared idDepartamento, so it keeps any earlier value.
Imports System.Data.SqlClient

''' <summary>
''' Department picker: ACEPTAR or double-click stores the row in Modulo.idDepartamento and
''' returns OK.
''' </summary>
Public Class frmBuscarDepa

    Private Sub frmBuscarDepa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter("SELECT id_departamento, nombre_departamento AS Departamento FROM Departamento", conexion)
        da.Fill(dt)
        dgvDepartamentos.DataSource = dt
        dgvDepartamentos.Columns("id_departamento").Visible = False
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click, dgvDepartamentos.CellDoubleClick
        ' With no current row, as with an empty table, nothing is stored and the dialog stays
        ' open.
        If dgvDepartamentos.CurrentRow Is Nothing Then Exit Sub
        idDepartamento = dgvDepartamentos.CurrentRow.Cells("id_departamento").Value
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
