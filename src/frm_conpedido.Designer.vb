<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_conpedido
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_conpedido))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btn_exit = New System.Windows.Forms.Button()
        Me.dg_conpedido = New System.Windows.Forms.DataGridView()
        Me.col_pedido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_unidades = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_monto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_creado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_enviado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn_del = New System.Windows.Forms.Button()
        CType(Me.dg_conpedido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_exit
        '
        Me.btn_exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_exit.Image = CType(resources.GetObject("btn_exit.Image"), System.Drawing.Image)
        Me.btn_exit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_exit.Location = New System.Drawing.Point(477, 497)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(71, 68)
        Me.btn_exit.TabIndex = 9
        Me.btn_exit.Text = "&Salir"
        Me.btn_exit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_exit.UseVisualStyleBackColor = True
        '
        'dg_conpedido
        '
        Me.dg_conpedido.AllowUserToAddRows = False
        Me.dg_conpedido.AllowUserToDeleteRows = False
        Me.dg_conpedido.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dg_conpedido.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dg_conpedido.BackgroundColor = System.Drawing.Color.White
        Me.dg_conpedido.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg_conpedido.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dg_conpedido.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_conpedido.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_pedido, Me.col_unidades, Me.col_monto, Me.col_creado, Me.col_enviado})
        Me.dg_conpedido.Location = New System.Drawing.Point(0, 0)
        Me.dg_conpedido.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.dg_conpedido.Name = "dg_conpedido"
        Me.dg_conpedido.ReadOnly = True
        Me.dg_conpedido.RowHeadersVisible = False
        Me.dg_conpedido.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg_conpedido.Size = New System.Drawing.Size(554, 492)
        Me.dg_conpedido.TabIndex = 10
        '
        'col_pedido
        '
        Me.col_pedido.HeaderText = "Pedido"
        Me.col_pedido.Name = "col_pedido"
        Me.col_pedido.ReadOnly = True
        Me.col_pedido.Width = 73
        '
        'col_unidades
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N0"
        Me.col_unidades.DefaultCellStyle = DataGridViewCellStyle2
        Me.col_unidades.HeaderText = "Unidades"
        Me.col_unidades.Name = "col_unidades"
        Me.col_unidades.ReadOnly = True
        Me.col_unidades.Width = 87
        '
        'col_monto
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        Me.col_monto.DefaultCellStyle = DataGridViewCellStyle3
        Me.col_monto.HeaderText = "Monto"
        Me.col_monto.Name = "col_monto"
        Me.col_monto.ReadOnly = True
        Me.col_monto.Width = 69
        '
        'col_creado
        '
        Me.col_creado.HeaderText = "Creado"
        Me.col_creado.Name = "col_creado"
        Me.col_creado.ReadOnly = True
        Me.col_creado.Width = 74
        '
        'col_enviado
        '
        Me.col_enviado.HeaderText = "Enviado"
        Me.col_enviado.Name = "col_enviado"
        Me.col_enviado.ReadOnly = True
        Me.col_enviado.Width = 78
        '
        'btn_del
        '
        Me.btn_del.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_del.Image = CType(resources.GetObject("btn_del.Image"), System.Drawing.Image)
        Me.btn_del.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_del.Location = New System.Drawing.Point(400, 496)
        Me.btn_del.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_del.Name = "btn_del"
        Me.btn_del.Size = New System.Drawing.Size(71, 68)
        Me.btn_del.TabIndex = 11
        Me.btn_del.Text = "&Eliminar"
        Me.btn_del.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_del.UseVisualStyleBackColor = True
        '
        'frm_conpedido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(552, 569)
        Me.Controls.Add(Me.btn_del)
        Me.Controls.Add(Me.dg_conpedido)
        Me.Controls.Add(Me.btn_exit)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frm_conpedido"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Pedidos guardados"
        CType(Me.dg_conpedido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_exit As System.Windows.Forms.Button
    Friend WithEvents dg_conpedido As System.Windows.Forms.DataGridView
    Friend WithEvents col_pedido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_unidades As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_monto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_creado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_enviado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_del As System.Windows.Forms.Button
End Class
