<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_main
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnu_pedido = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_statusped = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_edocta = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_datos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_reportes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_pedxcli = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_vtaxpro = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_config = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_clientes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_acceso = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_salir = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmb_cliente = New System.Windows.Forms.ToolStripComboBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsl_registro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsl_login = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsl_fecha = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_porc = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lbl_mensaje = New System.Windows.Forms.Label()
        Me.lbl_inactivo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.FtpConnection1 = New EnterpriseDT.Net.Ftp.FTPConnection(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_pedido, Me.mnu_statusped, Me.mnu_edocta, Me.mnu_datos, Me.mnu_reportes, Me.mnu_config, Me.mnu_salir, Me.cmb_cliente})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1008, 27)
        Me.MenuStrip1.TabIndex = 0
        '
        'mnu_pedido
        '
        Me.mnu_pedido.Name = "mnu_pedido"
        Me.mnu_pedido.Text = "&Pedidos"
        '
        'mnu_statusped
        '
        Me.mnu_statusped.Name = "mnu_statusped"
        Me.mnu_statusped.Text = "&Estado de pedidos"
        '
        'mnu_edocta
        '
        Me.mnu_edocta.Name = "mnu_edocta"
        Me.mnu_edocta.Text = "Estado de &cuenta"
        '
        'mnu_datos
        '
        Me.mnu_datos.Name = "mnu_datos"
        Me.mnu_datos.Text = "&Datos del cliente"
        '
        'mnu_reportes
        '
        Me.mnu_reportes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_pedxcli, Me.mnu_vtaxpro})
        Me.mnu_reportes.Name = "mnu_reportes"
        Me.mnu_reportes.Text = "&Reportes"
        '
        'mnu_pedxcli
        '
        Me.mnu_pedxcli.Name = "mnu_pedxcli"
        Me.mnu_pedxcli.Text = "Pedidos por cliente"
        '
        'mnu_vtaxpro
        '
        Me.mnu_vtaxpro.Name = "mnu_vtaxpro"
        Me.mnu_vtaxpro.Text = "Ventas por producto"
        '
        'mnu_config
        '
        Me.mnu_config.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_clientes, Me.mnu_acceso})
        Me.mnu_config.Name = "mnu_config"
        Me.mnu_config.Text = "C&onfiguración"
        '
        'mnu_clientes
        '
        Me.mnu_clientes.Name = "mnu_clientes"
        Me.mnu_clientes.Text = "Clientes"
        '
        'mnu_acceso
        '
        Me.mnu_acceso.Name = "mnu_acceso"
        Me.mnu_acceso.Text = "Acceso al servidor"
        '
        'mnu_salir
        '
        Me.mnu_salir.Name = "mnu_salir"
        Me.mnu_salir.Text = "&Salir"
        '
        'cmb_cliente
        '
        Me.cmb_cliente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_cliente.Name = "cmb_cliente"
        Me.cmb_cliente.Size = New System.Drawing.Size(250, 23)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsl_registro, Me.lbl_inactivo, Me.tsl_login, Me.tsl_fecha})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 707)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1008, 22)
        Me.StatusStrip1.TabIndex = 1
        '
        'tsl_registro
        '
        Me.tsl_registro.Name = "tsl_registro"
        Me.tsl_registro.Spring = True
        Me.tsl_registro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsl_login
        '
        Me.tsl_login.Name = "tsl_login"
        Me.tsl_login.Text = "Cliente:"
        '
        'tsl_fecha
        '
        Me.tsl_fecha.Name = "tsl_fecha"
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.lbl_porc)
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Controls.Add(Me.lbl_mensaje)
        Me.Panel1.Location = New System.Drawing.Point(246, 300)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(516, 100)
        Me.Panel1.TabIndex = 2
        Me.Panel1.Visible = False
        '
        'lbl_porc
        '
        Me.lbl_porc.AutoSize = True
        Me.lbl_porc.Location = New System.Drawing.Point(245, 20)
        Me.lbl_porc.Name = "lbl_porc"
        Me.lbl_porc.Text = "0 %"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(6, 39)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(507, 23)
        '
        'lbl_mensaje
        '
        Me.lbl_mensaje.AutoSize = True
        Me.lbl_mensaje.Location = New System.Drawing.Point(6, 65)
        Me.lbl_mensaje.Name = "lbl_mensaje"
        Me.lbl_mensaje.Text = "Estado: "
        '
        'lbl_inactivo
        '
        Me.lbl_inactivo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_inactivo.ForeColor = System.Drawing.Color.Red
        Me.lbl_inactivo.Name = "lbl_inactivo"
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'FtpConnection1
        '
        Me.FtpConnection1.ParentControl = Me
        Me.FtpConnection1.TransferNotifyInterval = CType(4096, Long)
        '
        'frm_main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frm_main"
        Me.Text = "PRINELIA"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnu_pedido As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_statusped As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_edocta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_datos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_reportes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_pedxcli As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_vtaxpro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_config As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_clientes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_acceso As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_salir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmb_cliente As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsl_registro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsl_login As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsl_fecha As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_porc As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_mensaje As System.Windows.Forms.Label
    Friend WithEvents lbl_inactivo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents FtpConnection1 As EnterpriseDT.Net.Ftp.FTPConnection
End Class
