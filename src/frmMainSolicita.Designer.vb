<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainSolicita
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
        Me.btnNuevaRequisicion = New System.Windows.Forms.Button()
        Me.btnMisRequisiciones = New System.Windows.Forms.Button()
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
        'btnNuevaRequisicion
        '
        Me.btnNuevaRequisicion.Location = New System.Drawing.Point(20, 55)
        Me.btnNuevaRequisicion.Name = "btnNuevaRequisicion"
        Me.btnNuevaRequisicion.Size = New System.Drawing.Size(360, 40)
        Me.btnNuevaRequisicion.TabIndex = 1
        Me.btnNuevaRequisicion.Text = "GENERAR REQUISICIÓN"
        '
        'btnMisRequisiciones
        '
        Me.btnMisRequisiciones.Location = New System.Drawing.Point(20, 105)
        Me.btnMisRequisiciones.Name = "btnMisRequisiciones"
        Me.btnMisRequisiciones.Size = New System.Drawing.Size(360, 40)
        Me.btnMisRequisiciones.TabIndex = 2
        Me.btnMisRequisiciones.Text = "TUS REQUISICIONES"
        '
        'btnFirma
        '
        Me.btnFirma.Location = New System.Drawing.Point(20, 155)
        Me.btnFirma.Name = "btnFirma"
        Me.btnFirma.Size = New System.Drawing.Size(360, 40)
        Me.btnFirma.TabIndex = 4
        Me.btnFirma.Text = "CAMBIAR FIRMA"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(20, 205)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(360, 40)
        Me.btnSalir.TabIndex = 5
        Me.btnSalir.Text = "SALIR"
        '
        'frmMainSolicita
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 270)
        Me.Controls.Add(Me.lblUsuario)
        Me.Controls.Add(Me.btnNuevaRequisicion)
        Me.Controls.Add(Me.btnMisRequisiciones)
        Me.Controls.Add(Me.btnFirma)
        Me.Controls.Add(Me.btnSalir)
        Me.Name = "frmMainSolicita"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "REQUISICIONES SOLICITANTE"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblUsuario As Label
    Friend WithEvents btnNuevaRequisicion As Button
    Friend WithEvents btnMisRequisiciones As Button
    Friend WithEvents btnFirma As Button
    Friend WithEvents btnSalir As Button
End Class
