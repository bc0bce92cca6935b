<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPanelAdministrador
    Inherits frmMainUsuario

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
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.btnSynContpaq = New System.Windows.Forms.Button()
        Me.btnProductos = New System.Windows.Forms.Button()
        Me.btnVerificarProductos = New System.Windows.Forms.Button()
        Me.btnCategorias = New System.Windows.Forms.Button()
        Me.btnSubCategorias = New System.Windows.Forms.Button()
        Me.btnProveedores = New System.Windows.Forms.Button()
        Me.btnFirma = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblUsuario
        '
        Me.lblUsuario.Location = New System.Drawing.Point(20, 15)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(360, 25)
        Me.lblUsuario.TabIndex = 0
        Me.lblUsuario.Text = "-"
        Me.lblUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold)
        '
        'btnSynContpaq
        '
        Me.btnSynContpaq.Location = New System.Drawing.Point(20, 55)
        Me.btnSynContpaq.Name = "btnSynContpaq"
        Me.btnSynContpaq.Size = New System.Drawing.Size(360, 40)
        Me.btnSynContpaq.TabIndex = 1
        Me.btnSynContpaq.Text = "SINCRONIZAR COMPRAS CONTPAQi"
        '
        'btnProductos
        '
        Me.btnProductos.Location = New System.Drawing.Point(20, 105)
        Me.btnProductos.Name = "btnProductos"
        Me.btnProductos.Size = New System.Drawing.Size(360, 40)
        Me.btnProductos.TabIndex = 2
        Me.btnProductos.Text = "CATÁLOGO DE PRODUCTOS"
        '
        'btnVerificarProductos
        '
        Me.btnVerificarProductos.Location = New System.Drawing.Point(20, 155)
        Me.btnVerificarProductos.Name = "btnVerificarProductos"
        Me.btnVerificarProductos.Size = New System.Drawing.Size(360, 40)
        Me.btnVerificarProductos.TabIndex = 3
        Me.btnVerificarProductos.Text = "PRODUCTOS POR VERIFICAR"
        '
        'btnCategorias
        '
        Me.btnCategorias.Location = New System.Drawing.Point(20, 205)
        Me.btnCategorias.Name = "btnCategorias"
        Me.btnCategorias.Size = New System.Drawing.Size(360, 40)
        Me.btnCategorias.TabIndex = 4
        Me.btnCategorias.Text = "CATEGORÍAS"
        '
        'btnSubCategorias
        '
        Me.btnSubCategorias.Location = New System.Drawing.Point(20, 255)
        Me.btnSubCategorias.Name = "btnSubCategorias"
        Me.btnSubCategorias.Size = New System.Drawing.Size(360, 40)
        Me.btnSubCategorias.TabIndex = 5
        Me.btnSubCategorias.Text = "SUBCATEGORÍAS"
        '
        'btnProveedores
        '
        Me.btnProveedores.Location = New System.Drawing.Point(20, 305)
        Me.btnProveedores.Name = "btnProveedores"
        Me.btnProveedores.Size = New System.Drawing.Size(360, 40)
        Me.btnProveedores.TabIndex = 6
        Me.btnProveedores.Text = "PROVEEDORES"
        '
        'btnFirma
        '
        Me.btnFirma.Location = New System.Drawing.Point(20, 355)
        Me.btnFirma.Name = "btnFirma"
        Me.btnFirma.Size = New System.Drawing.Size(360, 40)
        Me.btnFirma.TabIndex = 7
        Me.btnFirma.Text = "CAMBIAR FIRMA"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(20, 405)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(360, 40)
        Me.btnSalir.TabIndex = 8
        Me.btnSalir.Text = "SALIR"
        '
        'frmPanelAdministrador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 470)
        Me.Controls.Add(Me.lblUsuario)
        Me.Controls.Add(Me.btnSynContpaq)
        Me.Controls.Add(Me.btnProductos)
        Me.Controls.Add(Me.btnVerificarProductos)
        Me.Controls.Add(Me.btnCategorias)
        Me.Controls.Add(Me.btnSubCategorias)
        Me.Controls.Add(Me.btnProveedores)
        Me.Controls.Add(Me.btnFirma)
        Me.Controls.Add(Me.btnSalir)
        Me.Name = "frmPanelAdministrador"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PANEL DE ADMINISTRADOR"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblUsuario As Label
    Friend WithEvents btnSynContpaq As Button
    Friend WithEvents btnProductos As Button
    Friend WithEvents btnVerificarProductos As Button
    Friend WithEvents btnCategorias As Button
    Friend WithEvents btnSubCategorias As Button
    Friend WithEvents btnProveedores As Button
    Friend WithEvents btnFirma As Button
    Friend WithEvents btnSalir As Button
End Class
