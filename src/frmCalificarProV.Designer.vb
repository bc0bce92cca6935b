<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalificarProV
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblProveedor = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudRespuesta = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudCalidad = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nudPrecio = New System.Windows.Forms.NumericUpDown()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblProveedor
        '
        Me.lblProveedor.Location = New System.Drawing.Point(12, 10)
        Me.lblProveedor.Name = "lblProveedor"
        Me.lblProveedor.Size = New System.Drawing.Size(406, 25)
        Me.lblProveedor.TabIndex = 0
        Me.lblProveedor.Text = "-"
        Me.lblProveedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(130, 20)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Respuesta (días):"
        '
        'nudRespuesta
        '
        Me.nudRespuesta.Location = New System.Drawing.Point(150, 45)
        Me.nudRespuesta.Name = "nudRespuesta"
        Me.nudRespuesta.Size = New System.Drawing.Size(100, 20)
        Me.nudRespuesta.TabIndex = 2
        Me.nudRespuesta.DecimalPlaces = 1
        Me.nudRespuesta.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(130, 20)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Calidad:"
        '
        'nudCalidad
        '
        Me.nudCalidad.Location = New System.Drawing.Point(150, 75)
        Me.nudCalidad.Name = "nudCalidad"
        Me.nudCalidad.Size = New System.Drawing.Size(100, 20)
        Me.nudCalidad.TabIndex = 4
        Me.nudCalidad.DecimalPlaces = 1
        Me.nudCalidad.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 108)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(130, 20)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Precio:"
        '
        'nudPrecio
        '
        Me.nudPrecio.Location = New System.Drawing.Point(150, 105)
        Me.nudPrecio.Name = "nudPrecio"
        Me.nudPrecio.Size = New System.Drawing.Size(100, 20)
        Me.nudPrecio.TabIndex = 6
        Me.nudPrecio.DecimalPlaces = 1
        Me.nudPrecio.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(130, 155)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(130, 40)
        Me.btnCancelar.TabIndex = 7
        Me.btnCancelar.Text = "CANCELAR"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(280, 155)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(130, 40)
        Me.btnAceptar.TabIndex = 8
        Me.btnAceptar.Text = "ACEPTAR"
        '
        'frmCalificarProV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 210)
        Me.Controls.Add(Me.lblProveedor)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.nudRespuesta)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.nudCalidad)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.nudPrecio)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Name = "frmCalificarProV"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calificar proveedor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblProveedor As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents nudRespuesta As NumericUpDown
    Friend WithEvents Label7 As Label
    Friend WithEvents nudCalidad As NumericUpDown
    Friend WithEvents Label8 As Label
    Friend WithEvents nudPrecio As NumericUpDown
    Friend WithEvents btnCancelar As Button
    Friend WithEvents btnAceptar As Button
End Class
