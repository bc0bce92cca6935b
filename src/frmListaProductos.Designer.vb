<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaProductos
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
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaProductos))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DgvDetalle2 = New System.Windows.Forms.DataGridView()
        Me.btnQuitar = New System.Windows.Forms.Button()
        Me.dgvDetalle1 = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnAgregar = New System.Windows.Forms.Button()
        Me.btnGuardarLista = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblFolio = New System.Windows.Forms.Label()
        CType(Me.DgvDetalle2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDetalle1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DgvDetalle2
        '
        Me.DgvDetalle2.AllowUserToAddRows = False
        Me.DgvDetalle2.AllowUserToDeleteRows = False
        Me.DgvDetalle2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DgvDetalle2.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DgvDetalle2.BackgroundColor = System.Drawing.Color.White
        Me.DgvDetalle2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DgvDetalle2.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.DgvDetalle2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DgvDetalle2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvDetalle2.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DgvDetalle2.Location = New System.Drawing.Point(735, 60)
        Me.DgvDetalle2.Name = "DgvDetalle2"
        Me.DgvDetalle2.ReadOnly = True
        Me.DgvDetalle2.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DgvDetalle2.RowHeadersVisible = False
        Me.DgvDetalle2.RowHeadersWidth = 51
        Me.DgvDetalle2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvDetalle2.Size = New System.Drawing.Size(601, 641)
        Me.DgvDetalle2.TabIndex = 281
        '
        'btnQuitar
        '
        Me.btnQuitar.Image = CType(resources.GetObject("btnQuitar.Image"), System.Drawing.Image)
        Me.btnQuitar.Location = New System.Drawing.Point(623, 338)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(106, 41)
        Me.btnQuitar.TabIndex = 279
        Me.btnQuitar.Text = "QUITAR"
        Me.btnQuitar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnQuitar.UseVisualStyleBackColor = True
        '
        'dgvDetalle1
        '
        Me.dgvDetalle1.AllowUserToAddRows = False
        Me.dgvDetalle1.AllowUserToDeleteRows = False
        Me.dgvDetalle1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.dgvDetalle1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvDetalle1.BackgroundColor = System.Drawing.Color.White
        Me.dgvDetalle1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvDetalle1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvDetalle1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvDetalle1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetalle1.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgvDetalle1.Location = New System.Drawing.Point(24, 60)
        Me.dgvDetalle1.Name = "dgvDetalle1"
        Me.dgvDetalle1.ReadOnly = True
        Me.dgvDetalle1.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvDetalle1.RowHeadersVisible = False
        Me.dgvDetalle1.RowHeadersWidth = 51
        Me.dgvDetalle1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalle1.Size = New System.Drawing.Size(593, 641)
        Me.dgvDetalle1.TabIndex = 278
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(24, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(759, 33)
        Me.Label5.TabIndex = 277
        Me.Label5.Text = "SELECCION ARTICULOS"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAgregar
        '
        Me.btnAgregar.Image = CType(resources.GetObject("btnAgregar.Image"), System.Drawing.Image)
        Me.btnAgregar.Location = New System.Drawing.Point(623, 291)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(106, 41)
        Me.btnAgregar.TabIndex = 276
        Me.btnAgregar.Text = "AÑADIR"
        Me.btnAgregar.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnAgregar.UseVisualStyleBackColor = True
        '
        'btnGuardarLista
        '
        Me.btnGuardarLista.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardarLista.Location = New System.Drawing.Point(1121, 709)
        Me.btnGuardarLista.Name = "btnGuardarLista"
        Me.btnGuardarLista.Size = New System.Drawing.Size(104, 43)
        Me.btnGuardarLista.TabIndex = 282
        Me.btnGuardarLista.Text = "Guardar Lista"
        Me.btnGuardarLista.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(1232, 709)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(104, 43)
        Me.Button2.TabIndex = 283
        Me.Button2.Text = "Cancelar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(575, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(760, 33)
        Me.Label1.TabIndex = 284
        Me.Label1.Text = "LISTA DE ARTICULOS"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(29, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 285
        Me.Label2.Text = "Folio:"
        '
        'lblFolio
        '
        Me.lblFolio.AutoSize = True
        Me.lblFolio.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblFolio.ForeColor = System.Drawing.Color.Red
        Me.lblFolio.Location = New System.Drawing.Point(73, 5)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(27, 16)
        Me.lblFolio.TabIndex = 286
        Me.lblFolio.Text = "0000"
        '
        'frmListaProductos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1362, 761)
        Me.Controls.Add(Me.lblFolio)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnGuardarLista)
        Me.Controls.Add(Me.DgvDetalle2)
        Me.Controls.Add(Me.btnQuitar)
        Me.Controls.Add(Me.dgvDetalle1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnAgregar)
        Me.Name = "frmListaProductos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Listas de productos"
        CType(Me.DgvDetalle2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDetalle1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DgvDetalle2 As DataGridView
    Friend WithEvents btnQuitar As Button
    Friend WithEvents dgvDetalle1 As DataGridView
    Friend WithEvents Label5 As Label
    Friend WithEvents btnAgregar As Button
    Friend WithEvents btnGuardarLista As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblFolio As Label
End Class
