Partial Class frmNuevaRequisicion
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblFolio = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbUnidadNegocio = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbPrioridad = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbSegmentoNegocio = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.dtpEntregaEstimada = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCantidad = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbDescripcionProducto = New System.Windows.Forms.ComboBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtStockDisponible = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMotivo = New System.Windows.Forms.RichTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnArchivosPartida = New System.Windows.Forms.Button()
        Me.dgvFilesPartida = New System.Windows.Forms.DataGridView()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.dgv_Detalle = New System.Windows.Forms.DataGridView()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgvMainArchivosPartida = New System.Windows.Forms.DataGridView()
        Me.pbPartidaImagen = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pctFirmaSolic = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pctFirmaAutori = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pctFirmaCompra = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvFilesPartida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Detalle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvMainArchivosPartida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPartidaImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pctFirmaSolic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctFirmaAutori, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctFirmaCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.CadetBlue
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.lblFolio)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.PictureBox5)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1152, 50)
        Me.Panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(10, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(97, 44)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(129, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 24)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "FOLIO:"
        '
        'lblFolio
        '
        Me.lblFolio.AutoSize = True
        Me.lblFolio.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolio.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lblFolio.Location = New System.Drawing.Point(198, 12)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(54, 24)
        Me.lblFolio.TabIndex = 2
        Me.lblFolio.Text = "0000"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(361, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 18)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Departamento"
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(890, 13)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(42, 24)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox5.TabIndex = 4
        Me.PictureBox5.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(935, 13)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(150, 23)
        Me.Label21.TabIndex = 5
        Me.Label21.Text = "REQUISICION NUEVA"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Panel4.Location = New System.Drawing.Point(0, 50)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1152, 12)
        Me.Panel4.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(10, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(117, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "UNIDAD DE NEGOCIO"
        '
        'cbUnidadNegocio
        '
        Me.cbUnidadNegocio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUnidadNegocio.FormattingEnabled = True
        Me.cbUnidadNegocio.Location = New System.Drawing.Point(10, 88)
        Me.cbUnidadNegocio.Name = "cbUnidadNegocio"
        Me.cbUnidadNegocio.Size = New System.Drawing.Size(258, 21)
        Me.cbUnidadNegocio.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(280, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "PRIORIDAD"
        '
        'cbPrioridad
        '
        Me.cbPrioridad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPrioridad.FormattingEnabled = True
        Me.cbPrioridad.Location = New System.Drawing.Point(280, 88)
        Me.cbPrioridad.Name = "cbPrioridad"
        Me.cbPrioridad.Size = New System.Drawing.Size(172, 21)
        Me.cbPrioridad.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(464, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(130, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "SEGMENTO DE NEGOCIO"
        '
        'cbSegmentoNegocio
        '
        Me.cbSegmentoNegocio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSegmentoNegocio.FormattingEnabled = True
        Me.cbSegmentoNegocio.Location = New System.Drawing.Point(464, 88)
        Me.cbSegmentoNegocio.Name = "cbSegmentoNegocio"
        Me.cbSegmentoNegocio.Size = New System.Drawing.Size(361, 21)
        Me.cbSegmentoNegocio.TabIndex = 7
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(838, 72)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(146, 13)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "FECHA DE ENTREGA ESTIMADA"
        '
        'dtpEntregaEstimada
        '
        Me.dtpEntregaEstimada.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEntregaEstimada.Location = New System.Drawing.Point(838, 88)
        Me.dtpEntregaEstimada.Name = "dtpEntregaEstimada"
        Me.dtpEntregaEstimada.Size = New System.Drawing.Size(172, 20)
        Me.dtpEntregaEstimada.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "CANTIDAD"
        '
        'txtCantidad
        '
        Me.txtCantidad.Location = New System.Drawing.Point(10, 136)
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(60, 20)
        Me.txtCantidad.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(82, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "DESCRIPCIÓN"
        '
        'cmbDescripcionProducto
        '
        Me.cmbDescripcionProducto.FormattingEnabled = True
        Me.cmbDescripcionProducto.Location = New System.Drawing.Point(82, 136)
        Me.cmbDescripcionProducto.Name = "cmbDescripcionProducto"
        Me.cmbDescripcionProducto.Size = New System.Drawing.Size(602, 21)
        Me.cmbDescripcionProducto.TabIndex = 13
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(688, 134)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(32, 24)
        Me.Button7.TabIndex = 14
        Me.Button7.Text = "..."
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(82, 162)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 13)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Stock disponible:"
        '
        'txtStockDisponible
        '
        Me.txtStockDisponible.AutoSize = True
        Me.txtStockDisponible.Location = New System.Drawing.Point(180, 162)
        Me.txtStockDisponible.Name = "txtStockDisponible"
        Me.txtStockDisponible.Size = New System.Drawing.Size(60, 13)
        Me.txtStockDisponible.TabIndex = 16
        Me.txtStockDisponible.Text = "0 disponibles"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 182)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "PARA / MOTIVO"
        '
        'txtMotivo
        '
        Me.txtMotivo.Location = New System.Drawing.Point(10, 198)
        Me.txtMotivo.Name = "txtMotivo"
        Me.txtMotivo.Size = New System.Drawing.Size(705, 40)
        Me.txtMotivo.TabIndex = 18
        Me.txtMotivo.Text = ""
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(731, 124)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(108, 13)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "AGREGAR ARCHIVOS"
        '
        'btnArchivosPartida
        '
        Me.btnArchivosPartida.Location = New System.Drawing.Point(1015, 118)
        Me.btnArchivosPartida.Name = "btnArchivosPartida"
        Me.btnArchivosPartida.Size = New System.Drawing.Size(129, 24)
        Me.btnArchivosPartida.TabIndex = 20
        Me.btnArchivosPartida.Text = "Subir archivos..."
        Me.btnArchivosPartida.UseVisualStyleBackColor = True
        '
        'dgvFilesPartida
        '
        Me.dgvFilesPartida.AllowUserToAddRows = False
        Me.dgvFilesPartida.AllowUserToDeleteRows = False
        Me.dgvFilesPartida.BackgroundColor = System.Drawing.Color.White
        Me.dgvFilesPartida.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFilesPartida.Location = New System.Drawing.Point(731, 146)
        Me.dgvFilesPartida.Name = "dgvFilesPartida"
        Me.dgvFilesPartida.ReadOnly = True
        Me.dgvFilesPartida.RowHeadersVisible = False
        Me.dgvFilesPartida.Size = New System.Drawing.Size(413, 92)
        Me.dgvFilesPartida.TabIndex = 21
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.SeaGreen
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(10, 246)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(344, 34)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "AGREGAR"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.IndianRed
        Me.Button6.ForeColor = System.Drawing.Color.White
        Me.Button6.Location = New System.Drawing.Point(372, 246)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(344, 34)
        Me.Button6.TabIndex = 23
        Me.Button6.Text = "QUITAR"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'dgv_Detalle
        '
        Me.dgv_Detalle.AllowUserToAddRows = False
        Me.dgv_Detalle.AllowUserToDeleteRows = False
        Me.dgv_Detalle.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Detalle.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Detalle.Location = New System.Drawing.Point(10, 288)
        Me.dgv_Detalle.MultiSelect = False
        Me.dgv_Detalle.Name = "dgv_Detalle"
        Me.dgv_Detalle.ReadOnly = True
        Me.dgv_Detalle.RowHeadersVisible = False
        Me.dgv_Detalle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalle.Size = New System.Drawing.Size(860, 220)
        Me.dgv_Detalle.TabIndex = 24
        '
        'PictureBox6
        '
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox6.Location = New System.Drawing.Point(877, 288)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(267, 220)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox6.TabIndex = 25
        Me.PictureBox6.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(10, 516)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(94, 13)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "OBSERVACIONES"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(10, 532)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservaciones.Size = New System.Drawing.Size(550, 66)
        Me.txtObservaciones.TabIndex = 27
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.ForeColor = System.Drawing.Color.DimGray
        Me.lblMessage.Location = New System.Drawing.Point(10, 602)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(251, 13)
        Me.lblMessage.TabIndex = 28
        Me.lblMessage.Text = "Las observaciones deben tener entre 10 y 255 caracteres."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(572, 516)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "ARCHIVOS ADJUNTOS"
        '
        'dgvMainArchivosPartida
        '
        Me.dgvMainArchivosPartida.AllowUserToAddRows = False
        Me.dgvMainArchivosPartida.AllowUserToDeleteRows = False
        Me.dgvMainArchivosPartida.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvMainArchivosPartida.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMainArchivosPartida.Location = New System.Drawing.Point(572, 532)
        Me.dgvMainArchivosPartida.Name = "dgvMainArchivosPartida"
        Me.dgvMainArchivosPartida.ReadOnly = True
        Me.dgvMainArchivosPartida.RowHeadersVisible = False
        Me.dgvMainArchivosPartida.Size = New System.Drawing.Size(298, 83)
        Me.dgvMainArchivosPartida.TabIndex = 30
        '
        'pbPartidaImagen
        '
        Me.pbPartidaImagen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbPartidaImagen.Location = New System.Drawing.Point(877, 516)
        Me.pbPartidaImagen.Name = "pbPartidaImagen"
        Me.pbPartidaImagen.Size = New System.Drawing.Size(267, 99)
        Me.pbPartidaImagen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbPartidaImagen.TabIndex = 31
        Me.pbPartidaImagen.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.pctFirmaSolic)
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.pctFirmaAutori)
        Me.GroupBox1.Controls.Add(Me.PictureBox3)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.pctFirmaCompra)
        Me.GroupBox1.Controls.Add(Me.PictureBox4)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 622)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(774, 74)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Firmas"
        '
        'pctFirmaSolic
        '
        Me.pctFirmaSolic.Location = New System.Drawing.Point(52, 14)
        Me.pctFirmaSolic.Name = "pctFirmaSolic"
        Me.pctFirmaSolic.Size = New System.Drawing.Size(159, 36)
        Me.pctFirmaSolic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pctFirmaSolic.TabIndex = 0
        Me.pctFirmaSolic.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Black
        Me.PictureBox2.Location = New System.Drawing.Point(66, 52)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(130, 1)
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(113, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Solicita"
        '
        'pctFirmaAutori
        '
        Me.pctFirmaAutori.Location = New System.Drawing.Point(307, 14)
        Me.pctFirmaAutori.Name = "pctFirmaAutori"
        Me.pctFirmaAutori.Size = New System.Drawing.Size(159, 36)
        Me.pctFirmaAutori.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pctFirmaAutori.TabIndex = 3
        Me.pctFirmaAutori.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Black
        Me.PictureBox3.Location = New System.Drawing.Point(322, 52)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(130, 1)
        Me.PictureBox3.TabIndex = 4
        Me.PictureBox3.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(367, 55)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Autoriza"
        '
        'pctFirmaCompra
        '
        Me.pctFirmaCompra.Location = New System.Drawing.Point(562, 14)
        Me.pctFirmaCompra.Name = "pctFirmaCompra"
        Me.pctFirmaCompra.Size = New System.Drawing.Size(159, 36)
        Me.pctFirmaCompra.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pctFirmaCompra.TabIndex = 6
        Me.pctFirmaCompra.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Black
        Me.PictureBox4.Location = New System.Drawing.Point(577, 52)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(130, 1)
        Me.PictureBox4.TabIndex = 7
        Me.PictureBox4.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(623, 55)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 13)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Compras"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(800, 630)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(344, 60)
        Me.Button2.TabIndex = 33
        Me.Button2.Text = "GUARDAR REQUISICION"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmNuevaRequisicion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1152, 700)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pbPartidaImagen)
        Me.Controls.Add(Me.dgvMainArchivosPartida)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.dgv_Detalle)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.dgvFilesPartida)
        Me.Controls.Add(Me.btnArchivosPartida)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtMotivo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtStockDisponible)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.cmbDescripcionProducto)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtCantidad)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtpEntregaEstimada)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.cbSegmentoNegocio)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cbPrioridad)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cbUnidadNegocio)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmNuevaRequisicion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Requisición de material ::: [Nueva requisición]"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvFilesPartida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Detalle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMainArchivosPartida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPartidaImagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pctFirmaSolic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctFirmaAutori, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctFirmaCompra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
