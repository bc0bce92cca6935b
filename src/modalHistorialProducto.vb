''' <summary>
''' Shows, in a read-only grid, every requisition line that uses the same product as the selected
''' line. On load, the grid's columns are rebuilt first. Then llenarDetalles resolves
''' partidaSeleccionada to a product id. For each matching requisition line it runs three further
''' lookups (segment and business unit, emission date, requester) on the shared conexion before
''' adding one row. partidaSeleccionada must be set before the form loads, and conexion must already
''' be open, since nothing here opens it.
''' </summary>
Public Class modalHistorialProducto
    ''' <summary>
    ''' Holds an id_detalle of requisicion_detalle; the caller sets it before the form loads,
    ''' otherwise it stays 0.
    ''' </summary>
    Public partidaSeleccionada As Integer
    Private Sub modalHistorialProducto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Columns must exist before llenarDetalles calls Rows.Add, which fills cells by position.
        Formato_dgvHistorialProductos()
        llenarDetalles()
    End Sub
    Private Sub Formato_dgvHistorialProductos()
        ' Clearing first keeps the column set from doubling if this runs again on the same grid.
        dgvHistorialProductos.Columns.Clear()

        ' Definir las columnas que necesitas
        Dim columnas As New List(Of Tuple(Of String, String))() ' NameProperty, HeaderText

        ' This order sets the cell order that Rows.Add in llenarDetalles relies on; the first
        ' column shows each matching line's id_detalle, not partidaSeleccionada itself.
        columnas.Add(Tuple.Create("partidaSeleccionada", "No. Partida"))
        columnas.Add(Tuple.Create("unidadNegocio", "Unidad de Negocio"))
        columnas.Add(Tuple.Create("segmentoNegocio", "Segmento de Negocio"))
        columnas.Add(Tuple.Create("folioOC", "Folio PO"))
        columnas.Add(Tuple.Create("fechaRequisicion", "Fecha de Requisicion"))
        columnas.Add(Tuple.Create("Solicitante", "Solicitante"))
        columnas.Add(Tuple.Create("Material", "Material"))
        columnas.Add(Tuple.Create("Cantidad", "Cantidad"))
        columnas.Add(Tuple.Create("Descripcion", "Descripcion"))

        ' Agregar columnas al DataGridView
        For Each columna In columnas
            ' Item1 becomes the column Name used by the ReadOnly lookups below, and Item2 the
            ' visible header, so names there must match these exactly.
            dgvHistorialProductos.Columns.Add(columna.Item1, columna.Item2)
        Next

        ' Establecer propiedades de las columnas
        dgvHistorialProductos.Columns("partidaSeleccionada").ReadOnly = True
        dgvHistorialProductos.Columns("unidadNegocio").ReadOnly = True
        dgvHistorialProductos.Columns("segmentoNegocio").ReadOnly = True
        dgvHistorialProductos.Columns("folioOC").ReadOnly = True
        dgvHistorialProductos.Columns("fechaRequisicion").ReadOnly = True
        dgvHistorialProductos.Columns("Solicitante").ReadOnly = True
        dgvHistorialProductos.Columns("Material").ReadOnly = True
        dgvHistorialProductos.Columns("Cantidad").ReadOnly = True
        dgvHistorialProductos.Columns("Descripcion").ReadOnly = True
    End Sub

    Private Sub llenarDetalles()
        ' These stay at their defaults when the selected line is not found, so the next query then
        ' searches for producto 0.
        Dim idProducto As Integer = 0
        Dim nombreProducto As String = ""
        Dim descripcionProducto As String = ""

        ' Joins the selected line to its product; only the first row is read, so this name and
        ' description repeat on every grid row.
        Dim consultarProducto As String = "SELECT producto, prod_nombre, prod_descripcion FROM requisicion_detalle INNER JOIN productos  ON requisicion_detalle.producto = productos.id_producto WHERE id_detalle = @idDetalle "
        Using cmd As New SqlClient.SqlCommand(consultarProducto, conexion)
            cmd.Parameters.AddWithValue("@idDetalle", partidaSeleccionada)
            Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    idProducto = CInt(reader("producto"))
                    nombreProducto = reader("prod_nombre")
                    descripcionProducto = reader("prod_descripcion")
                End If
            End Using
        End Using

        ' These are declared outside the loop and cleared at the start of each line, so when a
        ' lookup below finds no row, its cell is left empty.
        Dim idReqDetalle As Integer = 0
        Dim noUNegocio As String = CStr(0)
        Dim idSegmentoNegocio As Integer = 0
        Dim nombreSegmentoNegocio As String = ""
        Dim folioOC As Integer = 0
        ' Object so the raw fecha_emision value, or Nothing, goes straight into the cell.
        Dim fechaRequisicion As Object = Nothing
        Dim nombreSolicitante As String = ""
        Dim cantidad As Double = 0


        ' Each row returned is one requisition line for the product; for example, if three lines
        ' use product 7, the grid gets three rows with the same Material and Descripcion but their
        ' own quantity, folio and date.
        Dim consultarRequisicion As String = "SELECT id_detalle, id_segmentoNegocio, id_requi, cantidad FROM requisicion_detalle WHERE producto= @producto"

        'Que con ese producto Obtenga la fecha de emision y el folio de la requisicion
        Using cmd As New SqlClient.SqlCommand(consultarRequisicion, conexion)
            cmd.Parameters.AddWithValue("@producto", idProducto)
            Using lecturador As SqlClient.SqlDataReader = cmd.ExecuteReader()
                Do While lecturador.Read()
                    noUNegocio = ""
                    nombreSegmentoNegocio = ""
                    fechaRequisicion = Nothing
                    nombreSolicitante = ""
                    ' id_detalle is turned into text here and converted back to Integer on
                    ' assignment.
                    idReqDetalle = lecturador("id_detalle").ToString()
                    idSegmentoNegocio = CInt(lecturador("id_segmentoNegocio"))
                    folioOC = CInt(lecturador("id_requi"))
                    cantidad = CDbl(lecturador("cantidad"))
                    'Obtiene la unidad de Negocio y el Segmento 
                    Dim consultarsegmento As String = "SELECT Segmento_Negocio.segmentoNegocio, UnidadNegocio.nombre_unidadNegocio FROM Segmento_Negocio INNER JOIN UnidadNegocio ON Segmento_Negocio.id_UnidadNegocio = UnidadNegocio.id_unidadNegocio WHERE Segmento_Negocio.id_SegmentoNegocio = @IDSEGMENTONEGOCIO;"

                    ' This and the next two lookups run on conexion while lecturador is still open
                    ' on it, adding three queries per matching line.
                    Using cmd2 As New SqlClient.SqlCommand(consultarsegmento, conexion)
                        cmd2.Parameters.AddWithValue("@IDSEGMENTONEGOCIO", idSegmentoNegocio)

                        Using lecturador2 As SqlClient.SqlDataReader = cmd2.ExecuteReader()
                            If lecturador2.Read() Then
                                nombreSegmentoNegocio = lecturador2("segmentoNegocio")
                                noUNegocio = lecturador2("nombre_unidadNegocio")
                            End If
                        End Using
                    End Using

                    'Obtengo la fecha de la emision de la requisicion
                    Dim consultarFecha As String = "SELECT fecha_emision FROM fechas_requisicion WHERE id_requiDetalle= @IDDETALLE"

                    ' This lookup is keyed by the line's id_detalle; fechaRequisicion stays
                    ' Nothing when no date row exists, which leaves the cell blank.
                    Using cmd3 As New SqlClient.SqlCommand(consultarFecha, conexion)
                        cmd3.Parameters.AddWithValue("@IDDETALLE", idReqDetalle)

                        Using lecturador3 As SqlClient.SqlDataReader = cmd3.ExecuteReader()
                            If lecturador3.Read() Then
                                fechaRequisicion = lecturador3("fecha_emision")
                            End If
                        End Using
                    End Using

                    ' Obtiene el referente de la relación de la requisicion y el solicitante.
                    Dim consultarSolicitante As String = "SELECT nombre_completo FROM requisicion INNER JOIN usuarios ON requisicion.id_usuario = usuarios.id_usuario WHERE id_requi = @FOLIOOC "
                    ' This lookup is keyed by id_requi, the same value shown in the Folio PO
                    ' column.
                    Using cmd4 As New SqlClient.SqlCommand(consultarSolicitante, conexion)
                        cmd4.Parameters.AddWithValue("@FOLIOOC", folioOC)
                        Using lecturador4 As SqlClient.SqlDataReader = cmd4.ExecuteReader()
                            If lecturador4.Read() Then
                                nombreSolicitante = CStr(lecturador4("nombre_completo"))
                            End If
                        End Using
                    End Using
                    'Agrega los Datos Obtenidos al DataGridView
                    dgvHistorialProductos.Rows.Add(
                            idReqDetalle,
                            noUNegocio,
                            nombreSegmentoNegocio,
                            folioOC,
                            fechaRequisicion,
                            nombreSolicitante,
                            nombreProducto,
                            cantidad,
                            descripcionProducto)
                Loop
            End Using
        End Using
    End Sub
End Class
