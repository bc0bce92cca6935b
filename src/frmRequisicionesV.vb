' Lists finished requisitions (terminado = 1) of one status, newest folio first, and opens a
' per-status detail form on double-click. Load fills the status combo, preselects opcSeleccionada
' and then loads the grid. The grid reloads when the user commits a new status or when a detail
' form closes. The chosen folio reaches the detail form through the shared idRequi, which is set
' before the form is shown.
Imports System.Data.SqlClient

''' <summary>
''' Requisitions of the status chosen in cmbFiltro (preselected from opcSeleccionada). Double-click
''' sets idRequi and opens the V form of that status.
''' </summary>
Public Class frmRequisicionesV
    Private Sub frmRequisicionesV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter("SELECT id_status, nombre_status FROM status_requisicion", conexion)
        da.Fill(dt)
        cmbFiltro.DisplayMember = "nombre_status"
        cmbFiltro.ValueMember = "id_status"
        cmbFiltro.DataSource = dt
        ' Set before cargar_dgvRequisiciones so that the first query already filters by this
        ' status.
        cmbFiltro.SelectedValue = opcSeleccionada
        cargar_dgvRequisiciones()
    End Sub

    Private Sub cargar_dgvRequisiciones()
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter("SELECT R.id_requi AS Folio, F.fecha_emision AS Emision, U.nombre_completo AS Solicitante, R.monto_aprobado AS Monto FROM requisicion R INNER JOIN fechas_requisicion F ON R.id_requi = F.id_requi INNER JOIN Usuarios U ON U.id_usuario = R.IdUserCreated WHERE R.status_requi = @status AND R.terminado = 1 ORDER BY R.id_requi DESC", conexion)
        ' With nothing selected the parameter is 0, so only requisitions whose status is 0 are
        ' listed.
        da.SelectCommand.Parameters.AddWithValue("@status", If(cmbFiltro.SelectedValue, 0))
        da.Fill(dt)
        dgvRequisiciones.DataSource = dt
    End Sub

    Private Sub cmbFiltro_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbFiltro.SelectionChangeCommitted
        cargar_dgvRequisiciones()
    End Sub

    Private Sub dgvRequisiciones_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvRequisiciones.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        ' idRequi is written before the status is checked, so it changes even when no form opens.
        idRequi = dgvRequisiciones.Rows(e.RowIndex).Cells("Folio").Value
        Dim frm As Form = Nothing
        ' Any other status id, such as 5, opens nothing.
        Select Case CInt(cmbFiltro.SelectedValue)
            Case 1 : frm = frmRequiSolicitadaV
            Case 2 : frm = frmRequiRevisionV
            Case 3 : frm = FrmRequiAutorizadaV
            Case 4 : frm = frmRequiValidadaV
            Case 6 : frm = frmRequiAlmacenV
            Case 7 : frm = frmRequiEntregadaV
            Case 8 : frm = frmRequiConcretadaV
            Case Else : Exit Sub
        End Select
        ' ShowDialog waits until the detail form closes. Disposing the default instance lets the
        ' next double-click build it fresh, and the reload then shows any change of status.
        frm.ShowDialog()
        frm.Dispose()
        cargar_dgvRequisiciones()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
