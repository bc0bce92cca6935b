''' <summary>
''' Supplier card of Modulo.idProveedor, which the requisition forms load with the requisition
''' before their lblProveedor link opens this dialog.
''' </summary>
Public Class frmConsultaProveedor

    Private Sub frmConsultaProveedor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' These defaults remain when the lookup fails or returns no rows.
        lblNombre.Text = "Sin proveedor asignado"
        lblDatos.Text = ""
        Dim db As New DbManager()
        db.GetProviders(idProveedor)
        If Not Equals(db._result, True) OrElse db._dataTable.Rows.Count = 0 Then Exit Sub
        Dim r As DataRow = db._dataTable.Rows(0)
        lblNombre.Text = r("ProviderName").ToString
        ' Each pair is a display label and the result column it reads, and every column must exist
        ' or r(...) throws. Each pair adds one line, such as "Ciudad: " followed by the City
        ' value.
        Dim campos = {{"Domicilio", "Address"}, {"Ciudad", "City"}, {"Contacto", "ContactName"}, {"Número", "Phone"}, {"Respuesta", "RespondTime"}, {"Calidad", "EvaluationQuality"}, {"Precio", "EvaluationPrice"}}
        For i = 0 To campos.GetUpperBound(0)
            lblDatos.Text &= campos(i, 0) & ": " & r(campos(i, 1)).ToString & vbCrLf
        Next
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
