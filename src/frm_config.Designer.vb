<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_config))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.txt_corre = New System.Windows.Forms.TextBox
        Me.lbl_corre = New System.Windows.Forms.Label
        Me.txt_dpp = New System.Windows.Forms.TextBox
        Me.txt_pass = New System.Windows.Forms.TextBox
        Me.txt_login = New System.Windows.Forms.TextBox
        Me.txt_nombre = New System.Windows.Forms.TextBox
        Me.lbl_dpp = New System.Windows.Forms.Label
        Me.lbl_pass = New System.Windows.Forms.Label
        Me.lbl_login = New System.Windows.Forms.Label
        Me.lbl_nombre = New System.Windows.Forms.Label
        Me.txt_codigo = New System.Windows.Forms.TextBox
        Me.btn_clean = New System.Windows.Forms.Button
        Me.btn_del = New System.Windows.Forms.Button
        Me.btn_up = New System.Windows.Forms.Button
        Me.btn_add = New System.Windows.Forms.Button
        Me.dg_config = New System.Windows.Forms.DataGridView
        Me.col_codigo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_nombre = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btn_exit = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txt_nroinstal = New System.Windows.Forms.TextBox
        Me.lbl_nroinstal = New System.Windows.Forms.Label
        CType(Me.dg_config, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt_corre
        '
        Me.txt_corre.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_corre.Location = New System.Drawing.Point(478, 62)
        Me.txt_corre.MaxLength = 6
        Me.txt_corre.Name = "txt_corre"
        Me.txt_corre.Size = New System.Drawing.Size(100, 22)
        Me.txt_corre.TabIndex = 5
        Me.txt_corre.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_corre
        '
        Me.lbl_corre.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_corre.AutoSize = True
        Me.lbl_corre.Location = New System.Drawing.Point(404, 65)
        Me.lbl_corre.Name = "lbl_corre"
        Me.lbl_corre.Size = New System.Drawing.Size(68, 16)
        Me.lbl_corre.TabIndex = 19
        Me.lbl_corre.Text = "Correlativo"
        '
        'txt_dpp
        '
        Me.txt_dpp.Location = New System.Drawing.Point(77, 62)
        Me.txt_dpp.MaxLength = 2
        Me.txt_dpp.Name = "txt_dpp"
        Me.txt_dpp.Size = New System.Drawing.Size(100, 22)
        Me.txt_dpp.TabIndex = 3
        Me.txt_dpp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_pass
        '
        Me.txt_pass.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_pass.Location = New System.Drawing.Point(379, 36)
        Me.txt_pass.MaxLength = 15
        Me.txt_pass.Name = "txt_pass"
        Me.txt_pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_pass.Size = New System.Drawing.Size(200, 22)
        Me.txt_pass.TabIndex = 2
        '
        'txt_login
        '
        Me.txt_login.Location = New System.Drawing.Point(77, 36)
        Me.txt_login.MaxLength = 15
        Me.txt_login.Name = "txt_login"
        Me.txt_login.Size = New System.Drawing.Size(200, 22)
        Me.txt_login.TabIndex = 1
        '
        'txt_nombre
        '
        Me.txt_nombre.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.txt_nombre.Location = New System.Drawing.Point(77, 10)
        Me.txt_nombre.MaxLength = 50
        Me.txt_nombre.Name = "txt_nombre"
        Me.txt_nombre.Size = New System.Drawing.Size(502, 22)
        Me.txt_nombre.TabIndex = 0
        '
        'lbl_dpp
        '
        Me.lbl_dpp.AutoSize = True
        Me.lbl_dpp.Location = New System.Drawing.Point(6, 65)
        Me.lbl_dpp.Name = "lbl_dpp"
        Me.lbl_dpp.Size = New System.Drawing.Size(65, 16)
        Me.lbl_dpp.TabIndex = 18
        Me.lbl_dpp.Text = "Dcto. P.P."
        '
        'lbl_pass
        '
        Me.lbl_pass.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_pass.AutoSize = True
        Me.lbl_pass.Location = New System.Drawing.Point(299, 39)
        Me.lbl_pass.Name = "lbl_pass"
        Me.lbl_pass.Size = New System.Drawing.Size(74, 16)
        Me.lbl_pass.TabIndex = 13
        Me.lbl_pass.Text = "Contraseña"
        '
        'lbl_login
        '
        Me.lbl_login.AutoSize = True
        Me.lbl_login.Location = New System.Drawing.Point(32, 39)
        Me.lbl_login.Name = "lbl_login"
        Me.lbl_login.Size = New System.Drawing.Size(39, 16)
        Me.lbl_login.TabIndex = 12
        Me.lbl_login.Text = "Login"
        '
        'lbl_nombre
        '
        Me.lbl_nombre.AutoSize = True
        Me.lbl_nombre.Location = New System.Drawing.Point(18, 13)
        Me.lbl_nombre.Name = "lbl_nombre"
        Me.lbl_nombre.Size = New System.Drawing.Size(53, 16)
        Me.lbl_nombre.TabIndex = 10
        Me.lbl_nombre.Text = "Nombre"
        '
        'txt_codigo
        '
        Me.txt_codigo.Enabled = False
        Me.txt_codigo.Location = New System.Drawing.Point(13, 515)
        Me.txt_codigo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txt_codigo.Name = "txt_codigo"
        Me.txt_codigo.Size = New System.Drawing.Size(100, 22)
        Me.txt_codigo.TabIndex = 7
        Me.txt_codigo.TabStop = False
        Me.txt_codigo.Visible = False
        '
        'btn_clean
        '
        Me.btn_clean.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_clean.Image = CType(resources.GetObject("btn_clean.Image"), System.Drawing.Image)
        Me.btn_clean.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_clean.Location = New System.Drawing.Point(441, 515)
        Me.btn_clean.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_clean.Name = "btn_clean"
        Me.btn_clean.Size = New System.Drawing.Size(71, 68)
        Me.btn_clean.TabIndex = 4
        Me.btn_clean.Text = "&Limpiar"
        Me.btn_clean.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_clean.UseVisualStyleBackColor = True
        '
        'btn_del
        '
        Me.btn_del.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_del.Image = CType(resources.GetObject("btn_del.Image"), System.Drawing.Image)
        Me.btn_del.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_del.Location = New System.Drawing.Point(364, 515)
        Me.btn_del.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_del.Name = "btn_del"
        Me.btn_del.Size = New System.Drawing.Size(71, 68)
        Me.btn_del.TabIndex = 3
        Me.btn_del.Text = "&Eliminar"
        Me.btn_del.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_del.UseVisualStyleBackColor = True
        '
        'btn_up
        '
        Me.btn_up.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_up.Image = CType(resources.GetObject("btn_up.Image"), System.Drawing.Image)
        Me.btn_up.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_up.Location = New System.Drawing.Point(287, 515)
        Me.btn_up.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_up.Name = "btn_up"
        Me.btn_up.Size = New System.Drawing.Size(71, 68)
        Me.btn_up.TabIndex = 2
        Me.btn_up.Text = "&Modificar"
        Me.btn_up.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_up.UseVisualStyleBackColor = True
        '
        'btn_add
        '
        Me.btn_add.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_add.Image = CType(resources.GetObject("btn_add.Image"), System.Drawing.Image)
        Me.btn_add.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_add.Location = New System.Drawing.Point(210, 515)
        Me.btn_add.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_add.Name = "btn_add"
        Me.btn_add.Size = New System.Drawing.Size(71, 68)
        Me.btn_add.TabIndex = 1
        Me.btn_add.Text = "&Agregar"
        Me.btn_add.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_add.UseVisualStyleBackColor = True
        '
        'dg_config
        '
        Me.dg_config.AllowUserToAddRows = False
        Me.dg_config.AllowUserToDeleteRows = False
        Me.dg_config.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dg_config.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dg_config.BackgroundColor = System.Drawing.Color.White
        Me.dg_config.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg_config.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dg_config.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_config.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_codigo, Me.col_nombre})
        Me.dg_config.Location = New System.Drawing.Point(3, 97)
        Me.dg_config.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.dg_config.Name = "dg_config"
        Me.dg_config.ReadOnly = True
        Me.dg_config.RowHeadersVisible = False
        Me.dg_config.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg_config.Size = New System.Drawing.Size(586, 414)
        Me.dg_config.TabIndex = 6
        '
        'col_codigo
        '
        Me.col_codigo.HeaderText = "Código"
        Me.col_codigo.Name = "col_codigo"
        Me.col_codigo.ReadOnly = True
        Me.col_codigo.Width = 73
        '
        'col_nombre
        '
        Me.col_nombre.HeaderText = "Nombre"
        Me.col_nombre.Name = "col_nombre"
        Me.col_nombre.ReadOnly = True
        Me.col_nombre.Width = 78
        '
        'btn_exit
        '
        Me.btn_exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_exit.Image = CType(resources.GetObject("btn_exit.Image"), System.Drawing.Image)
        Me.btn_exit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_exit.Location = New System.Drawing.Point(518, 515)
        Me.btn_exit.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(71, 68)
        Me.btn_exit.TabIndex = 5
        Me.btn_exit.Text = "&Salir"
        Me.btn_exit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_exit.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txt_nroinstal)
        Me.GroupBox1.Controls.Add(Me.lbl_nroinstal)
        Me.GroupBox1.Controls.Add(Me.txt_corre)
        Me.GroupBox1.Controls.Add(Me.lbl_nombre)
        Me.GroupBox1.Controls.Add(Me.lbl_corre)
        Me.GroupBox1.Controls.Add(Me.txt_dpp)
        Me.GroupBox1.Controls.Add(Me.lbl_login)
        Me.GroupBox1.Controls.Add(Me.lbl_pass)
        Me.GroupBox1.Controls.Add(Me.txt_pass)
        Me.GroupBox1.Controls.Add(Me.txt_login)
        Me.GroupBox1.Controls.Add(Me.lbl_dpp)
        Me.GroupBox1.Controls.Add(Me.txt_nombre)
        Me.GroupBox1.Location = New System.Drawing.Point(3, -3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(586, 95)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txt_nroinstal
        '
        Me.txt_nroinstal.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_nroinstal.Location = New System.Drawing.Point(281, 62)
        Me.txt_nroinstal.MaxLength = 3
        Me.txt_nroinstal.Name = "txt_nroinstal"
        Me.txt_nroinstal.Size = New System.Drawing.Size(100, 22)
        Me.txt_nroinstal.TabIndex = 4
        Me.txt_nroinstal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_nroinstal
        '
        Me.lbl_nroinstal.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbl_nroinstal.AutoSize = True
        Me.lbl_nroinstal.Location = New System.Drawing.Point(196, 65)
        Me.lbl_nroinstal.Name = "lbl_nroinstal"
        Me.lbl_nroinstal.Size = New System.Drawing.Size(81, 16)
        Me.lbl_nroinstal.TabIndex = 20
        Me.lbl_nroinstal.Text = "Instalación #"
        '
        'frm_config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(594, 588)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txt_codigo)
        Me.Controls.Add(Me.btn_clean)
        Me.Controls.Add(Me.btn_del)
        Me.Controls.Add(Me.btn_up)
        Me.Controls.Add(Me.btn_add)
        Me.Controls.Add(Me.dg_config)
        Me.Controls.Add(Me.btn_exit)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frm_config"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Configuración de clientes"
        CType(Me.dg_config, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_dpp As System.Windows.Forms.TextBox
    Friend WithEvents txt_pass As System.Windows.Forms.TextBox
    Friend WithEvents txt_login As System.Windows.Forms.TextBox
    Friend WithEvents txt_nombre As System.Windows.Forms.TextBox
    Friend WithEvents lbl_dpp As System.Windows.Forms.Label
    Friend WithEvents lbl_pass As System.Windows.Forms.Label
    Friend WithEvents lbl_login As System.Windows.Forms.Label
    Friend WithEvents lbl_nombre As System.Windows.Forms.Label
    Friend WithEvents txt_codigo As System.Windows.Forms.TextBox
    Friend WithEvents btn_clean As System.Windows.Forms.Button
    Friend WithEvents btn_del As System.Windows.Forms.Button
    Friend WithEvents btn_up As System.Windows.Forms.Button
    Friend WithEvents btn_add As System.Windows.Forms.Button
    Friend WithEvents dg_config As System.Windows.Forms.DataGridView
    Friend WithEvents btn_exit As System.Windows.Forms.Button
    Friend WithEvents txt_corre As System.Windows.Forms.TextBox
    Friend WithEvents lbl_corre As System.Windows.Forms.Label
    Friend WithEvents col_codigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_nombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_nroinstal As System.Windows.Forms.TextBox
    Friend WithEvents lbl_nroinstal As System.Windows.Forms.Label
End Class
