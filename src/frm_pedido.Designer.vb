Partial Class frm_pedido
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_pedido))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btn_clean = New System.Windows.Forms.Button()
        Me.btn_exit = New System.Windows.Forms.Button()
        Me.btn_send = New System.Windows.Forms.Button()
        Me.lbl_pedido = New System.Windows.Forms.Label()
        Me.txt_pedido = New System.Windows.Forms.TextBox()
        Me.btn_pedido = New System.Windows.Forms.Button()
        Me.lbl_unidades = New System.Windows.Forms.Label()
        Me.lbl_bruto = New System.Windows.Forms.Label()
        Me.lbl_pp = New System.Windows.Forms.Label()
        Me.lbl_iva = New System.Windows.Forms.Label()
        Me.lbl_total = New System.Windows.Forms.Label()
        Me.cmb_lineas = New System.Windows.Forms.ComboBox()
        Me.lbl_lineas = New System.Windows.Forms.Label()
        Me.lbl_producto = New System.Windows.Forms.Label()
        Me.txt_producto = New System.Windows.Forms.TextBox()
        Me.dg_productos = New System.Windows.Forms.DataGridView()
        Me.txt_bruto = New System.Windows.Forms.TextBox()
        Me.txt_total = New System.Windows.Forms.TextBox()
        Me.txt_iva = New System.Windows.Forms.TextBox()
        Me.txt_pp = New System.Windows.Forms.TextBox()
        Me.txt_unidades = New System.Windows.Forms.TextBox()
        Me.lbl_renglones = New System.Windows.Forms.Label()
        Me.txt_renglones = New System.Windows.Forms.TextBox()
        Me.pic_publi1 = New System.Windows.Forms.PictureBox()
        Me.pic_publi2 = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.chb_pedido = New System.Windows.Forms.CheckBox()
        Me.ofd_pedido = New System.Windows.Forms.OpenFileDialog()
        Me.btn_cargaped = New System.Windows.Forms.Button()
        Me.btn_rechazo = New System.Windows.Forms.Button()
        Me.dg_rechazo = New System.Windows.Forms.DataGridView()
        Me.col_cod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_prod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_cant = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_obs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btn_generar = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmb_tipo = New System.Windows.Forms.ComboBox()
        Me.lbl_tipo = New System.Windows.Forms.Label()
        Me.rdb_hospi = New System.Windows.Forms.RadioButton()
        Me.rdb_misc = New System.Windows.Forms.RadioButton()
        Me.rdb_todos = New System.Windows.Forms.RadioButton()
        Me.btn_excel = New System.Windows.Forms.Button()
        Me.FtpConnection1 = New EnterpriseDT.Net.Ftp.FTPConnection(Me.components)
        Me.chb_fallas = New System.Windows.Forms.CheckBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.dg_productos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_publi1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_publi2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dg_rechazo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_clean
        '
        Me.btn_clean.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_clean.Image = CType(resources.GetObject("btn_clean.Image"), System.Drawing.Image)
        Me.btn_clean.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_clean.Location = New System.Drawing.Point(855, 525)
        Me.btn_clean.Name = "btn_clean"
        Me.btn_clean.Size = New System.Drawing.Size(60, 60)
        Me.btn_clean.TabIndex = 4
        Me.btn_clean.Text = "&Limpiar"
        Me.btn_clean.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_clean.UseVisualStyleBackColor = True
        '
        'btn_exit
        '
        Me.btn_exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_exit.Image = CType(resources.GetObject("btn_exit.Image"), System.Drawing.Image)
        Me.btn_exit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_exit.Location = New System.Drawing.Point(921, 525)
        Me.btn_exit.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(60, 60)
        Me.btn_exit.TabIndex = 5
        Me.btn_exit.Text = "&Salir"
        Me.btn_exit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_exit.UseVisualStyleBackColor = True
        '
        'btn_send
        '
        Me.btn_send.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_send.Image = CType(resources.GetObject("btn_send.Image"), System.Drawing.Image)
        Me.btn_send.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_send.Location = New System.Drawing.Point(725, 525)
        Me.btn_send.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_send.Name = "btn_send"
        Me.btn_send.Size = New System.Drawing.Size(60, 60)
        Me.btn_send.TabIndex = 3
        Me.btn_send.Text = "&Enviar"
        Me.btn_send.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_send.UseVisualStyleBackColor = True
        '
        'lbl_pedido
        '
        Me.lbl_pedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_pedido.AutoSize = True
        Me.lbl_pedido.Location = New System.Drawing.Point(784, 6)
        Me.lbl_pedido.Name = "lbl_pedido"
        Me.lbl_pedido.Size = New System.Drawing.Size(59, 16)
        Me.lbl_pedido.TabIndex = 18
        Me.lbl_pedido.Text = "Pedido #"
        '
        'txt_pedido
        '
        Me.txt_pedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_pedido.Location = New System.Drawing.Point(847, 4)
        Me.txt_pedido.MaxLength = 10
        Me.txt_pedido.Name = "txt_pedido"
        Me.txt_pedido.Size = New System.Drawing.Size(100, 22)
        Me.txt_pedido.TabIndex = 7
        Me.txt_pedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btn_pedido
        '
        Me.btn_pedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_pedido.Location = New System.Drawing.Point(953, 3)
        Me.btn_pedido.Name = "btn_pedido"
        Me.btn_pedido.Size = New System.Drawing.Size(29, 23)
        Me.btn_pedido.TabIndex = 8
        Me.btn_pedido.Text = "..."
        Me.btn_pedido.UseVisualStyleBackColor = True
        '
        'lbl_unidades
        '
        Me.lbl_unidades.AutoSize = True
        Me.lbl_unidades.Location = New System.Drawing.Point(13, 19)
        Me.lbl_unidades.Name = "lbl_unidades"
        Me.lbl_unidades.Size = New System.Drawing.Size(62, 16)
        Me.lbl_unidades.TabIndex = 19
        Me.lbl_unidades.Text = "Unidades"
        '
        'lbl_bruto
        '
        Me.lbl_bruto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_bruto.AutoSize = True
        Me.lbl_bruto.Location = New System.Drawing.Point(368, 17)
        Me.lbl_bruto.Name = "lbl_bruto"
        Me.lbl_bruto.Size = New System.Drawing.Size(68, 16)
        Me.lbl_bruto.TabIndex = 22
        Me.lbl_bruto.Text = "Total bruto"
        '
        'lbl_pp
        '
        Me.lbl_pp.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbl_pp.AutoSize = True
        Me.lbl_pp.Location = New System.Drawing.Point(191, 18)
        Me.lbl_pp.Name = "lbl_pp"
        Me.lbl_pp.Size = New System.Drawing.Size(61, 16)
        Me.lbl_pp.TabIndex = 20
        Me.lbl_pp.Text = "Total P.P."
        '
        'lbl_iva
        '
        Me.lbl_iva.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbl_iva.AutoSize = True
        Me.lbl_iva.Location = New System.Drawing.Point(181, 43)
        Me.lbl_iva.Name = "lbl_iva"
        Me.lbl_iva.Size = New System.Drawing.Size(71, 16)
        Me.lbl_iva.TabIndex = 21
        Me.lbl_iva.Text = "Total I.V.A."
        '
        'lbl_total
        '
        Me.lbl_total.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_total.AutoSize = True
        Me.lbl_total.Location = New System.Drawing.Point(401, 42)
        Me.lbl_total.Name = "lbl_total"
        Me.lbl_total.Size = New System.Drawing.Size(35, 16)
        Me.lbl_total.TabIndex = 23
        Me.lbl_total.Text = "Total"
        '
        'cmb_lineas
        '
        Me.cmb_lineas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_lineas.FormattingEnabled = True
        Me.cmb_lineas.Location = New System.Drawing.Point(342, 2)
        Me.cmb_lineas.Name = "cmb_lineas"
        Me.cmb_lineas.Size = New System.Drawing.Size(430, 24)
        Me.cmb_lineas.TabIndex = 9
        '
        'lbl_lineas
        '
        Me.lbl_lineas.AutoSize = True
        Me.lbl_lineas.Location = New System.Drawing.Point(290, 6)
        Me.lbl_lineas.Name = "lbl_lineas"
        Me.lbl_lineas.Size = New System.Drawing.Size(46, 16)
        Me.lbl_lineas.TabIndex = 15
        Me.lbl_lineas.Text = "Líneas"
        '
        'lbl_producto
        '
        Me.lbl_producto.AutoSize = True
        Me.lbl_producto.Location = New System.Drawing.Point(181, 32)
        Me.lbl_producto.Name = "lbl_producto"
        Me.lbl_producto.Size = New System.Drawing.Size(60, 16)
        Me.lbl_producto.TabIndex = 17
        Me.lbl_producto.Text = "Producto"
        '
        'txt_producto
        '
        Me.txt_producto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_producto.Location = New System.Drawing.Point(250, 29)
        Me.txt_producto.MaxLength = 40
        Me.txt_producto.Name = "txt_producto"
        Me.txt_producto.Size = New System.Drawing.Size(522, 22)
        Me.txt_producto.TabIndex = 0
        '
        'dg_productos
        '
        Me.dg_productos.AllowUserToAddRows = False
        Me.dg_productos.AllowUserToDeleteRows = False
        Me.dg_productos.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.LightCyan
        Me.dg_productos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dg_productos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dg_productos.BackgroundColor = System.Drawing.Color.White
        Me.dg_productos.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg_productos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dg_productos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_productos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dg_productos.Location = New System.Drawing.Point(4, 62)
        Me.dg_productos.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.dg_productos.MultiSelect = False
        Me.dg_productos.Name = "dg_productos"
        Me.dg_productos.RowHeadersVisible = False
        Me.dg_productos.RowHeadersWidth = 4
        Me.dg_productos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg_productos.Size = New System.Drawing.Size(780, 446)
        Me.dg_productos.TabIndex = 1
        Me.dg_productos.TabStop = False
        '
        'txt_bruto
        '
        Me.txt_bruto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_bruto.Location = New System.Drawing.Point(442, 15)
        Me.txt_bruto.Name = "txt_bruto"
        Me.txt_bruto.Size = New System.Drawing.Size(100, 22)
        Me.txt_bruto.TabIndex = 13
        Me.txt_bruto.TabStop = False
        Me.txt_bruto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_total
        '
        Me.txt_total.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_total.Location = New System.Drawing.Point(442, 39)
        Me.txt_total.Name = "txt_total"
        Me.txt_total.Size = New System.Drawing.Size(100, 22)
        Me.txt_total.TabIndex = 14
        Me.txt_total.TabStop = False
        Me.txt_total.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_iva
        '
        Me.txt_iva.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_iva.Location = New System.Drawing.Point(258, 40)
        Me.txt_iva.Name = "txt_iva"
        Me.txt_iva.Size = New System.Drawing.Size(100, 22)
        Me.txt_iva.TabIndex = 12
        Me.txt_iva.TabStop = False
        Me.txt_iva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_pp
        '
        Me.txt_pp.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_pp.Location = New System.Drawing.Point(258, 16)
        Me.txt_pp.Name = "txt_pp"
        Me.txt_pp.Size = New System.Drawing.Size(100, 22)
        Me.txt_pp.TabIndex = 11
        Me.txt_pp.TabStop = False
        Me.txt_pp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_unidades
        '
        Me.txt_unidades.Location = New System.Drawing.Point(76, 16)
        Me.txt_unidades.Name = "txt_unidades"
        Me.txt_unidades.Size = New System.Drawing.Size(100, 22)
        Me.txt_unidades.TabIndex = 10
        Me.txt_unidades.TabStop = False
        Me.txt_unidades.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_renglones
        '
        Me.lbl_renglones.AutoSize = True
        Me.lbl_renglones.Location = New System.Drawing.Point(6, 42)
        Me.lbl_renglones.Name = "lbl_renglones"
        Me.lbl_renglones.Size = New System.Drawing.Size(69, 16)
        Me.lbl_renglones.TabIndex = 25
        Me.lbl_renglones.Text = "Renglones"
        '
        'txt_renglones
        '
        Me.txt_renglones.Location = New System.Drawing.Point(76, 40)
        Me.txt_renglones.Name = "txt_renglones"
        Me.txt_renglones.Size = New System.Drawing.Size(100, 22)
        Me.txt_renglones.TabIndex = 24
        Me.txt_renglones.TabStop = False
        Me.txt_renglones.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pic_publi1
        '
        Me.pic_publi1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pic_publi1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_publi1.ErrorImage = CType(resources.GetObject("pic_publi1.ErrorImage"), System.Drawing.Image)
        Me.pic_publi1.InitialImage = CType(resources.GetObject("pic_publi1.InitialImage"), System.Drawing.Image)
        Me.pic_publi1.Location = New System.Drawing.Point(795, 42)
        Me.pic_publi1.Name = "pic_publi1"
        Me.pic_publi1.Size = New System.Drawing.Size(186, 230)
        Me.pic_publi1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic_publi1.TabIndex = 25
        Me.pic_publi1.TabStop = False
        '
        'pic_publi2
        '
        Me.pic_publi2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pic_publi2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_publi2.ErrorImage = CType(resources.GetObject("pic_publi2.ErrorImage"), System.Drawing.Image)
        Me.pic_publi2.InitialImage = CType(resources.GetObject("pic_publi2.InitialImage"), System.Drawing.Image)
        Me.pic_publi2.Location = New System.Drawing.Point(795, 278)
        Me.pic_publi2.Name = "pic_publi2"
        Me.pic_publi2.Size = New System.Drawing.Size(186, 230)
        Me.pic_publi2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic_publi2.TabIndex = 26
        Me.pic_publi2.TabStop = False
        '
        'Timer1
        '
        '
        'chb_pedido
        '
        Me.chb_pedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chb_pedido.AutoSize = True
        Me.chb_pedido.BackColor = System.Drawing.Color.Transparent
        Me.chb_pedido.Location = New System.Drawing.Point(564, 513)
        Me.chb_pedido.Name = "chb_pedido"
        Me.chb_pedido.Size = New System.Drawing.Size(148, 20)
        Me.chb_pedido.TabIndex = 27
        Me.chb_pedido.Text = "Contenido del pedido"
        Me.chb_pedido.UseVisualStyleBackColor = False
        '
        'ofd_pedido
        '
        Me.ofd_pedido.Filter = "Text files (*.txt)|*.txt"
        Me.ofd_pedido.Title = "Seleccione el archivo a cargar como pedido"
        '
        'btn_cargaped
        '
        Me.btn_cargaped.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cargaped.Location = New System.Drawing.Point(563, 554)
        Me.btn_cargaped.Name = "btn_cargaped"
        Me.btn_cargaped.Size = New System.Drawing.Size(75, 23)
        Me.btn_cargaped.TabIndex = 28
        Me.btn_cargaped.Text = "Autoped"
        Me.btn_cargaped.UseVisualStyleBackColor = True
        '
        'btn_rechazo
        '
        Me.btn_rechazo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_rechazo.Enabled = False
        Me.btn_rechazo.Location = New System.Drawing.Point(644, 554)
        Me.btn_rechazo.Name = "btn_rechazo"
        Me.btn_rechazo.Size = New System.Drawing.Size(75, 23)
        Me.btn_rechazo.TabIndex = 29
        Me.btn_rechazo.Text = "Rechazo"
        Me.btn_rechazo.UseVisualStyleBackColor = True
        '
        'dg_rechazo
        '
        Me.dg_rechazo.AllowUserToAddRows = False
        Me.dg_rechazo.AllowUserToDeleteRows = False
        Me.dg_rechazo.AllowUserToResizeColumns = False
        Me.dg_rechazo.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.LightCyan
        Me.dg_rechazo.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dg_rechazo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dg_rechazo.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dg_rechazo.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg_rechazo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dg_rechazo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_rechazo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_cod, Me.col_prod, Me.col_cant, Me.col_obs})
        Me.dg_rechazo.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dg_rechazo.Location = New System.Drawing.Point(2, 11)
        Me.dg_rechazo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.dg_rechazo.MultiSelect = False
        Me.dg_rechazo.Name = "dg_rechazo"
        Me.dg_rechazo.ReadOnly = True
        Me.dg_rechazo.RowHeadersVisible = False
        Me.dg_rechazo.RowHeadersWidth = 4
        Me.dg_rechazo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg_rechazo.Size = New System.Drawing.Size(699, 142)
        Me.dg_rechazo.TabIndex = 31
        Me.dg_rechazo.TabStop = False
        '
        'col_cod
        '
        Me.col_cod.HeaderText = "Código"
        Me.col_cod.Name = "col_cod"
        Me.col_cod.ReadOnly = True
        Me.col_cod.Width = 73
        '
        'col_prod
        '
        Me.col_prod.HeaderText = "Producto"
        Me.col_prod.Name = "col_prod"
        Me.col_prod.ReadOnly = True
        Me.col_prod.Width = 85
        '
        'col_cant
        '
        Me.col_cant.HeaderText = "Cantidad"
        Me.col_cant.Name = "col_cant"
        Me.col_cant.ReadOnly = True
        Me.col_cant.Width = 84
        '
        'col_obs
        '
        Me.col_obs.HeaderText = "Observaciones"
        Me.col_obs.Name = "col_obs"
        Me.col_obs.ReadOnly = True
        Me.col_obs.Width = 118
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.btn_generar)
        Me.GroupBox1.Controls.Add(Me.dg_rechazo)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 349)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(776, 158)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'btn_generar
        '
        Me.btn_generar.Location = New System.Drawing.Point(706, 131)
        Me.btn_generar.Name = "btn_generar"
        Me.btn_generar.Size = New System.Drawing.Size(67, 23)
        Me.btn_generar.TabIndex = 32
        Me.btn_generar.Text = "Generar"
        Me.btn_generar.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.lbl_renglones)
        Me.GroupBox2.Controls.Add(Me.txt_pp)
        Me.GroupBox2.Controls.Add(Me.txt_renglones)
        Me.GroupBox2.Controls.Add(Me.lbl_unidades)
        Me.GroupBox2.Controls.Add(Me.txt_unidades)
        Me.GroupBox2.Controls.Add(Me.lbl_bruto)
        Me.GroupBox2.Controls.Add(Me.txt_iva)
        Me.GroupBox2.Controls.Add(Me.lbl_pp)
        Me.GroupBox2.Controls.Add(Me.lbl_iva)
        Me.GroupBox2.Controls.Add(Me.txt_total)
        Me.GroupBox2.Controls.Add(Me.lbl_total)
        Me.GroupBox2.Controls.Add(Me.txt_bruto)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 506)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(550, 71)
        Me.GroupBox2.TabIndex = 33
        Me.GroupBox2.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.cmb_tipo)
        Me.Panel2.Controls.Add(Me.lbl_tipo)
        Me.Panel2.Controls.Add(Me.rdb_hospi)
        Me.Panel2.Controls.Add(Me.rdb_misc)
        Me.Panel2.Controls.Add(Me.rdb_todos)
        Me.Panel2.Controls.Add(Me.txt_producto)
        Me.Panel2.Controls.Add(Me.lbl_producto)
        Me.Panel2.Controls.Add(Me.lbl_lineas)
        Me.Panel2.Controls.Add(Me.cmb_lineas)
        Me.Panel2.Location = New System.Drawing.Point(4, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(780, 55)
        Me.Panel2.TabIndex = 0
        '
        'cmb_tipo
        '
        Me.cmb_tipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_tipo.FormattingEnabled = True
        Me.cmb_tipo.Location = New System.Drawing.Point(33, 27)
        Me.cmb_tipo.Name = "cmb_tipo"
        Me.cmb_tipo.Size = New System.Drawing.Size(143, 24)
        Me.cmb_tipo.TabIndex = 21
        '
        'lbl_tipo
        '
        Me.lbl_tipo.AutoSize = True
        Me.lbl_tipo.BackColor = System.Drawing.Color.White
        Me.lbl_tipo.Location = New System.Drawing.Point(2, 32)
        Me.lbl_tipo.Name = "lbl_tipo"
        Me.lbl_tipo.Size = New System.Drawing.Size(32, 16)
        Me.lbl_tipo.TabIndex = 22
        Me.lbl_tipo.Text = "Tipo"
        '
        'rdb_hospi
        '
        Me.rdb_hospi.AutoSize = True
        Me.rdb_hospi.Location = New System.Drawing.Point(184, 3)
        Me.rdb_hospi.Name = "rdb_hospi"
        Me.rdb_hospi.Size = New System.Drawing.Size(101, 20)
        Me.rdb_hospi.TabIndex = 20
        Me.rdb_hospi.TabStop = True
        Me.rdb_hospi.Text = "Hospitalarios"
        Me.rdb_hospi.UseVisualStyleBackColor = True
        '
        'rdb_misc
        '
        Me.rdb_misc.AutoSize = True
        Me.rdb_misc.Location = New System.Drawing.Point(72, 3)
        Me.rdb_misc.Name = "rdb_misc"
        Me.rdb_misc.Size = New System.Drawing.Size(99, 20)
        Me.rdb_misc.TabIndex = 19
        Me.rdb_misc.TabStop = True
        Me.rdb_misc.Text = "Misceláneos"
        Me.rdb_misc.UseVisualStyleBackColor = True
        '
        'rdb_todos
        '
        Me.rdb_todos.AutoSize = True
        Me.rdb_todos.Checked = True
        Me.rdb_todos.Location = New System.Drawing.Point(5, 3)
        Me.rdb_todos.Name = "rdb_todos"
        Me.rdb_todos.Size = New System.Drawing.Size(60, 20)
        Me.rdb_todos.TabIndex = 18
        Me.rdb_todos.TabStop = True
        Me.rdb_todos.Text = "Todos"
        Me.rdb_todos.UseVisualStyleBackColor = True
        '
        'btn_excel
        '
        Me.btn_excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_excel.Enabled = False
        Me.btn_excel.Image = CType(resources.GetObject("btn_excel.Image"), System.Drawing.Image)
        Me.btn_excel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_excel.Location = New System.Drawing.Point(789, 525)
        Me.btn_excel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_excel.Name = "btn_excel"
        Me.btn_excel.Size = New System.Drawing.Size(60, 60)
        Me.btn_excel.TabIndex = 34
        Me.btn_excel.Text = "Ex&cel"
        Me.btn_excel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_excel.UseVisualStyleBackColor = True
        '
        'FtpConnection1
        '
        Me.FtpConnection1.ParentControl = Me
        Me.FtpConnection1.TransferNotifyInterval = CType(4096, Long)
        '
        'chb_fallas
        '
        Me.chb_fallas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chb_fallas.AutoSize = True
        Me.chb_fallas.BackColor = System.Drawing.Color.Transparent
        Me.chb_fallas.Location = New System.Drawing.Point(564, 532)
        Me.chb_fallas.Name = "chb_fallas"
        Me.chb_fallas.Size = New System.Drawing.Size(94, 20)
        Me.chb_fallas.TabIndex = 35
        Me.chb_fallas.Text = "Filtrar fallas"
        Me.chb_fallas.UseVisualStyleBackColor = False
        Me.chb_fallas.Visible = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 312000
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(394, 194)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(200, 200)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 36
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'Timer3
        '
        Me.Timer3.Interval = 10000
        '
        'frm_pedido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(988, 588)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chb_pedido)
        Me.Controls.Add(Me.chb_fallas)
        Me.Controls.Add(Me.btn_excel)
        Me.Controls.Add(Me.btn_rechazo)
        Me.Controls.Add(Me.btn_cargaped)
        Me.Controls.Add(Me.pic_publi2)
        Me.Controls.Add(Me.pic_publi1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.dg_productos)
        Me.Controls.Add(Me.btn_pedido)
        Me.Controls.Add(Me.txt_pedido)
        Me.Controls.Add(Me.lbl_pedido)
        Me.Controls.Add(Me.btn_send)
        Me.Controls.Add(Me.btn_clean)
        Me.Controls.Add(Me.btn_exit)
        Me.Controls.Add(Me.GroupBox2)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frm_pedido"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Carga de pedidos"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dg_productos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_publi1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_publi2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dg_rechazo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
