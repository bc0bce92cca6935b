<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRequiSolicitadaV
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRequiSolicitadaV))
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtMonto = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpEntregaEstimada = New System.Windows.Forms.DateTimePicker()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTipoArchivo = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtProveedor = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblFechaCompras = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblFechaSolicitante = New System.Windows.Forms.Label()
        Me.lblFechaPedido = New System.Windows.Forms.Label()
        Me.lblFechaEntrega = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblCompras = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblAutoriza = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblSolicita = New System.Windows.Forms.Label()
        Me.lblFechaRevi = New System.Windows.Forms.Label()
        Me.txtFechaRevisada = New System.Windows.Forms.Label()
        Me.lblFechaAutoriza = New System.Windows.Forms.Label()
        Me.txtFechaAutorizada = New System.Windows.Forms.Label()
        Me.lblFechaSolic = New System.Windows.Forms.Label()
        Me.lblDepartamento = New System.Windows.Forms.Label()
        Me.lblFolio = New System.Windows.Forms.Label()
        Me.txtFechaSolitada = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtDepartamento = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.dgv_Archivos = New System.Windows.Forms.DataGridView()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtValida = New System.Windows.Forms.Label()
        Me.txtAutoriza = New System.Windows.Forms.Label()
        Me.txtSolicitante = New System.Windows.Forms.Label()
        Me.pctFirmaCompra = New System.Windows.Forms.PictureBox()
        Me.pctFirmaAutori = New System.Windows.Forms.PictureBox()
        Me.pctFirmaSolic = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dgv_Detalle = New System.Windows.Forms.DataGridView()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.dgv_Archivos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pctFirmaCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctFirmaAutori, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctFirmaSolic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.dgv_Detalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtMonto
        '
        Me.txtMonto.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMonto.Location = New System.Drawing.Point(734, 509)
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(88, 24)
        Me.txtMonto.TabIndex = 228
        Me.txtMonto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(734, 492)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(88, 15)
        Me.Label23.TabIndex = 245
        Me.Label23.Text = "MONTO ESTIM"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(551, 492)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(133, 13)
        Me.Label4.TabIndex = 244
        Me.Label4.Text = "ENTREGA ESTIMADA"
        '
        'dtpEntregaEstimada
        '
        Me.dtpEntregaEstimada.CustomFormat = ""
        Me.dtpEntregaEstimada.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpEntregaEstimada.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEntregaEstimada.Location = New System.Drawing.Point(551, 509)
        Me.dtpEntregaEstimada.Name = "dtpEntregaEstimada"
        Me.dtpEntregaEstimada.Size = New System.Drawing.Size(165, 24)
        Me.dtpEntregaEstimada.TabIndex = 227
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(499, 509)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(33, 24)
        Me.Button3.TabIndex = 226
        Me.Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(258, 492)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(152, 13)
        Me.Label5.TabIndex = 243
        Me.Label5.Text = "ADJUNTAR COTIZACION"
        '
        'txtTipoArchivo
        '
        Me.txtTipoArchivo.BackColor = System.Drawing.Color.White
        Me.txtTipoArchivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoArchivo.Location = New System.Drawing.Point(255, 509)
        Me.txtTipoArchivo.Name = "txtTipoArchivo"
        Me.txtTipoArchivo.ReadOnly = True
        Me.txtTipoArchivo.Size = New System.Drawing.Size(240, 24)
        Me.txtTipoArchivo.TabIndex = 225
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Panel4.Location = New System.Drawing.Point(-2, 68)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(965, 20)
        Me.Panel4.TabIndex = 242
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.Panel3.Controls.Add(Me.PictureBox5)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.PictureBox1)
        Me.Panel3.Location = New System.Drawing.Point(-2, -1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(965, 70)
        Me.Panel3.TabIndex = 241
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(885, 6)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(72, 58)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox5.TabIndex = 187
        Me.PictureBox5.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(650, 21)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(240, 23)
        Me.Label13.TabIndex = 186
        Me.Label13.Text = "REQUISICIONES SOLICITADAS"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(5, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(159, 69)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 185
        Me.PictureBox1.TabStop = False
        '
        'txtProveedor
        '
        Me.txtProveedor.BackColor = System.Drawing.Color.White
        Me.txtProveedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProveedor.Location = New System.Drawing.Point(12, 509)
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.ReadOnly = True
        Me.txtProveedor.Size = New System.Drawing.Size(195, 24)
        Me.txtProveedor.TabIndex = 223
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.Location = New System.Drawing.Point(210, 509)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(33, 23)
        Me.Button8.TabIndex = 224
        Me.Button8.Text = "..."
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(12, 492)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(88, 13)
        Me.Label22.TabIndex = 240
        Me.Label22.Text = "PROVEEDOR:"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblFechaCompras)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.lblFechaSolicitante)
        Me.Panel2.Controls.Add(Me.lblFechaPedido)
        Me.Panel2.Controls.Add(Me.lblFechaEntrega)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.lblCompras)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.lblAutoriza)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.lblSolicita)
        Me.Panel2.Controls.Add(Me.lblFechaRevi)
        Me.Panel2.Controls.Add(Me.txtFechaRevisada)
        Me.Panel2.Controls.Add(Me.lblFechaAutoriza)
        Me.Panel2.Controls.Add(Me.txtFechaAutorizada)
        Me.Panel2.Controls.Add(Me.lblFechaSolic)
        Me.Panel2.Controls.Add(Me.lblDepartamento)
        Me.Panel2.Controls.Add(Me.lblFolio)
        Me.Panel2.Controls.Add(Me.txtFechaSolitada)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.txtDepartamento)
        Me.Panel2.Location = New System.Drawing.Point(12, 90)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(938, 111)
        Me.Panel2.TabIndex = 239
        '
        'lblFechaCompras
        '
        Me.lblFechaCompras.AutoSize = True
        Me.lblFechaCompras.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaCompras.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblFechaCompras.Location = New System.Drawing.Point(350, 80)
        Me.lblFechaCompras.Name = "lblFechaCompras"
        Me.lblFechaCompras.Size = New System.Drawing.Size(11, 16)
        Me.lblFechaCompras.TabIndex = 122
        Me.lblFechaCompras.Text = "-"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(240, 80)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(92, 16)
        Me.Label21.TabIndex = 121
        Me.Label21.Text = "Fecha de compras"
        '
        'lblFechaSolicitante
        '
        Me.lblFechaSolicitante.AutoSize = True
        Me.lblFechaSolicitante.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaSolicitante.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblFechaSolicitante.Location = New System.Drawing.Point(805, 40)
        Me.lblFechaSolicitante.Name = "lblFechaSolicitante"
        Me.lblFechaSolicitante.Size = New System.Drawing.Size(11, 16)
        Me.lblFechaSolicitante.TabIndex = 120
        Me.lblFechaSolicitante.Text = "-"
        '
        'lblFechaPedido
        '
        Me.lblFechaPedido.AutoSize = True
        Me.lblFechaPedido.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaPedido.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblFechaPedido.Location = New System.Drawing.Point(805, 60)
        Me.lblFechaPedido.Name = "lblFechaPedido"
        Me.lblFechaPedido.Size = New System.Drawing.Size(11, 16)
        Me.lblFechaPedido.TabIndex = 119
        Me.lblFechaPedido.Text = "-"
        '
        'lblFechaEntrega
        '
        Me.lblFechaEntrega.AutoSize = True
        Me.lblFechaEntrega.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaEntrega.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblFechaEntrega.Location = New System.Drawing.Point(805, 20)
        Me.lblFechaEntrega.Name = "lblFechaEntrega"
        Me.lblFechaEntrega.Size = New System.Drawing.Size(11, 16)
        Me.lblFechaEntrega.TabIndex = 118
        Me.lblFechaEntrega.Text = "-"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(700, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 16)
        Me.Label1.TabIndex = 117
        Me.Label1.Text = "Validacion de pedido"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(700, 40)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(98, 16)
        Me.Label17.TabIndex = 116
        Me.Label17.Text = "Entrega a solcitante"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(700, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 16)
        Me.Label2.TabIndex = 115
        Me.Label2.Text = "Recepcion almacen"
        '
        'lblCompras
        '
        Me.lblCompras.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompras.ForeColor = System.Drawing.Color.Green
        Me.lblCompras.Location = New System.Drawing.Point(90, 60)
        Me.lblCompras.Name = "lblCompras"
        Me.lblCompras.Size = New System.Drawing.Size(144, 22)
        Me.lblCompras.TabIndex = 108
        Me.lblCompras.Text = "-"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(5, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 16)
        Me.Label6.TabIndex = 107
        Me.Label6.Text = "Validada por:"
        '
        'lblAutoriza
        '
        Me.lblAutoriza.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoriza.ForeColor = System.Drawing.Color.Green
        Me.lblAutoriza.Location = New System.Drawing.Point(90, 40)
        Me.lblAutoriza.Name = "lblAutoriza"
        Me.lblAutoriza.Size = New System.Drawing.Size(144, 22)
        Me.lblAutoriza.TabIndex = 106
        Me.lblAutoriza.Text = "-"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(5, 40)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 16)
        Me.Label14.TabIndex = 105
        Me.Label14.Text = "Autorizada por:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(5, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(76, 16)
        Me.Label19.TabIndex = 104
        Me.Label19.Text = "Solicitada por:"
        '
        'lblSolicita
        '
        Me.lblSolicita.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSolicita.ForeColor = System.Drawing.Color.Green
        Me.lblSolicita.Location = New System.Drawing.Point(90, 20)
        Me.lblSolicita.Name = "lblSolicita"
        Me.lblSolicita.Size = New System.Drawing.Size(144, 22)
        Me.lblSolicita.TabIndex = 103
        Me.lblSolicita.Text = "-"
        '
        'lblFechaRevi
        '
        Me.lblFechaRevi.AutoSize = True
        Me.lblFechaRevi.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaRevi.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblFechaRevi.Location = New System.Drawing.Point(350, 40)
        Me.lblFechaRevi.Name = "lblFechaRevi"
        Me.lblFechaRevi.Size = New System.Drawing.Size(11, 16)
        Me.lblFechaRevi.TabIndex = 102
        Me.lblFechaRevi.Text = "-"
        '
        'txtFechaRevisada
        '
        Me.txtFechaRevisada.AutoSize = True
        Me.txtFechaRevisada.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFechaRevisada.ForeColor = System.Drawing.Color.Black
        Me.txtFechaRevisada.Location = New System.Drawing.Point(240, 40)
        Me.txtFechaRevisada.Name = "txtFechaRevisada"
        Me.txtFechaRevisada.Size = New System.Drawing.Size(82, 16)
        Me.txtFechaRevisada.TabIndex = 101
        Me.txtFechaRevisada.Text = "Ultima Revision"
        '
        'lblFechaAutoriza
        '
        Me.lblFechaAutoriza.AutoSize = True
        Me.lblFechaAutoriza.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaAutoriza.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblFechaAutoriza.Location = New System.Drawing.Point(350, 60)
        Me.lblFechaAutoriza.Name = "lblFechaAutoriza"
        Me.lblFechaAutoriza.Size = New System.Drawing.Size(11, 16)
        Me.lblFechaAutoriza.TabIndex = 98
        Me.lblFechaAutoriza.Text = "-"
        '
        'txtFechaAutorizada
        '
        Me.txtFechaAutorizada.AutoSize = True
        Me.txtFechaAutorizada.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFechaAutorizada.ForeColor = System.Drawing.Color.Black
        Me.txtFechaAutorizada.Location = New System.Drawing.Point(240, 60)
        Me.txtFechaAutorizada.Name = "txtFechaAutorizada"
        Me.txtFechaAutorizada.Size = New System.Drawing.Size(111, 16)
        Me.txtFechaAutorizada.TabIndex = 97
        Me.txtFechaAutorizada.Text = "Fecha de Autorizacion"
        '
        'lblFechaSolic
        '
        Me.lblFechaSolic.AutoSize = True
        Me.lblFechaSolic.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaSolic.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblFechaSolic.Location = New System.Drawing.Point(350, 20)
        Me.lblFechaSolic.Name = "lblFechaSolic"
        Me.lblFechaSolic.Size = New System.Drawing.Size(11, 16)
        Me.lblFechaSolic.TabIndex = 95
        Me.lblFechaSolic.Text = "-"
        '
        'lblDepartamento
        '
        Me.lblDepartamento.AutoSize = True
        Me.lblDepartamento.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDepartamento.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblDepartamento.Location = New System.Drawing.Point(90, 80)
        Me.lblDepartamento.Name = "lblDepartamento"
        Me.lblDepartamento.Size = New System.Drawing.Size(11, 16)
        Me.lblDepartamento.TabIndex = 94
        Me.lblDepartamento.Text = "-"
        '
        'lblFolio
        '
        Me.lblFolio.AutoSize = True
        Me.lblFolio.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolio.ForeColor = System.Drawing.Color.Red
        Me.lblFolio.Location = New System.Drawing.Point(58, 2)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(28, 16)
        Me.lblFolio.TabIndex = 96
        Me.lblFolio.Text = "0000"
        '
        'txtFechaSolitada
        '
        Me.txtFechaSolitada.AutoSize = True
        Me.txtFechaSolitada.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFechaSolitada.ForeColor = System.Drawing.Color.Black
        Me.txtFechaSolitada.Location = New System.Drawing.Point(240, 20)
        Me.txtFechaSolitada.Name = "txtFechaSolitada"
        Me.txtFechaSolitada.Size = New System.Drawing.Size(95, 16)
        Me.txtFechaSolitada.TabIndex = 2
        Me.txtFechaSolitada.Text = "Fecha de solicitud:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(5, 2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(42, 16)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "FOLIO:"
        '
        'txtDepartamento
        '
        Me.txtDepartamento.AutoSize = True
        Me.txtDepartamento.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDepartamento.ForeColor = System.Drawing.Color.Black
        Me.txtDepartamento.Location = New System.Drawing.Point(6, 80)
        Me.txtDepartamento.Name = "txtDepartamento"
        Me.txtDepartamento.Size = New System.Drawing.Size(75, 16)
        Me.txtDepartamento.TabIndex = 1
        Me.txtDepartamento.Text = "Departamento:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(857, 726)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(93, 54)
        Me.Button1.TabIndex = 232
        Me.Button1.Text = "CANCELAR"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(758, 726)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(93, 54)
        Me.Button2.TabIndex = 231
        Me.Button2.Text = "Enviar requisicion"
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(891, 696)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(59, 24)
        Me.Button5.TabIndex = 229
        Me.Button5.Text = "Quitar"
        Me.Button5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button5.UseVisualStyleBackColor = True
        '
        'dgv_Archivos
        '
        Me.dgv_Archivos.AllowUserToAddRows = False
        Me.dgv_Archivos.AllowUserToDeleteRows = False
        Me.dgv_Archivos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Archivos.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgv_Archivos.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Archivos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.dgv_Archivos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Menu
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Archivos.DefaultCellStyle = DataGridViewCellStyle22
        Me.dgv_Archivos.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgv_Archivos.Location = New System.Drawing.Point(12, 544)
        Me.dgv_Archivos.Name = "dgv_Archivos"
        Me.dgv_Archivos.ReadOnly = True
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Archivos.RowHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.dgv_Archivos.RowHeadersVisible = False
        Me.dgv_Archivos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Archivos.Size = New System.Drawing.Size(938, 146)
        Me.dgv_Archivos.TabIndex = 238
        '
        'Button4
        '
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(838, 501)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(112, 39)
        Me.Button4.TabIndex = 230
        Me.Button4.Text = "AGREGAR"
        Me.Button4.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(12, 409)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(111, 13)
        Me.Label7.TabIndex = 236
        Me.Label7.Text = "OBSERVACIONES"
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.TextBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(12, 425)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(938, 59)
        Me.TextBox5.TabIndex = 235
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtValida)
        Me.GroupBox1.Controls.Add(Me.txtAutoriza)
        Me.GroupBox1.Controls.Add(Me.txtSolicitante)
        Me.GroupBox1.Controls.Add(Me.pctFirmaCompra)
        Me.GroupBox1.Controls.Add(Me.pctFirmaAutori)
        Me.GroupBox1.Controls.Add(Me.pctFirmaSolic)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.PictureBox4)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.PictureBox3)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(12, 696)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(736, 115)
        Me.GroupBox1.TabIndex = 233
        Me.GroupBox1.TabStop = False
        '
        'txtValida
        '
        Me.txtValida.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValida.Location = New System.Drawing.Point(433, 69)
        Me.txtValida.Name = "txtValida"
        Me.txtValida.Size = New System.Drawing.Size(151, 16)
        Me.txtValida.TabIndex = 69
        Me.txtValida.Text = "-"
        Me.txtValida.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAutoriza
        '
        Me.txtAutoriza.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAutoriza.Location = New System.Drawing.Point(260, 69)
        Me.txtAutoriza.Name = "txtAutoriza"
        Me.txtAutoriza.Size = New System.Drawing.Size(151, 16)
        Me.txtAutoriza.TabIndex = 68
        Me.txtAutoriza.Text = "-"
        Me.txtAutoriza.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSolicitante
        '
        Me.txtSolicitante.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSolicitante.Location = New System.Drawing.Point(90, 69)
        Me.txtSolicitante.Name = "txtSolicitante"
        Me.txtSolicitante.Size = New System.Drawing.Size(144, 22)
        Me.txtSolicitante.TabIndex = 67
        Me.txtSolicitante.Text = "-"
        Me.txtSolicitante.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pctFirmaCompra
        '
        Me.pctFirmaCompra.Location = New System.Drawing.Point(439, 17)
        Me.pctFirmaCompra.Name = "pctFirmaCompra"
        Me.pctFirmaCompra.Size = New System.Drawing.Size(139, 42)
        Me.pctFirmaCompra.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctFirmaCompra.TabIndex = 66
        Me.pctFirmaCompra.TabStop = False
        '
        'pctFirmaAutori
        '
        Me.pctFirmaAutori.Location = New System.Drawing.Point(265, 17)
        Me.pctFirmaAutori.Name = "pctFirmaAutori"
        Me.pctFirmaAutori.Size = New System.Drawing.Size(139, 42)
        Me.pctFirmaAutori.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctFirmaAutori.TabIndex = 65
        Me.pctFirmaAutori.TabStop = False
        '
        'pctFirmaSolic
        '
        Me.pctFirmaSolic.Location = New System.Drawing.Point(95, 17)
        Me.pctFirmaSolic.Name = "pctFirmaSolic"
        Me.pctFirmaSolic.Size = New System.Drawing.Size(139, 42)
        Me.pctFirmaSolic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctFirmaSolic.TabIndex = 51
        Me.pctFirmaSolic.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(477, 89)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 16)
        Me.Label11.TabIndex = 50
        Me.Label11.Text = "Compras"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(433, 65)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(151, 1)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 49
        Me.PictureBox4.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(303, 89)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 48
        Me.Label10.Text = "Autoriza"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(260, 65)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(151, 1)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 47
        Me.PictureBox3.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(135, 90)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 16)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "Solicita"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(90, 65)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(151, 1)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 45
        Me.PictureBox2.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.dgv_Detalle)
        Me.Panel1.Location = New System.Drawing.Point(12, 224)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(938, 178)
        Me.Panel1.TabIndex = 234
        '
        'dgv_Detalle
        '
        Me.dgv_Detalle.AllowUserToAddRows = False
        Me.dgv_Detalle.AllowUserToDeleteRows = False
        Me.dgv_Detalle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgv_Detalle.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Detalle.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgv_Detalle.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer))
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Detalle.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.dgv_Detalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Menu
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Detalle.DefaultCellStyle = DataGridViewCellStyle25
        Me.dgv_Detalle.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgv_Detalle.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Detalle.Name = "dgv_Detalle"
        Me.dgv_Detalle.ReadOnly = True
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Detalle.RowHeadersDefaultCellStyle = DataGridViewCellStyle26
        Me.dgv_Detalle.RowHeadersVisible = False
        Me.dgv_Detalle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalle.Size = New System.Drawing.Size(932, 172)
        Me.dgv_Detalle.TabIndex = 87
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(12, 208)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(193, 13)
        Me.Label20.TabIndex = 237
        Me.Label20.Text = "DESCRIPCIÓN DE PRODUCTOS"
        '
        'frmRequiSolicitadaV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(958, 829)
        Me.Controls.Add(Me.txtMonto)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dtpEntregaEstimada)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtTipoArchivo)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.txtProveedor)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.dgv_Archivos)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmRequiSolicitadaV"
        Me.Text = "RequisicionSolicitadaV"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.dgv_Archivos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pctFirmaCompra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctFirmaAutori, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctFirmaSolic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgv_Detalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
