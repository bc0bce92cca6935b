<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInsertarCantidad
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
        Me.lblProducto = New System.Windows.Forms.Label()
        Me.lblRecibido = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudCantidad = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtComentarios = New System.Windows.Forms.TextBox()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblProducto
        '
        Me.lblProducto.Location = New System.Drawing.Point(12, 10)
        Me.lblProducto.Name = "lblProducto"
        Me.lblProducto.Size = New System.Drawing.Size(376, 40)
        Me.lblProducto.TabIndex = 0
        Me.lblProducto.Text = "-"
        Me.lblProducto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        '
        'lblRecibido
        '
        Me.lblRecibido.Location = New System.Drawing.Point(12, 55)
        Me.lblRecibido.Name = "lblRecibido"
        Me.lblRecibido.Size = New System.Drawing.Size(376, 20)
        Me.lblRecibido.TabIndex = 1
        Me.lblRecibido.Text = "-"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Cantidad recibida:"
        '
        'nudCantidad
        '
        Me.nudCantidad.Location = New System.Drawing.Point(140, 85)
        Me.nudCantidad.Name = "nudCantidad"
        Me.nudCantidad.Size = New System.Drawing.Size(120, 20)
        Me.nudCantidad.TabIndex = 3
        Me.nudCantidad.DecimalPlaces = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 118)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 20)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Comentarios:"
        '
        'txtComentarios
        '
        Me.txtComentarios.Location = New System.Drawing.Point(140, 115)
        Me.txtComentarios.Name = "txtComentarios"
        Me.txtComentarios.Size = New System.Drawing.Size(248, 80)
        Me.txtComentarios.TabIndex = 5
        Me.txtComentarios.Multiline = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(118, 208)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(130, 40)
        Me.btnCancelar.TabIndex = 6
        Me.btnCancelar.Text = "CANCELAR"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(258, 208)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(130, 40)
        Me.btnAceptar.TabIndex = 7
        Me.btnAceptar.Text = "ACEPTAR"
        '
        'frmInsertarCantidad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 260)
        Me.Controls.Add(Me.lblProducto)
        Me.Controls.Add(Me.lblRecibido)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nudCantidad)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtComentarios)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Name = "frmInsertarCantidad"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Insertar cantidad recibida"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblProducto As Label
    Friend WithEvents lblRecibido As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents nudCantidad As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents txtComentarios As TextBox
    Friend WithEvents btnCancelar As Button
    Friend WithEvents btnAceptar As Button
End Class
