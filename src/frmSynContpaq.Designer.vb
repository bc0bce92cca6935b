<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSynContpaq
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSynContpaq))
        Me.lblProveedor = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.txtProveedor = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSerie = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTipoCambio = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboMoneda = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dgv_PartidasMov = New System.Windows.Forms.DataGridView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboAlmacenes = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.dgvOrdenMaterial = New System.Windows.Forms.DataGridView()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnSyncSingle = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnSincronizarPaq = New System.Windows.Forms.Button()
        Me.btnSaveAlmacenContpaq = New System.Windows.Forms.Button()
        CType(Me.dgv_PartidasMov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvOrdenMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblProveedor
        '
        Me.lblProveedor.AutoSize = True
        Me.lblProveedor.Location = New System.Drawing.Point(20, 119)
        Me.lblProveedor.Name = "lblProveedor"
        Me.lblProveedor.Size = New System.Drawing.Size(71, 16)
        Me.lblProveedor.TabIndex = 0
        Me.lblProveedor.Text = "Proveedor"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 154)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Código Proveedor"
        '
        'txtCodigo
        '
        Me.txtCodigo.Enabled = False
        Me.txtCodigo.Location = New System.Drawing.Point(168, 154)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(92, 22)
        Me.txtCodigo.TabIndex = 2
        '
        'txtProveedor
        '
        Me.txtProveedor.Location = New System.Drawing.Point(168, 119)
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.ReadOnly = True
        Me.txtProveedor.Size = New System.Drawing.Size(407, 22)
        Me.txtProveedor.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(266, 157)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Serie"
        '
        'txtSerie
        '
        Me.txtSerie.Enabled = False
        Me.txtSerie.Location = New System.Drawing.Point(311, 154)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(92, 22)
        Me.txtSerie.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(409, 157)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Fecha"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(460, 154)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.ReadOnly = True
        Me.txtFecha.Size = New System.Drawing.Size(115, 22)
        Me.txtFecha.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Ivory
        Me.Label4.Location = New System.Drawing.Point(994, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(478, 29)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "SINCRONIZAR COMPRAS A CONTPAQ"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(319, 195)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Tipo de cambio"
        '
        'txtTipoCambio
        '
        Me.txtTipoCambio.Location = New System.Drawing.Point(427, 194)
        Me.txtTipoCambio.Name = "txtTipoCambio"
        Me.txtTipoCambio.ReadOnly = True
        Me.txtTipoCambio.Size = New System.Drawing.Size(148, 22)
        Me.txtTipoCambio.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 198)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Moneda"
        '
        'cboMoneda
        '
        Me.cboMoneda.Enabled = False
        Me.cboMoneda.FormattingEnabled = True
        Me.cboMoneda.Location = New System.Drawing.Point(168, 192)
        Me.cboMoneda.Name = "cboMoneda"
        Me.cboMoneda.Size = New System.Drawing.Size(145, 24)
        Me.cboMoneda.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 306)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 16)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Movimientos"
        '
        'dgv_PartidasMov
        '
        Me.dgv_PartidasMov.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_PartidasMov.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgv_PartidasMov.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_PartidasMov.Location = New System.Drawing.Point(11, 336)
        Me.dgv_PartidasMov.Name = "dgv_PartidasMov"
        Me.dgv_PartidasMov.RowHeadersWidth = 51
        Me.dgv_PartidasMov.RowTemplate.Height = 24
        Me.dgv_PartidasMov.Size = New System.Drawing.Size(564, 251)
        Me.dgv_PartidasMov.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 238)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 16)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Almacen"
        '
        'cboAlmacenes
        '
        Me.cboAlmacenes.FormattingEnabled = True
        Me.cboAlmacenes.Location = New System.Drawing.Point(168, 238)
        Me.cboAlmacenes.Name = "cboAlmacenes"
        Me.cboAlmacenes.Size = New System.Drawing.Size(407, 24)
        Me.cboAlmacenes.TabIndex = 16
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.CadetBlue
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(-4, -4)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1498, 82)
        Me.Panel1.TabIndex = 81
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(15, 4)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(150, 71)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 78
        Me.PictureBox1.TabStop = False
        '
        'dgvOrdenMaterial
        '
        Me.dgvOrdenMaterial.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvOrdenMaterial.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.dgvOrdenMaterial.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOrdenMaterial.Location = New System.Drawing.Point(603, 178)
        Me.dgvOrdenMaterial.Name = "dgvOrdenMaterial"
        Me.dgvOrdenMaterial.ReadOnly = True
        Me.dgvOrdenMaterial.RowHeadersWidth = 51
        Me.dgvOrdenMaterial.RowTemplate.Height = 24
        Me.dgvOrdenMaterial.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOrdenMaterial.Size = New System.Drawing.Size(865, 458)
        Me.dgvOrdenMaterial.TabIndex = 82
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(600, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(197, 16)
        Me.Label9.TabIndex = 83
        Me.Label9.Text = "Ordenes de compra pendientes"
        '
        'btnSyncSingle
        '
        Me.btnSyncSingle.BackColor = System.Drawing.Color.SteelBlue
        Me.btnSyncSingle.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnSyncSingle.Location = New System.Drawing.Point(11, 593)
        Me.btnSyncSingle.Name = "btnSyncSingle"
        Me.btnSyncSingle.Size = New System.Drawing.Size(187, 55)
        Me.btnSyncSingle.TabIndex = 84
        Me.btnSyncSingle.Text = "SINCRONIZAR"
        Me.btnSyncSingle.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.SlateGray
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button2.Location = New System.Drawing.Point(204, 593)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(371, 55)
        Me.Button2.TabIndex = 85
        Me.Button2.Text = "MARCAR COMO SINCRONNIZADO"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'btnSincronizarPaq
        '
        Me.btnSincronizarPaq.BackColor = System.Drawing.Color.ForestGreen
        Me.btnSincronizarPaq.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnSincronizarPaq.Location = New System.Drawing.Point(1283, 117)
        Me.btnSincronizarPaq.Name = "btnSincronizarPaq"
        Me.btnSincronizarPaq.Size = New System.Drawing.Size(185, 55)
        Me.btnSincronizarPaq.TabIndex = 86
        Me.btnSincronizarPaq.Text = "SINCRONIZAR TODO"
        Me.btnSincronizarPaq.UseVisualStyleBackColor = False
        '
        'btnSaveAlmacenContpaq
        '
        Me.btnSaveAlmacenContpaq.Location = New System.Drawing.Point(427, 268)
        Me.btnSaveAlmacenContpaq.Name = "btnSaveAlmacenContpaq"
        Me.btnSaveAlmacenContpaq.Size = New System.Drawing.Size(148, 23)
        Me.btnSaveAlmacenContpaq.TabIndex = 87
        Me.btnSaveAlmacenContpaq.Text = "Guardar almacen"
        Me.btnSaveAlmacenContpaq.UseVisualStyleBackColor = True
        '
        'frmSynContpaq
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(1493, 660)
        Me.Controls.Add(Me.btnSaveAlmacenContpaq)
        Me.Controls.Add(Me.btnSincronizarPaq)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnSyncSingle)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.dgvOrdenMaterial)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cboAlmacenes)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.dgv_PartidasMov)
        Me.Controls.Add(Me.Label7)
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
        Me.Name = "frmSynContpaq"
        Me.Text = "Sincronizar Contpaq"
        CType(Me.dgv_PartidasMov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvOrdenMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblProveedor As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtCodigo As TextBox
    Friend WithEvents txtProveedor As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtSerie As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtTipoCambio As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cboMoneda As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents dgv_PartidasMov As DataGridView
    Friend WithEvents Label8 As Label
    Friend WithEvents cboAlmacenes As ComboBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents dgvOrdenMaterial As DataGridView
    Friend WithEvents Label9 As Label
    Friend WithEvents btnSyncSingle As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents btnSincronizarPaq As Button
    Friend WithEvents btnSaveAlmacenContpaq As Button
End Class
