' Resets the order-entry screen and sends the current order to a remote server. limpiar clears the
' inputs and reads the client's counter from config. When the previous order number has no stored
' lines, it either sets the counter back by one or resets it to the highest stored number, then
' reloads the screen. btn_send_Click checks a minimum amount read from a text file and takes an
' optional comment. It writes the order lines to a tagged ASCII file, uploads it by FTP as .tmp,
' renames it to .txt, marks the rows as sent and finally calls limpiar. The product text box
' handlers filter keystrokes and reload the product grid as the user types. Option Compare Text
' makes every string comparison here, such as frm_main.type = "Vendedor", case-insensitive.
Option Compare Text

Imports System.Data
Imports System.Data.OleDb
Imports System.Configuration
Imports System.IO

Partial Public Class frm_pedido
    Inherits System.Windows.Forms.Form

    Private Sub btn_exit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' The reset button runs the same limpiar that btn_send_Click calls after a successful send.
    ''' </summary>
    Private Sub btn_clean_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_clean.Click
        limpiar()

    End Sub

    ''' <summary>
    ''' Field clearing comes first and the counter work sits in its own Try, so a database error
    ''' only shows a message and the reload steps at the end still run.
    ''' </summary>
    Private Sub limpiar()
        cmb_lineas.SelectedIndex = 0
        txt_producto.Text = ""
        txt_unidades.Text = ""
        txt_renglones.Text = ""
        txt_pp.Text = ""
        txt_iva.Text = ""
        txt_bruto.Text = ""
        txt_total.Text = ""
        chb_pedido.Checked = False
        btn_excel.Enabled = False

        'Determinamos el correlativo siguiente
        Try
            ' The Using block disposes the connection even when a query throws, so the Catch below
            ' never leaves it open.
            Using conn As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString())
                conn.Open()
                Dim cmd As New OleDbCommand

                'Determinar el número SIGUIENTE
                Dim Query As String = "Select con_corre From config Where con_id = ?"
                cmd = New OleDbCommand(Query, conn)
                cmd.Parameters.AddWithValue("@con_id", frm_main.cliente)
                ' con_corre is a class-level field; the value read here stays set after limpiar
                ' and is used by the branches below.
                con_corre = cmd.ExecuteScalar()

                ' A counter above 1 means a previous number exists to check; for example con_corre
                ' 15 makes the previous sequence 14.
                If Convert.ToInt32(con_corre) > 1 Then

                    'Update del consecutivo
                    If frm_main.type = "Vendedor" Then
                        ' The previous order number is a prefix letter chosen by user type, then
                        ' con_insta, then con_corre - 1 padded to six digits: type "Oficina" with
                        ' con_corre 15 gives "O" & con_insta & "000014". If the type matches none
                        ' of the three, txt_pedido keeps its earlier text.
                        txt_pedido.Text = "V" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre - 1))
                    ElseIf frm_main.type = "Oficina" Then
                        txt_pedido.Text = "O" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre - 1))
                    ElseIf frm_main.type = "Cliente" Then
                        txt_pedido.Text = "C" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre - 1))
                    End If

                    'Verificamos si el pedido aun esta en la tabla pedidos
                    Query = "Select Count(ped_prod) As ped_prod From pedidos Where ped_cli = ? And ped_numero = ?"
                    cmd = New OleDbCommand(Query, conn)
                    cmd.Parameters.AddWithValue("@ped_cli", frm_main.cliente)
                    cmd.Parameters.AddWithValue("@ped_numero", txt_pedido.Text)
                    ' Continues only when the number built above has no product lines stored for
                    ' this client in pedidos.
                    If IsDBNull(cmd.ExecuteScalar()) Or cmd.ExecuteScalar() = 0 Then

                        Dim numero As String = txt_pedido.Text

                        'Determinar el número FUERA 1
                        If frm_main.type = "Vendedor" Then
                            ' Reads the first product code stored under that number, turning a
                            ' null code into an empty string.
                            Query = "Select Top 1 Iif(IsNull(ped_prod), '', ped_prod) From pedidos Where ped_cli = ? And ped_numero = ?"
                            numero = "V" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre - 1))
                        ElseIf frm_main.type = "Oficina" Then
                            Query = "Select Top 1 Iif(IsNull(ped_prod), '', ped_prod) From pedidos Where ped_cli = ? And ped_numero = ?"
                            numero = "O" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre - 1))
                        ElseIf frm_main.type = "Cliente" Then
                            Query = "Select Top 1 Iif(IsNull(ped_prod), '', ped_prod) From pedidos Where ped_cli = ? And ped_numero = ?"
                            numero = "C" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre - 1))
                        End If
                        cmd = New OleDbCommand(Query, conn)
                        cmd.Parameters.AddWithValue("@ped_cli", frm_main.cliente)
                        cmd.Parameters.AddWithValue("@ped_numero", numero)

                        'Si no existe
                        'UPDATE en config con_corre = con_corre - 1
                        If cmd.ExecuteScalar = "" Then
                            Query = "Update config Set con_corre = ? Where con_id = ?"
                            cmd = New OleDbCommand(Query, conn)
                            cmd.Parameters.AddWithValue("@con_corre", String.Format("{0:000000}", Convert.ToInt32(con_corre - 1)))
                            cmd.Parameters.AddWithValue("@con_id", frm_main.cliente)
                            cmd.ExecuteNonQuery()
                            'Si si existe
                            'Buscar el MAX
                            'UPDATE en config con_corre = MAX
                        Else
                            ' Otherwise the counter is reset from the highest order number for the
                            ' client. Mid skips the first four characters and keeps the next six,
                            ' so a number shaped like a prefix letter, three characters and
                            ' "000021" yields "000021". Max compares text, so the prefix letter
                            ' decides first.
                            Query = "Select Mid(Max(ped_numero), 5, 6) As ped_numero From pedidos Where ped_cli = ?"
                            cmd = New OleDbCommand(Query, conn)
                            cmd.Parameters.AddWithValue("@ped_cli", frm_main.cliente)

                            ' The text is converted to an integer and padded back to six digits,
                            ' the same stored format as the other branch.
                            Dim corre As String = String.Format("{0:000000}", Convert.ToInt32(cmd.ExecuteScalar()))
                            Query = "Update config Set con_corre = ? Where con_id = ?"
                            cmd = New OleDbCommand(Query, conn)
                            cmd.Parameters.AddWithValue("@con_corre", corre)
                            cmd.Parameters.AddWithValue("@con_id", frm_main.cliente)
                            cmd.ExecuteNonQuery()
                        End If
                    End If
                End If
                conn.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "limpiar", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        id()
        cargar("<Todos>", "")
        ' Sending, the checkbox and the grid become usable again, GroupBox1 is hidden and
        ' btn_rechazo is disabled.
        btn_send.Enabled = True
        chb_pedido.Enabled = True
        dg_productos.Enabled = True
        GroupBox1.Visible = False
        btn_rechazo.Enabled = False

        txt_producto.Focus()

    End Sub

    ''' <summary>
    ''' Sending follows a fixed sequence: confirm, check the minimum, take a comment, write the
    ''' file, upload, rename, mark the rows sent, then reset. A failure at any step stops the later
    ''' ones.
    ''' </summary>
    Private Sub btn_send_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_send.Click
        Try
            If MessageBox.Show("¿Está seguro que desea enviar el pedido " & txt_pedido.Text & "?", "Envío de pedidos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                'Read txt
                Dim minimo As String = System.IO.File.ReadAllText("minimo.txt")
                'Revisión del monto mínimo de pedido

                If Convert.ToDouble(txt_total.Text) < Convert.ToDouble(minimo) Then
                    MessageBox.Show("El monto de su pedido no cumple con el monto mínimo de compra", "Envío de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                Dim comment As String = ""

                If MessageBox.Show("¿Desea agregar un comentario o mensaje al pedido? (120 carac)", "Envío de pedidos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' InputBox returns "" when the user cancels, which leads to the version-only
                    ' D004 line later.
                    comment = InputBox("Comentario o mensaje (120 carac)", "Envío de pedidos")
                Else
                    comment = ""
                End If

                ' These characters are removed so they never reach the D004 line of the order
                ' file.
                comment = comment.Replace("'", "")
                comment = comment.Replace("/", "")
                comment = comment.Replace("\", "")
                comment = comment.Replace(".", "")
                comment = comment.Replace(",", "")
                comment = comment.Replace("-", "")
                comment = comment.Replace("*", "")
                comment = comment.Replace("+", "")

                ' The inactivo.txt file under the login's EdoCta folder only triggers a warning;
                ' the send continues either way.
                If My.Computer.FileSystem.FileExists(AppDomain.CurrentDomain.BaseDirectory & "EdoCta\" & con_login & "\inactivo.txt") Then
                    MessageBox.Show("Disculpe, usted presenta facturas vencidas que pasa" & Chr(13) & _
                                    "del límite de plazo establecido para su crédito." & Chr(13) & _
                                    "Su pedido deberá ser autorizado." & Chr(13) & _
                                    "Comuníquese con su representante de ventas." & Chr(13) & _
                                    "Puede enviar pedidos en espera de aprobación, ya que la mercancía" & Chr(13) & _
                                    "no es reservada hasta que sea liberado, por lo cual puede" & Chr(13) & _
                                    "disminuir las unidades solicitadas y generar falla.", _
                                    "Envío de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                Using conn As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString())
                    conn.Open()
                    ' Only the current order's lines are loaded, and each row becomes one group of
                    ' D001 to D003 lines in the file.
                    Dim Query As String = "Select ped_prod, ped_descrip, ped_cant From pedidos Where ped_cli = ? And ped_numero = ?"
                    Dim cmd As New OleDbCommand(Query, conn)
                    cmd.Parameters.AddWithValue("@ped_cli", frm_main.cliente)
                    cmd.Parameters.AddWithValue("@ped_numero", txt_pedido.Text)
                    Dim adapter As New OleDbDataAdapter
                    Dim dset As New DataSet
                    Dim piePedido As String = ""
                    Dim NomArc As String = ""

                    Dim MyFile As StreamWriter

                    adapter.SelectCommand = cmd
                    adapter.SelectCommand.CommandType = CommandType.Text
                    adapter.Fill(dset)
                    If dset.Tables.Count > 0 Then
                        If dset.Tables(0).Rows.Count > 0 Then

                            NomArc = ""
                            ' The file name is con_login without its first character, then the
                            ' order number, then .tmp. A login "X123" and order "V1" would give
                            ' "123V1.tmp".
                            NomArc = Mid(con_login, 2) & txt_pedido.Text & ".tmp"

                            ' The Pedidos\<login> folder under the application directory must
                            ' already exist, and an older file of the same name is overwritten.
                            ' ASCII encoding writes characters such as ñ or accented letters as
                            ' "?".
                            MyFile = New StreamWriter(AppDomain.CurrentDomain.BaseDirectory & "Pedidos\" & con_login & "\" & NomArc, False, System.Text.Encoding.ASCII)
                            'Generar encabezado (D000).
                            piePedido = ""
                            ' Every record is a four-character tag, a space and a value, and D000
                            ' carries the order number once at the top.
                            piePedido = "D000 " & txt_pedido.Text
                            MyFile.WriteLine(piePedido)

                            Dim n As Integer = 0
                            For n = 0 To dset.Tables(0).Rows.Count - 1
                                'Generar renglones.
                                'D001 Código del producto (D001).
                                'D002 Unidades solicitadas (D002).
                                'D003 Descripción del producto (D003).
                                Dim pedidos As DataRow = dset.Tables(0).Rows(n)
                                piePedido = ""
                                piePedido = "D001 " & pedidos("ped_prod").ToString
                                MyFile.WriteLine(piePedido)
                                piePedido = ""
                                ' The "{0:0}" format rounds the quantity to a whole number, so 3.6
                                ' is written as "4".
                                piePedido = "D002 " & String.Format("{0:0}", pedidos("ped_cant"))
                                MyFile.WriteLine(piePedido)
                                piePedido = ""
                                piePedido = "D003 " & pedidos("ped_descrip").ToString
                                MyFile.WriteLine(piePedido)
                                pedidos = Nothing
                            Next


                            ' A D004 line is always written and always ends the file. It holds up
                            ' to the first 110 characters of the comment followed by the
                            ' application version in parentheses, or only the version when there
                            ' is no comment.
                            If comment <> "" Then
                                piePedido = ""
                                piePedido = "D004 " & Mid(comment, 1, 110) & " (v." & My.Application.Info.Version.ToString & ")" 'comentario
                                MyFile.WriteLine(piePedido)
                            Else
                                piePedido = ""
                                piePedido = "D004 " & "(v." & My.Application.Info.Version.ToString & ")"
                                MyFile.WriteLine(piePedido)
                            End If

                            ' The writer is closed before the upload so all lines are on disk when
                            ' the file is sent.
                            MyFile.Close()

                            Try
                                ' Any connection left open from an earlier attempt is closed so
                                ' the settings below take effect on a fresh connect.
                                If FtpConnection1.IsConnected Then FtpConnection1.Close()
                                'Conectar al servidor de la mirafen
                                frm_main.tsl_registro.Text = "Conectando con el servidor de Mirafen"
                                My.Application.DoEvents()
                                With FtpConnection1
                                    .ServerAddress = con_server
                                    .ServerPort = 21
                                    .UserName = con_login
                                    .Password = con_pass
                                    .SynchronizePassiveConnections = False
                                    .TransferType = EnterpriseDT.Net.Ftp.FTPTransferType.BINARY

                                    ' A con_pasivo of 0 selects active mode; any other value
                                    ' selects passive mode.
                                    If con_pasivo = 0 Then
                                        .ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.ACTIVE
                                    Else
                                        .ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.PASV
                                    End If

                                    .Connect()
                                    My.Application.DoEvents()

                                    'Enviar el archivo .txt de los pedidos
                                    frm_main.tsl_registro.Text = "Enviando archivo de pedido '" & NomArc & "'"
                                    My.Application.DoEvents()
                                    .GetURL()

                                    ' Remote paths go two levels up from the session's starting
                                    ' directory into con_dirped. A leftover file with the same
                                    ' .tmp name is deleted before the upload.
                                    If .Exists("../.." & con_dirped & NomArc) Then
                                        .DeleteFile("../.." & con_dirped & NomArc)
                                    End If

                                    .UploadFile(AppDomain.CurrentDomain.BaseDirectory & "Pedidos\" & con_login & "\" & NomArc, "../.." & con_dirped & NomArc)
                                    My.Application.DoEvents()

                                    ' Uploading under .tmp and then renaming to .txt means the
                                    ' .txt name appears only after the whole file has been
                                    ' transferred.
                                    .RenameFile("../.." & con_dirped & NomArc, "../.." & con_dirped & Replace(NomArc, ".tmp", ".txt"))
                                    My.Application.DoEvents()

                                    If .IsConnected Then .Close()

                                    'Actualizar el pedido enviado
                                    Query = "Update pedidos Set ped_fenv = ?, ped_enviado = 1 Where ped_cli = ? And ped_numero = ?"
                                    cmd = New OleDbCommand(Query, conn)
                                    cmd.Parameters.AddWithValue("@ped_fenv", Date.Now.ToString("dd/MM/yyyy HH:mm:ss"))
                                    cmd.Parameters.AddWithValue("@ped_cli", frm_main.cliente)
                                    cmd.Parameters.AddWithValue("@ped_numero", txt_pedido.Text)
                                    cmd.ExecuteNonQuery()

                                    ' limpiar runs before the success message, so it also re-reads
                                    ' and may adjust the counter for the next order.
                                    limpiar()

                                    frm_main.tsl_registro.Text = "Archivo de pedido '" & NomArc & "' enviado"
                                    My.Application.DoEvents()
                                    MessageBox.Show("El pedido " & NomArc & " fue enviado con éxito", "Envío de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                End With

                            Catch ex As Exception
                                MessageBox.Show("ATENCIÓN: El pedido 'NO' fue enviado." & Chr(13) & _
                                                "Inténtelo de nuevo", "Envío de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End Try
                        Else
                            ' An order with no stored lines writes no file and makes no FTP
                            ' connection.
                            MessageBox.Show("Debe haber productos cargados para enviar el pedido", "Envío de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If


                    conn.Close()
                End Using


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "btn_send_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub txt_producto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_producto.KeyDown
        ' Navigation keys and Enter move focus to the grid; KeyUp skips the reload for exactly
        ' these keys.
        If e.KeyValue = Keys.Down Or e.KeyValue = Keys.Up Or e.KeyValue = Keys.PageDown Or e.KeyValue = Keys.PageUp Or e.KeyValue = Keys.Enter Then
            dg_productos.Focus()
        End If
    End Sub

    Private Sub txt_producto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_producto.KeyPress
        ' Only the listed characters are accepted, and characters with a code of 8 or below, such
        ' as backspace, pass through. Under Option Compare Text, InStr matches letters without
        ' regard to case.
        If InStr("0123456789abcdefghiíjklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZ.- ", e.KeyChar) = 0 And Asc(e.KeyChar) > 8 Then
            e.Handled = True
        End If
        ' Enter (code 13) is always swallowed here, so it never reaches the text box.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt_producto_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_producto.KeyUp
        ' Every other key release resets cmb_tipo to its first entry and reloads the grid with the
        ' selected line and the typed text, so the list follows each keystroke.
        If Not (e.KeyValue = Keys.Down Or e.KeyValue = Keys.Up Or e.KeyValue = Keys.PageDown Or e.KeyValue = Keys.PageUp Or e.KeyValue = Keys.Enter) Then
            cmb_tipo.SelectedIndex = 0
            cargar(cmb_lineas.Text, txt_producto.Text)
        End If
    End Sub
End Class
