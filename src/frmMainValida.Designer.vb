<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMainValida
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainValida))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.btnDashbaord = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgvPartidas = New System.Windows.Forms.DataGridView()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lblProductoCompra = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgvListas = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dgvAlmacen = New System.Windows.Forms.DataGridView()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CheckBoxEnCotizacion = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.btnFilter = New System.Windows.Forms.Button()
        Me.DTFecha2 = New System.Windows.Forms.DateTimePicker()
        Me.DTFecha1 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBoxEnAlmacen = New System.Windows.Forms.CheckBox()
        Me.CheckBoxTransito = New System.Windows.Forms.CheckBox()
        Me.CheckBoxPendientes = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkEmision = New System.Windows.Forms.CheckBox()
        Me.chkFechaEntrega = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkEntregadas = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.txtObservacionSolicitante = New System.Windows.Forms.RichTextBox()
        Me.txtObservacionesCompras = New System.Windows.Forms.RichTextBox()
        Me.txtObservacionesAlmacen = New System.Windows.Forms.RichTextBox()
        Me.lblNumPendientes = New System.Windows.Forms.Label()
        Me.lblNumCotizacion = New System.Windows.Forms.Label()
        Me.lblNumTransito = New System.Windows.Forms.Label()
        Me.lblNumAlmacen = New System.Windows.Forms.Label()
        Me.lblNumDelivers = New System.Windows.Forms.Label()
        Me.btnExportarExce = New System.Windows.Forms.Button()
        Me.chkMichoacan = New System.Windows.Forms.CheckBox()
        Me.chkJalisco = New System.Windows.Forms.CheckBox()
        Me.dgvMainArchivosPartida = New System.Windows.Forms.DataGridView()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pbPartidaImagen = New System.Windows.Forms.PictureBox()
        Me.chkVillita = New System.Windows.Forms.CheckBox()
        Me.chkNotAuthorized = New System.Windows.Forms.CheckBox()
        Me.chkTRM = New System.Windows.Forms.CheckBox()
        Me.chkEMPACADORA = New System.Windows.Forms.CheckBox()
        Me.chkUrgentes = New System.Windows.Forms.CheckBox()
        Me.lblRevision = New System.Windows.Forms.Label()
        Me.chkRevision = New System.Windows.Forms.CheckBox()
        Me.TimePressedKey = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvPartidas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvListas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAlmacen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvMainArchivosPartida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPartidaImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.Button10)
        Me.Panel2.Controls.Add(Me.btnDashbaord)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Button7)
        Me.Panel2.Controls.Add(Me.Button6)
        Me.Panel2.Controls.Add(Me.Button3)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.Button8)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Button5)
        Me.Panel2.Controls.Add(Me.Button9)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(187, 1116)
        Me.Panel2.TabIndex = 3
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.Color.MediumAquamarine
        Me.Button2.Location = New System.Drawing.Point(16, 634)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(153, 80)
        Me.Button2.TabIndex = 251
        Me.Button2.Text = "NUEVO PRODUCTO"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button10.ForeColor = System.Drawing.Color.MediumAquamarine
        Me.Button10.Location = New System.Drawing.Point(16, 551)
        Me.Button10.Margin = New System.Windows.Forms.Padding(4)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(153, 74)
        Me.Button10.TabIndex = 250
        Me.Button10.Text = "CSTAR. PRODUCTOS"
        Me.Button10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button10.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button10.UseVisualStyleBackColor = False
        '
        'btnDashbaord
        '
        Me.btnDashbaord.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.btnDashbaord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDashbaord.ForeColor = System.Drawing.Color.MediumAquamarine
        Me.btnDashbaord.Location = New System.Drawing.Point(16, 306)
        Me.btnDashbaord.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDashbaord.Name = "btnDashbaord"
        Me.btnDashbaord.Size = New System.Drawing.Size(153, 74)
        Me.btnDashbaord.TabIndex = 20
        Me.btnDashbaord.Text = "DASHBOARD"
        Me.btnDashbaord.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnDashbaord.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("Arial Narrow", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(16, 271)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 22)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Compras:"
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.ForeColor = System.Drawing.Color.SkyBlue
        Me.Button7.Location = New System.Drawing.Point(16, 164)
        Me.Button7.Margin = New System.Windows.Forms.Padding(4)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(153, 79)
        Me.Button7.TabIndex = 18
        Me.Button7.Text = "MIS REQUISICIONES"
        Me.Button7.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.ForeColor = System.Drawing.Color.SkyBlue
        Me.Button6.Location = New System.Drawing.Point(16, 722)
        Me.Button6.Margin = New System.Windows.Forms.Padding(4)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(153, 75)
        Me.Button6.TabIndex = 17
        Me.Button6.Text = "AUTORIZAR"
        Me.Button6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button6.UseVisualStyleBackColor = False
        Me.Button6.Visible = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.ForeColor = System.Drawing.Color.SkyBlue
        Me.Button3.Location = New System.Drawing.Point(16, 70)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(153, 86)
        Me.Button3.TabIndex = 16
        Me.Button3.Text = "CREAR REQUISICION"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ForeColor = System.Drawing.Color.MediumAquamarine
        Me.Button1.Location = New System.Drawing.Point(16, 836)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(153, 74)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "FIRMA"
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.ForeColor = System.Drawing.Color.MediumAquamarine
        Me.Button8.Location = New System.Drawing.Point(16, 470)
        Me.Button8.Margin = New System.Windows.Forms.Padding(4)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(153, 74)
        Me.Button8.TabIndex = 7
        Me.Button8.Text = "PRODUCTOS NUEVOS ( )"
        Me.Button8.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label1.Location = New System.Drawing.Point(16, 42)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 24)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.ForeColor = System.Drawing.Color.MediumAquamarine
        Me.Button5.Location = New System.Drawing.Point(16, 388)
        Me.Button5.Margin = New System.Windows.Forms.Padding(4)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(153, 74)
        Me.Button5.TabIndex = 9
        Me.Button5.Text = "PROVEEDORES"
        Me.Button5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button9.ForeColor = System.Drawing.Color.DarkOrange
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.Location = New System.Drawing.Point(16, 918)
        Me.Button9.Margin = New System.Windows.Forms.Padding(4)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(153, 74)
        Me.Button9.TabIndex = 8
        Me.Button9.Text = "Ocultar"
        Me.Button9.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(52, 6)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 24)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "BIENVENIDO:"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(195, 158)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(2019, 453)
        Me.TabControl1.TabIndex = 17
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.Controls.Add(Me.dgvPartidas)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Size = New System.Drawing.Size(2011, 424)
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
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPartidas.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPartidas.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgvPartidas.Location = New System.Drawing.Point(5, 6)
        Me.dgvPartidas.Margin = New System.Windows.Forms.Padding(4)
        Me.dgvPartidas.MultiSelect = False
        Me.dgvPartidas.Name = "dgvPartidas"
        Me.dgvPartidas.RowHeadersVisible = False
        Me.dgvPartidas.RowHeadersWidth = 51
        Me.dgvPartidas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPartidas.Size = New System.Drawing.Size(1997, 410)
        Me.dgvPartidas.TabIndex = 247
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Location = New System.Drawing.Point(203, 647)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(4)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblProductoCompra)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvListas)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvAlmacen)
        Me.SplitContainer1.Size = New System.Drawing.Size(2005, 174)
        Me.SplitContainer1.SplitterDistance = 1123
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 23
        '
        'lblProductoCompra
        '
        Me.lblProductoCompra.AutoSize = True
        Me.lblProductoCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductoCompra.ForeColor = System.Drawing.Color.Blue
        Me.lblProductoCompra.Location = New System.Drawing.Point(147, 25)
        Me.lblProductoCompra.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProductoCompra.Name = "lblProductoCompra"
        Me.lblProductoCompra.Size = New System.Drawing.Size(328, 25)
        Me.lblProductoCompra.TabIndex = 249
        Me.lblProductoCompra.Text = "{Datos de Compra para MOSTRAR}"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(4, 30)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(133, 17)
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
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvListas.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvListas.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgvListas.Location = New System.Drawing.Point(3, 53)
        Me.dgvListas.Margin = New System.Windows.Forms.Padding(4)
        Me.dgvListas.MultiSelect = False
        Me.dgvListas.Name = "dgvListas"
        Me.dgvListas.ReadOnly = True
        Me.dgvListas.RowHeadersVisible = False
        Me.dgvListas.RowHeadersWidth = 51
        Me.dgvListas.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.dgvListas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvListas.Size = New System.Drawing.Size(892, 137)
        Me.dgvListas.TabIndex = 248
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(1, 25)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(139, 17)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Datos de Almacén"
        '
        'dgvAlmacen
        '
        Me.dgvAlmacen.AllowUserToAddRows = False
        Me.dgvAlmacen.AllowUserToDeleteRows = False
        Me.dgvAlmacen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAlmacen.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvAlmacen.BackgroundColor = System.Drawing.Color.White
        Me.dgvAlmacen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvAlmacen.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvAlmacen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAlmacen.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvAlmacen.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgvAlmacen.Location = New System.Drawing.Point(4, 53)
        Me.dgvAlmacen.Margin = New System.Windows.Forms.Padding(4)
        Me.dgvAlmacen.MultiSelect = False
        Me.dgvAlmacen.Name = "dgvAlmacen"
        Me.dgvAlmacen.ReadOnly = True
        Me.dgvAlmacen.RowHeadersVisible = False
        Me.dgvAlmacen.RowHeadersWidth = 51
        Me.dgvAlmacen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAlmacen.Size = New System.Drawing.Size(627, 137)
        Me.dgvAlmacen.TabIndex = 249
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(197, 858)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(168, 25)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Obs. solicitante:"
        '
        'CheckBoxEnCotizacion
        '
        Me.CheckBoxEnCotizacion.AutoSize = True
        Me.CheckBoxEnCotizacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxEnCotizacion.Location = New System.Drawing.Point(372, 66)
        Me.CheckBoxEnCotizacion.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBoxEnCotizacion.Name = "CheckBoxEnCotizacion"
        Me.CheckBoxEnCotizacion.Size = New System.Drawing.Size(155, 29)
        Me.CheckBoxEnCotizacion.TabIndex = 36
        Me.CheckBoxEnCotizacion.Text = "En Cotizacion"
        Me.CheckBoxEnCotizacion.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(1368, 42)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(118, 17)
        Me.Label10.TabIndex = 63
        Me.Label10.Text = "Fecha de Inicio"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(193, 112)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 17)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "Buscar"
        '
        'txtBuscar
        '
        Me.txtBuscar.BackColor = System.Drawing.SystemColors.Info
        Me.txtBuscar.Location = New System.Drawing.Point(259, 107)
        Me.txtBuscar.Margin = New System.Windows.Forms.Padding(4)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtBuscar.Size = New System.Drawing.Size(816, 22)
        Me.txtBuscar.TabIndex = 57
        '
        'btnFilter
        '
        Me.btnFilter.Location = New System.Drawing.Point(1371, 96)
        Me.btnFilter.Margin = New System.Windows.Forms.Padding(4)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(251, 34)
        Me.btnFilter.TabIndex = 56
        Me.btnFilter.Text = "Filtrar periodo"
        Me.btnFilter.UseVisualStyleBackColor = True
        '
        'DTFecha2
        '
        Me.DTFecha2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTFecha2.Location = New System.Drawing.Point(1507, 66)
        Me.DTFecha2.Margin = New System.Windows.Forms.Padding(4)
        Me.DTFecha2.Name = "DTFecha2"
        Me.DTFecha2.ShowUpDown = True
        Me.DTFecha2.Size = New System.Drawing.Size(111, 22)
        Me.DTFecha2.TabIndex = 55
        Me.DTFecha2.Value = New Date(2024, 6, 13, 12, 27, 8, 0)
        '
        'DTFecha1
        '
        Me.DTFecha1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTFecha1.Location = New System.Drawing.Point(1507, 36)
        Me.DTFecha1.Margin = New System.Windows.Forms.Padding(4)
        Me.DTFecha1.Name = "DTFecha1"
        Me.DTFecha1.ShowUpDown = True
        Me.DTFecha1.Size = New System.Drawing.Size(111, 22)
        Me.DTFecha1.TabIndex = 54
        Me.DTFecha1.Value = New Date(2024, 6, 13, 12, 27, 8, 0)
        '
        'CheckBoxEnAlmacen
        '
        Me.CheckBoxEnAlmacen.AutoSize = True
        Me.CheckBoxEnAlmacen.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxEnAlmacen.Location = New System.Drawing.Point(743, 66)
        Me.CheckBoxEnAlmacen.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBoxEnAlmacen.Name = "CheckBoxEnAlmacen"
        Me.CheckBoxEnAlmacen.Size = New System.Drawing.Size(140, 29)
        Me.CheckBoxEnAlmacen.TabIndex = 53
        Me.CheckBoxEnAlmacen.Text = "En Almacen"
        Me.CheckBoxEnAlmacen.UseVisualStyleBackColor = True
        '
        'CheckBoxTransito
        '
        Me.CheckBoxTransito.AutoSize = True
        Me.CheckBoxTransito.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxTransito.Location = New System.Drawing.Point(569, 66)
        Me.CheckBoxTransito.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBoxTransito.Name = "CheckBoxTransito"
        Me.CheckBoxTransito.Size = New System.Drawing.Size(126, 29)
        Me.CheckBoxTransito.TabIndex = 52
        Me.CheckBoxTransito.Text = "En transito"
        Me.CheckBoxTransito.UseVisualStyleBackColor = True
        '
        'CheckBoxPendientes
        '
        Me.CheckBoxPendientes.AutoSize = True
        Me.CheckBoxPendientes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxPendientes.Location = New System.Drawing.Point(197, 66)
        Me.CheckBoxPendientes.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBoxPendientes.Name = "CheckBoxPendientes"
        Me.CheckBoxPendientes.Size = New System.Drawing.Size(132, 29)
        Me.CheckBoxPendientes.TabIndex = 51
        Me.CheckBoxPendientes.Text = "Pendientes"
        Me.CheckBoxPendientes.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(1368, 71)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 17)
        Me.Label7.TabIndex = 64
        Me.Label7.Text = "Fecha de Fin"
        '
        'chkEmision
        '
        Me.chkEmision.AutoSize = True
        Me.chkEmision.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkEmision.Location = New System.Drawing.Point(1344, 6)
        Me.chkEmision.Margin = New System.Windows.Forms.Padding(4)
        Me.chkEmision.Name = "chkEmision"
        Me.chkEmision.Size = New System.Drawing.Size(86, 21)
        Me.chkEmision.TabIndex = 65
        Me.chkEmision.Text = "Emision"
        Me.chkEmision.UseVisualStyleBackColor = True
        '
        'chkFechaEntrega
        '
        Me.chkFechaEntrega.AutoSize = True
        Me.chkFechaEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkFechaEntrega.Location = New System.Drawing.Point(1444, 5)
        Me.chkFechaEntrega.Margin = New System.Windows.Forms.Padding(4)
        Me.chkFechaEntrega.Name = "chkFechaEntrega"
        Me.chkFechaEntrega.Size = New System.Drawing.Size(87, 21)
        Me.chkFechaEntrega.TabIndex = 66
        Me.chkFechaEntrega.Text = "Entrega"
        Me.chkFechaEntrega.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(193, 940)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(153, 25)
        Me.Label8.TabIndex = 67
        Me.Label8.Text = "Obs. compras:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(195, 1022)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(152, 25)
        Me.Label13.TabIndex = 69
        Me.Label13.Text = "Obs. almacen:"
        '
        'chkEntregadas
        '
        Me.chkEntregadas.AutoSize = True
        Me.chkEntregadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEntregadas.Location = New System.Drawing.Point(940, 63)
        Me.chkEntregadas.Margin = New System.Windows.Forms.Padding(4)
        Me.chkEntregadas.Name = "chkEntregadas"
        Me.chkEntregadas.Size = New System.Drawing.Size(134, 29)
        Me.chkEntregadas.TabIndex = 71
        Me.chkEntregadas.Text = "Entregadas"
        Me.chkEntregadas.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.Location = New System.Drawing.Point(1227, 98)
        Me.Button4.Margin = New System.Windows.Forms.Padding(4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(137, 34)
        Me.Button4.TabIndex = 72
        Me.Button4.Text = "Refrescar"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'txtObservacionSolicitante
        '
        Me.txtObservacionSolicitante.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObservacionSolicitante.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtObservacionSolicitante.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacionSolicitante.ForeColor = System.Drawing.Color.Blue
        Me.txtObservacionSolicitante.Location = New System.Drawing.Point(372, 827)
        Me.txtObservacionSolicitante.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtObservacionSolicitante.Name = "txtObservacionSolicitante"
        Me.txtObservacionSolicitante.ReadOnly = True
        Me.txtObservacionSolicitante.Size = New System.Drawing.Size(884, 85)
        Me.txtObservacionSolicitante.TabIndex = 73
        Me.txtObservacionSolicitante.Text = ""
        '
        'txtObservacionesCompras
        '
        Me.txtObservacionesCompras.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObservacionesCompras.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtObservacionesCompras.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacionesCompras.ForeColor = System.Drawing.Color.Green
        Me.txtObservacionesCompras.Location = New System.Drawing.Point(372, 918)
        Me.txtObservacionesCompras.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtObservacionesCompras.Name = "txtObservacionesCompras"
        Me.txtObservacionesCompras.ReadOnly = True
        Me.txtObservacionesCompras.Size = New System.Drawing.Size(884, 68)
        Me.txtObservacionesCompras.TabIndex = 74
        Me.txtObservacionesCompras.Text = ""
        '
        'txtObservacionesAlmacen
        '
        Me.txtObservacionesAlmacen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObservacionesAlmacen.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtObservacionesAlmacen.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacionesAlmacen.ForeColor = System.Drawing.Color.Orange
        Me.txtObservacionesAlmacen.Location = New System.Drawing.Point(372, 996)
        Me.txtObservacionesAlmacen.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtObservacionesAlmacen.Name = "txtObservacionesAlmacen"
        Me.txtObservacionesAlmacen.ReadOnly = True
        Me.txtObservacionesAlmacen.Size = New System.Drawing.Size(884, 74)
        Me.txtObservacionesAlmacen.TabIndex = 75
        Me.txtObservacionesAlmacen.Text = ""
        '
        'lblNumPendientes
        '
        Me.lblNumPendientes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNumPendientes.AutoSize = True
        Me.lblNumPendientes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumPendientes.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.lblNumPendientes.Location = New System.Drawing.Point(206, 614)
        Me.lblNumPendientes.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumPendientes.Name = "lblNumPendientes"
        Me.lblNumPendientes.Size = New System.Drawing.Size(169, 25)
        Me.lblNumPendientes.TabIndex = 77
        Me.lblNumPendientes.Text = "{NumPendiente}"
        '
        'lblNumCotizacion
        '
        Me.lblNumCotizacion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNumCotizacion.AutoSize = True
        Me.lblNumCotizacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumCotizacion.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblNumCotizacion.Location = New System.Drawing.Point(879, 614)
        Me.lblNumCotizacion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumCotizacion.Name = "lblNumCotizacion"
        Me.lblNumCotizacion.Size = New System.Drawing.Size(174, 25)
        Me.lblNumCotizacion.TabIndex = 79
        Me.lblNumCotizacion.Text = "{NumCotizacion}"
        '
        'lblNumTransito
        '
        Me.lblNumTransito.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNumTransito.AutoSize = True
        Me.lblNumTransito.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumTransito.ForeColor = System.Drawing.Color.Goldenrod
        Me.lblNumTransito.Location = New System.Drawing.Point(1331, 614)
        Me.lblNumTransito.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumTransito.Name = "lblNumTransito"
        Me.lblNumTransito.Size = New System.Drawing.Size(151, 25)
        Me.lblNumTransito.TabIndex = 81
        Me.lblNumTransito.Text = "{NumTransito}"
        '
        'lblNumAlmacen
        '
        Me.lblNumAlmacen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNumAlmacen.AutoSize = True
        Me.lblNumAlmacen.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumAlmacen.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblNumAlmacen.Location = New System.Drawing.Point(1696, 618)
        Me.lblNumAlmacen.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumAlmacen.Name = "lblNumAlmacen"
        Me.lblNumAlmacen.Size = New System.Drawing.Size(156, 25)
        Me.lblNumAlmacen.TabIndex = 83
        Me.lblNumAlmacen.Text = "{NumAlmacen}"
        '
        'lblNumDelivers
        '
        Me.lblNumDelivers.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNumDelivers.AutoSize = True
        Me.lblNumDelivers.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumDelivers.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblNumDelivers.Location = New System.Drawing.Point(2021, 614)
        Me.lblNumDelivers.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumDelivers.Name = "lblNumDelivers"
        Me.lblNumDelivers.Size = New System.Drawing.Size(182, 25)
        Me.lblNumDelivers.TabIndex = 85
        Me.lblNumDelivers.Text = "{NumEntregadas}"
        '
        'btnExportarExce
        '
        Me.btnExportarExce.BackColor = System.Drawing.Color.Azure
        Me.btnExportarExce.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnExportarExce.Image = CType(resources.GetObject("btnExportarExce.Image"), System.Drawing.Image)
        Me.btnExportarExce.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnExportarExce.Location = New System.Drawing.Point(1655, 64)
        Me.btnExportarExce.Margin = New System.Windows.Forms.Padding(4)
        Me.btnExportarExce.Name = "btnExportarExce"
        Me.btnExportarExce.Size = New System.Drawing.Size(157, 65)
        Me.btnExportarExce.TabIndex = 87
        Me.btnExportarExce.Text = "Exportar concentrado"
        Me.btnExportarExce.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExportarExce.UseVisualStyleBackColor = False
        '
        'chkMichoacan
        '
        Me.chkMichoacan.AutoSize = True
        Me.chkMichoacan.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMichoacan.ForeColor = System.Drawing.Color.ForestGreen
        Me.chkMichoacan.Image = CType(resources.GetObject("chkMichoacan.Image"), System.Drawing.Image)
        Me.chkMichoacan.Location = New System.Drawing.Point(197, 5)
        Me.chkMichoacan.Margin = New System.Windows.Forms.Padding(4)
        Me.chkMichoacan.Name = "chkMichoacan"
        Me.chkMichoacan.Size = New System.Drawing.Size(130, 49)
        Me.chkMichoacan.TabIndex = 88
        Me.chkMichoacan.Text = "Michoacán"
        Me.chkMichoacan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMichoacan.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.chkMichoacan.UseVisualStyleBackColor = True
        '
        'chkJalisco
        '
        Me.chkJalisco.AutoSize = True
        Me.chkJalisco.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkJalisco.ForeColor = System.Drawing.Color.Crimson
        Me.chkJalisco.Image = CType(resources.GetObject("chkJalisco.Image"), System.Drawing.Image)
        Me.chkJalisco.Location = New System.Drawing.Point(372, 5)
        Me.chkJalisco.Margin = New System.Windows.Forms.Padding(4)
        Me.chkJalisco.Name = "chkJalisco"
        Me.chkJalisco.Size = New System.Drawing.Size(117, 49)
        Me.chkJalisco.TabIndex = 89
        Me.chkJalisco.Text = "Jalisco"
        Me.chkJalisco.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkJalisco.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.chkJalisco.UseVisualStyleBackColor = True
        '
        'dgvMainArchivosPartida
        '
        Me.dgvMainArchivosPartida.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvMainArchivosPartida.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvMainArchivosPartida.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMainArchivosPartida.Location = New System.Drawing.Point(1261, 858)
        Me.dgvMainArchivosPartida.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.dgvMainArchivosPartida.Name = "dgvMainArchivosPartida"
        Me.dgvMainArchivosPartida.ReadOnly = True
        Me.dgvMainArchivosPartida.RowHeadersWidth = 51
        Me.dgvMainArchivosPartida.RowTemplate.Height = 24
        Me.dgvMainArchivosPartida.Size = New System.Drawing.Size(399, 212)
        Me.dgvMainArchivosPartida.TabIndex = 90
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(1263, 825)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(191, 25)
        Me.Label11.TabIndex = 91
        Me.Label11.Text = "Evidencias Partida"
        '
        'pbPartidaImagen
        '
        Me.pbPartidaImagen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbPartidaImagen.BackColor = System.Drawing.SystemColors.ControlLight
        Me.pbPartidaImagen.Location = New System.Drawing.Point(1667, 858)
        Me.pbPartidaImagen.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pbPartidaImagen.Name = "pbPartidaImagen"
        Me.pbPartidaImagen.Size = New System.Drawing.Size(541, 212)
        Me.pbPartidaImagen.TabIndex = 92
        Me.pbPartidaImagen.TabStop = False
        '
        'chkVillita
        '
        Me.chkVillita.AutoSize = True
        Me.chkVillita.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVillita.ForeColor = System.Drawing.Color.Gold
        Me.chkVillita.Image = CType(resources.GetObject("chkVillita.Image"), System.Drawing.Image)
        Me.chkVillita.Location = New System.Drawing.Point(569, 7)
        Me.chkVillita.Margin = New System.Windows.Forms.Padding(4)
        Me.chkVillita.Name = "chkVillita"
        Me.chkVillita.Size = New System.Drawing.Size(98, 45)
        Me.chkVillita.TabIndex = 93
        Me.chkVillita.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVillita.UseVisualStyleBackColor = True
        '
        'chkNotAuthorized
        '
        Me.chkNotAuthorized.AutoSize = True
        Me.chkNotAuthorized.Location = New System.Drawing.Point(259, 135)
        Me.chkNotAuthorized.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkNotAuthorized.Name = "chkNotAuthorized"
        Me.chkNotAuthorized.Size = New System.Drawing.Size(102, 20)
        Me.chkNotAuthorized.TabIndex = 94
        Me.chkNotAuthorized.Text = "Sin autorizar"
        Me.chkNotAuthorized.UseVisualStyleBackColor = True
        '
        'chkTRM
        '
        Me.chkTRM.AutoSize = True
        Me.chkTRM.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTRM.ForeColor = System.Drawing.Color.Gold
        Me.chkTRM.Image = CType(resources.GetObject("chkTRM.Image"), System.Drawing.Image)
        Me.chkTRM.Location = New System.Drawing.Point(743, 7)
        Me.chkTRM.Margin = New System.Windows.Forms.Padding(4)
        Me.chkTRM.Name = "chkTRM"
        Me.chkTRM.Size = New System.Drawing.Size(98, 45)
        Me.chkTRM.TabIndex = 95
        Me.chkTRM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTRM.UseVisualStyleBackColor = True
        '
        'chkEMPACADORA
        '
        Me.chkEMPACADORA.AutoSize = True
        Me.chkEMPACADORA.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEMPACADORA.ForeColor = System.Drawing.Color.Gold
        Me.chkEMPACADORA.Image = CType(resources.GetObject("chkEMPACADORA.Image"), System.Drawing.Image)
        Me.chkEMPACADORA.Location = New System.Drawing.Point(935, -9)
        Me.chkEMPACADORA.Margin = New System.Windows.Forms.Padding(4)
        Me.chkEMPACADORA.Name = "chkEMPACADORA"
        Me.chkEMPACADORA.Size = New System.Drawing.Size(118, 70)
        Me.chkEMPACADORA.TabIndex = 96
        Me.chkEMPACADORA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEMPACADORA.UseVisualStyleBackColor = True
        '
        'chkUrgentes
        '
        Me.chkUrgentes.AutoSize = True
        Me.chkUrgentes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkUrgentes.Location = New System.Drawing.Point(1545, 6)
        Me.chkUrgentes.Margin = New System.Windows.Forms.Padding(4)
        Me.chkUrgentes.Name = "chkUrgentes"
        Me.chkUrgentes.Size = New System.Drawing.Size(96, 21)
        Me.chkUrgentes.TabIndex = 97
        Me.chkUrgentes.Text = "Urgentes"
        Me.chkUrgentes.UseVisualStyleBackColor = True
        '
        'lblRevision
        '
        Me.lblRevision.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRevision.AutoSize = True
        Me.lblRevision.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRevision.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.lblRevision.Location = New System.Drawing.Point(498, 615)
        Me.lblRevision.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRevision.Name = "lblRevision"
        Me.lblRevision.Size = New System.Drawing.Size(154, 25)
        Me.lblRevision.TabIndex = 98
        Me.lblRevision.Text = "{NumRevision}"
        '
        'chkRevision
        '
        Me.chkRevision.AutoSize = True
        Me.chkRevision.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkRevision.Location = New System.Drawing.Point(1649, 7)
        Me.chkRevision.Margin = New System.Windows.Forms.Padding(4)
        Me.chkRevision.Name = "chkRevision"
        Me.chkRevision.Size = New System.Drawing.Size(111, 21)
        Me.chkRevision.TabIndex = 100
        Me.chkRevision.Text = "En revision"
        Me.chkRevision.UseVisualStyleBackColor = True
        '
        'frmMainValida
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.HighlightText
        Me.ClientSize = New System.Drawing.Size(2228, 1061)
        Me.Controls.Add(Me.chkRevision)
        Me.Controls.Add(Me.lblRevision)
        Me.Controls.Add(Me.chkUrgentes)
        Me.Controls.Add(Me.chkTRM)
        Me.Controls.Add(Me.chkNotAuthorized)
        Me.Controls.Add(Me.chkVillita)
        Me.Controls.Add(Me.pbPartidaImagen)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.dgvMainArchivosPartida)
        Me.Controls.Add(Me.chkJalisco)
        Me.Controls.Add(Me.chkMichoacan)
        Me.Controls.Add(Me.btnExportarExce)
        Me.Controls.Add(Me.lblNumDelivers)
        Me.Controls.Add(Me.lblNumAlmacen)
        Me.Controls.Add(Me.lblNumTransito)
        Me.Controls.Add(Me.lblNumCotizacion)
        Me.Controls.Add(Me.lblNumPendientes)
        Me.Controls.Add(Me.txtObservacionesAlmacen)
        Me.Controls.Add(Me.txtObservacionesCompras)
        Me.Controls.Add(Me.txtObservacionSolicitante)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.chkEntregadas)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.chkFechaEntrega)
        Me.Controls.Add(Me.chkEmision)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CheckBoxEnCotizacion)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtBuscar)
        Me.Controls.Add(Me.btnFilter)
        Me.Controls.Add(Me.DTFecha2)
        Me.Controls.Add(Me.DTFecha1)
        Me.Controls.Add(Me.CheckBoxEnAlmacen)
        Me.Controls.Add(Me.CheckBoxTransito)
        Me.Controls.Add(Me.CheckBoxPendientes)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.chkEMPACADORA)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmMainValida"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Requisición de material ::: [Menu Principal]"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgvPartidas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvListas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAlmacen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMainArchivosPartida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPartidaImagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Button2 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents btnDashbaord As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents Button7 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Button4 As Button
    Friend WithEvents btnExportarExce As Button
    Friend WithEvents Label11 As Label

End Class
