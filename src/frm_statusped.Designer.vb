<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_statusped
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_statusped))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.btn_actu = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lbl_porc = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lbl_mensaje = New System.Windows.Forms.Label
        Me.btn_exit = New System.Windows.Forms.Button
        Me.btn_excel = New System.Windows.Forms.Button
        Me.dg_statusped = New System.Windows.Forms.DataGridView
        Me.col_pedorg = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_peddrexa = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_fecha = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_hora = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FtpConnection1 = New EnterpriseDT.Net.Ftp.FTPConnection(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.dg_statusped, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_actu
        '
        Me.btn_actu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_actu.Image = CType(resources.GetObject("btn_actu.Image"), System.Drawing.Image)
        Me.btn_actu.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_actu.Location = New System.Drawing.Point(343, 390)
        Me.btn_actu.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_actu.Name = "btn_actu"
        Me.btn_actu.Size = New System.Drawing.Size(74, 68)
        Me.btn_actu.TabIndex = 17
        Me.btn_actu.Text = "&Actualizar"
        Me.btn_actu.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_actu.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.lbl_porc)
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Controls.Add(Me.lbl_mensaje)
        Me.Panel1.Location = New System.Drawing.Point(28, 180)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(516, 100)
        Me.Panel1.TabIndex = 20
        Me.Panel1.Visible = False
        '
        'lbl_porc
        '
        Me.lbl_porc.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbl_porc.AutoSize = True
        Me.lbl_porc.BackColor = System.Drawing.Color.Transparent
        Me.lbl_porc.Location = New System.Drawing.Point(245, 20)
        Me.lbl_porc.Name = "lbl_porc"
        Me.lbl_porc.Size = New System.Drawing.Size(31, 16)
        Me.lbl_porc.TabIndex = 5
        Me.lbl_porc.Text = "0 %"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(6, 39)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(507, 23)
        Me.ProgressBar1.TabIndex = 4
        '
        'lbl_mensaje
        '
        Me.lbl_mensaje.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_mensaje.AutoSize = True
        Me.lbl_mensaje.Location = New System.Drawing.Point(6, 65)
        Me.lbl_mensaje.Name = "lbl_mensaje"
        Me.lbl_mensaje.Size = New System.Drawing.Size(57, 16)
        Me.lbl_mensaje.TabIndex = 3
        Me.lbl_mensaje.Text = "Estado: "
        '
        'btn_exit
        '
        Me.btn_exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_exit.Image = CType(resources.GetObject("btn_exit.Image"), System.Drawing.Image)
        Me.btn_exit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_exit.Location = New System.Drawing.Point(500, 390)
        Me.btn_exit.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(71, 68)
        Me.btn_exit.TabIndex = 19
        Me.btn_exit.Text = "&Salir"
        Me.btn_exit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_exit.UseVisualStyleBackColor = True
        '
        'btn_excel
        '
        Me.btn_excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_excel.Image = CType(resources.GetObject("btn_excel.Image"), System.Drawing.Image)
        Me.btn_excel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_excel.Location = New System.Drawing.Point(423, 390)
        Me.btn_excel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_excel.Name = "btn_excel"
        Me.btn_excel.Size = New System.Drawing.Size(71, 68)
        Me.btn_excel.TabIndex = 18
        Me.btn_excel.Text = "Ex&cel"
        Me.btn_excel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_excel.UseVisualStyleBackColor = True
        '
        'dg_statusped
        '
        Me.dg_statusped.AllowUserToAddRows = False
        Me.dg_statusped.AllowUserToDeleteRows = False
        Me.dg_statusped.AllowUserToResizeColumns = False
        Me.dg_statusped.AllowUserToResizeRows = False
        Me.dg_statusped.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dg_statusped.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dg_statusped.BackgroundColor = System.Drawing.Color.White
        Me.dg_statusped.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg_statusped.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dg_statusped.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_statusped.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_pedorg, Me.col_peddrexa, Me.col_fecha, Me.col_hora})
        Me.dg_statusped.Location = New System.Drawing.Point(6, 5)
        Me.dg_statusped.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.dg_statusped.MultiSelect = False
        Me.dg_statusped.Name = "dg_statusped"
        Me.dg_statusped.ReadOnly = True
        Me.dg_statusped.RowHeadersVisible = False
        Me.dg_statusped.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg_statusped.Size = New System.Drawing.Size(565, 381)
        Me.dg_statusped.TabIndex = 21
        '
        'col_pedorg
        '
        Me.col_pedorg.HeaderText = "Pedido Original"
        Me.col_pedorg.Name = "col_pedorg"
        Me.col_pedorg.ReadOnly = True
        Me.col_pedorg.Width = 111
        '
        'col_peddrexa
        '
        Me.col_peddrexa.HeaderText = "Pedido Mirafen"
        Me.col_peddrexa.Name = "col_peddrexa"
        Me.col_peddrexa.ReadOnly = True
        Me.col_peddrexa.Width = 102
        '
        'col_fecha
        '
        DataGridViewCellStyle2.Format = "dd-MM-yyyy"
        Me.col_fecha.DefaultCellStyle = DataGridViewCellStyle2
        Me.col_fecha.HeaderText = "Fecha de procesamiento"
        Me.col_fecha.Name = "col_fecha"
        Me.col_fecha.ReadOnly = True
        Me.col_fecha.Width = 160
        '
        'col_hora
        '
        DataGridViewCellStyle3.Format = "hh:mm tt"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.col_hora.DefaultCellStyle = DataGridViewCellStyle3
        Me.col_hora.HeaderText = "Hora de procesamiento"
        Me.col_hora.Name = "col_hora"
        Me.col_hora.ReadOnly = True
        Me.col_hora.Width = 152
        '
        'FtpConnection1
        '
        Me.FtpConnection1.ParentControl = Me
        Me.FtpConnection1.TransferNotifyInterval = CType(4096, Long)
        '
        'frm_statusped
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(573, 460)
        Me.Controls.Add(Me.btn_actu)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btn_exit)
        Me.Controls.Add(Me.btn_excel)
        Me.Controls.Add(Me.dg_statusped)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frm_statusped"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Estatus de pedidos"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dg_statusped, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_actu As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_porc As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_mensaje As System.Windows.Forms.Label
    Friend WithEvents btn_exit As System.Windows.Forms.Button
    Friend WithEvents btn_excel As System.Windows.Forms.Button
    Friend WithEvents dg_statusped As System.Windows.Forms.DataGridView
    Friend WithEvents FtpConnection1 As EnterpriseDT.Net.Ftp.FTPConnection
    Friend WithEvents col_pedorg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_peddrexa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_fecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_hora As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
