''' <summary>
''' Movements of one supplier (SHOP_ProvidersHistory), opened from frmBuscarProveedor's
''' "Ver Movimientos" column. Enter in txtBuscar filters.
''' </summary>
Public Class frmHistorialProveedor
    ''' <summary>
    ''' Set once by the constructor; every reload queries this supplier.
    ''' </summary>
    Private _idProveedor As Integer

    Public Sub New(idProveedor As Integer, proveedor As String)
        InitializeComponent()
        _idProveedor = idProveedor
        lblProveedor.Text = proveedor
    End Sub

    Private Sub cargar_dgvHistorial()
        Dim db As New DbManager()
        ' The search text is trimmed, so a blank box is sent as an empty string.
        db.GetHistoryProviders(_idProveedor, txtBuscar.Text.Trim())
        dgvHistorial.DataSource = db._dataTable
        ' On failure the grid is cleared rather than showing whatever table the call left.
        If Not Equals(db._result, True) Then dgvHistorial.DataSource = Nothing
    End Sub

    Private Sub frmHistorialProveedor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargar_dgvHistorial()
    End Sub

    Private Sub txtBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBuscar.KeyDown
        ' Only Enter reloads, so typing does not query on every key.
        If e.KeyCode = Keys.Enter Then cargar_dgvHistorial()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
