' Shows and edits one set of access settings: a server name, four directory paths and a passive
' flag, kept in the acceso table of the database named by the cs_prinelia connection string. On
' load, cargar copies the first acceso row into the text boxes and check box. btn_up writes them
' back to every row of acceso and, in the same transaction, to every row of config, where the
' dirfac and dirfal paths get each row's con_login spliced in. The key handlers limit what can be
' typed and let Enter step through the fields in order. Option Compare Text makes every InStr here
' case-insensitive, including the c0000 search.
Option Compare Text
Imports System.Data.OleDb
Imports System.Configuration
Public Class frm_acceso
    Private Sub frm_acceso_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, whether by Escape, btn_exit or the window's close box, so
        ' frm_main.openAccess is always False once this form is gone.
        frm_main.openAccess = False
    End Sub
    Private Sub frm_acceso_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub frm_acceso_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Maximizes only when both sides fit within 1024 x 768: a 1024 x 768 screen maximizes, a
        ' 1280 x 768 one keeps the designed size.
        If Screen.PrimaryScreen.Bounds.Width <= 1024 And Screen.PrimaryScreen.Bounds.Height <= 768 Then
            Me.WindowState = FormWindowState.Maximized
        End If
        cargar()
    End Sub
    Private Sub cargar()
        Try
            Dim dscon As OleDbCommand = Nothing
            Dim daacc As New OleDbDataAdapter()
            Dim dtacc As New DataSet()
            Dim sql As String
            ' If "cs_prinelia" is absent from the config file, ToString on Nothing throws, and the
            ' error is shown by the handler below.
            Using conpfld As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString())
                conpfld.Open()
                ' Only the first returned row is used; if acceso is empty, the controls keep
                ' whatever text and check state they already had.
                sql = "Select acc_server, acc_dirinv, acc_dirped, acc_dirfac, acc_dirfal, acc_pasivo From acceso"
                dscon = New OleDbCommand(sql, conpfld)
                daacc.SelectCommand = dscon
                daacc.SelectCommand.CommandType = CommandType.Text
                daacc.Fill(dtacc)
                If dtacc.Tables.Count > 0 Then
                    If dtacc.Tables(0).Rows.Count > 0 Then
                        Me.txt_server.Text = dtacc.Tables(0).Rows(0)("acc_server").ToString
                        Me.txt_dirinv.Text = dtacc.Tables(0).Rows(0)("acc_dirinv").ToString
                        Me.txt_dirped.Text = dtacc.Tables(0).Rows(0)("acc_dirped").ToString
                        Me.txt_dirfac.Text = dtacc.Tables(0).Rows(0)("acc_dirfac").ToString
                        Me.txt_dirfal.Text = dtacc.Tables(0).Rows(0)("acc_dirfal").ToString
                        ' Any stored value other than the text 0, including an empty or null
                        ' value, checks the box; btn_up only ever writes 0 or 1.
                        If dtacc.Tables(0).Rows(0)("acc_pasivo").ToString = "0" Then
                            Me.chk_pasivo.Checked = False
                        Else
                            Me.chk_pasivo.Checked = True
                        End If
                    End If
                End If
                conpfld.Close()
            End Using
        Catch ex As Exception
            ' A failure partway through leaves the fields filled up to that point, and the form
            ' still opens.
            MessageBox.Show(ex.Message, "cargar", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        Me.Close()
    End Sub
    Private Sub txt_server_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_server.GotFocus
        ' Selecting all on focus means typing replaces the whole value instead of inserting into
        ' it; each text box does the same.
        Me.txt_server.SelectAll()
    End Sub
    Private Sub txt_server_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_server.KeyDown
        ' Enter jumps from the server straight to the check box, skipping the directory boxes,
        ' which chain dirinv, dirped, dirfac, dirfal and then btn_up.
        If e.KeyValue = Keys.Enter Then
            Me.chk_pasivo.Focus()
        End If
    End Sub

    Private Sub txt_server_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_server.KeyPress
        ' Keeps only dot, digits and letters; codes up to 8, such as backspace, pass through so
        ' editing still works. A hyphen or space is swallowed, so a server name containing them
        ' cannot be typed.
        If InStr(".0123456789abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ", e.KeyChar) = 0 And Asc(e.KeyChar) > 8 Then
            e.Handled = True
        End If
        ' Enter never reaches the box as a character; moving on is left to KeyDown.
        If Asc(e.KeyChar) = 13 Then e.Handled = True

    End Sub
    Private Sub txt_dirinv_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_dirinv.GotFocus
        Me.txt_dirinv.SelectAll()
    End Sub
    Private Sub txt_dirinv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_dirinv.KeyDown
        If e.KeyValue = Keys.Enter Then
            Me.txt_dirped.Focus()
        End If
    End Sub
    Private Sub txt_dirinv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_dirinv.KeyPress
        ' Directory boxes take slash in place of dot, so a path is typed with forward slashes;
        ' backslash, colon, dot and space are swallowed.
        If InStr("/0123456789abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ", e.KeyChar) = 0 And Asc(e.KeyChar) > 8 Then
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 13 Then e.Handled = True
    End Sub
    Private Sub txt_dirped_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_dirped.GotFocus
        Me.txt_dirped.SelectAll()
    End Sub
    Private Sub txt_dirped_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_dirped.KeyDown
        If e.KeyValue = Keys.Enter Then
            Me.txt_dirfac.Focus()
        End If
    End Sub
    Private Sub txt_dirped_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_dirped.KeyPress
        If InStr("/0123456789abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ", e.KeyChar) = 0 And Asc(e.KeyChar) > 8 Then
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 13 Then e.Handled = True
    End Sub
    Private Sub txt_dirfac_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_dirfac.GotFocus
        Me.txt_dirfac.SelectAll()
    End Sub
    Private Sub txt_dirfac_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_dirfac.KeyDown
        If e.KeyValue = Keys.Enter Then
            Me.txt_dirfal.Focus()
        End If
    End Sub
    Private Sub txt_dirfac_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_dirfac.KeyPress
        If InStr("/0123456789abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ", e.KeyChar) = 0 And Asc(e.KeyChar) > 8 Then
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 13 Then e.Handled = True
    End Sub
    Private Sub txt_dirfal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_dirfal.GotFocus
        Me.txt_dirfal.SelectAll()
    End Sub
    Private Sub txt_dirfal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_dirfal.KeyDown
        If e.KeyValue = Keys.Enter Then
            Me.btn_up.Focus()
        End If
    End Sub
    Private Sub txt_dirfal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_dirfal.KeyPress
        If InStr("/0123456789abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ", e.KeyChar) = 0 And Asc(e.KeyChar) > 8 Then
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 13 Then e.Handled = True
    End Sub
    Private Sub btn_up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_up.Click
        Try
            Dim optPasivo As Integer = 0
            Dim dscon As OleDbCommand = Nothing
            Dim sql As String
            Using conpfld As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString())
                conpfld.Open()
                If Me.chk_pasivo.Checked = False Then
                    optPasivo = 0
                Else
                    optPasivo = 1
                End If
                ' optPasivo is 0 or 1, so it is joined into the SQL text. The text fields go
                ' through positional ? parameters, so the AddWithValue calls must keep the
                ' placeholder order. With no WHERE clause, every row of acceso is overwritten.
                sql = "Update acceso Set acc_server = ?, acc_dirinv = ?," & _
                            " acc_dirped = ?, acc_dirfac = ?," & _
                            " acc_dirfal = ?, acc_pasivo = " & optPasivo & ""
                ' One transaction: if the config update fails, acceso keeps its old values too.
                Dim tr As OleDbTransaction = conpfld.BeginTransaction()
                dscon = New OleDbCommand(sql, conpfld, tr)
                dscon.Parameters.AddWithValue("?", Me.txt_server.Text)
                dscon.Parameters.AddWithValue("?", Me.txt_dirinv.Text)
                dscon.Parameters.AddWithValue("?", Me.txt_dirped.Text)
                dscon.Parameters.AddWithValue("?", Me.txt_dirfac.Text)
                dscon.Parameters.AddWithValue("?", Me.txt_dirfal.Text)
                dscon.ExecuteNonQuery()
                ' config has no WHERE either, so every row gets the same server and paths. The
                ' exception is con_dirfac and con_dirfal, which are rebuilt per row around that
                ' row's own con_login.
                sql = "Update config Set con_server = ?, con_dirinv = ?," & _
                            " con_dirped = ?, con_dirfac = ? + con_login + ?," & _
                            " con_dirfal = ? + con_login + ?," & _
                            " con_pasivo = " & optPasivo & ""
                dscon = New OleDbCommand(sql, conpfld, tr)
                dscon.Parameters.AddWithValue("?", Me.txt_server.Text)
                dscon.Parameters.AddWithValue("?", Me.txt_dirinv.Text)
                dscon.Parameters.AddWithValue("?", Me.txt_dirped.Text)
                ' Fills con_dirfac with the part of txt_dirfac before "c0000", then each row's
                ' con_login, then the part after it. For "fac/c0000/x" that gives "fac/" +
                ' con_login + "/x". Without "c0000" InStr returns 0, Mid gets length -1 and
                ' throws, and the transaction is not committed, so neither table changes.
                dscon.Parameters.AddWithValue("?", Mid(Me.txt_dirfac.Text, 1, InStr(Me.txt_dirfac.Text, "c0000") - 1))
                ' Start is just past the five characters of c0000; asking for Len characters runs
                ' to the end, because Mid stops at the string's end.
                dscon.Parameters.AddWithValue("?", Mid(Me.txt_dirfac.Text, InStr(Me.txt_dirfac.Text, "c0000") + 5, Len(Me.txt_dirfac.Text)))
                ' Same split for txt_dirfal: with "fal/c0000" the prefix is "fal/" and the suffix
                ' is empty, giving "fal/" + con_login. Because of Option Compare Text, "C0000"
                ' also matches.
                dscon.Parameters.AddWithValue("?", Mid(Me.txt_dirfal.Text, 1, InStr(Me.txt_dirfal.Text, "c0000") - 1))
                dscon.Parameters.AddWithValue("?", Mid(Me.txt_dirfal.Text, InStr(Me.txt_dirfal.Text, "c0000") + 5, Len(Me.txt_dirfal.Text)))
                dscon.ExecuteNonQuery()
                ' Only here do both updates become permanent; an exception in either command skips
                ' this line.
                tr.Commit()
                ' The running application keeps its old values until restart, and the form stays
                ' open after saving.
                MessageBox.Show("Acceso modificado. Reinicie la aplicación para recargar los datos", "Configuración de acceso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                conpfld.Close()
            End Using
        Catch ex As Exception
            ' Any failure ends here without committing, including a dirfac or dirfal path that
            ' lacks c0000.
            MessageBox.Show(ex.Message, "btn_up_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
