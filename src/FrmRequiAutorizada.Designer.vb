<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRequiAutorizada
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRequiAutorizada))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtObservacionesS = New System.Windows.Forms.TextBox()
        Me.dgv_Detalle = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblFechaCompras = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblFechaEntrega = New System.Windows.Forms.Label()
        Me.lblFechaConcretada = New System.Windows.Forms.Label()
        Me.lblFechaRecepcion = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblCompras = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblAutoriza = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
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
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDepartamento = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtValida = New System.Windows.Forms.Label()
        Me.txtAutorizante = New System.Windows.Forms.Label()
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
        Me.Panel5.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Detalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pctFirmaCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctFirmaAutori, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctFirmaSolic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1005, 686)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(124, 63)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "ACEPTAR"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1140, 686)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(124, 63)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "CANCELAR"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Panel4.Location = New System.Drawing.Point(0, 85)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1287, 25)
        Me.Panel4.TabIndex = 242
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.CadetBlue
        Me.Panel5.Controls.Add(Me.PictureBox1)
        Me.Panel5.Controls.Add(Me.Label21)
        Me.Panel5.Controls.Add(Me.PictureBox6)
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1287, 86)
        Me.Panel5.TabIndex = 241
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(1171, 4)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(96, 71)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 224
        Me.PictureBox1.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(823, 31)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(317, 29)
        Me.Label21.TabIndex = 186
        Me.Label21.Text = "REQUISICIONES AUTORIZADAS"
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(7, 4)
        Me.PictureBox6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(212, 85)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox6.TabIndex = 223
        Me.PictureBox6.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(13, 539)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(138, 17)
        Me.Label7.TabIndex = 246
        Me.Label7.Text = "OBSERVACIONES"
        '
        'txtObservacionesS
        '
        Me.txtObservacionesS.BackColor = System.Drawing.Color.White
        Me.txtObservacionesS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtObservacionesS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacionesS.Location = New System.Drawing.Point(13, 559)
        Me.txtObservacionesS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtObservacionesS.Multiline = True
        Me.txtObservacionesS.Name = "txtObservacionesS"
        Me.txtObservacionesS.ReadOnly = True
        Me.txtObservacionesS.Size = New System.Drawing.Size(1250, 93)
        Me.txtObservacionesS.TabIndex = 245
        '
        'dgv_Detalle
        '
        Me.dgv_Detalle.AllowUserToAddRows = False
        Me.dgv_Detalle.AllowUserToDeleteRows = False
        Me.dgv_Detalle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgv_Detalle.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Detalle.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgv_Detalle.BackgroundColor = System.Drawing.Color.White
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
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Menu
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Detalle.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Detalle.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgv_Detalle.Location = New System.Drawing.Point(13, 310)
        Me.dgv_Detalle.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
        Me.dgv_Detalle.Size = New System.Drawing.Size(1251, 224)
        Me.dgv_Detalle.TabIndex = 243
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(13, 261)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1251, 46)
        Me.Label4.TabIndex = 275
        Me.Label4.Text = "LISTAS DE PRODUCTOS"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblFechaCompras)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.lblFechaEntrega)
        Me.Panel2.Controls.Add(Me.lblFechaConcretada)
        Me.Panel2.Controls.Add(Me.lblFechaRecepcion)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.lblCompras)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.lblAutoriza)
        Me.Panel2.Controls.Add(Me.Label3)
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
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.txtDepartamento)
        Me.Panel2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.Location = New System.Drawing.Point(13, 117)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1250, 114)
        Me.Panel2.TabIndex = 279
        '
        'lblFechaCompras
        '
        Me.lblFechaCompras.AutoSize = True
        Me.lblFechaCompras.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaCompras.ForeColor = System.Drawing.Color.Black
        Me.lblFechaCompras.Location = New System.Drawing.Point(551, 31)
        Me.lblFechaCompras.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFechaCompras.Name = "lblFechaCompras"
        Me.lblFechaCompras.Size = New System.Drawing.Size(13, 17)
        Me.lblFechaCompras.TabIndex = 122
        Me.lblFechaCompras.Text = "-"
        Me.lblFechaCompras.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(373, 31)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 18)
        Me.Label1.TabIndex = 121
        Me.Label1.Text = "Fecha de Pedido"
        Me.Label1.Visible = False
        '
        'lblFechaEntrega
        '
        Me.lblFechaEntrega.AutoSize = True
        Me.lblFechaEntrega.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaEntrega.ForeColor = System.Drawing.Color.Black
        Me.lblFechaEntrega.Location = New System.Drawing.Point(889, 31)
        Me.lblFechaEntrega.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFechaEntrega.Name = "lblFechaEntrega"
        Me.lblFechaEntrega.Size = New System.Drawing.Size(13, 17)
        Me.lblFechaEntrega.TabIndex = 120
        Me.lblFechaEntrega.Text = "-"
        Me.lblFechaEntrega.Visible = False
        '
        'lblFechaConcretada
        '
        Me.lblFechaConcretada.AutoSize = True
        Me.lblFechaConcretada.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaConcretada.ForeColor = System.Drawing.Color.Black
        Me.lblFechaConcretada.Location = New System.Drawing.Point(889, 55)
        Me.lblFechaConcretada.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFechaConcretada.Name = "lblFechaConcretada"
        Me.lblFechaConcretada.Size = New System.Drawing.Size(13, 17)
        Me.lblFechaConcretada.TabIndex = 119
        Me.lblFechaConcretada.Text = "-"
        Me.lblFechaConcretada.Visible = False
        '
        'lblFechaRecepcion
        '
        Me.lblFechaRecepcion.AutoSize = True
        Me.lblFechaRecepcion.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaRecepcion.ForeColor = System.Drawing.Color.Black
        Me.lblFechaRecepcion.Location = New System.Drawing.Point(889, 6)
        Me.lblFechaRecepcion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFechaRecepcion.Name = "lblFechaRecepcion"
        Me.lblFechaRecepcion.Size = New System.Drawing.Size(13, 17)
        Me.lblFechaRecepcion.TabIndex = 118
        Me.lblFechaRecepcion.Text = "-"
        Me.lblFechaRecepcion.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(723, 55)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(154, 18)
        Me.Label16.TabIndex = 117
        Me.Label16.Text = "Validacion de pedido"
        Me.Label16.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(723, 31)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(149, 18)
        Me.Label17.TabIndex = 116
        Me.Label17.Text = "Entrega a solcitante"
        Me.Label17.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(723, 6)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(146, 18)
        Me.Label20.TabIndex = 115
        Me.Label20.Text = "Recepcion almacen"
        Me.Label20.Visible = False
        '
        'lblCompras
        '
        Me.lblCompras.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompras.ForeColor = System.Drawing.Color.Black
        Me.lblCompras.Location = New System.Drawing.Point(129, 80)
        Me.lblCompras.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCompras.Name = "lblCompras"
        Me.lblCompras.Size = New System.Drawing.Size(192, 27)
        Me.lblCompras.TabIndex = 108
        Me.lblCompras.Text = "-"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(7, 80)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 18)
        Me.Label2.TabIndex = 107
        Me.Label2.Text = "Validada por:"
        '
        'lblAutoriza
        '
        Me.lblAutoriza.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoriza.ForeColor = System.Drawing.Color.Black
        Me.lblAutoriza.Location = New System.Drawing.Point(129, 55)
        Me.lblAutoriza.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAutoriza.Name = "lblAutoriza"
        Me.lblAutoriza.Size = New System.Drawing.Size(192, 27)
        Me.lblAutoriza.TabIndex = 106
        Me.lblAutoriza.Text = "-"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(7, 55)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 18)
        Me.Label3.TabIndex = 105
        Me.Label3.Text = "Autorizada por:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(7, 31)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(109, 18)
        Me.Label19.TabIndex = 104
        Me.Label19.Text = "Solicitada por:"
        '
        'lblSolicita
        '
        Me.lblSolicita.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSolicita.ForeColor = System.Drawing.Color.Black
        Me.lblSolicita.Location = New System.Drawing.Point(129, 31)
        Me.lblSolicita.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSolicita.Name = "lblSolicita"
        Me.lblSolicita.Size = New System.Drawing.Size(192, 27)
        Me.lblSolicita.TabIndex = 103
        Me.lblSolicita.Text = "-"
        '
        'lblFechaRevi
        '
        Me.lblFechaRevi.AutoSize = True
        Me.lblFechaRevi.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaRevi.ForeColor = System.Drawing.Color.Black
        Me.lblFechaRevi.Location = New System.Drawing.Point(551, 80)
        Me.lblFechaRevi.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFechaRevi.Name = "lblFechaRevi"
        Me.lblFechaRevi.Size = New System.Drawing.Size(13, 17)
        Me.lblFechaRevi.TabIndex = 102
        Me.lblFechaRevi.Text = "-"
        Me.lblFechaRevi.Visible = False
        '
        'txtFechaRevisada
        '
        Me.txtFechaRevisada.AutoSize = True
        Me.txtFechaRevisada.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFechaRevisada.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtFechaRevisada.Location = New System.Drawing.Point(373, 80)
        Me.txtFechaRevisada.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtFechaRevisada.Name = "txtFechaRevisada"
        Me.txtFechaRevisada.Size = New System.Drawing.Size(119, 18)
        Me.txtFechaRevisada.TabIndex = 101
        Me.txtFechaRevisada.Text = "Ultima Revision"
        Me.txtFechaRevisada.Visible = False
        '
        'lblFechaAutoriza
        '
        Me.lblFechaAutoriza.AutoSize = True
        Me.lblFechaAutoriza.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaAutoriza.ForeColor = System.Drawing.Color.Black
        Me.lblFechaAutoriza.Location = New System.Drawing.Point(551, 55)
        Me.lblFechaAutoriza.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFechaAutoriza.Name = "lblFechaAutoriza"
        Me.lblFechaAutoriza.Size = New System.Drawing.Size(13, 17)
        Me.lblFechaAutoriza.TabIndex = 98
        Me.lblFechaAutoriza.Text = "-"
        '
        'txtFechaAutorizada
        '
        Me.txtFechaAutorizada.AutoSize = True
        Me.txtFechaAutorizada.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFechaAutorizada.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtFechaAutorizada.Location = New System.Drawing.Point(373, 55)
        Me.txtFechaAutorizada.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtFechaAutorizada.Name = "txtFechaAutorizada"
        Me.txtFechaAutorizada.Size = New System.Drawing.Size(164, 18)
        Me.txtFechaAutorizada.TabIndex = 97
        Me.txtFechaAutorizada.Text = "Fecha de Autorizacion"
        '
        'lblFechaSolic
        '
        Me.lblFechaSolic.AutoSize = True
        Me.lblFechaSolic.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaSolic.ForeColor = System.Drawing.Color.Black
        Me.lblFechaSolic.Location = New System.Drawing.Point(551, 6)
        Me.lblFechaSolic.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFechaSolic.Name = "lblFechaSolic"
        Me.lblFechaSolic.Size = New System.Drawing.Size(13, 17)
        Me.lblFechaSolic.TabIndex = 95
        Me.lblFechaSolic.Text = "-"
        '
        'lblDepartamento
        '
        Me.lblDepartamento.AutoSize = True
        Me.lblDepartamento.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDepartamento.ForeColor = System.Drawing.Color.Black
        Me.lblDepartamento.Location = New System.Drawing.Point(1131, 6)
        Me.lblDepartamento.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDepartamento.Name = "lblDepartamento"
        Me.lblDepartamento.Size = New System.Drawing.Size(13, 17)
        Me.lblDepartamento.TabIndex = 94
        Me.lblDepartamento.Text = "-"
        '
        'lblFolio
        '
        Me.lblFolio.AutoSize = True
        Me.lblFolio.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolio.ForeColor = System.Drawing.Color.Red
        Me.lblFolio.Location = New System.Drawing.Point(77, 6)
        Me.lblFolio.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(40, 17)
        Me.lblFolio.TabIndex = 96
        Me.lblFolio.Text = "0000"
        '
        'txtFechaSolitada
        '
        Me.txtFechaSolitada.AutoSize = True
        Me.txtFechaSolitada.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFechaSolitada.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtFechaSolitada.Location = New System.Drawing.Point(373, 6)
        Me.txtFechaSolitada.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtFechaSolitada.Name = "txtFechaSolitada"
        Me.txtFechaSolitada.Size = New System.Drawing.Size(141, 18)
        Me.txtFechaSolitada.TabIndex = 2
        Me.txtFechaSolitada.Text = "Fecha de solicitud:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(7, 6)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 18)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "FOLIO:"
        '
        'txtDepartamento
        '
        Me.txtDepartamento.AutoSize = True
        Me.txtDepartamento.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDepartamento.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtDepartamento.Location = New System.Drawing.Point(1009, 6)
        Me.txtDepartamento.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtDepartamento.Name = "txtDepartamento"
        Me.txtDepartamento.Size = New System.Drawing.Size(112, 18)
        Me.txtDepartamento.TabIndex = 1
        Me.txtDepartamento.Text = "Departamento:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtValida)
        Me.GroupBox1.Controls.Add(Me.txtAutorizante)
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
        Me.GroupBox1.Location = New System.Drawing.Point(13, 660)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(984, 142)
        Me.GroupBox1.TabIndex = 280
        Me.GroupBox1.TabStop = False
        '
        'txtValida
        '
        Me.txtValida.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValida.Location = New System.Drawing.Point(596, 85)
        Me.txtValida.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtValida.Name = "txtValida"
        Me.txtValida.Size = New System.Drawing.Size(201, 20)
        Me.txtValida.TabIndex = 69
        Me.txtValida.Text = "-"
        Me.txtValida.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAutorizante
        '
        Me.txtAutorizante.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAutorizante.Location = New System.Drawing.Point(365, 85)
        Me.txtAutorizante.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtAutorizante.Name = "txtAutorizante"
        Me.txtAutorizante.Size = New System.Drawing.Size(201, 20)
        Me.txtAutorizante.TabIndex = 68
        Me.txtAutorizante.Text = "-"
        Me.txtAutorizante.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSolicitante
        '
        Me.txtSolicitante.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSolicitante.Location = New System.Drawing.Point(139, 85)
        Me.txtSolicitante.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtSolicitante.Name = "txtSolicitante"
        Me.txtSolicitante.Size = New System.Drawing.Size(192, 27)
        Me.txtSolicitante.TabIndex = 67
        Me.txtSolicitante.Text = "-"
        Me.txtSolicitante.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pctFirmaCompra
        '
        Me.pctFirmaCompra.Location = New System.Drawing.Point(604, 21)
        Me.pctFirmaCompra.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pctFirmaCompra.Name = "pctFirmaCompra"
        Me.pctFirmaCompra.Size = New System.Drawing.Size(185, 52)
        Me.pctFirmaCompra.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctFirmaCompra.TabIndex = 66
        Me.pctFirmaCompra.TabStop = False
        '
        'pctFirmaAutori
        '
        Me.pctFirmaAutori.Location = New System.Drawing.Point(372, 21)
        Me.pctFirmaAutori.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pctFirmaAutori.Name = "pctFirmaAutori"
        Me.pctFirmaAutori.Size = New System.Drawing.Size(185, 52)
        Me.pctFirmaAutori.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctFirmaAutori.TabIndex = 65
        Me.pctFirmaAutori.TabStop = False
        '
        'pctFirmaSolic
        '
        Me.pctFirmaSolic.Location = New System.Drawing.Point(145, 21)
        Me.pctFirmaSolic.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
        Me.Label11.Location = New System.Drawing.Point(655, 110)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 20)
        Me.Label11.TabIndex = 50
        Me.Label11.Text = "Compras"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(596, 80)
        Me.PictureBox4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
        Me.Label10.Location = New System.Drawing.Point(423, 110)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(79, 20)
        Me.Label10.TabIndex = 48
        Me.Label10.Text = "Autoriza"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(365, 80)
        Me.PictureBox3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
        Me.Label9.Location = New System.Drawing.Point(199, 111)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 20)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "Solicita"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(139, 80)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(151, 1)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 45
        Me.PictureBox2.TabStop = False
        '
        'frmRequiAutorizada
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1284, 809)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtObservacionesS)
        Me.Controls.Add(Me.dgv_Detalle)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmRequiAutorizada"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Requisición de material ::: [Autorizadas]"
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Detalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pctFirmaCompra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctFirmaAutori, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctFirmaSolic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label21 As Label
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtObservacionesS As TextBox
    Friend WithEvents dgv_Detalle As DataGridView
    Friend WithEvents Label4 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lblFechaCompras As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblFechaEntrega As Label
    Friend WithEvents lblFechaConcretada As Label
    Friend WithEvents lblFechaRecepcion As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents lblCompras As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblAutoriza As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents lblSolicita As Label
    Friend WithEvents lblFechaRevi As Label
    Friend WithEvents txtFechaRevisada As Label
    Friend WithEvents lblFechaAutoriza As Label
    Friend WithEvents txtFechaAutorizada As Label
    Friend WithEvents lblFechaSolic As Label
    Friend WithEvents lblDepartamento As Label
    Friend WithEvents lblFolio As Label
    Friend WithEvents txtFechaSolitada As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtDepartamento As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtValida As Label
    Friend WithEvents txtAutorizante As Label
    Friend WithEvents txtSolicitante As Label
    Friend WithEvents pctFirmaCompra As PictureBox
    Friend WithEvents pctFirmaAutori As PictureBox
    Friend WithEvents pctFirmaSolic As PictureBox
    Friend WithEvents Label11 As Label
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents Label10 As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents Label9 As Label
    Friend WithEvents PictureBox2 As PictureBox
End Class
