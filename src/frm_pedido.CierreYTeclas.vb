Option Compare Text

Imports System.IO
Imports System.Text
Imports EnterpriseDT.Net.Ftp
Imports System.Data.OleDb
Imports System.Configuration

Partial Public Class frm_pedido
    Inherits System.Windows.Forms.Form

#Region "Evento Sistema (Cargar formulario y cerrar) "

#Region "Cerrar"

    Private Sub frm_pedido_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frm_main.openPedido = False
        Try
            Using con As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                Dim cmd As OleDbCommand
                Dim str_select As String
                Dim num_anterior As String
                Dim str_corre As String

                con.Open()

                str_select = "Select con_corre From config Where con_id = ?"
                cmd = New OleDbCommand(str_select, con)
                cmd.Parameters.AddWithValue("?", frm_main.cliente)
                con_corre = cmd.ExecuteScalar

                If Convert.ToInt32(con_corre) > 1 Then
                    If frm_main.type = "Vendedor" Then
                        txt_pedido.Text = "V" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre - 1))
                    ElseIf frm_main.type = "Oficina" Then
                        txt_pedido.Text = "O" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre - 1))
                    ElseIf frm_main.type = "Cliente" Then
                        txt_pedido.Text = "C" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre - 1))
                    End If

                    str_select = "Select Count(ped_prod) From pedidos Where ped_cli = ? And ped_numero = ?"
                    cmd = New OleDbCommand(str_select, con)
                    cmd.Parameters.AddWithValue("?", frm_main.cliente)
                    cmd.Parameters.AddWithValue("?", txt_pedido.Text)

                    If IsDBNull(cmd.ExecuteScalar) Or cmd.ExecuteScalar = 0 Then
                        num_anterior = txt_pedido.Text
                        If frm_main.type = "Vendedor" Then
                            str_select = "Select Top 1 Iif(IsNull(ped_prod), '', ped_prod) From pedidos Where ped_cli = ? And ped_numero = ?"
                            num_anterior = "V" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre - 1))
                        ElseIf frm_main.type = "Oficina" Then
                            str_select = "Select Top 1 Iif(IsNull(ped_prod), '', ped_prod) From pedidos Where ped_cli = ? And ped_numero = ?"
                            num_anterior = "O" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre - 1))
                        ElseIf frm_main.type = "Cliente" Then
                            str_select = "Select Top 1 Iif(IsNull(ped_prod), '', ped_prod) From pedidos Where ped_cli = ? And ped_numero = ?"
                            num_anterior = "C" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre - 1))
                        End If
                        cmd = New OleDbCommand(str_select, con)
                        cmd.Parameters.AddWithValue("?", frm_main.cliente)
                        cmd.Parameters.AddWithValue("?", num_anterior)
                        If cmd.ExecuteScalar = "" Then
                            str_select = "Update config Set con_corre = ? Where con_id = ?"
                            cmd = New OleDbCommand(str_select, con)
                            cmd.Parameters.AddWithValue("?", String.Format("{0:000000}", Convert.ToInt32(con_corre - 1)))
                            cmd.Parameters.AddWithValue("?", frm_main.cliente)
                            cmd.ExecuteNonQuery()
                        Else
                            str_select = "Select Mid(Max(ped_numero), 5, 6) As ped_numero From pedidos Where ped_cli = ?"
                            cmd = New OleDbCommand(str_select, con)
                            cmd.Parameters.AddWithValue("?", frm_main.cliente)
                            str_corre = String.Format("{0:000000}", Convert.ToInt32(cmd.ExecuteScalar))
                            str_select = "Update config Set con_corre = ? Where con_id = ?"
                            cmd = New OleDbCommand(str_select, con)
                            cmd.Parameters.AddWithValue("?", str_corre)
                            cmd.Parameters.AddWithValue("?", frm_main.cliente)
                            cmd.ExecuteNonQuery()
                        End If
                    End If
                End If
                con.Close()
            End Using

            Try
                If frm_main.actualizado Then
                    frm_main.ProgressBar1.Value = 0
                    frm_main.lbl_porc.Text = "0 %"
                    frm_main.Panel1.Visible = True
                    frm_main.lbl_mensaje.Text = "Estado: Actualizando información ... " & vbCr & "Por favor espere, este proceso puede demorar unos minutos"
                    My.Application.DoEvents()
                    Dim sw As New StreamWriter(AppDomain.CurrentDomain.BaseDirectory & "stats", False, Encoding.ASCII)
                    sw.WriteLine(Mid(frm_main.type, 1, 1) & "|" & My.Application.Info.Version.ToString & "|S|" & Replace(con_login, "c", "") & "|" & Date.Now.ToString("yyyyMMdd HHmmss"))
                    sw.Close()

                    If FtpConnection1.IsConnected = True Then
                        FtpConnection1.Close()
                    End If
                    My.Application.DoEvents()
                    FtpConnection1.ServerAddress = con_server
                    FtpConnection1.ServerPort = 21
                    FtpConnection1.UserName = con_login
                    FtpConnection1.Password = con_pass
                    FtpConnection1.SynchronizePassiveConnections = False
                    FtpConnection1.TransferType = FTPTransferType.BINARY


                    If con_pasivo = 0 Then
                        FtpConnection1.ConnectMode = FTPConnectMode.ACTIVE
                    Else
                        FtpConnection1.ConnectMode = FTPConnectMode.PASV
                    End If
                    FtpConnection1.Connect()

                    My.Application.DoEvents()
                    FtpConnection1.UploadFile(AppDomain.CurrentDomain.BaseDirectory & "stats", "stats", True)
                    If FtpConnection1.IsConnected = True Then
                        FtpConnection1.Close()

                    End If
                    frm_main.Panel1.Visible = False
                End If
            Catch ex As Exception
                If FtpConnection1.IsConnected = True Then
                    FtpConnection1.Close()
                End If

                frm_main.Panel1.Visible = False
            End Try
            frm_main.lbl_inactivo.Text = ""
            frm_main.Timer2.Enabled = False

        Catch ex As Exception
            MessageBox.Show(ex.Message, "frm_pedido_FormClosing", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region 'Cerrar

#Region "KeyDown"
    'Evento del sistema que responde de acuerdo a cada tecla que ha sido
    'presionada
    Private Sub frm_pedido_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape And Not (dg_productos.Focused) And Not (txt_producto.Focused) Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F1 Then
            Using con As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                con.Open()
                Dim str_select As String
                Dim cmd As New OleDbCommand
                Dim celda As DataGridViewCell
                Dim imag_url As String
                Dim path As String

                celda = dg_productos.CurrentCell
                ' With no product listed there is no picture to show.
                If celda Is Nothing Then Exit Sub
                str_select = "Select imag_url From imagenes Where imag_codprod = ?"
                cmd = New OleDbCommand(str_select, con)
                cmd.Parameters.AddWithValue("?", dg_productos.Rows(celda.RowIndex).Cells(1).Value.ToString)
                imag_url = cmd.ExecuteScalar
                If imag_url <> "" Then
                    Try
                        path = PictureBox1.ImageLocation
                        If imag_url = path And PictureBox1.Visible Then
                            Timer3.Enabled = False
                            Me.PictureBox1.Visible = False
                            Exit Sub
                        Else
                            PictureBox1.ImageLocation = imag_url
                        End If

                    Catch ex As Exception

                    End Try
                Else
                    Try
                        If PictureBox1.Visible Then
                            Timer3.Enabled = False
                            Me.PictureBox1.Visible = False
                            Exit Sub
                        Else
                            PictureBox1.ImageLocation = "http://www.distribuidora.example/productos/sin_imagen.jpg"
                        End If

                    Catch ex As Exception

                    End Try
                End If
                Timer3.Enabled = True
                PictureBox1.Visible = True

                con.Close()
            End Using
        ElseIf e.KeyCode = Keys.F11 Then
            Try
                Dim clave As String
                clave = ""
                clave = InputBox("Ingrese la clave de envío", "Envío de pedido de prueba")
                If clave = "2424527" Then
                    Using con As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                        con.Open()
                        Dim cmd As OleDbCommand
                        Dim str_select As String
                        Dim da As OleDbDataAdapter
                        Dim ds As DataSet
                        str_select = "Select Top 1 pro_id, pro_descrip From productos Order By pro_cant Desc"
                        cmd = New OleDbCommand(str_select, con)
                        da = New OleDbDataAdapter
                        ds = New DataSet
                        da.SelectCommand = cmd
                        da.SelectCommand.CommandType = CommandType.Text
                        da.Fill(ds)

                        Dim str_archivo As String
                        Dim line As String

                        If ds.Tables.Count > 0 Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                str_archivo = ""
                                str_archivo = Mid(con_login, 2) & "P888000001" & ".tmp"

                                Dim sw As New StreamWriter(AppDomain.CurrentDomain.BaseDirectory & "Pedidos\" & con_login & "\" & str_archivo, False, Encoding.ASCII)
                                Dim dr2 As DataRow
                                line = ""
                                line = "D000 P888000001"
                                sw.WriteLine(line)
                                dr2 = ds.Tables(0).Rows(0)
                                MessageBox.Show("Se enviará un (1) " & dr2("pro_descrip").ToString, "Envío de pedido de prueba", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                line = "D001 " & dr2("pro_id").ToString()
                                sw.WriteLine(line)
                                line = "D002 1"
                                sw.WriteLine(line)
                                line = "D003 " & dr2("pro_descrip").ToString()
                                sw.WriteLine(line)
                                dr2 = Nothing

                                line = "D004 PEDIDO DE PRUEBA, NO DESPACHAR!!!"
                                sw.WriteLine(line)
                                sw.Close()

                                Try
                                    If FtpConnection1.IsConnected = True Then
                                        FtpConnection1.Close()
                                    End If
                                    frm_main.tsl_registro.Text = "Conectando con el servidor de Mirafen"
                                    My.Application.DoEvents()
                                    FtpConnection1.ServerAddress = con_server
                                    FtpConnection1.ServerPort = 21
                                    FtpConnection1.UserName = con_login
                                    FtpConnection1.Password = con_pass
                                    FtpConnection1.SynchronizePassiveConnections = False
                                    FtpConnection1.TransferType = FTPTransferType.BINARY
                                    If con_pasivo = 0 Then
                                        FtpConnection1.ConnectMode = FTPConnectMode.ACTIVE
                                    Else
                                        FtpConnection1.ConnectMode = FTPConnectMode.PASV
                                    End If

                                    FtpConnection1.Connect()
                                    My.Application.DoEvents()
                                    frm_main.tsl_registro.Text = "Enviando pedido de prueba"
                                    My.Application.DoEvents()
                                    FtpConnection1.GetURL()
                                    FtpConnection1.UploadFile(AppDomain.CurrentDomain.BaseDirectory & "Pedidos\" & con_login & "\" & str_archivo, "../.." & con_dirped & str_archivo)
                                    My.Application.DoEvents()
                                    FtpConnection1.RenameFile("../.." & con_dirped & str_archivo, "../.." & con_dirped & Replace(str_archivo, ".tmp", ".txt"))
                                    My.Application.DoEvents()

                                    If FtpConnection1.IsConnected = True Then
                                        FtpConnection1.Close()
                                    End If
                                    frm_main.tsl_registro.Text = "Pedido de prueba enviado"
                                    My.Application.DoEvents()
                                    MessageBox.Show("El pedido de prueba fue enviado con éxito", "Envío de pedido de prueba", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Catch ex As Exception
                                    MessageBox.Show("El pedido de prueba no fue enviado", "Envío pedido de prueba", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End Try
                            End If
                        End If

                        con.Close()
                    End Using
                Else
                    MessageBox.Show("Clave de envío inconrrecta. Intente de nuevo", "Envío pedido de prueba", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Pedido de prueba", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        ElseIf e.KeyCode = Keys.F12 Then
            Dim clave As String
            clave = ""
            clave = InputBox("Ingrese la clave para activar el botón de Excel", "Botón de Excel")
            If clave = "sanitas" Then
                btn_excel.Enabled = True

            Else
                MessageBox.Show("Clave para activar el botón de Excel inconrrecta. Intente de nuevo", "Botón de Excel", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        End If
    End Sub

#End Region 'KeyDown


#End Region 'Evento Sistema

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If contImg >= lista.Length Then
            contImg = 0
        End If
        If File.Exists(lista(contImg)) = True Then
            Dim imagen As New FileStream(lista(contImg), FileMode.Open, FileAccess.Read)
            pic_publi1.Image = New Bitmap(Image.FromStream(imagen))
            imagen.Close()
        End If
        contImg = contImg + 1
    End Sub

End Class
