Option Compare Text
Imports System.Data.OleDb
Public Class frm_datos
    Private objseguridad As New Seguridad
    Dim con_server, con_login, con_pass, con_pasivo As String

    Private Sub frm_datos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Reset on every close; Escape and Salir both go through Close, so they land here too.
        frm_main.openDatos = False
    End Sub

    Private Sub frm_datos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_datos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Resolucion de pantalla
        If Screen.PrimaryScreen.Bounds.Width <= 1024 And Screen.PrimaryScreen.Bounds.Height <= 768 Then
            Me.WindowState = Windows.Forms.FormWindowState.Maximized
        End If

        Try
            Using cn As New Data.OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                cn.Open()

                Dim ssql As String = ""
                ssql = "Select con_server, con_login, con_pass, con_dirped, con_dpp, con_insta, con_pasivo From config Where con_id = ?"
                ' OLE DB binds "?" placeholders by position; the parameter name is not used for
                ' matching.
                Dim _command As New OleDbCommand(ssql, cn)
                _command.Parameters.AddWithValue("@con_id", frm_main.cliente)
                Dim _Adapter As New OleDbDataAdapter()

                Dim _Dataset As New DataSet()
                _Adapter.SelectCommand = _command
                _Adapter.SelectCommand.CommandType = CommandType.Text
                _Adapter.Fill(_Dataset)

                ' With no matching row, the connection fields stay Nothing, and the file path and
                ' upload use them as they are.
                If _Dataset.Tables.Count > 0 Then
                    If _Dataset.Tables(0).Rows.Count > 0 Then
                        con_server = _Dataset.Tables(0).Rows(0).Item("con_server").ToString
                        con_login = _Dataset.Tables(0).Rows(0).Item("con_login").ToString
                        objseguridad.texto = _Dataset.Tables(0).Rows(0).Item("con_pass").ToString
                        objseguridad.desencripta()
                        con_pass = objseguridad.rdesencripta
                        con_pasivo = _Dataset.Tables(0).Rows(0).Item("con_pasivo").ToString
                    End If
                End If

                cn.Close()
            End Using

            If My.Computer.FileSystem.FileExists(System.AppDomain.CurrentDomain.BaseDirectory & "EdoCta\" & con_login & "\datos.txt") Then
                Dim oLeer As New System.IO.StreamReader(System.AppDomain.CurrentDomain.BaseDirectory & "EdoCta\" & con_login & "\datos.txt")
                Dim linea As String = ""
                Dim intPos As Integer = 0
                Dim email As String = ""
                Dim cliente As String = ""
                Dim vendedor As String = ""

                ' Every line read overwrites the fields, so with several lines the last one wins.
                ' The expected format is the one btn_up_Click writes:
                ' e-mail|prefix+number|prefix+number.
                Do
                    linea = oLeer.ReadLine
                    If Not IsNothing(linea) Then
                        ' InStr is 1-based, so intPos - 1 is the length before the bar and
                        ' Substring(intPos) starts just after it. A line with no "|" makes intPos
                        ' 0, and Substring throws into the Catch.
                        intPos = InStr(linea, "|")
                        email = linea.Substring(0, intPos - 1)
                        linea = linea.Substring(intPos)

                        intPos = InStr(linea, "|")
                        cliente = linea.Substring(0, intPos - 1)
                        linea = linea.Substring(intPos)
                        vendedor = linea

                        txt_email.Text = email
                        ' The first 3 characters are the prefix and the rest is the number. For
                        ' example, "4141234567" splits into "414" and "1234567", matching
                        ' MaxLength 3 and 7.
                        txt_tipcelcli.Text = Mid(cliente, 1, 3)
                        txt_celcli.Text = Mid(cliente, 4)
                        txt_tipcelvend.Text = Mid(vendedor, 1, 3)
                        txt_celvend.Text = Mid(vendedor, 4)
                    End If
                Loop While linea IsNot Nothing

                oLeer.Close()

                txt_email.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "frm_datos_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function validar_Mail(ByVal sMail As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(sMail, "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$")
    End Function

    Private Sub btn_up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_up.Click
        If Not validar_Mail(txt_email.Text) Then
            MessageBox.Show("Debe indicar un e-mail válido", "Actualización de datos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If txt_tipcelcli.Text = "" Or txt_celcli.Text = "" Or txt_tipcelvend.Text = "" Or txt_celvend.Text = "" Then
            MessageBox.Show("Todos los campos son obligatorios", "Actualización de datos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' MaxLength caps these boxes at 3 and 7, so "less than" here means the lengths must be
        ' exactly 3 and 7.
        If Len(txt_tipcelcli.Text) < 3 Or Len(txt_celcli.Text) < 7 Or Len(txt_tipcelvend.Text) < 3 Or Len(txt_celvend.Text) < 7 Then
            MessageBox.Show("Los códigos de telefonía son de 3 caracteres y los números de 7 caracteres", "Actualización de datos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Only these five prefixes are accepted. The KeyPress filters only limit which digits can
        ' be typed.
        If txt_tipcelcli.Text <> "412" And txt_tipcelcli.Text <> "414" And txt_tipcelcli.Text <> "416" And txt_tipcelcli.Text <> "424" And txt_tipcelcli.Text <> "426" Then
            MessageBox.Show("Debe indicar un código de telefonía válido", "Actualización de datos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If txt_tipcelvend.Text <> "412" And txt_tipcelvend.Text <> "414" And txt_tipcelvend.Text <> "416" And txt_tipcelvend.Text <> "424" And txt_tipcelvend.Text <> "426" Then
            MessageBox.Show("Debe indicar un código de telefonía válido", "Actualización de datos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Try
            Dim txt_write As System.IO.StreamWriter
            ' False overwrites the file, so it always holds a single line in the format
            ' frm_datos_Load parses. It is written before the upload, so the local copy changes
            ' even if FTP fails.
            txt_write = New System.IO.StreamWriter(System.AppDomain.CurrentDomain.BaseDirectory & "EdoCta\" & con_login & "\datos.txt", False)
            txt_write.WriteLine(txt_email.Text & "|" & txt_tipcelcli.Text & txt_celcli.Text & "|" & txt_tipcelvend.Text & txt_celvend.Text)
            txt_write.Close()

            ' Close any earlier session so the settings below take effect on a fresh connection.
            If FtpConnection1.IsConnected Then
                FtpConnection1.Close()
            End If

            frm_main.tsl_registro.Text = "Conectando con el servidor de Nortavia"
            ' Lets the status label repaint before Connect blocks the UI thread.
            My.Application.DoEvents()

            FtpConnection1.ServerAddress = con_server
            ' The port is fixed; the config row only supplies the address, login, password and
            ' mode.
            FtpConnection1.ServerPort = 21
            FtpConnection1.UserName = con_login
            FtpConnection1.Password = con_pass
            FtpConnection1.SynchronizePassiveConnections = False
            FtpConnection1.TransferType = EnterpriseDT.Net.Ftp.FTPTransferType.BINARY

            ' con_pasivo is a String compared with a number, so VB converts it: "0" gives active
            ' mode, any other number gives passive, and a non-numeric value throws, which the
            ' Catch below reports.
            If con_pasivo = 0 Then
                FtpConnection1.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.ACTIVE
            Else
                FtpConnection1.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.PASV
            End If

            FtpConnection1.Connect()
            My.Application.DoEvents()

            frm_main.tsl_registro.Text = "Enviando archivo de datos"
            My.Application.DoEvents()

            FtpConnection1.GetURL()

            FtpConnection1.UploadFile(System.AppDomain.CurrentDomain.BaseDirectory & "EdoCta\" & con_login & "\datos.txt", "datos.txt")
            My.Application.DoEvents()

            If FtpConnection1.IsConnected Then
                FtpConnection1.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btn_up_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txt_email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_email.GotFocus
        txt_email.SelectAll()
    End Sub

    Private Sub txt_email_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_email.KeyDown
        If e.KeyValue = Keys.Enter Then
            ' Lowercased both on Enter and on Leave, so the saved e-mail is lowercase however the
            ' user leaves the box.
            txt_email.Text = LCase(txt_email.Text)
            txt_tipcelcli.Focus()
        End If
    End Sub

    Private Sub txt_email_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_email.KeyPress
        ' Codes up to 8, which include Backspace, pass the filter. Enter (13) is swallowed here,
        ' and moving focus is done in KeyDown.
        If InStr("abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789.-_@", e.KeyChar) = 0 And Asc(e.KeyChar) > 8 Then e.Handled = True
        If Asc(e.KeyChar) = 13 Then e.Handled = True
    End Sub

    Private Sub txt_email_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_email.Leave
        txt_email.Text = LCase(txt_email.Text)
    End Sub

    Private Sub txt_tipcelcli_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_tipcelcli.GotFocus
        txt_tipcelcli.SelectAll()
    End Sub

    Private Sub txt_tipcelcli_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_tipcelcli.KeyDown
        If e.KeyValue = Keys.Enter Then
            txt_celcli.Focus()
        End If
    End Sub

    Private Sub txt_tipcelcli_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_tipcelcli.KeyPress
        ' "1246" covers every digit in the accepted prefixes; the full prefix check is in
        ' btn_up_Click.
        If InStr("1246", e.KeyChar) = 0 And Asc(e.KeyChar) > 8 Then e.Handled = True
        If Asc(e.KeyChar) = 13 Then e.Handled = True
    End Sub

    Private Sub txt_celcli_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_celcli.GotFocus
        txt_celcli.SelectAll()
    End Sub

    Private Sub txt_celcli_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_celcli.KeyDown
        If e.KeyValue = Keys.Enter Then
            txt_tipcelvend.Focus()
        End If
    End Sub

    Private Sub txt_celcli_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_celcli.KeyPress
        ' Digits only; Backspace passes because its code is 8.
        If InStr("0123456789", e.KeyChar) = 0 And Asc(e.KeyChar) > 8 Then e.Handled = True
        If Asc(e.KeyChar) = 13 Then e.Handled = True
    End Sub

    Private Sub txt_tipcelvend_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_tipcelvend.GotFocus
        txt_tipcelvend.SelectAll()
    End Sub

    Private Sub txt_tipcelvend_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_tipcelvend.KeyDown
        If e.KeyValue = Keys.Enter Then
            txt_celvend.Focus()
        End If
    End Sub

    Private Sub txt_tipcelvend_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_tipcelvend.KeyPress
        If InStr("1246", e.KeyChar) = 0 And Asc(e.KeyChar) > 8 Then e.Handled = True
        If Asc(e.KeyChar) = 13 Then e.Handled = True
    End Sub

    Private Sub txt_celvend_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_celvend.GotFocus
        txt_celvend.SelectAll()
    End Sub

    Private Sub txt_celvend_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_celvend.KeyDown
        If e.KeyValue = Keys.Enter Then
            btn_up.Focus()
        End If
    End Sub

    Private Sub txt_celvend_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_celvend.KeyPress
        If InStr("0123456789", e.KeyChar) = 0 And Asc(e.KeyChar) > 8 Then e.Handled = True
        If Asc(e.KeyChar) = 13 Then e.Handled = True
    End Sub

    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        Me.Close()
    End Sub

End Class
