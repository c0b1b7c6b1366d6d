<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_datos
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_datos))
        Me.btn_up = New System.Windows.Forms.Button
        Me.btn_exit = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txt_celvend = New System.Windows.Forms.TextBox
        Me.txt_tipcelvend = New System.Windows.Forms.TextBox
        Me.txt_celcli = New System.Windows.Forms.TextBox
        Me.txt_tipcelcli = New System.Windows.Forms.TextBox
        Me.txt_email = New System.Windows.Forms.TextBox
        Me.lbl_celvend = New System.Windows.Forms.Label
        Me.lbl_celcli = New System.Windows.Forms.Label
        Me.lbl_email = New System.Windows.Forms.Label
        Me.FtpConnection1 = New EnterpriseDT.Net.Ftp.FTPConnection(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_up
        '
        Me.btn_up.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_up.Image = CType(resources.GetObject("btn_up.Image"), System.Drawing.Image)
        Me.btn_up.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_up.Location = New System.Drawing.Point(242, 99)
        Me.btn_up.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_up.Name = "btn_up"
        Me.btn_up.Size = New System.Drawing.Size(77, 68)
        Me.btn_up.TabIndex = 1
        Me.btn_up.Text = "&Actualizar"
        Me.btn_up.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_up.UseVisualStyleBackColor = True
        '
        'btn_exit
        '
        Me.btn_exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_exit.Image = CType(resources.GetObject("btn_exit.Image"), System.Drawing.Image)
        Me.btn_exit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_exit.Location = New System.Drawing.Point(325, 99)
        Me.btn_exit.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(77, 68)
        Me.btn_exit.TabIndex = 2
        Me.btn_exit.Text = "&Salir"
        Me.btn_exit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_exit.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txt_celvend)
        Me.GroupBox1.Controls.Add(Me.txt_tipcelvend)
        Me.GroupBox1.Controls.Add(Me.txt_celcli)
        Me.GroupBox1.Controls.Add(Me.txt_tipcelcli)
        Me.GroupBox1.Controls.Add(Me.txt_email)
        Me.GroupBox1.Controls.Add(Me.lbl_celvend)
        Me.GroupBox1.Controls.Add(Me.lbl_celcli)
        Me.GroupBox1.Controls.Add(Me.lbl_email)
        Me.GroupBox1.Location = New System.Drawing.Point(6, -3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(396, 97)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txt_celvend
        '
        Me.txt_celvend.Location = New System.Drawing.Point(161, 64)
        Me.txt_celvend.MaxLength = 7
        Me.txt_celvend.Name = "txt_celvend"
        Me.txt_celvend.Size = New System.Drawing.Size(63, 22)
        Me.txt_celvend.TabIndex = 4
        '
        'txt_tipcelvend
        '
        Me.txt_tipcelvend.Location = New System.Drawing.Point(114, 64)
        Me.txt_tipcelvend.MaxLength = 3
        Me.txt_tipcelvend.Name = "txt_tipcelvend"
        Me.txt_tipcelvend.Size = New System.Drawing.Size(32, 22)
        Me.txt_tipcelvend.TabIndex = 3
        Me.txt_tipcelvend.Text = "4"
        '
        'txt_celcli
        '
        Me.txt_celcli.Location = New System.Drawing.Point(161, 38)
        Me.txt_celcli.MaxLength = 7
        Me.txt_celcli.Name = "txt_celcli"
        Me.txt_celcli.Size = New System.Drawing.Size(63, 22)
        Me.txt_celcli.TabIndex = 2
        '
        'txt_tipcelcli
        '
        Me.txt_tipcelcli.Location = New System.Drawing.Point(114, 38)
        Me.txt_tipcelcli.MaxLength = 3
        Me.txt_tipcelcli.Name = "txt_tipcelcli"
        Me.txt_tipcelcli.Size = New System.Drawing.Size(32, 22)
        Me.txt_tipcelcli.TabIndex = 1
        Me.txt_tipcelcli.Text = "4"
        '
        'txt_email
        '
        Me.txt_email.Location = New System.Drawing.Point(114, 12)
        Me.txt_email.Name = "txt_email"
        Me.txt_email.Size = New System.Drawing.Size(274, 22)
        Me.txt_email.TabIndex = 0
        '
        'lbl_celvend
        '
        Me.lbl_celvend.AutoSize = True
        Me.lbl_celvend.Location = New System.Drawing.Point(5, 67)
        Me.lbl_celvend.Name = "lbl_celvend"
        Me.lbl_celvend.Size = New System.Drawing.Size(103, 16)
        Me.lbl_celvend.TabIndex = 12
        Me.lbl_celvend.Text = "Celular vendedor"
        '
        'lbl_celcli
        '
        Me.lbl_celcli.AutoSize = True
        Me.lbl_celcli.Location = New System.Drawing.Point(18, 41)
        Me.lbl_celcli.Name = "lbl_celcli"
        Me.lbl_celcli.Size = New System.Drawing.Size(90, 16)
        Me.lbl_celcli.TabIndex = 11
        Me.lbl_celcli.Text = "Celular cliente"
        '
        'lbl_email
        '
        Me.lbl_email.AutoSize = True
        Me.lbl_email.Location = New System.Drawing.Point(63, 15)
        Me.lbl_email.Name = "lbl_email"
        Me.lbl_email.Size = New System.Drawing.Size(45, 16)
        Me.lbl_email.TabIndex = 10
        Me.lbl_email.Text = "E-mail"
        '
        'FtpConnection1
        '
        Me.FtpConnection1.ParentControl = Me
        Me.FtpConnection1.TransferNotifyInterval = CType(4096, Long)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(148, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(12, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "-"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(148, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 16)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "-"
        '
        'frm_datos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(407, 173)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btn_up)
        Me.Controls.Add(Me.btn_exit)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frm_datos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Actualización de datos"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_up As System.Windows.Forms.Button
    Friend WithEvents btn_exit As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_celvend As System.Windows.Forms.TextBox
    Friend WithEvents txt_tipcelvend As System.Windows.Forms.TextBox
    Friend WithEvents txt_celcli As System.Windows.Forms.TextBox
    Friend WithEvents txt_tipcelcli As System.Windows.Forms.TextBox
    Friend WithEvents txt_email As System.Windows.Forms.TextBox
    Friend WithEvents lbl_celvend As System.Windows.Forms.Label
    Friend WithEvents lbl_celcli As System.Windows.Forms.Label
    Friend WithEvents lbl_email As System.Windows.Forms.Label
    Friend WithEvents FtpConnection1 As EnterpriseDT.Net.Ftp.FTPConnection
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
