<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFirmarRequisicion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFirmarRequisicion))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Button2 = New System.Windows.Forms.Button()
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pctFotoProducto = New System.Windows.Forms.PictureBox()
        Me.dgv_Detalle = New System.Windows.Forms.DataGridView()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblUnidadNegocio = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCreadaPor = New System.Windows.Forms.Label()
        Me.lblAutoriza = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblSolicita = New System.Windows.Forms.Label()
        Me.lblFechaAutoriza = New System.Windows.Forms.Label()
        Me.txtFechaAutorizada = New System.Windows.Forms.Label()
        Me.lblFechaSolic = New System.Windows.Forms.Label()
        Me.lblFolio = New System.Windows.Forms.Label()
        Me.txtFechaSolitada = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtObservacionesS = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.dgvMainArchivosPartida = New System.Windows.Forms.DataGridView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pbPartidaImagen = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pctFirmaCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctFirmaAutori, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctFirmaSolic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.pctFotoProducto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Detalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvMainArchivosPartida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPartidaImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.Location = New System.Drawing.Point(867, 672)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(393, 94)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Firmar y Autorizar"
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button2.UseVisualStyleBackColor = False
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
        Me.GroupBox1.Location = New System.Drawing.Point(16, 669)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(843, 158)
        Me.GroupBox1.TabIndex = 77
        Me.GroupBox1.TabStop = False
        '
        'txtValida
        '
        Me.txtValida.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValida.Location = New System.Drawing.Point(531, 85)
        Me.txtValida.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtValida.Name = "txtValida"
        Me.txtValida.Size = New System.Drawing.Size(201, 20)
        Me.txtValida.TabIndex = 69
        Me.txtValida.Text = "-"
        Me.txtValida.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAutoriza
        '
        Me.txtAutoriza.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAutoriza.Location = New System.Drawing.Point(300, 85)
        Me.txtAutoriza.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtAutoriza.Name = "txtAutoriza"
        Me.txtAutoriza.Size = New System.Drawing.Size(201, 20)
        Me.txtAutoriza.TabIndex = 68
        Me.txtAutoriza.Text = "-"
        Me.txtAutoriza.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSolicitante
        '
        Me.txtSolicitante.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSolicitante.Location = New System.Drawing.Point(73, 85)
        Me.txtSolicitante.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtSolicitante.Name = "txtSolicitante"
        Me.txtSolicitante.Size = New System.Drawing.Size(192, 27)
        Me.txtSolicitante.TabIndex = 67
        Me.txtSolicitante.Text = "-"
        Me.txtSolicitante.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pctFirmaCompra
        '
        Me.pctFirmaCompra.Location = New System.Drawing.Point(539, 21)
        Me.pctFirmaCompra.Margin = New System.Windows.Forms.Padding(4)
        Me.pctFirmaCompra.Name = "pctFirmaCompra"
        Me.pctFirmaCompra.Size = New System.Drawing.Size(185, 52)
        Me.pctFirmaCompra.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctFirmaCompra.TabIndex = 66
        Me.pctFirmaCompra.TabStop = False
        '
        'pctFirmaAutori
        '
        Me.pctFirmaAutori.Location = New System.Drawing.Point(307, 21)
        Me.pctFirmaAutori.Margin = New System.Windows.Forms.Padding(4)
        Me.pctFirmaAutori.Name = "pctFirmaAutori"
        Me.pctFirmaAutori.Size = New System.Drawing.Size(185, 52)
        Me.pctFirmaAutori.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctFirmaAutori.TabIndex = 65
        Me.pctFirmaAutori.TabStop = False
        '
        'pctFirmaSolic
        '
        Me.pctFirmaSolic.Location = New System.Drawing.Point(80, 21)
        Me.pctFirmaSolic.Margin = New System.Windows.Forms.Padding(4)
        Me.pctFirmaSolic.Name = "pctFirmaSolic"
        Me.pctFirmaSolic.Size = New System.Drawing.Size(185, 52)
        Me.pctFirmaSolic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctFirmaSolic.TabIndex = 51
        Me.pctFirmaSolic.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(589, 110)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 20)
        Me.Label11.TabIndex = 50
        Me.Label11.Text = "Compras"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(531, 80)
        Me.PictureBox4.Margin = New System.Windows.Forms.Padding(4)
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
        Me.Label10.Location = New System.Drawing.Point(357, 110)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(79, 20)
        Me.Label10.TabIndex = 48
        Me.Label10.Text = "Autoriza"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(300, 80)
        Me.PictureBox3.Margin = New System.Windows.Forms.Padding(4)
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
        Me.Label9.Location = New System.Drawing.Point(133, 111)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 20)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "Solicita"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(73, 80)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(151, 1)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 45
        Me.PictureBox2.TabStop = False
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.Location = New System.Drawing.Point(867, 774)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(191, 53)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "RECHAZAR"
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.pctFotoProducto)
        Me.Panel1.Controls.Add(Me.dgv_Detalle)
        Me.Panel1.Location = New System.Drawing.Point(16, 224)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1251, 268)
        Me.Panel1.TabIndex = 79
        '
        'pctFotoProducto
        '
        Me.pctFotoProducto.BackgroundImage = CType(resources.GetObject("pctFotoProducto.BackgroundImage"), System.Drawing.Image)
        Me.pctFotoProducto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctFotoProducto.Location = New System.Drawing.Point(991, 4)
        Me.pctFotoProducto.Margin = New System.Windows.Forms.Padding(4)
        Me.pctFotoProducto.Name = "pctFotoProducto"
        Me.pctFotoProducto.Size = New System.Drawing.Size(253, 260)
        Me.pctFotoProducto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pctFotoProducto.TabIndex = 298
        Me.pctFotoProducto.TabStop = False
        '
        'dgv_Detalle
        '
        Me.dgv_Detalle.AllowUserToAddRows = False
        Me.dgv_Detalle.AllowUserToDeleteRows = False
        Me.dgv_Detalle.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Detalle.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgv_Detalle.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Detalle.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgv_Detalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Menu
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Detalle.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgv_Detalle.GridColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.dgv_Detalle.Location = New System.Drawing.Point(4, 4)
        Me.dgv_Detalle.Margin = New System.Windows.Forms.Padding(4)
        Me.dgv_Detalle.Name = "dgv_Detalle"
        Me.dgv_Detalle.ReadOnly = True
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Detalle.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgv_Detalle.RowHeadersVisible = False
        Me.dgv_Detalle.RowHeadersWidth = 51
        Me.dgv_Detalle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgv_Detalle.Size = New System.Drawing.Size(979, 260)
        Me.dgv_Detalle.TabIndex = 87
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.IndianRed
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.Location = New System.Drawing.Point(1069, 774)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(191, 53)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "CANCELAR"
        Me.Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(16, 502)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(138, 17)
        Me.Label12.TabIndex = 133
        Me.Label12.Text = "OBSERVACIONES"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblUnidadNegocio)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.lblCreadaPor)
        Me.Panel2.Controls.Add(Me.lblAutoriza)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.lblSolicita)
        Me.Panel2.Controls.Add(Me.lblFechaAutoriza)
        Me.Panel2.Controls.Add(Me.txtFechaAutorizada)
        Me.Panel2.Controls.Add(Me.lblFechaSolic)
        Me.Panel2.Controls.Add(Me.lblFolio)
        Me.Panel2.Controls.Add(Me.txtFechaSolitada)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Location = New System.Drawing.Point(16, 118)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1250, 98)
        Me.Panel2.TabIndex = 181
        '
        'lblUnidadNegocio
        '
        Me.lblUnidadNegocio.AutoSize = True
        Me.lblUnidadNegocio.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnidadNegocio.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblUnidadNegocio.Location = New System.Drawing.Point(588, 56)
        Me.lblUnidadNegocio.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUnidadNegocio.Name = "lblUnidadNegocio"
        Me.lblUnidadNegocio.Size = New System.Drawing.Size(13, 20)
        Me.lblUnidadNegocio.TabIndex = 112
        Me.lblUnidadNegocio.Text = "-"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(459, 56)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 20)
        Me.Label13.TabIndex = 111
        Me.Label13.Text = "Unidad negocio:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(143, 2)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.TabIndex = 108
        Me.Label1.Text = "Creada por:"
        '
        'lblCreadaPor
        '
        Me.lblCreadaPor.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreadaPor.ForeColor = System.Drawing.Color.Green
        Me.lblCreadaPor.Location = New System.Drawing.Point(259, 2)
        Me.lblCreadaPor.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCreadaPor.Name = "lblCreadaPor"
        Me.lblCreadaPor.Size = New System.Drawing.Size(192, 27)
        Me.lblCreadaPor.TabIndex = 107
        Me.lblCreadaPor.Text = "-"
        '
        'lblAutoriza
        '
        Me.lblAutoriza.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoriza.ForeColor = System.Drawing.Color.Green
        Me.lblAutoriza.Location = New System.Drawing.Point(259, 56)
        Me.lblAutoriza.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAutoriza.Name = "lblAutoriza"
        Me.lblAutoriza.Size = New System.Drawing.Size(192, 27)
        Me.lblAutoriza.TabIndex = 106
        Me.lblAutoriza.Text = "-"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(143, 59)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 20)
        Me.Label5.TabIndex = 105
        Me.Label5.Text = "Autorizada por:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(146, 29)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(98, 20)
        Me.Label19.TabIndex = 104
        Me.Label19.Text = "Solicitada por:"
        '
        'lblSolicita
        '
        Me.lblSolicita.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSolicita.ForeColor = System.Drawing.Color.Green
        Me.lblSolicita.Location = New System.Drawing.Point(259, 29)
        Me.lblSolicita.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSolicita.Name = "lblSolicita"
        Me.lblSolicita.Size = New System.Drawing.Size(192, 27)
        Me.lblSolicita.TabIndex = 103
        Me.lblSolicita.Text = "-"
        '
        'lblFechaAutoriza
        '
        Me.lblFechaAutoriza.AutoSize = True
        Me.lblFechaAutoriza.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaAutoriza.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblFechaAutoriza.Location = New System.Drawing.Point(605, 2)
        Me.lblFechaAutoriza.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFechaAutoriza.Name = "lblFechaAutoriza"
        Me.lblFechaAutoriza.Size = New System.Drawing.Size(13, 20)
        Me.lblFechaAutoriza.TabIndex = 98
        Me.lblFechaAutoriza.Text = "-"
        '
        'txtFechaAutorizada
        '
        Me.txtFechaAutorizada.AutoSize = True
        Me.txtFechaAutorizada.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFechaAutorizada.ForeColor = System.Drawing.Color.Black
        Me.txtFechaAutorizada.Location = New System.Drawing.Point(458, 2)
        Me.txtFechaAutorizada.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtFechaAutorizada.Name = "txtFechaAutorizada"
        Me.txtFechaAutorizada.Size = New System.Drawing.Size(143, 20)
        Me.txtFechaAutorizada.TabIndex = 97
        Me.txtFechaAutorizada.Text = "Fecha de autorizacion"
        '
        'lblFechaSolic
        '
        Me.lblFechaSolic.AutoSize = True
        Me.lblFechaSolic.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaSolic.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblFechaSolic.Location = New System.Drawing.Point(606, 29)
        Me.lblFechaSolic.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFechaSolic.Name = "lblFechaSolic"
        Me.lblFechaSolic.Size = New System.Drawing.Size(13, 20)
        Me.lblFechaSolic.TabIndex = 95
        Me.lblFechaSolic.Text = "-"
        '
        'lblFolio
        '
        Me.lblFolio.AutoSize = True
        Me.lblFolio.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolio.ForeColor = System.Drawing.Color.Red
        Me.lblFolio.Location = New System.Drawing.Point(77, 2)
        Me.lblFolio.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(37, 20)
        Me.lblFolio.TabIndex = 96
        Me.lblFolio.Text = "0000"
        '
        'txtFechaSolitada
        '
        Me.txtFechaSolitada.AutoSize = True
        Me.txtFechaSolitada.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFechaSolitada.ForeColor = System.Drawing.Color.Black
        Me.txtFechaSolitada.Location = New System.Drawing.Point(459, 29)
        Me.txtFechaSolitada.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtFechaSolitada.Name = "txtFechaSolitada"
        Me.txtFechaSolitada.Size = New System.Drawing.Size(125, 20)
        Me.txtFechaSolitada.TabIndex = 2
        Me.txtFechaSolitada.Text = "Fecha de solicitud:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(7, 2)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 20)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "FOLIO:"
        '
        'txtObservacionesS
        '
        Me.txtObservacionesS.BackColor = System.Drawing.Color.White
        Me.txtObservacionesS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtObservacionesS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacionesS.Location = New System.Drawing.Point(13, 522)
        Me.txtObservacionesS.Margin = New System.Windows.Forms.Padding(4)
        Me.txtObservacionesS.Multiline = True
        Me.txtObservacionesS.Name = "txtObservacionesS"
        Me.txtObservacionesS.ReadOnly = True
        Me.txtObservacionesS.Size = New System.Drawing.Size(727, 139)
        Me.txtObservacionesS.TabIndex = 182
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Panel4.Location = New System.Drawing.Point(0, 85)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1287, 25)
        Me.Panel4.TabIndex = 246
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.CadetBlue
        Me.Panel5.Controls.Add(Me.PictureBox5)
        Me.Panel5.Controls.Add(Me.Label7)
        Me.Panel5.Controls.Add(Me.PictureBox6)
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1287, 86)
        Me.Panel5.TabIndex = 245
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(1171, 9)
        Me.PictureBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(96, 71)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox5.TabIndex = 224
        Me.PictureBox5.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(899, 33)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(231, 29)
        Me.Label7.TabIndex = 186
        Me.Label7.Text = "FRIMAR REQUISICION"
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(7, 4)
        Me.PictureBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(212, 85)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox6.TabIndex = 223
        Me.PictureBox6.TabStop = False
        '
        'dgvMainArchivosPartida
        '
        Me.dgvMainArchivosPartida.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvMainArchivosPartida.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMainArchivosPartida.Location = New System.Drawing.Point(760, 526)
        Me.dgvMainArchivosPartida.Name = "dgvMainArchivosPartida"
        Me.dgvMainArchivosPartida.ReadOnly = True
        Me.dgvMainArchivosPartida.RowHeadersWidth = 51
        Me.dgvMainArchivosPartida.RowTemplate.Height = 24
        Me.dgvMainArchivosPartida.Size = New System.Drawing.Size(280, 135)
        Me.dgvMainArchivosPartida.TabIndex = 247
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(757, 502)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(174, 17)
        Me.Label8.TabIndex = 248
        Me.Label8.Text = "ARCHIVOS ADJUNTOS"
        '
        'pbPartidaImagen
        '
        Me.pbPartidaImagen.Location = New System.Drawing.Point(1060, 522)
        Me.pbPartidaImagen.Name = "pbPartidaImagen"
        Me.pbPartidaImagen.Size = New System.Drawing.Size(200, 139)
        Me.pbPartidaImagen.TabIndex = 249
        Me.pbPartidaImagen.TabStop = False
        '
        'frmFirmarRequisicion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1283, 840)
        Me.Controls.Add(Me.pbPartidaImagen)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.dgvMainArchivosPartida)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.txtObservacionesS)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmFirmarRequisicion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Requisición material ::: [Firmar]"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pctFirmaCompra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctFirmaAutori, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctFirmaSolic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.pctFotoProducto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Detalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMainArchivosPartida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPartidaImagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
