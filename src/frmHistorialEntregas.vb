' Shows the delivery history of one purchase list in a grid. On load the form first builds eight
' grid columns, then adds one row per history record whose id_lista equals IId_ListaCompra. For
' each record it looks up the requisition detail and then the product name with nested queries on
' the shared conexion. Button1 ends the dialog with OK.
Imports System.Data.SqlClient

Public Class frmHistorialEntregas
    ''' <summary>
    ''' Clears existing columns first so calling it again does not duplicate them.
    ''' </summary>
    Private Sub formato_dgvHistorialEntrega()
        'disenio de datagrid view
        dgv_historialEntrega.Columns.Clear()
        dgv_historialEntrega.Columns.Add("0", "No.")
        dgv_historialEntrega.Columns.Add("1", "ID de entrega")
        dgv_historialEntrega.Columns.Add("2", "Fecha de entrega")
        dgv_historialEntrega.Columns.Add("3", "Folio Rquisicion")
        dgv_historialEntrega.Columns.Add("4", "Estado de la entrega")
        dgv_historialEntrega.Columns.Add("6", "Descripción del producto")
        dgv_historialEntrega.Columns.Add("7", "Cantidad entregada")
        dgv_historialEntrega.Columns.Add("8", "Responsable de entregar")
        ' Indexes are positional, so index 1 is the delivery ID and index 4 the delivery state;
        ' the skipped key "5" does not change positions.
        dgv_historialEntrega.Columns(1).Visible = False
        dgv_historialEntrega.Columns(4).Visible = False

    End Sub

    Private Sub cargar_dgvHistorialEntrega()
        Dim i As Integer = 0, id_historial As Integer = 0
        Dim fecha As Date
        Dim folio As Integer = 0
        Dim cantidadEntregada As Decimal = 0.0
        Dim estadoEntrega As String = "", descripcion As String = "", comentarios As String = ""
        Dim idDetalleRequis As Integer = 0
        Dim ID_producto As Integer

        ' Sorting by date, then by detail ID, makes the running number i follow delivery order.
        Dim con11 As New SqlCommand("select id_historialEntrega, historial_fecha, historial_Cantidad, comentarios, id_detalleRequsicion from historialEntrega where id_lista= @id_lista  order by historial_fecha, id_detalleRequsicion", conexion)
        con11.Parameters.AddWithValue("@id_lista", IId_ListaCompra)
        Using leer11 As SqlDataReader = con11.ExecuteReader
        While leer11.Read = True
            i += 1
            id_historial = leer11.Item(0)
            fecha = leer11.Item(1)
            ' Every row gets the same idRequi value rather than a column from this query.
            folio = idRequi
            cantidadEntregada = leer11.Item(2)
            comentarios = leer11.Item(3)
            idDetalleRequis = leer11.Item(4)

            Dim con12 As New SqlCommand("select producto, recibido from requisicion_detalle where id_detalle= @id_detalle ", conexion)
            con12.Parameters.AddWithValue("@id_detalle", idDetalleRequis)
            ' Reset on every record so values from the previous record never carry into this row.
            estadoEntrega = ""
            descripcion = ""
            Using leer12 As SqlDataReader = con12.ExecuteReader
            ' When no detail row matches, estadoEntrega and descripcion stay empty.
            If leer12.Read = True Then
                ID_producto = leer12.Item(0)
                estadoEntrega = leer12.Item(1)

                Dim con13 As New SqlCommand("select prod_nombre from productos where id_producto= @id_producto ", conexion)
                con13.Parameters.AddWithValue("@id_producto", ID_producto)
                Using leer13 As SqlDataReader = con13.ExecuteReader
                If leer13.Read = True Then
                    descripcion = leer13.Item(0)
                End If
                End Using
            End If
            End Using


            ' Values fill the eight columns by position, so comentarios lands under "Responsable
            ' de entregar".
            dgv_historialEntrega.Rows.Add(i, id_historial, Format(fecha, "dd/MM/yyyy HH:mm:ss"), folio, estadoEntrega,
                                          descripcion, cantidadEntregada, comentarios)
        End While
        End Using
    End Sub

    ''' <summary>
    ''' Columns must exist before rows are added, so formatting has to run before loading.
    ''' </summary>
    Private Sub frmHistorialEntregas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        formato_dgvHistorialEntrega()
        cargar_dgvHistorialEntrega()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' On a modal form, setting DialogResult closes it.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
