' Takes the product id and name through its constructor. On load it fills a combo with every row
' of unidades, showing unidad_tipo and returning id_unidad, and on accept it updates that one
' product's unit.
Imports System.Data.SqlClient

''' <summary>
''' Opened by frmNuevaRequisicion when the chosen product has no unit: ACEPTAR stores the chosen
''' unit in Productos.id_unidad and returns OK.
''' </summary>
Public Class frmElegirUnidadMedida
    Private _idProducto As Integer

    Public Sub New(idProducto As Integer, producto As String)
        InitializeComponent()
        _idProducto = idProducto
        lblProducto.Text = producto
    End Sub

    Private Sub frmElegirUnidadMedida_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter("SELECT id_unidad, unidad_tipo FROM unidades", conexion)
        da.Fill(dt)
        cmbUnidad.DisplayMember = "unidad_tipo"
        cmbUnidad.ValueMember = "id_unidad"
        ' DataSource is set after DisplayMember and ValueMember, so the combo binds with the right
        ' columns from the start.
        cmbUnidad.DataSource = dt
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' With no selection, as with an empty unidades table, the dialog stays open.
        If cmbUnidad.SelectedValue Is Nothing Then Exit Sub
        Dim cmd As New SqlCommand("UPDATE Productos SET id_unidad = @id_unidad WHERE id_producto = @id_producto", conexion)
        cmd.Parameters.AddWithValue("@id_unidad", cmbUnidad.SelectedValue)
        cmd.Parameters.AddWithValue("@id_producto", _idProducto)
        cmd.ExecuteNonQuery()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
