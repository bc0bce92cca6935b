<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRequisicionesV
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
        Me.cmbFiltro = New System.Windows.Forms.ComboBox()
        Me.dgvRequisiciones = New System.Windows.Forms.DataGridView()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Estatus:"
        '
        'cmbFiltro
        '
        Me.cmbFiltro.Location = New System.Drawing.Point(75, 12)
        Me.cmbFiltro.Name = "cmbFiltro"
        Me.cmbFiltro.Size = New System.Drawing.Size(250, 21)
        Me.cmbFiltro.TabIndex = 1
        Me.cmbFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'dgvRequisiciones
        '
        Me.dgvRequisiciones.Location = New System.Drawing.Point(12, 45)
        Me.dgvRequisiciones.Name = "dgvRequisiciones"
        Me.dgvRequisiciones.Size = New System.Drawing.Size(736, 380)
        Me.dgvRequisiciones.TabIndex = 2
        Me.dgvRequisiciones.AllowUserToAddRows = False
        Me.dgvRequisiciones.AllowUserToDeleteRows = False
        Me.dgvRequisiciones.ReadOnly = True
        Me.dgvRequisiciones.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRequisiciones.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvRequisiciones.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        '
        'btnCerrar
        '
        Me.btnCerrar.Location = New System.Drawing.Point(628, 435)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(120, 35)
        Me.btnCerrar.TabIndex = 3
        Me.btnCerrar.Text = "CERRAR"
        Me.btnCerrar.Anchor = CType(10, System.Windows.Forms.AnchorStyles)
        '
        'frmRequisicionesV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 480)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbFiltro)
        Me.Controls.Add(Me.dgvRequisiciones)
        Me.Controls.Add(Me.btnCerrar)
        Me.Name = "frmRequisicionesV"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "REQUISICIONES :: [CONSULTAR]"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents cmbFiltro As ComboBox
    Friend WithEvents dgvRequisiciones As DataGridView
    Friend WithEvents btnCerrar As Button
End Class
