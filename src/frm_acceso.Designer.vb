<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_acceso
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_acceso))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chk_pasivo = New System.Windows.Forms.CheckBox
        Me.lbl_server = New System.Windows.Forms.Label
        Me.txt_dirfal = New System.Windows.Forms.TextBox
        Me.txt_dirfac = New System.Windows.Forms.TextBox
        Me.lbl_dirinv = New System.Windows.Forms.Label
        Me.txt_dirped = New System.Windows.Forms.TextBox
        Me.lbl_dirped = New System.Windows.Forms.Label
        Me.txt_dirinv = New System.Windows.Forms.TextBox
        Me.lbl_dirfac = New System.Windows.Forms.Label
        Me.lbl_dirfal = New System.Windows.Forms.Label
        Me.txt_server = New System.Windows.Forms.TextBox
        Me.btn_up = New System.Windows.Forms.Button
        Me.btn_exit = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chk_pasivo)
        Me.GroupBox1.Controls.Add(Me.lbl_server)
        Me.GroupBox1.Controls.Add(Me.txt_dirfal)
        Me.GroupBox1.Controls.Add(Me.txt_dirfac)
        Me.GroupBox1.Controls.Add(Me.lbl_dirinv)
        Me.GroupBox1.Controls.Add(Me.txt_dirped)
        Me.GroupBox1.Controls.Add(Me.lbl_dirped)
        Me.GroupBox1.Controls.Add(Me.txt_dirinv)
        Me.GroupBox1.Controls.Add(Me.lbl_dirfac)
        Me.GroupBox1.Controls.Add(Me.lbl_dirfal)
        Me.GroupBox1.Controls.Add(Me.txt_server)
        Me.GroupBox1.Location = New System.Drawing.Point(3, -3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(660, 146)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'chk_pasivo
        '
        Me.chk_pasivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk_pasivo.AutoSize = True
        Me.chk_pasivo.Location = New System.Drawing.Point(570, 12)
        Me.chk_pasivo.Name = "chk_pasivo"
        Me.chk_pasivo.Size = New System.Drawing.Size(80, 20)
        Me.chk_pasivo.TabIndex = 1
        Me.chk_pasivo.Text = "¿Pasivo?"
        Me.chk_pasivo.UseVisualStyleBackColor = True
        '
        'lbl_server
        '
        Me.lbl_server.AutoSize = True
        Me.lbl_server.Location = New System.Drawing.Point(89, 15)
        Me.lbl_server.Name = "lbl_server"
        Me.lbl_server.Size = New System.Drawing.Size(54, 16)
        Me.lbl_server.TabIndex = 11
        Me.lbl_server.Text = "Servidor"
        '
        'txt_dirfal
        '
        Me.txt_dirfal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_dirfal.Location = New System.Drawing.Point(148, 116)
        Me.txt_dirfal.MaxLength = 50
        Me.txt_dirfal.Name = "txt_dirfal"
        Me.txt_dirfal.Size = New System.Drawing.Size(502, 22)
        Me.txt_dirfal.TabIndex = 5
        '
        'txt_dirfac
        '
        Me.txt_dirfac.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_dirfac.Location = New System.Drawing.Point(148, 90)
        Me.txt_dirfac.MaxLength = 50
        Me.txt_dirfac.Name = "txt_dirfac"
        Me.txt_dirfac.Size = New System.Drawing.Size(502, 22)
        Me.txt_dirfac.TabIndex = 4
        '
        'lbl_dirinv
        '
        Me.lbl_dirinv.AutoSize = True
        Me.lbl_dirinv.Location = New System.Drawing.Point(3, 41)
        Me.lbl_dirinv.Name = "lbl_dirinv"
        Me.lbl_dirinv.Size = New System.Drawing.Size(139, 16)
        Me.lbl_dirinv.TabIndex = 14
        Me.lbl_dirinv.Text = "Directorio de inventario"
        '
        'txt_dirped
        '
        Me.txt_dirped.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_dirped.Location = New System.Drawing.Point(148, 64)
        Me.txt_dirped.MaxLength = 50
        Me.txt_dirped.Name = "txt_dirped"
        Me.txt_dirped.Size = New System.Drawing.Size(502, 22)
        Me.txt_dirped.TabIndex = 3
        '
        'lbl_dirped
        '
        Me.lbl_dirped.AutoSize = True
        Me.lbl_dirped.Location = New System.Drawing.Point(12, 67)
        Me.lbl_dirped.Name = "lbl_dirped"
        Me.lbl_dirped.Size = New System.Drawing.Size(130, 16)
        Me.lbl_dirped.TabIndex = 15
        Me.lbl_dirped.Text = "Directorio de pedidos"
        '
        'txt_dirinv
        '
        Me.txt_dirinv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_dirinv.Location = New System.Drawing.Point(148, 38)
        Me.txt_dirinv.MaxLength = 50
        Me.txt_dirinv.Name = "txt_dirinv"
        Me.txt_dirinv.Size = New System.Drawing.Size(502, 22)
        Me.txt_dirinv.TabIndex = 2
        '
        'lbl_dirfac
        '
        Me.lbl_dirfac.AutoSize = True
        Me.lbl_dirfac.Location = New System.Drawing.Point(11, 93)
        Me.lbl_dirfac.Name = "lbl_dirfac"
        Me.lbl_dirfac.Size = New System.Drawing.Size(131, 16)
        Me.lbl_dirfac.TabIndex = 16
        Me.lbl_dirfac.Text = "Directorio de facturas"
        '
        'lbl_dirfal
        '
        Me.lbl_dirfal.AutoSize = True
        Me.lbl_dirfal.Location = New System.Drawing.Point(27, 119)
        Me.lbl_dirfal.Name = "lbl_dirfal"
        Me.lbl_dirfal.Size = New System.Drawing.Size(115, 16)
        Me.lbl_dirfal.TabIndex = 17
        Me.lbl_dirfal.Text = "Directorio de fallas"
        '
        'txt_server
        '
        Me.txt_server.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_server.Location = New System.Drawing.Point(149, 12)
        Me.txt_server.MaxLength = 25
        Me.txt_server.Name = "txt_server"
        Me.txt_server.Size = New System.Drawing.Size(415, 22)
        Me.txt_server.TabIndex = 0
        '
        'btn_up
        '
        Me.btn_up.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_up.Image = CType(resources.GetObject("btn_up.Image"), System.Drawing.Image)
        Me.btn_up.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_up.Location = New System.Drawing.Point(669, 3)
        Me.btn_up.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_up.Name = "btn_up"
        Me.btn_up.Size = New System.Drawing.Size(71, 68)
        Me.btn_up.TabIndex = 1
        Me.btn_up.Text = "&Modificar"
        Me.btn_up.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_up.UseVisualStyleBackColor = True
        '
        'btn_exit
        '
        Me.btn_exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_exit.Image = CType(resources.GetObject("btn_exit.Image"), System.Drawing.Image)
        Me.btn_exit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_exit.Location = New System.Drawing.Point(669, 75)
        Me.btn_exit.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(71, 68)
        Me.btn_exit.TabIndex = 2
        Me.btn_exit.Text = "&Salir"
        Me.btn_exit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_exit.UseVisualStyleBackColor = True
        '
        'frm_acceso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(748, 150)
        Me.Controls.Add(Me.btn_up)
        Me.Controls.Add(Me.btn_exit)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frm_acceso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Configuración de acceso"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chk_pasivo As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_server As System.Windows.Forms.Label
    Friend WithEvents txt_dirfal As System.Windows.Forms.TextBox
    Friend WithEvents txt_dirfac As System.Windows.Forms.TextBox
    Friend WithEvents lbl_dirinv As System.Windows.Forms.Label
    Friend WithEvents txt_dirped As System.Windows.Forms.TextBox
    Friend WithEvents lbl_dirped As System.Windows.Forms.Label
    Friend WithEvents txt_dirinv As System.Windows.Forms.TextBox
    Friend WithEvents lbl_dirfac As System.Windows.Forms.Label
    Friend WithEvents lbl_dirfal As System.Windows.Forms.Label
    Friend WithEvents txt_server As System.Windows.Forms.TextBox
    Friend WithEvents btn_up As System.Windows.Forms.Button
    Friend WithEvents btn_exit As System.Windows.Forms.Button
End Class
