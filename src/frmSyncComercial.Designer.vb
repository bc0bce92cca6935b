<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSyncComercial
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnSyncSingle = New System.Windows.Forms.Button()
        Me.dgv_PartidasMov = New System.Windows.Forms.DataGridView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboAlmacenes = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboMoneda = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTipoCambio = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSerie = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtProveedor = New System.Windows.Forms.TextBox()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblProveedor = New System.Windows.Forms.Label()
        CType(Me.dgv_PartidasMov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.SlateGray
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button2.Location = New System.Drawing.Point(222, 520)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(371, 55)
        Me.Button2.TabIndex = 87
        Me.Button2.Text = "MARCAR COMO SINCRONNIZADO"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'btnSyncSingle
        '
        Me.btnSyncSingle.BackColor = System.Drawing.Color.SteelBlue
        Me.btnSyncSingle.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnSyncSingle.Location = New System.Drawing.Point(29, 520)
        Me.btnSyncSingle.Name = "btnSyncSingle"
        Me.btnSyncSingle.Size = New System.Drawing.Size(187, 55)
        Me.btnSyncSingle.TabIndex = 86
        Me.btnSyncSingle.Text = "SINCRONIZAR"
        Me.btnSyncSingle.UseVisualStyleBackColor = False
        '
        'dgv_PartidasMov
        '
        Me.dgv_PartidasMov.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_PartidasMov.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgv_PartidasMov.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_PartidasMov.Location = New System.Drawing.Point(29, 263)
        Me.dgv_PartidasMov.Name = "dgv_PartidasMov"
        Me.dgv_PartidasMov.RowHeadersWidth = 51
        Me.dgv_PartidasMov.RowTemplate.Height = 24
        Me.dgv_PartidasMov.Size = New System.Drawing.Size(564, 251)
        Me.dgv_PartidasMov.TabIndex = 88
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(29, 235)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 16)
        Me.Label7.TabIndex = 89
        Me.Label7.Text = "Movimientos"
        '
        'cboAlmacenes
        '
        Me.cboAlmacenes.FormattingEnabled = True
        Me.cboAlmacenes.Location = New System.Drawing.Point(177, 196)
        Me.cboAlmacenes.Name = "cboAlmacenes"
        Me.cboAlmacenes.Size = New System.Drawing.Size(407, 24)
        Me.cboAlmacenes.TabIndex = 103
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(29, 196)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 16)
        Me.Label8.TabIndex = 102
        Me.Label8.Text = "Almacen"
        '
        'cboMoneda
        '
        Me.cboMoneda.Enabled = False
        Me.cboMoneda.FormattingEnabled = True
        Me.cboMoneda.Location = New System.Drawing.Point(178, 136)
        Me.cboMoneda.Name = "cboMoneda"
        Me.cboMoneda.Size = New System.Drawing.Size(145, 24)
        Me.cboMoneda.TabIndex = 101
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(30, 142)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 16)
        Me.Label6.TabIndex = 100
        Me.Label6.Text = "Moneda"
        '
        'txtTipoCambio
        '
        Me.txtTipoCambio.Location = New System.Drawing.Point(437, 138)
        Me.txtTipoCambio.Name = "txtTipoCambio"
        Me.txtTipoCambio.ReadOnly = True
        Me.txtTipoCambio.Size = New System.Drawing.Size(148, 22)
        Me.txtTipoCambio.TabIndex = 99
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(329, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 16)
        Me.Label5.TabIndex = 98
        Me.Label5.Text = "Tipo de cambio"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(470, 86)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.ReadOnly = True
        Me.txtFecha.Size = New System.Drawing.Size(115, 22)
        Me.txtFecha.TabIndex = 97
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(419, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 16)
        Me.Label3.TabIndex = 96
        Me.Label3.Text = "Fecha"
        '
        'txtSerie
        '
        Me.txtSerie.Enabled = False
        Me.txtSerie.Location = New System.Drawing.Point(321, 86)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(92, 22)
        Me.txtSerie.TabIndex = 95
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(276, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 16)
        Me.Label2.TabIndex = 94
        Me.Label2.Text = "Serie"
        '
        'txtProveedor
        '
        Me.txtProveedor.Location = New System.Drawing.Point(177, 34)
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.ReadOnly = True
        Me.txtProveedor.Size = New System.Drawing.Size(407, 22)
        Me.txtProveedor.TabIndex = 93
        '
        'txtCodigo
        '
        Me.txtCodigo.Enabled = False
        Me.txtCodigo.Location = New System.Drawing.Point(178, 86)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(92, 22)
        Me.txtCodigo.TabIndex = 92
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 86)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 16)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "Código Proveedor"
        '
        'lblProveedor
        '
        Me.lblProveedor.AutoSize = True
        Me.lblProveedor.Location = New System.Drawing.Point(29, 34)
        Me.lblProveedor.Name = "lblProveedor"
        Me.lblProveedor.Size = New System.Drawing.Size(71, 16)
        Me.lblProveedor.TabIndex = 90
        Me.lblProveedor.Text = "Proveedor"
        '
        'frmSyncComercial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(623, 625)
        Me.Controls.Add(Me.cboAlmacenes)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cboMoneda)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtTipoCambio)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSerie)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtProveedor)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblProveedor)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.dgv_PartidasMov)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnSyncSingle)
        Me.Name = "frmSyncComercial"
        Me.Text = "frmSyncComercial"
        CType(Me.dgv_PartidasMov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As Button
    Friend WithEvents btnSyncSingle As Button
    Friend WithEvents dgv_PartidasMov As DataGridView
    Friend WithEvents Label7 As Label
    Friend WithEvents cboAlmacenes As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cboMoneda As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtTipoCambio As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtSerie As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtProveedor As TextBox
    Friend WithEvents txtCodigo As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lblProveedor As Label
End Class
