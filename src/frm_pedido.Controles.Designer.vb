Partial Class frm_pedido
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_clean As System.Windows.Forms.Button
    Friend WithEvents btn_exit As System.Windows.Forms.Button
    Friend WithEvents btn_send As System.Windows.Forms.Button
    Friend WithEvents lbl_pedido As System.Windows.Forms.Label
    Friend WithEvents txt_pedido As System.Windows.Forms.TextBox
    Friend WithEvents btn_pedido As System.Windows.Forms.Button
    Friend WithEvents lbl_unidades As System.Windows.Forms.Label
    Friend WithEvents lbl_bruto As System.Windows.Forms.Label
    Friend WithEvents lbl_pp As System.Windows.Forms.Label
    Friend WithEvents lbl_iva As System.Windows.Forms.Label
    Friend WithEvents lbl_total As System.Windows.Forms.Label
    Friend WithEvents cmb_lineas As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_lineas As System.Windows.Forms.Label
    Friend WithEvents lbl_producto As System.Windows.Forms.Label
    Friend WithEvents txt_producto As System.Windows.Forms.TextBox
    Friend WithEvents dg_productos As System.Windows.Forms.DataGridView
    Friend WithEvents txt_bruto As System.Windows.Forms.TextBox
    Friend WithEvents txt_total As System.Windows.Forms.TextBox
    Friend WithEvents txt_iva As System.Windows.Forms.TextBox
    Friend WithEvents txt_pp As System.Windows.Forms.TextBox
    Friend WithEvents txt_unidades As System.Windows.Forms.TextBox
    Friend WithEvents pic_publi1 As System.Windows.Forms.PictureBox
    Friend WithEvents pic_publi2 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents chb_pedido As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_renglones As System.Windows.Forms.Label
    Friend WithEvents txt_renglones As System.Windows.Forms.TextBox
    Friend WithEvents ofd_pedido As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btn_cargaped As System.Windows.Forms.Button
    Friend WithEvents btn_rechazo As System.Windows.Forms.Button
    Friend WithEvents dg_rechazo As System.Windows.Forms.DataGridView
    Friend WithEvents col_cod As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_prod As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_cant As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_obs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_generar As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btn_excel As System.Windows.Forms.Button
    Friend WithEvents FtpConnection1 As EnterpriseDT.Net.Ftp.FTPConnection
    Friend WithEvents chb_fallas As System.Windows.Forms.CheckBox
    Friend WithEvents rdb_hospi As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_misc As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_todos As System.Windows.Forms.RadioButton
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents cmb_tipo As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_tipo As System.Windows.Forms.Label

End Class
