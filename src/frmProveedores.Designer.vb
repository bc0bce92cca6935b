<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProveedores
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRFC = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDomicilio = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCiudad = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtContacto = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudRespuesta = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudCalidad = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nudPrecio = New System.Windows.Forms.NumericUpDown()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Razón Social:"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(150, 10)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(260, 20)
        Me.txtNombre.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "RFC:"
        '
        'txtRFC
        '
        Me.txtRFC.Location = New System.Drawing.Point(150, 40)
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.Size = New System.Drawing.Size(260, 20)
        Me.txtRFC.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(130, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Domicilio:"
        '
        'txtDomicilio
        '
        Me.txtDomicilio.Location = New System.Drawing.Point(150, 70)
        Me.txtDomicilio.Name = "txtDomicilio"
        Me.txtDomicilio.Size = New System.Drawing.Size(260, 20)
        Me.txtDomicilio.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(130, 20)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Ciudad:"
        '
        'txtCiudad
        '
        Me.txtCiudad.Location = New System.Drawing.Point(150, 100)
        Me.txtCiudad.Name = "txtCiudad"
        Me.txtCiudad.Size = New System.Drawing.Size(260, 20)
        Me.txtCiudad.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 133)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(130, 20)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Contacto:"
        '
        'txtContacto
        '
        Me.txtContacto.Location = New System.Drawing.Point(150, 130)
        Me.txtContacto.Name = "txtContacto"
        Me.txtContacto.Size = New System.Drawing.Size(260, 20)
        Me.txtContacto.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 163)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(130, 20)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Respuesta (días):"
        '
        'nudRespuesta
        '
        Me.nudRespuesta.Location = New System.Drawing.Point(150, 160)
        Me.nudRespuesta.Name = "nudRespuesta"
        Me.nudRespuesta.Size = New System.Drawing.Size(100, 20)
        Me.nudRespuesta.TabIndex = 11
        Me.nudRespuesta.DecimalPlaces = 1
        Me.nudRespuesta.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 193)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(130, 20)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Calidad:"
        '
        'nudCalidad
        '
        Me.nudCalidad.Location = New System.Drawing.Point(150, 190)
        Me.nudCalidad.Name = "nudCalidad"
        Me.nudCalidad.Size = New System.Drawing.Size(100, 20)
        Me.nudCalidad.TabIndex = 13
        Me.nudCalidad.DecimalPlaces = 1
        Me.nudCalidad.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 223)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(130, 20)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Precio:"
        '
        'nudPrecio
        '
        Me.nudPrecio.Location = New System.Drawing.Point(150, 220)
        Me.nudPrecio.Name = "nudPrecio"
        Me.nudPrecio.Size = New System.Drawing.Size(100, 20)
        Me.nudPrecio.TabIndex = 15
        Me.nudPrecio.DecimalPlaces = 1
        Me.nudPrecio.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(130, 270)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(130, 40)
        Me.btnCancelar.TabIndex = 16
        Me.btnCancelar.Text = "CANCELAR"
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(280, 270)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(130, 40)
        Me.btnGuardar.TabIndex = 17
        Me.btnGuardar.Text = "GUARDAR"
        '
        'frmProveedores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 330)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtRFC)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDomicilio)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtCiudad)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtContacto)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.nudRespuesta)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.nudCalidad)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.nudPrecio)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnGuardar)
        Me.Name = "frmProveedores"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Proveedor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtRFC As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDomicilio As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtCiudad As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtContacto As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents nudRespuesta As NumericUpDown
    Friend WithEvents Label7 As Label
    Friend WithEvents nudCalidad As NumericUpDown
    Friend WithEvents Label8 As Label
    Friend WithEvents nudPrecio As NumericUpDown
    Friend WithEvents btnCancelar As Button
    Friend WithEvents btnGuardar As Button
End Class
