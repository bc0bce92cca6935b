<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainAlmacen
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainAlmacen))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.btnProveedor = New System.Windows.Forms.Button()
        Me.btnMaterialEmpaque = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblObservacion = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lblProductoCompra = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgvListas = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dgvAlmacen = New System.Windows.Forms.DataGridView()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgvPartidas = New System.Windows.Forms.DataGridView()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkEMPACADORA = New System.Windows.Forms.CheckBox()
        Me.btListaFacturas = New System.Windows.Forms.Button()
        Me.chkTRM = New System.Windows.Forms.CheckBox()
        Me.CheckBoxCotizacion = New System.Windows.Forms.CheckBox()
        Me.CheckBoxPendientes = New System.Windows.Forms.CheckBox()
        Me.LabelEspere = New System.Windows.Forms.Label()
        Me.chkVillita = New System.Windows.Forms.CheckBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.chkJalisco = New System.Windows.Forms.CheckBox()
        Me.chkMichoacan = New System.Windows.Forms.CheckBox()
        Me.CheckBoxEntregadas = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkFechaEntrega = New System.Windows.Forms.CheckBox()
        Me.chkEmision = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.btnFiltrar = New System.Windows.Forms.Button()
        Me.DTFecha2 = New System.Windows.Forms.DateTimePicker()
        Me.DTFecha1 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBoxEnAlmacen = New System.Windows.Forms.CheckBox()
        Me.CheckBoxTransito = New System.Windows.Forms.CheckBox()
        Me.lblAlmacen = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblCompras = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkUrgentes = New System.Windows.Forms.CheckBox()
        Me.Panel2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvListas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAlmacen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvPartidas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Button6)
        Me.Panel2.Controls.Add(Me.Button10)
        Me.Panel2.Controls.Add(Me.Button4)
        Me.Panel2.Controls.Add(Me.btnProveedor)
        Me.Panel2.Controls.Add(Me.btnMaterialEmpaque)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Button3)
        Me.Panel2.Controls.Add(Me.Button9)
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Location = New System.Drawing.Point(-1, -2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(152, 848)
        Me.Panel2.TabIndex = 2
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.ForeColor = System.Drawing.Color.MediumAquamarine
        Me.Button6.Location = New System.Drawing.Point(10, 506)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(128, 65)
        Me.Button6.TabIndex = 252
        Me.Button6.Text = "NUEVO PRODUCTO"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button10.ForeColor = System.Drawing.Color.MediumAquamarine
        Me.Button10.Location = New System.Drawing.Point(10, 440)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(128, 60)
        Me.Button10.TabIndex = 251
        Me.Button10.Text = "CSTAR. PRODUCTOS"
        Me.Button10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button10.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.ForeColor = System.Drawing.Color.SkyBlue
        Me.Button4.Location = New System.Drawing.Point(13, 698)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(124, 60)
        Me.Button4.TabIndex = 26
        Me.Button4.Text = "Sync Prods Comer."
        Me.Button4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button4.UseVisualStyleBackColor = False
        '
        'btnProveedor
        '
        Me.btnProveedor.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.btnProveedor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProveedor.ForeColor = System.Drawing.Color.MediumAquamarine
        Me.btnProveedor.Location = New System.Drawing.Point(10, 373)
        Me.btnProveedor.Name = "btnProveedor"
        Me.btnProveedor.Size = New System.Drawing.Size(126, 60)
        Me.btnProveedor.TabIndex = 25
        Me.btnProveedor.Text = "PROVEEDORES"
        Me.btnProveedor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnProveedor.UseVisualStyleBackColor = False
        Me.btnProveedor.Visible = False
        '
        'btnMaterialEmpaque
        '
        Me.btnMaterialEmpaque.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.btnMaterialEmpaque.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMaterialEmpaque.ForeColor = System.Drawing.Color.SkyBlue
        Me.btnMaterialEmpaque.Image = CType(resources.GetObject("btnMaterialEmpaque.Image"), System.Drawing.Image)
        Me.btnMaterialEmpaque.Location = New System.Drawing.Point(10, 183)
        Me.btnMaterialEmpaque.Name = "btnMaterialEmpaque"
        Me.btnMaterialEmpaque.Size = New System.Drawing.Size(127, 74)
        Me.btnMaterialEmpaque.TabIndex = 23
        Me.btnMaterialEmpaque.Text = "MATERIAL EMPAQUE"
        Me.btnMaterialEmpaque.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMaterialEmpaque.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnMaterialEmpaque.UseVisualStyleBackColor = False
        Me.btnMaterialEmpaque.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(26, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 16)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "BIENVENIDO:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(38, 353)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 16)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Almacen:"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Gadugi", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(11, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 43)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Carlos Méndez"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.ForeColor = System.Drawing.Color.SkyBlue
        Me.Button3.Location = New System.Drawing.Point(10, 266)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(127, 60)
        Me.Button3.TabIndex = 9
        Me.Button3.Text = "Tus requisiciones"
        Me.Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button9.ForeColor = System.Drawing.Color.DarkOrange
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.Location = New System.Drawing.Point(13, 769)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(124, 60)
        Me.Button9.TabIndex = 8
        Me.Button9.Text = "Ocultar"
        Me.Button9.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.Color.SkyBlue
        Me.Button2.Location = New System.Drawing.Point(13, 631)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(124, 60)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Cambiar Firma"
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ForeColor = System.Drawing.Color.SkyBlue
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(10, 102)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(127, 74)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "GENERAR REQUISICION"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button1.UseVisualStyleBackColor = False
        '
        'lblObservacion
        '
        Me.lblObservacion.AutoSize = True
        Me.lblObservacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObservacion.ForeColor = System.Drawing.Color.Red
        Me.lblObservacion.Location = New System.Drawing.Point(412, 726)
        Me.lblObservacion.Name = "lblObservacion"
        Me.lblObservacion.Size = New System.Drawing.Size(248, 20)
        Me.lblObservacion.TabIndex = 53
        Me.lblObservacion.Text = "Observaciones del solicitante:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(160, 726)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(248, 20)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "Observaciones del solicitante:"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Location = New System.Drawing.Point(158, 530)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblProductoCompra)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvListas)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvAlmacen)
        Me.SplitContainer1.Size = New System.Drawing.Size(1201, 182)
        Me.SplitContainer1.SplitterDistance = 673
        Me.SplitContainer1.TabIndex = 42
        '
        'lblProductoCompra
        '
        Me.lblProductoCompra.AutoSize = True
        Me.lblProductoCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductoCompra.ForeColor = System.Drawing.Color.Blue
        Me.lblProductoCompra.Location = New System.Drawing.Point(113, 4)
        Me.lblProductoCompra.Name = "lblProductoCompra"
        Me.lblProductoCompra.Size = New System.Drawing.Size(264, 20)
        Me.lblProductoCompra.TabIndex = 249
        Me.lblProductoCompra.Text = "{Datos de Compra para MOSTRAR}"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(4, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Datos de Compra"
        '
        'dgvListas
        '
        Me.dgvListas.AllowUserToAddRows = False
        Me.dgvListas.AllowUserToDeleteRows = False
        Me.dgvListas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvListas.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvListas.BackgroundColor = System.Drawing.Color.White
        Me.dgvListas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvListas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvListas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvListas.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvListas.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgvListas.Location = New System.Drawing.Point(2, 29)
        Me.dgvListas.MultiSelect = False
        Me.dgvListas.Name = "dgvListas"
        Me.dgvListas.ReadOnly = True
        Me.dgvListas.RowHeadersVisible = False
        Me.dgvListas.RowHeadersWidth = 51
        Me.dgvListas.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.dgvListas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvListas.Size = New System.Drawing.Size(666, 197)
        Me.dgvListas.TabIndex = 248
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Datos de Almacén"
        '
        'dgvAlmacen
        '
        Me.dgvAlmacen.AllowUserToAddRows = False
        Me.dgvAlmacen.AllowUserToDeleteRows = False
        Me.dgvAlmacen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAlmacen.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvAlmacen.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvAlmacen.BackgroundColor = System.Drawing.Color.White
        Me.dgvAlmacen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvAlmacen.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvAlmacen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAlmacen.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAlmacen.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgvAlmacen.Location = New System.Drawing.Point(3, 29)
        Me.dgvAlmacen.MultiSelect = False
        Me.dgvAlmacen.Name = "dgvAlmacen"
        Me.dgvAlmacen.ReadOnly = True
        Me.dgvAlmacen.RowHeadersVisible = False
        Me.dgvAlmacen.RowHeadersWidth = 51
        Me.dgvAlmacen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAlmacen.Size = New System.Drawing.Size(492, 197)
        Me.dgvAlmacen.TabIndex = 249
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(157, 140)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1201, 384)
        Me.TabControl1.TabIndex = 38
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.Controls.Add(Me.dgvPartidas)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1193, 358)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Partidas"
        '
        'dgvPartidas
        '
        Me.dgvPartidas.AllowUserToAddRows = False
        Me.dgvPartidas.AllowUserToDeleteRows = False
        Me.dgvPartidas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPartidas.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvPartidas.BackgroundColor = System.Drawing.Color.White
        Me.dgvPartidas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvPartidas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvPartidas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPartidas.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvPartidas.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgvPartidas.Location = New System.Drawing.Point(4, 5)
        Me.dgvPartidas.MultiSelect = False
        Me.dgvPartidas.Name = "dgvPartidas"
        Me.dgvPartidas.ReadOnly = True
        Me.dgvPartidas.RowHeadersVisible = False
        Me.dgvPartidas.RowHeadersWidth = 51
        Me.dgvPartidas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPartidas.Size = New System.Drawing.Size(1185, 381)
        Me.dgvPartidas.TabIndex = 247
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.Panel4.Controls.Add(Me.chkUrgentes)
        Me.Panel4.Controls.Add(Me.chkEMPACADORA)
        Me.Panel4.Controls.Add(Me.btListaFacturas)
        Me.Panel4.Controls.Add(Me.chkTRM)
        Me.Panel4.Controls.Add(Me.CheckBoxCotizacion)
        Me.Panel4.Controls.Add(Me.CheckBoxPendientes)
        Me.Panel4.Controls.Add(Me.LabelEspere)
        Me.Panel4.Controls.Add(Me.chkVillita)
        Me.Panel4.Controls.Add(Me.Button5)
        Me.Panel4.Controls.Add(Me.chkJalisco)
        Me.Panel4.Controls.Add(Me.chkMichoacan)
        Me.Panel4.Controls.Add(Me.CheckBoxEntregadas)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.chkFechaEntrega)
        Me.Panel4.Controls.Add(Me.chkEmision)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.txtBuscar)
        Me.Panel4.Controls.Add(Me.btnFiltrar)
        Me.Panel4.Controls.Add(Me.DTFecha2)
        Me.Panel4.Controls.Add(Me.DTFecha1)
        Me.Panel4.Controls.Add(Me.CheckBoxEnAlmacen)
        Me.Panel4.Controls.Add(Me.CheckBoxTransito)
        Me.Panel4.Location = New System.Drawing.Point(157, 11)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1201, 122)
        Me.Panel4.TabIndex = 249
        '
        'chkEMPACADORA
        '
        Me.chkEMPACADORA.AutoSize = True
        Me.chkEMPACADORA.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEMPACADORA.ForeColor = System.Drawing.Color.Gold
        Me.chkEMPACADORA.Image = CType(resources.GetObject("chkEMPACADORA.Image"), System.Drawing.Image)
        Me.chkEMPACADORA.Location = New System.Drawing.Point(512, 1)
        Me.chkEMPACADORA.Name = "chkEMPACADORA"
        Me.chkEMPACADORA.Size = New System.Drawing.Size(115, 70)
        Me.chkEMPACADORA.TabIndex = 262
        Me.chkEMPACADORA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEMPACADORA.UseVisualStyleBackColor = True
        Me.chkEMPACADORA.Visible = False
        '
        'btListaFacturas
        '
        Me.btListaFacturas.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btListaFacturas.Location = New System.Drawing.Point(849, 54)
        Me.btListaFacturas.Name = "btListaFacturas"
        Me.btListaFacturas.Size = New System.Drawing.Size(121, 28)
        Me.btListaFacturas.TabIndex = 261
        Me.btListaFacturas.Text = "Lista de Facturas"
        Me.btListaFacturas.UseVisualStyleBackColor = True
        Me.btListaFacturas.Visible = False
        '
        'chkTRM
        '
        Me.chkTRM.AutoSize = True
        Me.chkTRM.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTRM.ForeColor = System.Drawing.Color.Gold
        Me.chkTRM.Image = CType(resources.GetObject("chkTRM.Image"), System.Drawing.Image)
        Me.chkTRM.Location = New System.Drawing.Point(398, 11)
        Me.chkTRM.Name = "chkTRM"
        Me.chkTRM.Size = New System.Drawing.Size(95, 45)
        Me.chkTRM.TabIndex = 260
        Me.chkTRM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTRM.UseVisualStyleBackColor = True
        '
        'CheckBoxCotizacion
        '
        Me.CheckBoxCotizacion.AutoSize = True
        Me.CheckBoxCotizacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxCotizacion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.CheckBoxCotizacion.Location = New System.Drawing.Point(152, 84)
        Me.CheckBoxCotizacion.Name = "CheckBoxCotizacion"
        Me.CheckBoxCotizacion.Size = New System.Drawing.Size(136, 24)
        Me.CheckBoxCotizacion.TabIndex = 259
        Me.CheckBoxCotizacion.Text = "En cotizacion"
        Me.CheckBoxCotizacion.UseVisualStyleBackColor = True
        '
        'CheckBoxPendientes
        '
        Me.CheckBoxPendientes.AutoSize = True
        Me.CheckBoxPendientes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxPendientes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.CheckBoxPendientes.Location = New System.Drawing.Point(17, 86)
        Me.CheckBoxPendientes.Name = "CheckBoxPendientes"
        Me.CheckBoxPendientes.Size = New System.Drawing.Size(118, 24)
        Me.CheckBoxPendientes.TabIndex = 258
        Me.CheckBoxPendientes.Text = "Pendientes"
        Me.CheckBoxPendientes.UseVisualStyleBackColor = True
        '
        'LabelEspere
        '
        Me.LabelEspere.AutoSize = True
        Me.LabelEspere.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold)
        Me.LabelEspere.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.LabelEspere.Location = New System.Drawing.Point(780, 7)
        Me.LabelEspere.MaximumSize = New System.Drawing.Size(200, 0)
        Me.LabelEspere.Name = "LabelEspere"
        Me.LabelEspere.Size = New System.Drawing.Size(200, 29)
        Me.LabelEspere.TabIndex = 248
        Me.LabelEspere.Text = "Sincronizando..."
        Me.LabelEspere.Visible = False
        '
        'chkVillita
        '
        Me.chkVillita.AutoSize = True
        Me.chkVillita.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVillita.ForeColor = System.Drawing.Color.Gold
        Me.chkVillita.Image = CType(resources.GetObject("chkVillita.Image"), System.Drawing.Image)
        Me.chkVillita.Location = New System.Drawing.Point(287, 10)
        Me.chkVillita.Name = "chkVillita"
        Me.chkVillita.Size = New System.Drawing.Size(95, 45)
        Me.chkVillita.TabIndex = 257
        Me.chkVillita.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVillita.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button5.Location = New System.Drawing.Point(849, 86)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(121, 28)
        Me.Button5.TabIndex = 256
        Me.Button5.Text = "Refrescar"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'chkJalisco
        '
        Me.chkJalisco.AutoSize = True
        Me.chkJalisco.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkJalisco.ForeColor = System.Drawing.Color.Crimson
        Me.chkJalisco.Image = CType(resources.GetObject("chkJalisco.Image"), System.Drawing.Image)
        Me.chkJalisco.Location = New System.Drawing.Point(152, 10)
        Me.chkJalisco.Name = "chkJalisco"
        Me.chkJalisco.Size = New System.Drawing.Size(114, 44)
        Me.chkJalisco.TabIndex = 255
        Me.chkJalisco.Text = "Jalisco"
        Me.chkJalisco.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkJalisco.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.chkJalisco.UseVisualStyleBackColor = True
        Me.chkJalisco.Visible = False
        '
        'chkMichoacan
        '
        Me.chkMichoacan.AutoSize = True
        Me.chkMichoacan.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMichoacan.ForeColor = System.Drawing.Color.ForestGreen
        Me.chkMichoacan.Image = CType(resources.GetObject("chkMichoacan.Image"), System.Drawing.Image)
        Me.chkMichoacan.Location = New System.Drawing.Point(17, 10)
        Me.chkMichoacan.Name = "chkMichoacan"
        Me.chkMichoacan.Size = New System.Drawing.Size(114, 44)
        Me.chkMichoacan.TabIndex = 254
        Me.chkMichoacan.Text = "Michoacán"
        Me.chkMichoacan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMichoacan.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.chkMichoacan.UseVisualStyleBackColor = True
        '
        'CheckBoxEntregadas
        '
        Me.CheckBoxEntregadas.AutoSize = True
        Me.CheckBoxEntregadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxEntregadas.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.CheckBoxEntregadas.Location = New System.Drawing.Point(287, 56)
        Me.CheckBoxEntregadas.Name = "CheckBoxEntregadas"
        Me.CheckBoxEntregadas.Size = New System.Drawing.Size(121, 24)
        Me.CheckBoxEntregadas.TabIndex = 72
        Me.CheckBoxEntregadas.Text = "Entregadas"
        Me.CheckBoxEntregadas.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(984, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 71
        Me.Label7.Text = "Fecha de Fin"
        '
        'chkFechaEntrega
        '
        Me.chkFechaEntrega.AutoSize = True
        Me.chkFechaEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkFechaEntrega.Location = New System.Drawing.Point(1061, 3)
        Me.chkFechaEntrega.Name = "chkFechaEntrega"
        Me.chkFechaEntrega.Size = New System.Drawing.Size(70, 17)
        Me.chkFechaEntrega.TabIndex = 70
        Me.chkFechaEntrega.Text = "Entrega"
        Me.chkFechaEntrega.UseVisualStyleBackColor = True
        '
        'chkEmision
        '
        Me.chkEmision.AutoSize = True
        Me.chkEmision.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkEmision.Location = New System.Drawing.Point(986, 3)
        Me.chkEmision.Name = "chkEmision"
        Me.chkEmision.Size = New System.Drawing.Size(69, 17)
        Me.chkEmision.TabIndex = 69
        Me.chkEmision.Text = "Emision"
        Me.chkEmision.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(982, 37)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 13)
        Me.Label10.TabIndex = 68
        Me.Label10.Text = "Fecha de Inicio"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(288, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 63
        Me.Label5.Text = "Buscar"
        '
        'txtBuscar
        '
        Me.txtBuscar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.txtBuscar.Location = New System.Drawing.Point(338, 86)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(438, 20)
        Me.txtBuscar.TabIndex = 62
        '
        'btnFiltrar
        '
        Me.btnFiltrar.Location = New System.Drawing.Point(986, 86)
        Me.btnFiltrar.Name = "btnFiltrar"
        Me.btnFiltrar.Size = New System.Drawing.Size(200, 28)
        Me.btnFiltrar.TabIndex = 61
        Me.btnFiltrar.Text = "FILTRAR PERIODO"
        Me.btnFiltrar.UseVisualStyleBackColor = True
        '
        'DTFecha2
        '
        Me.DTFecha2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTFecha2.Location = New System.Drawing.Point(1078, 62)
        Me.DTFecha2.Name = "DTFecha2"
        Me.DTFecha2.ShowUpDown = True
        Me.DTFecha2.Size = New System.Drawing.Size(110, 20)
        Me.DTFecha2.TabIndex = 60
        Me.DTFecha2.Value = New Date(2024, 6, 13, 12, 27, 8, 0)
        '
        'DTFecha1
        '
        Me.DTFecha1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTFecha1.Location = New System.Drawing.Point(1078, 33)
        Me.DTFecha1.Name = "DTFecha1"
        Me.DTFecha1.ShowUpDown = True
        Me.DTFecha1.Size = New System.Drawing.Size(110, 20)
        Me.DTFecha1.TabIndex = 59
        Me.DTFecha1.Value = New Date(2024, 6, 13, 12, 27, 8, 0)
        '
        'CheckBoxEnAlmacen
        '
        Me.CheckBoxEnAlmacen.AutoSize = True
        Me.CheckBoxEnAlmacen.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxEnAlmacen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.CheckBoxEnAlmacen.Location = New System.Drawing.Point(152, 56)
        Me.CheckBoxEnAlmacen.Name = "CheckBoxEnAlmacen"
        Me.CheckBoxEnAlmacen.Size = New System.Drawing.Size(124, 24)
        Me.CheckBoxEnAlmacen.TabIndex = 58
        Me.CheckBoxEnAlmacen.Text = "En Almacén"
        Me.CheckBoxEnAlmacen.UseVisualStyleBackColor = True
        '
        'CheckBoxTransito
        '
        Me.CheckBoxTransito.AutoSize = True
        Me.CheckBoxTransito.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxTransito.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.CheckBoxTransito.Location = New System.Drawing.Point(17, 54)
        Me.CheckBoxTransito.Name = "CheckBoxTransito"
        Me.CheckBoxTransito.Size = New System.Drawing.Size(116, 24)
        Me.CheckBoxTransito.TabIndex = 57
        Me.CheckBoxTransito.Text = "En transito"
        Me.CheckBoxTransito.UseVisualStyleBackColor = True
        '
        'lblAlmacen
        '
        Me.lblAlmacen.AutoSize = True
        Me.lblAlmacen.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlmacen.ForeColor = System.Drawing.Color.Red
        Me.lblAlmacen.Location = New System.Drawing.Point(412, 808)
        Me.lblAlmacen.Name = "lblAlmacen"
        Me.lblAlmacen.Size = New System.Drawing.Size(248, 20)
        Me.lblAlmacen.TabIndex = 251
        Me.lblAlmacen.Text = "Observaciones del solicitante:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(160, 808)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(229, 20)
        Me.Label11.TabIndex = 250
        Me.Label11.Text = "Observaciones de almacen:"
        '
        'lblCompras
        '
        Me.lblCompras.AutoSize = True
        Me.lblCompras.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompras.ForeColor = System.Drawing.Color.Red
        Me.lblCompras.Location = New System.Drawing.Point(412, 767)
        Me.lblCompras.Name = "lblCompras"
        Me.lblCompras.Size = New System.Drawing.Size(248, 20)
        Me.lblCompras.TabIndex = 253
        Me.lblCompras.Text = "Observaciones del solicitante:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(160, 767)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(230, 20)
        Me.Label13.TabIndex = 252
        Me.Label13.Text = "Observaciones de compras:"
        '
        'chkUrgentes
        '
        Me.chkUrgentes.AutoSize = True
        Me.chkUrgentes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkUrgentes.Location = New System.Drawing.Point(1131, 3)
        Me.chkUrgentes.Name = "chkUrgentes"
        Me.chkUrgentes.Size = New System.Drawing.Size(77, 17)
        Me.chkUrgentes.TabIndex = 263
        Me.chkUrgentes.Text = "Urgentes"
        Me.chkUrgentes.UseVisualStyleBackColor = True
        '
        'frmMainAlmacen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1377, 844)
        Me.Controls.Add(Me.lblCompras)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblAlmacen)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.lblObservacion)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel2)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmMainAlmacen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "REQUISICIONES ALMACEN"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvListas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAlmacen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgvPartidas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button9 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lblObservacion As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents lblProductoCompra As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents dgvListas As DataGridView
    Friend WithEvents Label4 As Label
    Friend WithEvents dgvAlmacen As DataGridView
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents dgvPartidas As DataGridView
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label10 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents btnFiltrar As Button
    Friend WithEvents DTFecha2 As DateTimePicker
    Friend WithEvents DTFecha1 As DateTimePicker
    Friend WithEvents CheckBoxEnAlmacen As CheckBox
    Friend WithEvents CheckBoxTransito As CheckBox
    Friend WithEvents chkFechaEntrega As CheckBox
    Friend WithEvents chkEmision As CheckBox
    Friend WithEvents Label7 As Label
    Friend WithEvents lblAlmacen As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents lblCompras As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents CheckBoxEntregadas As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkJalisco As CheckBox
    Friend WithEvents chkMichoacan As CheckBox
    Friend WithEvents Button5 As Button
    Friend WithEvents btnMaterialEmpaque As Button
    Friend WithEvents chkVillita As CheckBox
    Friend WithEvents btnProveedor As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents LabelEspere As Label
    Friend WithEvents Button10 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents CheckBoxCotizacion As CheckBox
    Friend WithEvents CheckBoxPendientes As CheckBox
    Friend WithEvents chkTRM As CheckBox
    Friend WithEvents btListaFacturas As Button
    Friend WithEvents chkEMPACADORA As CheckBox
    Friend WithEvents chkUrgentes As CheckBox
End Class
