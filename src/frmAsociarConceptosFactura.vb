' Lets a user link each concept of an invoice XML to a product from a purchase list, then saves
' those links. On load, the grid is filled with the concepts for the XML id. A combo column is fed
' with the products of that list's requisition details, and any product already stored in
' id_producto is preselected. Only the combo column can be edited. On save, rows with a chosen
' product become a table passed to FacturasManager, and the form closes with OK on success.
Imports System.Data.SqlClient

Public Class frmAsociarConceptosFactura
    Dim _listaComprasID As Integer
    Dim _xmlId As Integer

    Public Sub New()

        ' Llamada requerida por el diseñador.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The load query and the concepts lookup depend on these two ids; the parameterless
    ''' constructor leaves both at zero.
    ''' </summary>
    Public Sub New(idListaCompra As Integer, xmlId As Integer)

        InitializeComponent()
        _listaComprasID = idListaCompra
        _xmlId = xmlId
    End Sub

    Private Sub frmAsociarConceptosFactura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim facturasManager = New FacturasManager()
            facturasManager.GetConceptosFactura(_xmlId)

            If facturasManager._result Then
                dg_conceptosFactura.DataSource = facturasManager._dataTable
            Else
                ' If the concepts can't be loaded, the form closes with OK at once and no product
                ' column is built.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Return
            End If

            ' The combo cell's value is the product id while it displays the name; the column name
            ' "prod_nombre" is what saving and the edit guard look up.
            Dim colProducto = New DataGridViewComboBoxColumn
            colProducto.HeaderText = "Productos"
            colProducto.Name = "prod_nombre"
            colProducto.DisplayMember = "prod_nombre"
            colProducto.ValueMember = "id_producto"
            dg_conceptosFactura.Columns.Add(colProducto)


            Dim queryProducts = "SELECT  P.id_producto, P.prod_nombre " & _
                   "FROM requisicion_detalle RD " & _
                   "LEFT JOIN Productos P ON P.id_producto = RD.producto " & _
                   "WHERE id_ListaCompra = @id_listaCompra"

            Dim dt As New DataTable()

            Using cmd As New SqlCommand(queryProducts, conexion)
                cmd.Parameters.AddWithValue("@id_listaCompra", _listaComprasID)
                Dim adp As New SqlDataAdapter(cmd)
                adp.Fill(dt)
                ' The combo offers only products from this list's requisition details: for list 7,
                ' only rows with id_ListaCompra 7.
                colProducto.DataSource = dt
            End Using

            ' Copies each stored id_producto into the combo cell so existing links appear
            ' selected; a null id leaves the combo empty.
            For Each row As DataGridViewRow In dg_conceptosFactura.Rows
                If Not row.IsNewRow Then
                    If Not (IsDBNull(row.Cells("id_producto").Value)) Then
                        Dim idProd As Int32 = Convert.ToInt32(row.Cells("id_producto").Value)
                        row.Cells("prod_nombre").Value = idProd
                    End If
                End If
            Next

            dg_conceptosFactura.Columns("ConceptoXml_Id").Visible = False
            dg_conceptosFactura.Columns("ctrlProductoConcepto_Id").Visible = False
            dg_conceptosFactura.Columns("id_producto").Visible = False
            dg_conceptosFactura.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            dg_conceptosFactura.AllowUserToAddRows = False
        Catch ex As Exception
            dg_conceptosFactura.AllowUserToAddRows = False
            MessageBox.Show("Ocurrio un error al cargar los conceptos: " & ex.Message)
        End Try
    End Sub

    Private Sub btnSaveConceptos_Click(sender As Object, e As EventArgs) Handles btnSaveConceptos.Click

        Dim dtConceptos As New DataTable
        dtConceptos.Columns.Add("ConceptoXml_Id", GetType(Integer))
        dtConceptos.Columns.Add("id_producto", GetType(Integer))
        dtConceptos.Columns.Add("id_detalle", GetType(Integer))

        For Each row As DataGridViewRow In dg_conceptosFactura.Rows
            Dim dr As DataRow = dtConceptos.NewRow()

            ' Concepts left without a chosen product get no row in the table sent for saving.
            If row.Cells("prod_nombre").Value Is Nothing Then
                Continue For
            End If

            dr("ConceptoXml_Id") = row.Cells("ConceptoXml_Id").Value
            Dim idProducto As String = row.Cells("prod_nombre").Value.ToString()
            dr("id_producto") = idProducto
            ' id_detalle is always sent as 0.
            dr("id_detalle") = 0

            dtConceptos.Rows.Add(dr)
        Next

        Dim facturaManager = New FacturasManager()
        facturaManager.CreateAsoc_ConceptoAndFactura(dtConceptos)

        If facturaManager._result Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            MessageBox.Show("Ocurrio un error al guardar los conceptos.")
        End If
    End Sub

    Private Sub dg_conceptosFactura_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dg_conceptosFactura.CellBeginEdit
        ' Cancelling every edit outside the product column keeps the other cells read-only.
        If dg_conceptosFactura.Columns(e.ColumnIndex).Name <> "prod_nombre" Then
            e.Cancel = True
        End If
    End Sub

    Private Sub dg_conceptosFactura_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dg_conceptosFactura.DataError
        ' Cancelling suppresses the grid's default error dialog, for example when a stored product
        ' id is not among the combo's items.
        e.Cancel = True
    End Sub
End Class
