' Lets the user swap one product, given by id, for one picked from the products whose prod_nuevo
' is null. Loading shows that product's name and fills the list. Saving passes both ids to
' DbManager.ChangeProducts and, if that succeeds, has the calling form reload its data before this
' form closes.
Imports System.Data.SqlClient
Public Class frmChangeProduct
    ' frmVerficarProductos
    Private _productTempId As Integer

    Private _frmParent As frmVerficarProductos
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(data As Integer, form As frmVerficarProductos)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _frmParent = form
        _productTempId = data
    End Sub

    Private Sub frmChangeProduct_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd = New SqlCommand("SELECT prod_codigo, prod_nombre, prod_modelo from Productos WHERE id_producto = @id", conexion)
        cmd.Parameters.AddWithValue("@id", _productTempId)

        Dim dr = cmd.ExecuteReader
        While dr.Read
            ' Column 1 is prod_nombre; if several rows match, the last name stays, and with none
            ' the label keeps its designer text.
            lblProductoTemp.Text = dr(1)
        End While
        ' The reader is closed before the next command runs on the same connection.
        dr.Close()

        'Obteniendo los productos oficiales
        cmd = New SqlCommand("SELECT id_producto, prod_codigo, prod_nombre, prod_modelo from Productos WHERE prod_nuevo IS NULL", conexion)
        dr = cmd.ExecuteReader
        Dim dt As New DataTable
        dt.Load(dr)
        With cboProducts
            .DataSource = dt
            .ValueMember = "id_producto"
            .DisplayMember = "prod_nombre"
        End With

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim db = New DbManager
        ' Holds the selected row's id_producto, since ValueMember names that column.
        Dim _productID = cboProducts.SelectedValue

        db.ChangeProducts(_productTempId, _productID)
        If db._result Then
            MsgBox("Las requisiciones se actualizarón exitosamente.")
            _frmParent.LoadData()
            Me.Close()
        Else
            MsgBox(String.Format("Ocurrio un error al guardar: {0}.", db._message))
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub cboProducts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProducts.SelectedIndexChanged

    End Sub
End Class
