' Fills two grids on a requisition form: its detail lines, each joined to its department name, and
' its attached files. Each loader runs a parameterized query for idRequi on the shared connection
' conexion. Rows go in by position, so the matching formato_ routine must build the columns first.
Imports System.Data.SqlClient

Public Class frmRequiAlmacenV
    ''' <summary>
    ''' Column order must match the five values cargar_dgvDetalle adds per row; the hidden first
    ''' column holds id_detalle.
    ''' </summary>
    Private Sub formato_DgvDetalle()
        dgv_Detalle.Columns.Clear()
        dgv_Detalle.Columns.Add("ID", "ID")
        dgv_Detalle.Columns.Add("cantidad", "CANTIDAD")
        dgv_Detalle.Columns.Add("descripcion", "PRODUCTO")
        dgv_Detalle.Columns.Add("motivo", "PARA/MOTIVO")
        dgv_Detalle.Columns.Add("departamento", "DEPARTAMENTO")
        dgv_Detalle.Columns(0).Visible = False

    End Sub


    Private Sub formato_DgvArchivos()
        dgv_Archivos.Columns.Clear()
        dgv_Archivos.Columns.Add("ID", "ID")
        dgv_Archivos.Columns.Add("nombre", "NOMBRE DE ARCHIVO")
        dgv_Archivos.Columns.Add("Ruta", "RUTA DE ARCHIVO")
        dgv_Archivos.Columns(0).Visible = False
    End Sub

    Private Sub cargar_dgvDetalle()
        ' The inner join leaves out any detail line whose id_departamento has no matching
        ' department.
        Dim objComando As New SqlCommand("select id_detalle, cantidad, producto, motivo, nombre_departamento from requisicion_detalle inner join departamento on requisicion_detalle.id_departamento=departamento.id_departamento where id_requi= @id_requi", conexion)
        objComando.Parameters.AddWithValue("@id_requi", CStr(idRequi))
        Dim objLector As SqlDataReader
        objLector = objComando.ExecuteReader
        Do While objLector.Read
            dgv_Detalle.Rows.Add(objLector(0), objLector(1), objLector(2), objLector(3), objLector(4))
        Loop
        ' Closing the reader frees the shared connection for the next command.
        objLector.Close()
    End Sub

    Private Sub CARGAR_REQUISICION()
    End Sub

    Private Sub cargar_dgvArchivos()
        ' Only the first three columns of archivos, in table order, reach the grid.
        Dim objComando As New SqlCommand("select * from archivos where id_requi=@id_requi", conexion)
        objComando.Parameters.AddWithValue("@id_requi", CStr(idRequi))
        Dim objLector As SqlDataReader
        objLector = objComando.ExecuteReader
        Do While objLector.Read
            dgv_Archivos.Rows.Add(objLector(0), objLector(1), objLector(2))
        Loop
        objLector.Close()
    End Sub


End Class
