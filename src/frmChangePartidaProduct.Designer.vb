<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangePartidaProduct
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangePartidaProduct))
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.cboProducts = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblProductoTemp = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ImagenArticuloActual = New System.Windows.Forms.PictureBox()
        Me.txtActualProd_Modelo = New System.Windows.Forms.RichTextBox()
        Me.txtActualProd_Description = New System.Windows.Forms.RichTextBox()
        Me.txtUnidadMedida = New System.Windows.Forms.TextBox()
        Me.txtCategory = New System.Windows.Forms.TextBox()
        Me.txtActualProd_Dept = New System.Windows.Forms.TextBox()
        Me.txtActualProd_Nombre = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtNewProd_Modelo = New System.Windows.Forms.RichTextBox()
        Me.txtNewProd_Description = New System.Windows.Forms.RichTextBox()
        Me.ImageArticuloNew = New System.Windows.Forms.PictureBox()
        Me.txtNewProd_UnidadMedida = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtNewProd_Category = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtNewProd_Department = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtNewProd_Nombre = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ImagenArticuloActual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ImageArticuloNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.IndianRed
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.Location = New System.Drawing.Point(13, 813)
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(485, 48)
        Me.btnCancelar.TabIndex = 294
        Me.btnCancelar.Text = "CANCELAR"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.White
        Me.Button5.Location = New System.Drawing.Point(550, 813)
        Me.Button5.Margin = New System.Windows.Forms.Padding(4)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(483, 48)
        Me.Button5.TabIndex = 293
        Me.Button5.Text = "GUARDAR"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'cboProducts
        '
        Me.cboProducts.FormattingEnabled = True
        Me.cboProducts.Location = New System.Drawing.Point(13, 756)
        Me.cboProducts.Name = "cboProducts"
        Me.cboProducts.Size = New System.Drawing.Size(939, 24)
        Me.cboProducts.TabIndex = 292
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 730)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(177, 18)
        Me.Label2.TabIndex = 291
        Me.Label2.Text = "Sustituir producto por:"
        '
        'lblProductoTemp
        '
        Me.lblProductoTemp.AutoSize = True
        Me.lblProductoTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductoTemp.Location = New System.Drawing.Point(23, 27)
        Me.lblProductoTemp.Name = "lblProductoTemp"
        Me.lblProductoTemp.Size = New System.Drawing.Size(68, 18)
        Me.lblProductoTemp.TabIndex = 290
        Me.lblProductoTemp.Text = "Nombre"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(542, 41)
        Me.Label6.TabIndex = 288
        Me.Label6.Text = "Artículo actual"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescripcion.Location = New System.Drawing.Point(23, 180)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(98, 18)
        Me.lblDescripcion.TabIndex = 295
        Me.lblDescripcion.Text = "Descripcion"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(542, 0)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(519, 41)
        Me.Label3.TabIndex = 296
        Me.Label3.Text = "Articulo nuevo"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(23, 77)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 18)
        Me.Label7.TabIndex = 301
        Me.Label7.Text = "Modelo"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ImagenArticuloActual)
        Me.GroupBox2.Controls.Add(Me.txtActualProd_Modelo)
        Me.GroupBox2.Controls.Add(Me.txtActualProd_Description)
        Me.GroupBox2.Controls.Add(Me.txtUnidadMedida)
        Me.GroupBox2.Controls.Add(Me.txtCategory)
        Me.GroupBox2.Controls.Add(Me.txtActualProd_Dept)
        Me.GroupBox2.Controls.Add(Me.txtActualProd_Nombre)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.lblProductoTemp)
        Me.GroupBox2.Controls.Add(Me.lblDescripcion)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 51)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(518, 649)
        Me.GroupBox2.TabIndex = 303
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Detalles"
        '
        'ImagenArticuloActual
        '
        Me.ImagenArticuloActual.BackgroundImage = CType(resources.GetObject("ImagenArticuloActual.BackgroundImage"), System.Drawing.Image)
        Me.ImagenArticuloActual.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImagenArticuloActual.ErrorImage = CType(resources.GetObject("ImagenArticuloActual.ErrorImage"), System.Drawing.Image)
        Me.ImagenArticuloActual.Location = New System.Drawing.Point(99, 489)
        Me.ImagenArticuloActual.Margin = New System.Windows.Forms.Padding(4)
        Me.ImagenArticuloActual.Name = "ImagenArticuloActual"
        Me.ImagenArticuloActual.Size = New System.Drawing.Size(264, 133)
        Me.ImagenArticuloActual.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImagenArticuloActual.TabIndex = 305
        Me.ImagenArticuloActual.TabStop = False
        Me.ImagenArticuloActual.WaitOnLoad = True
        '
        'txtActualProd_Modelo
        '
        Me.txtActualProd_Modelo.Enabled = False
        Me.txtActualProd_Modelo.Location = New System.Drawing.Point(24, 98)
        Me.txtActualProd_Modelo.Name = "txtActualProd_Modelo"
        Me.txtActualProd_Modelo.Size = New System.Drawing.Size(452, 69)
        Me.txtActualProd_Modelo.TabIndex = 312
        Me.txtActualProd_Modelo.Text = ""
        '
        'txtActualProd_Description
        '
        Me.txtActualProd_Description.Enabled = False
        Me.txtActualProd_Description.Location = New System.Drawing.Point(26, 201)
        Me.txtActualProd_Description.Name = "txtActualProd_Description"
        Me.txtActualProd_Description.Size = New System.Drawing.Size(452, 71)
        Me.txtActualProd_Description.TabIndex = 311
        Me.txtActualProd_Description.Text = ""
        '
        'txtUnidadMedida
        '
        Me.txtUnidadMedida.Enabled = False
        Me.txtUnidadMedida.Location = New System.Drawing.Point(24, 444)
        Me.txtUnidadMedida.Name = "txtUnidadMedida"
        Me.txtUnidadMedida.Size = New System.Drawing.Size(454, 22)
        Me.txtUnidadMedida.TabIndex = 310
        '
        'txtCategory
        '
        Me.txtCategory.Enabled = False
        Me.txtCategory.Location = New System.Drawing.Point(26, 373)
        Me.txtCategory.Name = "txtCategory"
        Me.txtCategory.Size = New System.Drawing.Size(454, 22)
        Me.txtCategory.TabIndex = 309
        '
        'txtActualProd_Dept
        '
        Me.txtActualProd_Dept.Enabled = False
        Me.txtActualProd_Dept.Location = New System.Drawing.Point(24, 318)
        Me.txtActualProd_Dept.Name = "txtActualProd_Dept"
        Me.txtActualProd_Dept.Size = New System.Drawing.Size(454, 22)
        Me.txtActualProd_Dept.TabIndex = 308
        '
        'txtActualProd_Nombre
        '
        Me.txtActualProd_Nombre.Enabled = False
        Me.txtActualProd_Nombre.Location = New System.Drawing.Point(24, 49)
        Me.txtActualProd_Nombre.Name = "txtActualProd_Nombre"
        Me.txtActualProd_Nombre.Size = New System.Drawing.Size(454, 22)
        Me.txtActualProd_Nombre.TabIndex = 305
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(23, 412)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(119, 18)
        Me.Label10.TabIndex = 304
        Me.Label10.Text = "Unidad medida"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(23, 352)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 18)
        Me.Label9.TabIndex = 303
        Me.Label9.Text = "Categoria"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(21, 297)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(114, 18)
        Me.Label8.TabIndex = 302
        Me.Label8.Text = "Departamento"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtNewProd_Modelo)
        Me.GroupBox1.Controls.Add(Me.txtNewProd_Description)
        Me.GroupBox1.Controls.Add(Me.ImageArticuloNew)
        Me.GroupBox1.Controls.Add(Me.txtNewProd_UnidadMedida)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txtNewProd_Category)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txtNewProd_Department)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txtNewProd_Nombre)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(550, 51)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(501, 649)
        Me.GroupBox1.TabIndex = 304
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Detalles"
        '
        'txtNewProd_Modelo
        '
        Me.txtNewProd_Modelo.Enabled = False
        Me.txtNewProd_Modelo.Location = New System.Drawing.Point(27, 98)
        Me.txtNewProd_Modelo.Name = "txtNewProd_Modelo"
        Me.txtNewProd_Modelo.Size = New System.Drawing.Size(452, 69)
        Me.txtNewProd_Modelo.TabIndex = 324
        Me.txtNewProd_Modelo.Text = ""
        '
        'txtNewProd_Description
        '
        Me.txtNewProd_Description.Enabled = False
        Me.txtNewProd_Description.Location = New System.Drawing.Point(29, 201)
        Me.txtNewProd_Description.Name = "txtNewProd_Description"
        Me.txtNewProd_Description.Size = New System.Drawing.Size(452, 71)
        Me.txtNewProd_Description.TabIndex = 323
        Me.txtNewProd_Description.Text = ""
        '
        'ImageArticuloNew
        '
        Me.ImageArticuloNew.BackgroundImage = CType(resources.GetObject("ImageArticuloNew.BackgroundImage"), System.Drawing.Image)
        Me.ImageArticuloNew.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImageArticuloNew.ErrorImage = CType(resources.GetObject("ImageArticuloNew.ErrorImage"), System.Drawing.Image)
        Me.ImageArticuloNew.Location = New System.Drawing.Point(122, 489)
        Me.ImageArticuloNew.Margin = New System.Windows.Forms.Padding(4)
        Me.ImageArticuloNew.Name = "ImageArticuloNew"
        Me.ImageArticuloNew.Size = New System.Drawing.Size(264, 133)
        Me.ImageArticuloNew.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImageArticuloNew.TabIndex = 313
        Me.ImageArticuloNew.TabStop = False
        Me.ImageArticuloNew.WaitOnLoad = True
        '
        'txtNewProd_UnidadMedida
        '
        Me.txtNewProd_UnidadMedida.Enabled = False
        Me.txtNewProd_UnidadMedida.Location = New System.Drawing.Point(27, 444)
        Me.txtNewProd_UnidadMedida.Name = "txtNewProd_UnidadMedida"
        Me.txtNewProd_UnidadMedida.Size = New System.Drawing.Size(454, 22)
        Me.txtNewProd_UnidadMedida.TabIndex = 322
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(26, 77)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 18)
        Me.Label13.TabIndex = 315
        Me.Label13.Text = "Modelo"
        '
        'txtNewProd_Category
        '
        Me.txtNewProd_Category.Enabled = False
        Me.txtNewProd_Category.Location = New System.Drawing.Point(29, 373)
        Me.txtNewProd_Category.Name = "txtNewProd_Category"
        Me.txtNewProd_Category.Size = New System.Drawing.Size(454, 22)
        Me.txtNewProd_Category.TabIndex = 321
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(26, 180)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(98, 18)
        Me.Label12.TabIndex = 314
        Me.Label12.Text = "Descripcion"
        '
        'txtNewProd_Department
        '
        Me.txtNewProd_Department.Enabled = False
        Me.txtNewProd_Department.Location = New System.Drawing.Point(27, 318)
        Me.txtNewProd_Department.Name = "txtNewProd_Department"
        Me.txtNewProd_Department.Size = New System.Drawing.Size(454, 22)
        Me.txtNewProd_Department.TabIndex = 320
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(26, 27)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 18)
        Me.Label11.TabIndex = 313
        Me.Label11.Text = "Nombre"
        '
        'txtNewProd_Nombre
        '
        Me.txtNewProd_Nombre.Enabled = False
        Me.txtNewProd_Nombre.Location = New System.Drawing.Point(27, 49)
        Me.txtNewProd_Nombre.Name = "txtNewProd_Nombre"
        Me.txtNewProd_Nombre.Size = New System.Drawing.Size(454, 22)
        Me.txtNewProd_Nombre.TabIndex = 319
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(24, 297)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 18)
        Me.Label5.TabIndex = 316
        Me.Label5.Text = "Departamento"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(26, 412)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 18)
        Me.Label1.TabIndex = 318
        Me.Label1.Text = "Unidad medida"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(26, 352)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 18)
        Me.Label4.TabIndex = 317
        Me.Label4.Text = "Categoria"
        '
        'Button7
        '
        Me.Button7.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button7.Location = New System.Drawing.Point(959, 752)
        Me.Button7.Margin = New System.Windows.Forms.Padding(4)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(90, 30)
        Me.Button7.TabIndex = 305
        Me.Button7.Text = "..."
        Me.Button7.UseVisualStyleBackColor = True
        '
        'frmChangePartidaProduct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1063, 894)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.cboProducts)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Name = "frmChangePartidaProduct"
        Me.Text = "frmChangePartidaProduct"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.ImagenArticuloActual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ImageArticuloNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCancelar As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents cboProducts As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lblProductoTemp As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lblDescripcion As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtActualProd_Nombre As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtActualProd_Description As RichTextBox
    Friend WithEvents txtUnidadMedida As TextBox
    Friend WithEvents txtCategory As TextBox
    Friend WithEvents txtActualProd_Dept As TextBox
    Friend WithEvents txtActualProd_Modelo As RichTextBox
    Friend WithEvents ImagenArticuloActual As PictureBox
    Friend WithEvents txtNewProd_Modelo As RichTextBox
    Friend WithEvents txtNewProd_Description As RichTextBox
    Friend WithEvents ImageArticuloNew As PictureBox
    Friend WithEvents txtNewProd_UnidadMedida As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtNewProd_Category As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtNewProd_Department As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtNewProd_Nombre As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Button7 As Button
End Class
