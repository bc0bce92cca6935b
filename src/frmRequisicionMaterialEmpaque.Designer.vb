<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRequisicionMaterialEmpaque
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRequisicionMaterialEmpaque))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblFolio = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cbProveedores = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbUnidadNegocio = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboAlmacenes = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cbPrioridad = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTipoCambio = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbTipoMoneda = New System.Windows.Forms.ComboBox()
        Me.cbSegmentoNegocio = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtTotalPrice = New System.Windows.Forms.Label()
        Me.cboUnidadMedida = New System.Windows.Forms.ComboBox()
        Me.txtTotalMxn = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPrecioUnitario = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dtpEntregaEstimada = New System.Windows.Forms.DateTimePicker()
        Me.deletePartida = New System.Windows.Forms.Button()
        Me.btnInsertarPartida = New System.Windows.Forms.Button()
        Me.btnArchivosPartida = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dgvFilesPartida = New System.Windows.Forms.DataGridView()
        Me.txtMotivo = New System.Windows.Forms.RichTextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnMoreProducts = New System.Windows.Forms.Button()
        Me.cmbDescripcionProducto = New System.Windows.Forms.ComboBox()
        Me.txtCantidad = New System.Windows.Forms.TextBox()
        Me.dgv_Detalle = New System.Windows.Forms.DataGridView()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.pbPartidaImagen = New System.Windows.Forms.PictureBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.dgvMainArchivosPartida = New System.Windows.Forms.DataGridView()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvFilesPartida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Detalle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPartidaImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvMainArchivosPartida, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.CadetBlue
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.PictureBox5)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.lblFolio)
        Me.Panel1.Location = New System.Drawing.Point(-2, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1105, 58)
        Me.Panel1.TabIndex = 242
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(898, 10)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(175, 23)
        Me.Label21.TabIndex = 187
        Me.Label21.Text = "REQUISICION NUEVA"
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(850, 10)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(42, 24)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox5.TabIndex = 81
        Me.PictureBox5.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(32, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(113, 45)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 78
        Me.PictureBox1.TabStop = False
        '
        'lblFolio
        '
        Me.lblFolio.AutoSize = True
        Me.lblFolio.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolio.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lblFolio.Location = New System.Drawing.Point(472, 10)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(83, 24)
        Me.lblFolio.TabIndex = 261
        Me.lblFolio.Text = "Label12"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Panel4.Location = New System.Drawing.Point(1, 55)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1105, 20)
        Me.Panel4.TabIndex = 243
        '
        'cbProveedores
        '
        Me.cbProveedores.FormattingEnabled = True
        Me.cbProveedores.Location = New System.Drawing.Point(202, 44)
        Me.cbProveedores.Name = "cbProveedores"
        Me.cbProveedores.Size = New System.Drawing.Size(247, 21)
        Me.cbProveedores.TabIndex = 256
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(200, 28)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 13)
        Me.Label8.TabIndex = 255
        Me.Label8.Text = "PROVEEDOR"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(5, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 13)
        Me.Label5.TabIndex = 254
        Me.Label5.Text = "UNIDAD DE  NEGOCIO"
        '
        'cbUnidadNegocio
        '
        Me.cbUnidadNegocio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUnidadNegocio.FormattingEnabled = True
        Me.cbUnidadNegocio.Location = New System.Drawing.Point(5, 44)
        Me.cbUnidadNegocio.Name = "cbUnidadNegocio"
        Me.cbUnidadNegocio.Size = New System.Drawing.Size(185, 21)
        Me.cbUnidadNegocio.TabIndex = 253
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.cboAlmacenes)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.cbPrioridad)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txtTipoCambio)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.cbTipoMoneda)
        Me.GroupBox1.Controls.Add(Me.cbSegmentoNegocio)
        Me.GroupBox1.Controls.Add(Me.cbUnidadNegocio)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cbProveedores)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 81)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox1.Size = New System.Drawing.Size(1079, 120)
        Me.GroupBox1.TabIndex = 257
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos de orden de compra"
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(5, 80)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(128, 13)
        Me.Label13.TabIndex = 344
        Me.Label13.Text = "ALMACEN CONTPAQ"
        '
        'cboAlmacenes
        '
        Me.cboAlmacenes.FormattingEnabled = True
        Me.cboAlmacenes.Location = New System.Drawing.Point(4, 96)
        Me.cboAlmacenes.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cboAlmacenes.Name = "cboAlmacenes"
        Me.cboAlmacenes.Size = New System.Drawing.Size(306, 21)
        Me.cboAlmacenes.TabIndex = 343
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(897, 28)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(91, 13)
        Me.Label15.TabIndex = 341
        Me.Label15.Text = "T. DE CAMBIO"
        '
        'cbPrioridad
        '
        Me.cbPrioridad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPrioridad.FormattingEnabled = True
        Me.cbPrioridad.Location = New System.Drawing.Point(634, 44)
        Me.cbPrioridad.Name = "cbPrioridad"
        Me.cbPrioridad.Size = New System.Drawing.Size(117, 21)
        Me.cbPrioridad.TabIndex = 331
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(634, 28)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(76, 13)
        Me.Label12.TabIndex = 330
        Me.Label12.Text = "PRIORIDAD"
        '
        'txtTipoCambio
        '
        Me.txtTipoCambio.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtTipoCambio.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTipoCambio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoCambio.Location = New System.Drawing.Point(896, 45)
        Me.txtTipoCambio.Name = "txtTipoCambio"
        Me.txtTipoCambio.Size = New System.Drawing.Size(93, 21)
        Me.txtTipoCambio.TabIndex = 340
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(765, 28)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 330
        Me.Label7.Text = "MONEDA"
        '
        'cbTipoMoneda
        '
        Me.cbTipoMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoMoneda.FormattingEnabled = True
        Me.cbTipoMoneda.Location = New System.Drawing.Point(767, 45)
        Me.cbTipoMoneda.Name = "cbTipoMoneda"
        Me.cbTipoMoneda.Size = New System.Drawing.Size(110, 21)
        Me.cbTipoMoneda.TabIndex = 330
        '
        'cbSegmentoNegocio
        '
        Me.cbSegmentoNegocio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSegmentoNegocio.FormattingEnabled = True
        Me.cbSegmentoNegocio.Location = New System.Drawing.Point(460, 45)
        Me.cbSegmentoNegocio.Name = "cbSegmentoNegocio"
        Me.cbSegmentoNegocio.Size = New System.Drawing.Size(158, 21)
        Me.cbSegmentoNegocio.TabIndex = 329
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(458, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(157, 13)
        Me.Label1.TabIndex = 328
        Me.Label1.Text = "SEGMENTO DE NEGOCIO"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.txtTotalPrice)
        Me.GroupBox2.Controls.Add(Me.cboUnidadMedida)
        Me.GroupBox2.Controls.Add(Me.txtTotalMxn)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.deletePartida)
        Me.GroupBox2.Controls.Add(Me.btnInsertarPartida)
        Me.GroupBox2.Controls.Add(Me.btnArchivosPartida)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.dgvFilesPartida)
        Me.GroupBox2.Controls.Add(Me.txtMotivo)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btnMoreProducts)
        Me.GroupBox2.Controls.Add(Me.cmbDescripcionProducto)
        Me.GroupBox2.Controls.Add(Me.txtCantidad)
        Me.GroupBox2.Location = New System.Drawing.Point(14, 206)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox2.Size = New System.Drawing.Size(1076, 361)
        Me.GroupBox2.TabIndex = 258
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Materiales"
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(764, 28)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(65, 13)
        Me.Label18.TabIndex = 342
        Me.Label18.Text = "U. Medida"
        '
        'txtTotalPrice
        '
        Me.txtTotalPrice.AutoSize = True
        Me.txtTotalPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalPrice.ForeColor = System.Drawing.Color.LightSeaGreen
        Me.txtTotalPrice.Location = New System.Drawing.Point(676, 107)
        Me.txtTotalPrice.Name = "txtTotalPrice"
        Me.txtTotalPrice.Size = New System.Drawing.Size(139, 24)
        Me.txtTotalPrice.TabIndex = 349
        Me.txtTotalPrice.Text = "TOTAL: $0.00"
        '
        'cboUnidadMedida
        '
        Me.cboUnidadMedida.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnidadMedida.FormattingEnabled = True
        Me.cboUnidadMedida.Location = New System.Drawing.Point(767, 46)
        Me.cboUnidadMedida.Name = "cboUnidadMedida"
        Me.cboUnidadMedida.Size = New System.Drawing.Size(75, 21)
        Me.cboUnidadMedida.TabIndex = 343
        '
        'txtTotalMxn
        '
        Me.txtTotalMxn.AutoSize = True
        Me.txtTotalMxn.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalMxn.ForeColor = System.Drawing.Color.SaddleBrown
        Me.txtTotalMxn.Location = New System.Drawing.Point(676, 144)
        Me.txtTotalMxn.Name = "txtTotalMxn"
        Me.txtTotalMxn.Size = New System.Drawing.Size(192, 24)
        Me.txtTotalMxn.TabIndex = 330
        Me.txtTotalMxn.Text = "TOTAL MXN: $0.00"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.txtPrecioUnitario)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.dtpEntregaEstimada)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 86)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox3.Size = New System.Drawing.Size(662, 81)
        Me.GroupBox3.TabIndex = 346
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Precios y entrega"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(4, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 13)
        Me.Label6.TabIndex = 336
        Me.Label6.Text = "P. UNITARIO"
        '
        'txtPrecioUnitario
        '
        Me.txtPrecioUnitario.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtPrecioUnitario.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPrecioUnitario.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrecioUnitario.Location = New System.Drawing.Point(7, 41)
        Me.txtPrecioUnitario.Name = "txtPrecioUnitario"
        Me.txtPrecioUnitario.Size = New System.Drawing.Size(93, 21)
        Me.txtPrecioUnitario.TabIndex = 335
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(134, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(131, 13)
        Me.Label9.TabIndex = 338
        Me.Label9.Text = "FECHA DE ENTREGA"
        '
        'dtpEntregaEstimada
        '
        Me.dtpEntregaEstimada.CalendarForeColor = System.Drawing.SystemColors.HotTrack
        Me.dtpEntregaEstimada.CalendarTitleBackColor = System.Drawing.SystemColors.ControlText
        Me.dtpEntregaEstimada.CalendarTitleForeColor = System.Drawing.SystemColors.Highlight
        Me.dtpEntregaEstimada.CustomFormat = ""
        Me.dtpEntregaEstimada.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpEntregaEstimada.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEntregaEstimada.Location = New System.Drawing.Point(136, 41)
        Me.dtpEntregaEstimada.Name = "dtpEntregaEstimada"
        Me.dtpEntregaEstimada.Size = New System.Drawing.Size(248, 24)
        Me.dtpEntregaEstimada.TabIndex = 339
        '
        'deletePartida
        '
        Me.deletePartida.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.deletePartida.BackColor = System.Drawing.Color.IndianRed
        Me.deletePartida.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.deletePartida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.deletePartida.ForeColor = System.Drawing.Color.White
        Me.deletePartida.Location = New System.Drawing.Point(553, 308)
        Me.deletePartida.Name = "deletePartida"
        Me.deletePartida.Size = New System.Drawing.Size(520, 33)
        Me.deletePartida.TabIndex = 345
        Me.deletePartida.Text = "QUITAR PRODUCTO DE LA LISTA"
        Me.deletePartida.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.deletePartida.UseVisualStyleBackColor = False
        '
        'btnInsertarPartida
        '
        Me.btnInsertarPartida.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnInsertarPartida.BackColor = System.Drawing.Color.ForestGreen
        Me.btnInsertarPartida.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInsertarPartida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInsertarPartida.ForeColor = System.Drawing.Color.White
        Me.btnInsertarPartida.Image = CType(resources.GetObject("btnInsertarPartida.Image"), System.Drawing.Image)
        Me.btnInsertarPartida.Location = New System.Drawing.Point(9, 308)
        Me.btnInsertarPartida.Name = "btnInsertarPartida"
        Me.btnInsertarPartida.Size = New System.Drawing.Size(526, 33)
        Me.btnInsertarPartida.TabIndex = 344
        Me.btnInsertarPartida.Text = "INSERTAR"
        Me.btnInsertarPartida.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnInsertarPartida.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnInsertarPartida.UseVisualStyleBackColor = False
        '
        'btnArchivosPartida
        '
        Me.btnArchivosPartida.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnArchivosPartida.Location = New System.Drawing.Point(959, 277)
        Me.btnArchivosPartida.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btnArchivosPartida.Name = "btnArchivosPartida"
        Me.btnArchivosPartida.Size = New System.Drawing.Size(120, 25)
        Me.btnArchivosPartida.TabIndex = 334
        Me.btnArchivosPartida.Text = "Subir archivos..."
        Me.btnArchivosPartida.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 183)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(111, 13)
        Me.Label4.TabIndex = 330
        Me.Label4.Text = "OBSERVACIONES"
        '
        'dgvFilesPartida
        '
        Me.dgvFilesPartida.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.dgvFilesPartida.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFilesPartida.Location = New System.Drawing.Point(651, 199)
        Me.dgvFilesPartida.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.dgvFilesPartida.Name = "dgvFilesPartida"
        Me.dgvFilesPartida.RowHeadersWidth = 51
        Me.dgvFilesPartida.RowTemplate.Height = 24
        Me.dgvFilesPartida.Size = New System.Drawing.Size(425, 73)
        Me.dgvFilesPartida.TabIndex = 333
        '
        'txtMotivo
        '
        Me.txtMotivo.Location = New System.Drawing.Point(9, 199)
        Me.txtMotivo.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtMotivo.Name = "txtMotivo"
        Me.txtMotivo.Size = New System.Drawing.Size(611, 74)
        Me.txtMotivo.TabIndex = 329
        Me.txtMotivo.Text = ""
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(647, 183)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(134, 13)
        Me.Label14.TabIndex = 332
        Me.Label14.Text = "AGREGAR ARCHIVOS"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(154, 13)
        Me.Label3.TabIndex = 260
        Me.Label3.Text = "MATERIAL DE EMPAQUE"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(676, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 259
        Me.Label2.Text = "CANTIDAD"
        '
        'btnMoreProducts
        '
        Me.btnMoreProducts.AccessibleRole = System.Windows.Forms.AccessibleRole.Alert
        Me.btnMoreProducts.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnMoreProducts.Location = New System.Drawing.Point(622, 42)
        Me.btnMoreProducts.Name = "btnMoreProducts"
        Me.btnMoreProducts.Size = New System.Drawing.Size(36, 24)
        Me.btnMoreProducts.TabIndex = 261
        Me.btnMoreProducts.Text = "..."
        Me.btnMoreProducts.UseVisualStyleBackColor = True
        '
        'cmbDescripcionProducto
        '
        Me.cmbDescripcionProducto.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmbDescripcionProducto.FormattingEnabled = True
        Me.cmbDescripcionProducto.Location = New System.Drawing.Point(8, 46)
        Me.cmbDescripcionProducto.Name = "cmbDescripcionProducto"
        Me.cmbDescripcionProducto.Size = New System.Drawing.Size(608, 21)
        Me.cmbDescripcionProducto.TabIndex = 260
        '
        'txtCantidad
        '
        Me.txtCantidad.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtCantidad.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCantidad.Location = New System.Drawing.Point(670, 46)
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(80, 21)
        Me.txtCantidad.TabIndex = 259
        '
        'dgv_Detalle
        '
        Me.dgv_Detalle.AllowUserToAddRows = False
        Me.dgv_Detalle.AllowUserToDeleteRows = False
        Me.dgv_Detalle.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.dgv_Detalle.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Detalle.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgv_Detalle.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer))
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Detalle.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Cambria", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(52, Byte), Integer), CType(CType(52, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Menu
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Detalle.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Detalle.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgv_Detalle.Location = New System.Drawing.Point(10, 572)
        Me.dgv_Detalle.Name = "dgv_Detalle"
        Me.dgv_Detalle.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Detalle.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgv_Detalle.RowHeadersVisible = False
        Me.dgv_Detalle.RowHeadersWidth = 51
        Me.dgv_Detalle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalle.Size = New System.Drawing.Size(656, 209)
        Me.dgv_Detalle.TabIndex = 259
        '
        'PictureBox6
        '
        Me.PictureBox6.BackgroundImage = CType(resources.GetObject("PictureBox6.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox6.Location = New System.Drawing.Point(672, 572)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(177, 208)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox6.TabIndex = 260
        Me.PictureBox6.TabStop = False
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.btnSave.ForeColor = System.Drawing.SystemColors.Control
        Me.btnSave.Location = New System.Drawing.Point(886, 786)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(202, 61)
        Me.btnSave.TabIndex = 261
        Me.btnSave.Text = "GUARDAR"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Red
        Me.Button2.ForeColor = System.Drawing.SystemColors.Control
        Me.Button2.Location = New System.Drawing.Point(663, 786)
        Me.Button2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(202, 61)
        Me.Button2.TabIndex = 263
        Me.Button2.Text = "CANCELAR"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'pbPartidaImagen
        '
        Me.pbPartidaImagen.Location = New System.Drawing.Point(860, 680)
        Me.pbPartidaImagen.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.pbPartidaImagen.Name = "pbPartidaImagen"
        Me.pbPartidaImagen.Size = New System.Drawing.Size(226, 100)
        Me.pbPartidaImagen.TabIndex = 337
        Me.pbPartidaImagen.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(858, 570)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(140, 13)
        Me.Label10.TabIndex = 336
        Me.Label10.Text = "ARCHIVOS ADJUNTOS"
        '
        'dgvMainArchivosPartida
        '
        Me.dgvMainArchivosPartida.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvMainArchivosPartida.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMainArchivosPartida.Location = New System.Drawing.Point(860, 586)
        Me.dgvMainArchivosPartida.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.dgvMainArchivosPartida.Name = "dgvMainArchivosPartida"
        Me.dgvMainArchivosPartida.ReadOnly = True
        Me.dgvMainArchivosPartida.RowHeadersWidth = 51
        Me.dgvMainArchivosPartida.RowTemplate.Height = 24
        Me.dgvMainArchivosPartida.Size = New System.Drawing.Size(226, 89)
        Me.dgvMainArchivosPartida.TabIndex = 335
        '
        'frmRequisicionMaterialEmpaque
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 857)
        Me.Controls.Add(Me.pbPartidaImagen)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.dgvMainArchivosPartida)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.dgv_Detalle)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Name = "frmRequisicionMaterialEmpaque"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "REQUISICIÓN MATERIAL EMPAQUE"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dgvFilesPartida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Detalle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPartidaImagen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMainArchivosPartida, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label21 As Label
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Panel4 As Panel
    Friend WithEvents cbProveedores As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents cbUnidadNegocio As ComboBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cbSegmentoNegocio As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnMoreProducts As Button
    Friend WithEvents cmbDescripcionProducto As ComboBox
    Friend WithEvents txtCantidad As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtMotivo As RichTextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtPrecioUnitario As TextBox
    Friend WithEvents btnArchivosPartida As Button
    Friend WithEvents dgvFilesPartida As DataGridView
    Friend WithEvents Label14 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents cbTipoMoneda As ComboBox
    Friend WithEvents dtpEntregaEstimada As DateTimePicker
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents deletePartida As Button
    Friend WithEvents btnInsertarPartida As Button
    Friend WithEvents dgv_Detalle As DataGridView
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents lblFolio As Label
    Friend WithEvents btnSave As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents txtTotalMxn As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents txtTipoCambio As TextBox
    Friend WithEvents cbPrioridad As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtTotalPrice As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents cboUnidadMedida As ComboBox
    Friend WithEvents pbPartidaImagen As PictureBox
    Friend WithEvents Label10 As Label
    Friend WithEvents dgvMainArchivosPartida As DataGridView
    Friend WithEvents Label13 As Label
    Friend WithEvents cboAlmacenes As ComboBox
End Class
