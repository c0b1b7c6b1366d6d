' Maintains the rows of the config table through a grid and a set of text boxes. The grid lists
' each row's id and name, a double-click loads one row for editing, and the add, update and delete
' buttons write back through OleDb using the cs_prinelia connection string. Load first copies the
' acceso row into form fields, and those fields become the server, directory and pasivo values of
' every row inserted or updated, so they are empty until Load has read them. hab and deshab switch
' between add mode and edit mode, and each completed write reloads the grid and resets the boxes
' to their defaults. Each login also owns four folders under the application's base directory,
' which are created on add or update and removed on delete. Option Compare Text makes string
' comparisons here case-insensitive, including the correlativo checks.
Option Compare Text

Public Class frm_config

    ''' <summary>
    ''' A single Seguridad instance is shared by add, update and double-click. Each use sets texto,
    ''' then calls encripta or desencripta, then reads rencripta or rdesencripta, so texto must be
    ''' set again before every call.
    ''' </summary>
    Private objseguridad As New Seguridad

    ''' <summary>
    ''' Holds the value txt_corre had when it last got focus. The KeyDown and Leave handlers restore
    ''' this value when the typed one sorts lower.
    ''' </summary>
    Dim correla As String = ""
    ''' <summary>
    ''' Filled by Load from the acceso row and left empty if that read fails or finds no row. These
    ''' act as templates copied into every inserted or updated config row.
    ''' </summary>
    Dim acc_server As String = ""
    Dim acc_dirinv As String = ""
    Dim acc_dirped As String = ""
    ''' <summary>
    ''' acc_dirfac and acc_dirfal must contain the marker c0000, which add and update replace with
    ''' the login. Without the marker, the Mid call gets a negative length and throws.
    ''' </summary>
    Dim acc_dirfac As String = ""
    Dim acc_dirfal As String = ""
    ''' <summary>
    ''' Load assigns a column value's text to this Integer by implicit conversion. Text that is not
    ''' numeric throws, and the Catch in Load reports it.
    ''' </summary>
    Dim acc_pasivo As Integer = 0
    ''' <summary>
    ''' Holds the stored con_corre of the row loaded by a double-click. btn_up refuses to save a
    ''' correlativo that sorts below it.
    ''' </summary>
    Dim correlativo As String = ""

    Private Sub frm_config_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close path, including Escape, the exit button and the window's own close
        ' box, so the main form's openConfig flag is always cleared.
        frm_main.openConfig = False
    End Sub

    Private Sub frm_config_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.Escape) Then
            Me.Close()
        End If

    End Sub

    Private Sub frm_config_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Configuramos la resolucion del formulario
        If Screen.PrimaryScreen.Bounds.Width <= 1024 And Screen.PrimaryScreen.Bounds.Height <= 768 Then
            Me.WindowState = FormWindowState.Maximized
        End If

        Try
            Dim objcmd As OleDb.OleDbCommand = Nothing
            Dim strsql As String
            Dim Adaptador As New OleDb.OleDbDataAdapter
            Dim dst As New DataSet
            Using conn As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                conn.Open()
                strsql = "Select acc_server, acc_dirinv, acc_dirped, acc_dirfac, acc_dirfal, acc_pasivo From acceso"
                objcmd = New OleDb.OleDbCommand(strsql, conn)

                Adaptador.SelectCommand = objcmd
                Adaptador.SelectCommand.CommandType = CommandType.Text
                Adaptador.Fill(dst)

                ' Only the first row of acceso is read. Any further rows are ignored.
                If dst.Tables.Count > 0 Then
                    If dst.Tables(0).Rows.Count > 0 Then
                        acc_server = dst.Tables(0).Rows(0).Item("acc_server").ToString
                        acc_dirinv = dst.Tables(0).Rows(0).Item("acc_dirinv").ToString
                        acc_dirped = dst.Tables(0).Rows(0).Item("acc_dirped").ToString
                        acc_dirfac = dst.Tables(0).Rows(0).Item("acc_dirfac").ToString
                        acc_dirfal = dst.Tables(0).Rows(0).Item("acc_dirfal").ToString
                        ' If this conversion throws, the fields assigned above keep their new
                        ' values and acc_pasivo stays 0.
                        acc_pasivo = dst.Tables(0).Rows(0).Item("acc_pasivo").ToString
                    End If
                End If
                conn.Close()
            End Using

        Catch ex As Exception
            ' The error is shown and Load continues, so the grid still fills even when acceso
            ' could not be read.
            MessageBox.Show(ex.Message, "frm_config_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Six-digit default correlativo for a new row. btn_clean and the post-write resets use the
        ' same value.
        txt_corre.Text = "000001"

        frm_main.tsl_registro.Text = ""
        ' Lets the cleared status label repaint before the grid query runs on the UI thread.
        My.Application.DoEvents()

        ' Fills the grid first, then puts the buttons into add mode.
        Call cargar()
        Call hab()

    End Sub

    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        Me.Close()
    End Sub

    Private Sub cargar()
        Try
            Using conn As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                conn.Open()
                ' The grid is cleared before the query, so a failed query leaves it empty rather
                ' than stale.
                dg_config.Rows.Clear()
                ' Blocks the UI thread for half a second before the query runs.
                System.Threading.Thread.Sleep(500)
                Dim strsql As String = "Select * From config"
                Dim objcmd As New OleDb.OleDbCommand(strsql, conn)

                Dim Adaptador As New OleDb.OleDbDataAdapter
                Dim dst As New DataSet
                Adaptador.SelectCommand = objcmd
                Adaptador.SelectCommand.CommandType = CommandType.Text
                Adaptador.Fill(dst)
                If dst.Tables.Count > 0 Then
                    If dst.Tables(0).Rows.Count > 0 Then
                        Dim i As Integer = 0
                        For i = 0 To dst.Tables(0).Rows.Count - 1
                            Dim objrow As DataRow = dst.Tables(0).Rows(i)
                            ' Column 0 receives con_id and column 1 receives con_nombre. The
                            ' double-click handler reads the cells back by these indexes.
                            dg_config.Rows.Add(objrow.Item("con_id"), objrow.Item("con_nombre").ToString)
                            objrow = Nothing
                        Next
                    End If
                End If
                conn.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "cargar", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub hab()
        ' Add mode: only Add is usable, because update and delete need a row loaded by a
        ' double-click.
        btn_add.Enabled = True
        btn_up.Enabled = False
        btn_del.Enabled = False
    End Sub

    Private Sub deshab()
        ' Edit mode, entered after a double-click loads a row: Add is off, and Update and Delete
        ' act on txt_codigo.
        btn_add.Enabled = False
        btn_up.Enabled = True
        btn_del.Enabled = True
    End Sub

    Private Sub btn_clean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_clean.Click
        ' Reloads the grid and returns to add mode with default values. txt_codigo keeps its last
        ' id, but Update and Delete are disabled until the next double-click.
        cargar()
        hab()
        txt_nombre.Enabled = True
        txt_nombre.Text = ""
        txt_login.Text = ""
        txt_pass.Text = ""
        txt_dpp.Text = ""
        txt_nroinstal.Text = "001"
        txt_corre.Text = "000001"
        txt_nombre.Focus()
    End Sub

    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        Try
            Dim objcmd As OleDb.OleDbCommand = Nothing
            Dim strsql As String

            ' All six boxes must be non-empty. Or evaluates every test, and any blank one stops
            ' the insert before a connection opens.
            If txt_nombre.Text = "" Or txt_login.Text = "" Or txt_pass.Text = "" Or txt_dpp.Text = "" Or txt_nroinstal.Text = "" Or txt_corre.Text = "" Then
                MessageBox.Show("Faltan datos por ingresar", "Configuración de clientes", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Using conn As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                    conn.Open()

                    'Verificamos que no este ya en la base de datos....
                    strsql = "Select * From config Where con_nombre = ? Or con_login = ?"
                    objcmd = New OleDb.OleDbCommand(strsql, conn)
                    objcmd.Parameters.AddWithValue("@con_nombre", txt_nombre.Text)
                    objcmd.Parameters.AddWithValue("@con_login", txt_login.Text)
                    ' ExecuteScalar returns the first column of the first matching row. With no
                    ' match it returns Nothing, which converts to 0 here, so c = 0 means neither
                    ' the name nor the login is in use.
                    Dim c As Integer = objcmd.ExecuteScalar

                    If c = 0 Then

                        ' The typed password is encrypted before the insert, and rencripta
                        ' supplies the stored value.
                        objseguridad.texto = txt_pass.Text
                        objseguridad.encripta()
                        'insertamos el registro
                        strsql = "Insert Into config (con_nombre, con_server, con_login, con_pass, con_dirinv, con_dirped, con_dirfac, con_dirfal, con_dpp, con_corre, con_insta, con_pasivo) Values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                        ' OleDb binds ? placeholders by position, not by name, so the order of the
                        ' AddWithValue calls must match the column list exactly.
                        objcmd = New OleDb.OleDbCommand(strsql, conn)
                        ' The name is stored upper-cased, matching what the Leave and Enter
                        ' handlers of txt_nombre show.
                        objcmd.Parameters.AddWithValue("@con_nombre", UCase(txt_nombre.Text))
                        objcmd.Parameters.AddWithValue("@con_server", acc_server)
                        objcmd.Parameters.AddWithValue("@con_login", txt_login.Text)
                        objcmd.Parameters.AddWithValue("@con_pass", objseguridad.rencripta)
                        objcmd.Parameters.AddWithValue("@con_dirinv", acc_dirinv)
                        objcmd.Parameters.AddWithValue("@con_dirped", acc_dirped)
                        ' Replaces the first c0000 (any case) in the template with the login. For
                        ' example, a\c0000\b with login c12 gives InStr 3, Mid(1,2) = a\, then
                        ' c12, then Mid from 8 = \b, so the result is a\c12\b.
                        objcmd.Parameters.AddWithValue("@con_dirfac", Mid(acc_dirfac, 1, InStr(acc_dirfac, "c0000", CompareMethod.Text) - 1) & txt_login.Text & Mid(acc_dirfac, InStr(acc_dirfac, "c0000", CompareMethod.Text) + 5, Len(acc_dirfac)))
                        objcmd.Parameters.AddWithValue("@con_dirfal", Mid(acc_dirfal, 1, InStr(acc_dirfal, "c0000", CompareMethod.Text) - 1) & txt_login.Text & Mid(acc_dirfal, InStr(acc_dirfal, "c0000", CompareMethod.Text) + 5, Len(acc_dirfal)))
                        objcmd.Parameters.AddWithValue("@con_dpp", txt_dpp.Text)
                        objcmd.Parameters.AddWithValue("@con_corre", txt_corre.Text)
                        objcmd.Parameters.AddWithValue("@con_insta", txt_nroinstal.Text)
                        objcmd.Parameters.AddWithValue("@con_pasivo", acc_pasivo)
                        objcmd.ExecuteNonQuery()

                        With My.Computer.FileSystem

                            ' Creates the login's Facturas, Fallas, Pedidos and EdoCta folders
                            ' under the executable's directory. Folders that already exist are
                            ' left untouched.
                            If Not .DirectoryExists(AppDomain.CurrentDomain.BaseDirectory() & "Facturas\" & txt_login.Text) Then .CreateDirectory(AppDomain.CurrentDomain.BaseDirectory() & "Facturas\" & txt_login.Text)
                            If Not .DirectoryExists(AppDomain.CurrentDomain.BaseDirectory() & "Fallas\" & txt_login.Text) Then .CreateDirectory(AppDomain.CurrentDomain.BaseDirectory() & "Fallas\" & txt_login.Text)
                            If Not .DirectoryExists(AppDomain.CurrentDomain.BaseDirectory() & "Pedidos\" & txt_login.Text) Then .CreateDirectory(AppDomain.CurrentDomain.BaseDirectory() & "Pedidos\" & txt_login.Text)
                            If Not .DirectoryExists(AppDomain.CurrentDomain.BaseDirectory() & "EdoCta\" & txt_login.Text) Then .CreateDirectory(AppDomain.CurrentDomain.BaseDirectory() & "EdoCta\" & txt_login.Text)

                        End With
                    Else
                        MessageBox.Show("Esa configuración ya existe", "Configuración de clientes", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    conn.Close()
                End Using
                ' This runs whether or not the insert happened, so a duplicate entry also reloads
                ' the grid and clears the boxes.
                Call cargar()
                Call hab()
                txt_nombre.Text = ""
                txt_login.Text = ""
                txt_pass.Text = ""
                txt_dpp.Text = ""
                txt_nroinstal.Text = "001"
                txt_corre.Text = "000001"
                txt_nombre.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btn_add_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_up.Click
        Try
            Dim objcmd As OleDb.OleDbCommand = Nothing
            Dim strsql As String
            ' Same six-field check as Add. A blank field stops the update before anything is
            ' encrypted or opened.
            If txt_nombre.Text = "" Or txt_login.Text = "" Or txt_pass.Text = "" Or txt_dpp.Text = "" Or txt_nroinstal.Text = "" Or txt_corre.Text = "" Then
                MessageBox.Show("Faltan datos por ingresar", "Modificando configuración", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Encrypts before the connection opens, and rencripta is read later for con_pass.
                objseguridad.texto = txt_pass.Text
                objseguridad.encripta()

                Using conn As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                    conn.Open()
                    'Verificar que el correlativo es mayor al ya existente y al momento de modificar!!!!!
                    If txt_corre.Text < correlativo Then
                        ' Reached when the new correlativo sorts below the one loaded by the
                        ' double-click. The comparison is on text, so it follows numeric order
                        ' only when both values have the same length, such as six digits. Exit Sub
                        ' leaves inside Using, which still disposes the connection.
                        MessageBox.Show("No puede colocar un correlativo menor al actual", "Modificando configuración", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        txt_corre.Text = correlativo
                        Exit Sub
                    End If
                    ' con_nombre is not in the Set list, so a name cannot change through Update.
                    ' This is why the double-click disables txt_nombre.
                    strsql = "Update config Set con_server = ?, con_login = ?, con_pass = ?, con_dirinv = ?, con_dirped = ?, con_dirfac = ?, con_dirfal = ?, con_dpp = ?, con_corre = ?, con_insta = ?, con_pasivo = ? Where con_id = ?"
                    objcmd = New OleDb.OleDbCommand(strsql, conn)
                    objcmd.Parameters.AddWithValue("@con_server", acc_server)
                    objcmd.Parameters.AddWithValue("@con_login", txt_login.Text)
                    objcmd.Parameters.AddWithValue("@con_pass", objseguridad.rencripta)
                    objcmd.Parameters.AddWithValue("@con_dirinv", acc_dirinv)
                    objcmd.Parameters.AddWithValue("@con_dirped", acc_dirped)
                    objcmd.Parameters.AddWithValue("@con_dirfac", Mid(acc_dirfac, 1, InStr(acc_dirfac, "c0000", CompareMethod.Text) - 1) & txt_login.Text & Mid(acc_dirfac, InStr(acc_dirfac, "c0000", CompareMethod.Text) + 5, Len(acc_dirfac)))
                    objcmd.Parameters.AddWithValue("@con_dirfal", Mid(acc_dirfal, 1, InStr(acc_dirfal, "c0000", CompareMethod.Text) - 1) & txt_login.Text & Mid(acc_dirfal, InStr(acc_dirfal, "c0000", CompareMethod.Text) + 5, Len(acc_dirfal)))
                    objcmd.Parameters.AddWithValue("@con_dpp", txt_dpp.Text)
                    objcmd.Parameters.AddWithValue("@con_corre", txt_corre.Text)
                    objcmd.Parameters.AddWithValue("@con_insta", txt_nroinstal.Text)
                    objcmd.Parameters.AddWithValue("@con_pasivo", acc_pasivo)
                    ' Added last because the Where placeholder comes last. CLng throws on an empty
                    ' or non-numeric txt_codigo, and the Catch reports it.
                    objcmd.Parameters.AddWithValue("@con_id", CLng(txt_codigo.Text))
                    objcmd.ExecuteNonQuery()
                    conn.Close()
                End Using

                ' Ensures the folders exist for the login now typed. Folders of any earlier login
                ' for this row are neither moved nor removed.
                With My.Computer.FileSystem
                    If Not .DirectoryExists(AppDomain.CurrentDomain.BaseDirectory() & "Facturas\" & txt_login.Text) Then .CreateDirectory(AppDomain.CurrentDomain.BaseDirectory() & "Facturas\" & txt_login.Text)
                    If Not .DirectoryExists(AppDomain.CurrentDomain.BaseDirectory() & "Fallas\" & txt_login.Text) Then .CreateDirectory(AppDomain.CurrentDomain.BaseDirectory() & "Fallas\" & txt_login.Text)
                    If Not .DirectoryExists(AppDomain.CurrentDomain.BaseDirectory() & "Pedidos\" & txt_login.Text) Then .CreateDirectory(AppDomain.CurrentDomain.BaseDirectory() & "Pedidos\" & txt_login.Text)
                    If Not .DirectoryExists(AppDomain.CurrentDomain.BaseDirectory() & "EdoCta\" & txt_login.Text) Then .CreateDirectory(AppDomain.CurrentDomain.BaseDirectory() & "EdoCta\" & txt_login.Text)
                End With

                ' Same reset as after Add, plus re-enabling txt_nombre, which edit mode had
                ' disabled.
                Call cargar()
                Call hab()
                txt_nombre.Text = ""
                txt_login.Text = ""
                txt_pass.Text = ""
                txt_dpp.Text = ""
                txt_nroinstal.Text = "001"
                txt_corre.Text = "000001"
                txt_nombre.Enabled = True
                txt_nombre.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btn_up_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click
        Try
            Dim objcmd As OleDb.OleDbCommand = Nothing
            Dim strsql As String

            Using conn As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                ' The connection opens before the confirmation, and answering No simply falls
                ' through to Close.
                conn.open()

                If MessageBox.Show("¿Está seguro que desea eliminar esa configuración?", "Eliminando configuración", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    strsql = "Select Count(con_id) as con_id From config"
                    objcmd = New OleDb.OleDbCommand(strsql, conn)

                    ' Deletion is refused when exactly one config row remains, so the table is
                    ' never emptied through this form.
                    Dim i As Integer = objcmd.ExecuteScalar
                    If i = 1 Then
                        MessageBox.Show("No se puede eliminar. Sólo existe una configuración", "Eliminando configuración", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If

                    strsql = "Select Count(ped_numero) as ped_numero From pedidos Where ped_cli = ?"
                    objcmd = New OleDb.OleDbCommand(strsql, conn)
                    ' pedidos.ped_cli holds the client's con_id.
                    objcmd.Parameters.AddWithValue("@ped_cli", CLng(txt_codigo.Text))
                    i = objcmd.ExecuteScalar
                    ' Any order whose ped_cli matches this id blocks the delete.
                    If i > 0 Then
                        MessageBox.Show("No se puede eliminar. Ese cliente tiene registrado varios pedidos", "Eliminando configuración", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If

                    ' The folders removed below are those of the stored login, not of one typed since.
                    strsql = "Select con_login From config Where con_id = ?"
                    objcmd = New OleDb.OleDbCommand(strsql, conn)
                    objcmd.Parameters.AddWithValue("@con_id", CLng(txt_codigo.Text))
                    ' ExecuteScalar's result is written into the box so the folder deletions below
                    ' use the stored login.
                    txt_login.Text = objcmd.ExecuteScalar

                    'Realizamos el borrado
                    strsql = "Delete * From config Where con_id = ?"
                    objcmd = New OleDb.OleDbCommand(strsql, conn)
                    objcmd.Parameters.AddWithValue("@con_id", CLng(txt_codigo.Text))
                    ' The row is deleted before the folders. A failure while deleting folders is
                    ' reported by the Catch, but the row is already gone.
                    objcmd.ExecuteNonQuery()

                    With My.Computer.FileSystem
                        ' DeleteAllContents removes the folder together with every file and
                        ' subfolder inside it.
                        If .DirectoryExists(AppDomain.CurrentDomain.BaseDirectory() & "Facturas\" & txt_login.Text) Then .DeleteDirectory(AppDomain.CurrentDomain.BaseDirectory() & "Facturas\" & txt_login.Text, FileIO.DeleteDirectoryOption.DeleteAllContents)
                        If .DirectoryExists(AppDomain.CurrentDomain.BaseDirectory() & "Fallas\" & txt_login.Text) Then .DeleteDirectory(AppDomain.CurrentDomain.BaseDirectory() & "Fallas\" & txt_login.Text, FileIO.DeleteDirectoryOption.DeleteAllContents)
                        If .DirectoryExists(AppDomain.CurrentDomain.BaseDirectory() & "Pedidos\" & txt_login.Text) Then .DeleteDirectory(AppDomain.CurrentDomain.BaseDirectory() & "Pedidos\" & txt_login.Text, FileIO.DeleteDirectoryOption.DeleteAllContents)
                        If .DirectoryExists(AppDomain.CurrentDomain.BaseDirectory() & "EdoCta\" & txt_login.Text) Then .DeleteDirectory(AppDomain.CurrentDomain.BaseDirectory() & "EdoCta\" & txt_login.Text, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    End With

                    ' Grid reload and reset happen only after a confirmed delete.
                    Call cargar()
                    Call hab()
                    txt_nombre.Text = ""
                    txt_login.Text = ""
                    txt_pass.Text = ""
                    txt_dpp.Text = ""
                    txt_nroinstal.Text = "001"
                    txt_corre.Text = "000001"
                    txt_nombre.Enabled = True
                    txt_nombre.Focus()
                End If
                conn.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btn_del_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub dg_config_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg_config.DoubleClick
        Try
            Dim objcmd As OleDb.OleDbCommand = Nothing
            Dim strsql As String
            Dim Adaptador As New OleDb.OleDbDataAdapter
            Dim dst As New DataSet

            ' Takes id and name from the first selected row's cells 0 and 1. With no selected row,
            ' this throws and the Catch reports it.
            txt_codigo.Text = dg_config.SelectedRows(0).Cells(0).Value.ToString
            txt_nombre.Text = dg_config.SelectedRows(0).Cells(1).Value.ToString

            Using conn As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                conn.Open()
                strsql = "Select con_login, con_pass, con_dpp, con_corre, con_insta From config Where con_id = ?"
                objcmd = New OleDb.OleDbCommand(strsql, conn)
                ' con_id is numeric in the query, so the id text is converted with CLng.
                objcmd.Parameters.AddWithValue("@con_id", CLng(txt_codigo.Text))

                Adaptador.SelectCommand = objcmd
                Adaptador.SelectCommand.CommandType = CommandType.Text
                Adaptador.Fill(dst)

                If dst.Tables.Count > 0 Then
                    If dst.Tables(0).Rows.Count > 0 Then
                        txt_login.Text = dst.Tables(0).Rows(0).Item("con_login").ToString
                        ' The stored password is decrypted into the box, so a later Update
                        ' re-encrypts the plain text.
                        objseguridad.texto = dst.Tables(0).Rows(0).Item("con_pass").ToString
                        objseguridad.desencripta()
                        txt_pass.Text = objseguridad.rdesencripta
                        txt_dpp.Text = dst.Tables(0).Rows(0).Item("con_dpp").ToString
                        txt_nroinstal.Text = dst.Tables(0).Rows(0).Item("con_insta").ToString
                        txt_corre.Text = dst.Tables(0).Rows(0).Item("con_corre").ToString
                        ' Keeps the stored correlativo so btn_up can refuse a lower one, even if
                        ' the box was edited meanwhile.
                        correlativo = dst.Tables(0).Rows(0).Item("con_corre").ToString
                        ' Name is locked in edit mode because Update does not write con_nombre.
                        txt_nombre.Enabled = False
                        txt_login.Focus()
                        ' Switches to edit mode only when the row was found.
                        Call deshab()
                    End If
                End If
                conn.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "dg_config_DoubleClick", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txt_nombre_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_nombre.GotFocus
        txt_nombre.SelectAll()
    End Sub

    Private Sub txt_nombre_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_nombre.KeyDown
        If e.KeyValue = Keys.Enter Then
            ' Enter upper-cases the name and moves to the login box. KeyPress suppresses the Enter
            ' character itself.
            txt_nombre.Text = UCase(txt_nombre.Text)
            txt_login.Focus()
        End If
    End Sub

    Private Sub txt_nombre_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_nombre.Leave
        txt_nombre.Text = UCase(txt_nombre.Text)
    End Sub

    Private Sub txt_nombre_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_nombre.KeyPress
        ' Lets through space, digits, letters and í. CompareMethod.Text makes the check
        ' case-insensitive, so Í passes too. Codes 8 and below, including backspace, are never
        ' blocked.
        If InStr(" 0123456789" & "abcdefghiíjklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ", e.KeyChar, CompareMethod.Text) = 0 And Asc(e.KeyChar) > 8 Then
            e.Handled = True
        End If
        ' Swallows the Enter character so it adds no text, while KeyDown handles the move.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt_login_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_login.GotFocus
        txt_login.SelectAll()
    End Sub

    Private Sub txt_login_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_login.KeyDown
        If e.KeyValue = Keys.Enter Then
            ' Only logins longer than two characters set the password, so shorter ones leave it
            ' unchanged.
            If Len(txt_login.Text) > 2 Then
                ' The password is everything after the first character, written twice. For
                ' example, login c123 gives 123123.
                txt_pass.Text = Mid(txt_login.Text, 2) & Mid(txt_login.Text, 2)
            End If
            txt_pass.Focus()
        End If
    End Sub

    Private Sub txt_login_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_login.KeyPress
        ' Allows digits, c and e. The Text comparison also admits C and E.
        If InStr("0123456789cEC", e.KeyChar, CompareMethod.Text) = 0 And Asc(e.KeyChar) > 8 Then
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt_login_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_login.LostFocus
        ' Same derivation as Enter, so leaving the box by mouse or Tab also overwrites the
        ' password.
        If Len(txt_login.Text) > 2 Then
            txt_pass.Text = Mid(txt_login.Text, 2) & Mid(txt_login.Text, 2)
        End If
    End Sub

    Private Sub txt_pass_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_pass.GotFocus
        txt_pass.SelectAll()
    End Sub

    Private Sub txt_pass_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_pass.KeyDown
        If e.KeyValue = Keys.Enter Then
            txt_dpp.Focus()
        End If
    End Sub

    Private Sub txt_pass_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_pass.KeyPress
        ' Password, DPP, correlativo and instalación boxes accept digits only, plus control codes
        ' 8 and below.
        If InStr("0123456789", e.KeyChar, CompareMethod.Text) = 0 And Asc(e.KeyChar) > 8 Then
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt_dpp_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_dpp.GotFocus
        txt_dpp.SelectAll()
    End Sub

    Private Sub txt_dpp_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_dpp.KeyDown
        If e.KeyValue = Keys.Enter Then
            txt_nroinstal.Focus()
        End If
    End Sub

    Private Sub txt_dpp_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_dpp.KeyPress
        If InStr("0123456789", e.KeyChar, CompareMethod.Text) = 0 And Asc(e.KeyChar) > 8 Then
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt_corre_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_corre.GotFocus
        ' Snapshot of the value at entry, used as the floor by the KeyDown and Leave checks.
        correla = txt_corre.Text
        txt_corre.SelectAll()
    End Sub

    Private Sub txt_corre_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_corre.KeyDown
        If e.KeyValue = Keys.Enter Then  'Se presionó la tecla Valor correspondiente a la tecla Enter
            ' A text comparison under Option Compare Text, which matches numeric order for
            ' equal-length values.
            If txt_corre.Text < correla Then
                MessageBox.Show("El correlativo para los pedidos no puede ser menor al actual, sólo mayor", "Correlativos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_corre.Text = correla
            Else
                ' Pads to six digits, so 42 becomes 000042. An empty box makes Convert.ToInt32
                ' throw, and no Try surrounds this line.
                txt_corre.Text = String.Format("{0:000000}", Convert.ToInt32(txt_corre.Text))
                dg_config.Focus()
            End If
        End If
    End Sub

    Private Sub txt_corre_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_corre.KeyPress
        If InStr("0123456789", e.KeyChar, CompareMethod.Text) = 0 And Asc(e.KeyChar) > 8 Then
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt_corre_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_corre.Leave
        ' Same floor check as Enter, applied when focus leaves by any means. Exit Sub skips the
        ' padding because the restored value is already formatted.
        If txt_corre.Text < correla Then
            MessageBox.Show("El correlativo para los pedidos no puede ser menor al actual, sólo mayor", "Correlativos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txt_corre.Text = correla
            Exit Sub
        End If
        ' Pads to six digits, as the Enter path does.
        txt_corre.Text = String.Format("{0:000000}", Convert.ToInt32(txt_corre.Text))
    End Sub

    Private Sub txt_nroinstal_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_nroinstal.GotFocus
        txt_nroinstal.SelectAll()
    End Sub

    Private Sub txt_nroinstal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_nroinstal.KeyDown
        If e.KeyValue = Keys.Enter Then
            ' Pads to three digits: "7" becomes "007". An empty box stays empty.
            If txt_nroinstal.Text <> "" Then txt_nroinstal.Text = String.Format("{0:000}", Convert.ToInt32(txt_nroinstal.Text))
            txt_corre.Focus()
        End If
    End Sub

    Private Sub txt_nroinstal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_nroinstal.KeyPress
        If InStr("0123456789", e.KeyChar, CompareMethod.Text) = 0 And Asc(e.KeyChar) > 8 Then
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt_nroinstal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_nroinstal.Leave
        ' Leaving the box pads the same way as Enter, so 7 becomes 007, and an empty box stays
        ' empty.
        If txt_nroinstal.Text <> "" Then txt_nroinstal.Text = String.Format("{0:000}", Convert.ToInt32(txt_nroinstal.Text))
    End Sub

End Class
