<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscarProducto
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBuscarProducto))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.txtBuscarProducto = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgv_Productos = New System.Windows.Forms.DataGridView()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.chkTodos = New System.Windows.Forms.CheckBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.chkMaterialEmpaque = New System.Windows.Forms.CheckBox()
        Me.chkMiscellaneousAgro = New System.Windows.Forms.CheckBox()
        Me.chkMiscellaneousBrarotra = New System.Windows.Forms.CheckBox()
        Me.gpAgro = New System.Windows.Forms.GroupBox()
        Me.gbBrarotra = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ImagenArticulo = New System.Windows.Forms.PictureBox()
        Me.gbEmpacadora = New System.Windows.Forms.GroupBox()
        Me.chkMiscellaneousEmpacadora = New System.Windows.Forms.CheckBox()
        CType(Me.dgv_Productos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpAgro.SuspendLayout()
        Me.gbBrarotra.SuspendLayout()
        CType(Me.ImagenArticulo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbEmpacadora.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "CODIGO O CLAVE"
        '
        'txtCodigo
        '
        Me.txtCodigo.ForeColor = System.Drawing.Color.Firebrick
        Me.txtCodigo.Location = New System.Drawing.Point(10, 38)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(129, 20)
        Me.txtCodigo.TabIndex = 1
        '
        'txtBuscarProducto
        '
        Me.txtBuscarProducto.ForeColor = System.Drawing.Color.Firebrick
        Me.txtBuscarProducto.Location = New System.Drawing.Point(150, 38)
        Me.txtBuscarProducto.Name = "txtBuscarProducto"
        Me.txtBuscarProducto.Size = New System.Drawing.Size(302, 20)
        Me.txtBuscarProducto.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(150, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "NOMBRE DE PRODUCTO"
        '
        'dgv_Productos
        '
        Me.dgv_Productos.AllowUserToAddRows = False
        Me.dgv_Productos.AllowUserToDeleteRows = False
        Me.dgv_Productos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgv_Productos.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgv_Productos.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Productos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgv_Productos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Menu
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Productos.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgv_Productos.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgv_Productos.Location = New System.Drawing.Point(10, 157)
        Me.dgv_Productos.Name = "dgv_Productos"
        Me.dgv_Productos.ReadOnly = True
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Productos.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgv_Productos.RowHeadersVisible = False
        Me.dgv_Productos.RowHeadersWidth = 51
        Me.dgv_Productos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Productos.Size = New System.Drawing.Size(1331, 483)
        Me.dgv_Productos.TabIndex = 201
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(968, 95)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 39)
        Me.Button1.TabIndex = 203
        Me.Button1.Text = "AGREGAR PRODUCTO"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'chkTodos
        '
        Me.chkTodos.AutoSize = True
        Me.chkTodos.Location = New System.Drawing.Point(386, 62)
        Me.chkTodos.Margin = New System.Windows.Forms.Padding(2)
        Me.chkTodos.Name = "chkTodos"
        Me.chkTodos.Size = New System.Drawing.Size(71, 17)
        Me.chkTodos.TabIndex = 245
        Me.chkTodos.Text = "Ver todos"
        Me.chkTodos.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'chkMaterialEmpaque
        '
        Me.chkMaterialEmpaque.AutoSize = True
        Me.chkMaterialEmpaque.Location = New System.Drawing.Point(14, 50)
        Me.chkMaterialEmpaque.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMaterialEmpaque.Name = "chkMaterialEmpaque"
        Me.chkMaterialEmpaque.Size = New System.Drawing.Size(168, 17)
        Me.chkMaterialEmpaque.TabIndex = 246
        Me.chkMaterialEmpaque.Text = "Material empaque(RenveMex)"
        Me.chkMaterialEmpaque.UseVisualStyleBackColor = True
        Me.chkMaterialEmpaque.Visible = False
        '
        'chkMiscellaneousAgro
        '
        Me.chkMiscellaneousAgro.AutoSize = True
        Me.chkMiscellaneousAgro.Location = New System.Drawing.Point(14, 28)
        Me.chkMiscellaneousAgro.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMiscellaneousAgro.Name = "chkMiscellaneousAgro"
        Me.chkMiscellaneousAgro.Size = New System.Drawing.Size(129, 17)
        Me.chkMiscellaneousAgro.TabIndex = 247
        Me.chkMiscellaneousAgro.Text = "Artículos (RenveMex)"
        Me.chkMiscellaneousAgro.UseVisualStyleBackColor = True
        '
        'chkMiscellaneousBrarotra
        '
        Me.chkMiscellaneousBrarotra.AutoSize = True
        Me.chkMiscellaneousBrarotra.Location = New System.Drawing.Point(13, 28)
        Me.chkMiscellaneousBrarotra.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMiscellaneousBrarotra.Name = "chkMiscellaneousBrarotra"
        Me.chkMiscellaneousBrarotra.Size = New System.Drawing.Size(101, 17)
        Me.chkMiscellaneousBrarotra.TabIndex = 248
        Me.chkMiscellaneousBrarotra.Text = "Artículos (Brarotra)"
        Me.chkMiscellaneousBrarotra.UseVisualStyleBackColor = True
        '
        'gpAgro
        '
        Me.gpAgro.Controls.Add(Me.chkMiscellaneousAgro)
        Me.gpAgro.Controls.Add(Me.chkMaterialEmpaque)
        Me.gpAgro.Location = New System.Drawing.Point(469, 22)
        Me.gpAgro.Margin = New System.Windows.Forms.Padding(2)
        Me.gpAgro.Name = "gpAgro"
        Me.gpAgro.Padding = New System.Windows.Forms.Padding(2)
        Me.gpAgro.Size = New System.Drawing.Size(188, 81)
        Me.gpAgro.TabIndex = 249
        Me.gpAgro.TabStop = False
        Me.gpAgro.Text = "Renvemex"
        '
        'gbBrarotra
        '
        Me.gbBrarotra.Controls.Add(Me.chkMiscellaneousBrarotra)
        Me.gbBrarotra.Location = New System.Drawing.Point(669, 22)
        Me.gbBrarotra.Margin = New System.Windows.Forms.Padding(2)
        Me.gbBrarotra.Name = "gbBrarotra"
        Me.gbBrarotra.Padding = New System.Windows.Forms.Padding(2)
        Me.gbBrarotra.Size = New System.Drawing.Size(137, 81)
        Me.gbBrarotra.TabIndex = 250
        Me.gbBrarotra.TabStop = False
        Me.gbBrarotra.Text = "Brarotra"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(990, 10)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(90, 36)
        Me.Button2.TabIndex = 251
        Me.Button2.Text = "AGREGAR CATEGORÍA"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.25!)
        Me.Button3.Location = New System.Drawing.Point(990, 53)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(90, 36)
        Me.Button3.TabIndex = 252
        Me.Button3.Text = "AGREGAR SUBCATEGORÍA"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'ImagenArticulo
        '
        Me.ImagenArticulo.BackgroundImage = CType(resources.GetObject("ImagenArticulo.BackgroundImage"), System.Drawing.Image)
        Me.ImagenArticulo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImagenArticulo.ErrorImage = CType(resources.GetObject("ImagenArticulo.ErrorImage"), System.Drawing.Image)
        Me.ImagenArticulo.Location = New System.Drawing.Point(1086, 3)
        Me.ImagenArticulo.Name = "ImagenArticulo"
        Me.ImagenArticulo.Size = New System.Drawing.Size(256, 147)
        Me.ImagenArticulo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImagenArticulo.TabIndex = 244
        Me.ImagenArticulo.TabStop = False
        Me.ImagenArticulo.WaitOnLoad = True
        '
        'gbEmpacadora
        '
        Me.gbEmpacadora.Controls.Add(Me.chkMiscellaneousEmpacadora)
        Me.gbEmpacadora.Location = New System.Drawing.Point(826, 22)
        Me.gbEmpacadora.Margin = New System.Windows.Forms.Padding(2)
        Me.gbEmpacadora.Name = "gbEmpacadora"
        Me.gbEmpacadora.Padding = New System.Windows.Forms.Padding(2)
        Me.gbEmpacadora.Size = New System.Drawing.Size(137, 81)
        Me.gbEmpacadora.TabIndex = 251
        Me.gbEmpacadora.TabStop = False
        Me.gbEmpacadora.Text = "Empacadora"
        '
        'chkMiscellaneousEmpacadora
        '
        Me.chkMiscellaneousEmpacadora.AutoSize = True
        Me.chkMiscellaneousEmpacadora.Location = New System.Drawing.Point(13, 28)
        Me.chkMiscellaneousEmpacadora.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMiscellaneousEmpacadora.Name = "chkMiscellaneousEmpacadora"
        Me.chkMiscellaneousEmpacadora.Size = New System.Drawing.Size(137, 17)
        Me.chkMiscellaneousEmpacadora.TabIndex = 248
        Me.chkMiscellaneousEmpacadora.Text = "Artículos (Empacadora)"
        Me.chkMiscellaneousEmpacadora.UseVisualStyleBackColor = True
        '
        'frmBuscarProducto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1351, 651)
        Me.Controls.Add(Me.gbEmpacadora)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.gbBrarotra)
        Me.Controls.Add(Me.gpAgro)
        Me.Controls.Add(Me.chkTodos)
        Me.Controls.Add(Me.ImagenArticulo)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.dgv_Productos)
        Me.Controls.Add(Me.txtBuscarProducto)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmBuscarProducto"
        Me.Text = "CONSULTAR PRODUCTO"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dgv_Productos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpAgro.ResumeLayout(False)
        Me.gpAgro.PerformLayout()
        Me.gbBrarotra.ResumeLayout(False)
        Me.gbBrarotra.PerformLayout()
        CType(Me.ImagenArticulo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbEmpacadora.ResumeLayout(False)
        Me.gbEmpacadora.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents txtCodigo As TextBox
    Friend WithEvents txtBuscarProducto As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents dgv_Productos As DataGridView
    Friend WithEvents Button1 As Button
    Friend WithEvents ImagenArticulo As PictureBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents chkTodos As CheckBox
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents chkMaterialEmpaque As CheckBox
    Friend WithEvents chkMiscellaneousAgro As CheckBox
    Friend WithEvents chkMiscellaneousBrarotra As CheckBox
    Friend WithEvents gpAgro As GroupBox
    Friend WithEvents gbBrarotra As GroupBox
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents gbEmpacadora As GroupBox
    Friend WithEvents chkMiscellaneousEmpacadora As CheckBox
End Class
