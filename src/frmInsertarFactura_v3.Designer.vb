<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInsertarFactura_v3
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInsertarFactura_v3))
        Me.dgFacturasLista = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgvConceptos = New System.Windows.Forms.DataGridView()
        Me.dgvPartidas = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgv_Partidas = New System.Windows.Forms.Label()
        Me.btnSaveMultpleDb = New System.Windows.Forms.Button()
        Me.btnNewBill = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.dgFacturasLista, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvConceptos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvPartidas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgFacturasLista
        '
        Me.dgFacturasLista.AllowUserToAddRows = False
        Me.dgFacturasLista.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgFacturasLista.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgFacturasLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFacturasLista.Location = New System.Drawing.Point(15, 188)
        Me.dgFacturasLista.MultiSelect = False
        Me.dgFacturasLista.Name = "dgFacturasLista"
        Me.dgFacturasLista.ReadOnly = True
        Me.dgFacturasLista.RowHeadersWidth = 51
        Me.dgFacturasLista.RowTemplate.Height = 24
        Me.dgFacturasLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgFacturasLista.Size = New System.Drawing.Size(1383, 175)
        Me.dgFacturasLista.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 157)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Facturas"
        '
        'dgvConceptos
        '
        Me.dgvConceptos.AllowUserToAddRows = False
        Me.dgvConceptos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvConceptos.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvConceptos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvConceptos.Location = New System.Drawing.Point(18, 409)
        Me.dgvConceptos.Name = "dgvConceptos"
        Me.dgvConceptos.ReadOnly = True
        Me.dgvConceptos.RowHeadersWidth = 51
        Me.dgvConceptos.RowTemplate.Height = 24
        Me.dgvConceptos.Size = New System.Drawing.Size(523, 175)
        Me.dgvConceptos.TabIndex = 3
        '
        'dgvPartidas
        '
        Me.dgvPartidas.AllowUserToAddRows = False
        Me.dgvPartidas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvPartidas.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvPartidas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPartidas.Location = New System.Drawing.Point(547, 409)
        Me.dgvPartidas.Name = "dgvPartidas"
        Me.dgvPartidas.RowHeadersWidth = 51
        Me.dgvPartidas.RowTemplate.Height = 24
        Me.dgvPartidas.Size = New System.Drawing.Size(854, 175)
        Me.dgvPartidas.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 381)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(189, 20)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Conceptos en factura"
        '
        'dgv_Partidas
        '
        Me.dgv_Partidas.AutoSize = True
        Me.dgv_Partidas.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Partidas.Location = New System.Drawing.Point(543, 381)
        Me.dgv_Partidas.Name = "dgv_Partidas"
        Me.dgv_Partidas.Size = New System.Drawing.Size(79, 20)
        Me.dgv_Partidas.TabIndex = 6
        Me.dgv_Partidas.Text = "Partidas"
        '
        'btnSaveMultpleDb
        '
        Me.btnSaveMultpleDb.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.btnSaveMultpleDb.Location = New System.Drawing.Point(1216, 603)
        Me.btnSaveMultpleDb.Name = "btnSaveMultpleDb"
        Me.btnSaveMultpleDb.Size = New System.Drawing.Size(185, 40)
        Me.btnSaveMultpleDb.TabIndex = 7
        Me.btnSaveMultpleDb.Text = "Aceptar"
        Me.btnSaveMultpleDb.UseVisualStyleBackColor = False
        '
        'btnNewBill
        '
        Me.btnNewBill.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.btnNewBill.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNewBill.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnNewBill.Location = New System.Drawing.Point(1203, 138)
        Me.btnNewBill.Name = "btnNewBill"
        Me.btnNewBill.Size = New System.Drawing.Size(195, 39)
        Me.btnNewBill.TabIndex = 8
        Me.btnNewBill.Text = "Agregar Factura"
        Me.btnNewBill.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Panel4.Location = New System.Drawing.Point(1, 87)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1411, 33)
        Me.Panel4.TabIndex = 249
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.CadetBlue
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Location = New System.Drawing.Point(1, -2)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1411, 92)
        Me.Panel2.TabIndex = 250
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(1418, 8)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(195, 29)
        Me.Label21.TabIndex = 187
        Me.Label21.Text = "BUSCAR FACTURA"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(18, 15)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(212, 59)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 78
        Me.PictureBox2.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(1156, 30)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(240, 29)
        Me.Label3.TabIndex = 188
        Me.Label3.Text = "FACTURAS ASOCIADAS"
        '
        'frmInsertarFactura_v3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(1410, 656)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.btnNewBill)
        Me.Controls.Add(Me.btnSaveMultpleDb)
        Me.Controls.Add(Me.dgv_Partidas)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgvPartidas)
        Me.Controls.Add(Me.dgvConceptos)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dgFacturasLista)
        Me.Name = "frmInsertarFactura_v3"
        Me.Text = "Cargar factura"
        CType(Me.dgFacturasLista, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvConceptos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvPartidas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgFacturasLista As DataGridView
    Friend WithEvents Label2 As Label
    Friend WithEvents dgvConceptos As DataGridView
    Friend WithEvents dgvPartidas As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents dgv_Partidas As Label
    Friend WithEvents btnSaveMultpleDb As Button
    Friend WithEvents btnNewBill As Button
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label21 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Label3 As Label
End Class
