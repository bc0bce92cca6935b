''' <summary>
''' New supplier (New(parent)) or edit one (New(id, parent)) from frmBuscarProveedor, through
''' DbManager.InsertProvider / UpdateProvider. After saving, the parent list is reloaded.
''' </summary>
Public Class frmProveedores
    ''' <summary>
    ''' 0 means a new supplier. Any other id makes Load fill the fields and makes Guardar call
    ''' UpdateProvider instead of InsertProvider.
    ''' </summary>
    Private _idProveedor As Integer = 0
    Private _parent As frmBuscarProveedor

    Public Sub New(parent As frmBuscarProveedor)
        InitializeComponent()
        _parent = parent
    End Sub

    Public Sub New(idProveedor As Integer, parent As frmBuscarProveedor)
        Me.New(parent)
        _idProveedor = idProveedor
    End Sub

    Private Sub frmProveedores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If _idProveedor = 0 Then Exit Sub
        Dim db As New DbManager()
        db.GetProviders(_idProveedor)
        ' If the query fails or finds no row, the fields stay blank but the id stays set. Guardar
        ' would then still update that supplier with whatever is typed.
        If Not Equals(db._result, True) OrElse db._dataTable.Rows.Count = 0 Then Exit Sub
        Dim r As DataRow = db._dataTable.Rows(0)
        txtNombre.Text = r("ProviderName").ToString
        If r.Table.Columns.Contains("RFC") Then txtRFC.Text = r("RFC").ToString
        txtDomicilio.Text = r("Address").ToString
        txtCiudad.Text = r("City").ToString
        txtContacto.Text = r("ContactName").ToString
        ' Val turns empty or non-numeric text into 0; for example, "4.5 días" gives 4.5. A number
        ' outside the control's Minimum..Maximum makes the Value setter throw.
        nudRespuesta.Value = Val(r("RespondTime").ToString)
        nudCalidad.Value = Val(r("EvaluationQuality").ToString)
        nudPrecio.Value = Val(r("EvaluationPrice").ToString)
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        If txtNombre.Text.Trim() = "" Then
            MsgBox("Capture la razón social", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim db As New DbManager()
        If _idProveedor = 0 Then
            ' The evaluations go in the order response, price, quality, which is not the order
            ' Load reads them in. Keep each call's order when changing either side.
            db.InsertProvider(txtNombre.Text.Trim(), txtRFC.Text.Trim(), txtDomicilio.Text.Trim(), txtCiudad.Text.Trim(), txtContacto.Text.Trim(), nudRespuesta.Value, nudPrecio.Value, nudCalidad.Value, usuarioID)
        Else
            db.UpdateProvider(_idProveedor, txtNombre.Text.Trim(), txtRFC.Text.Trim(), txtDomicilio.Text.Trim(), txtCiudad.Text.Trim(), txtContacto.Text.Trim(), nudRespuesta.Value, nudPrecio.Value, nudCalidad.Value, usuarioID)
        End If
        If Equals(db._result, True) Then
            Me.Close()
        Else
            MsgBox("Error al guardar. " & db._message, MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' FormClosed runs for save, cancel and the close box alike. So the parent list is reloaded and
    ''' reformatted even when nothing changed, and only then is ChildClosedCallback called.
    ''' </summary>
    Private Sub frmProveedores_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If _parent Is Nothing Then Exit Sub
        _parent.LLENAR_PROVEEDORES()
        _parent.formato_dgvBuscarProveedor()
        _parent.ChildClosedCallback()
    End Sub
End Class
