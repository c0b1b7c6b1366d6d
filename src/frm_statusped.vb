' Downloads an order-status file from an FTP server and shows its rows in a grid, with an option
' to copy the grid into a new Excel workbook. Load reads the FTP settings from the config row
' keyed by frm_main.cliente and decrypts the password, storing them in the con_ fields. The
' refresh button asks for confirmation, then descarga connects, downloads status.txt into a
' per-login local folder, and calls cargar to parse it into dg_statusped. Option Compare Text
' makes the string comparisons here case-insensitive, including the first-letter filter in cargar
' and the frm_main.type check.
Option Compare Text

Imports System.Configuration
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Public Class frm_statusped
    Dim objseguridad As New Seguridad
    Dim objExcel As Excel.Application
    Dim contArchivo As Integer = 0
    ''' <summary>
    ''' Filled once by Load and read by descarga and cargar; con_pass holds the already decrypted
    ''' password, and con_login also names the local download folder.
    ''' </summary>
    Dim con_server, con_login, con_pass, con_dirfac As String
    ''' <summary>
    ''' A value of 0 selects active FTP mode; any other value selects passive mode.
    ''' </summary>
    Dim con_pasivo As Integer

    Private Sub frm_statusped_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the flag in frm_main that records this form as open.
        frm_main.openStatusPed = False
    End Sub

    Private Sub frm_statusped_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_statusped_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both limits must hold because And is used: 1024x768 maximizes the window, but 1280x768
        ' does not.
        If Screen.PrimaryScreen.Bounds.Width <= 1024 And Screen.PrimaryScreen.Bounds.Height <= 768 Then
            Me.WindowState = FormWindowState.Maximized
        End If

        Dim myCommand As OleDb.OleDbCommand
        Dim Dt As DataSet
        Dim da As OleDb.OleDbDataAdapter
        Dim strsqlcargar As String

        frm_main.tsl_registro.Text = ""
        Application.DoEvents()

        Try
            Using myConnection As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                myConnection.Open()
                ' OleDb binds parameters by position at each ?, so the name "@con_id" is ignored
                ' and only the order of AddWithValue calls matters.
                strsqlcargar = "Select con_server, con_login, con_pass, con_dirfac, con_pasivo From config Where con_id = ?"
                myCommand = New OleDb.OleDbCommand(strsqlcargar, myConnection)
                myCommand.Parameters.AddWithValue("@con_id", frm_main.cliente)
                da = New OleDb.OleDbDataAdapter
                Dt = New DataSet
                da.SelectCommand = myCommand
                da.SelectCommand.CommandType = CommandType.Text
                da.Fill(Dt)

                ' If no config row matches, the con_ fields keep their defaults (Nothing and 0),
                ' and descarga later connects with those values.
                If Dt.Tables.Count > 0 Then
                    If Dt.Tables(0).Rows.Count > 0 Then
                        con_server = Dt.Tables(0).Rows(0).Item("con_server").ToString
                        con_login = Dt.Tables(0).Rows(0).Item("con_login").ToString
                        ' Seguridad works through state: texto must be set before desencripta
                        ' runs, and the result is then read from rdesencripta.
                        objseguridad.texto = Dt.Tables(0).Rows(0).Item("con_pass").ToString
                        objseguridad.desencripta()
                        con_pass = objseguridad.rdesencripta
                        con_dirfac = Dt.Tables(0).Rows(0).Item("con_dirfac").ToString
                        ' The field text is converted implicitly to Integer, so a non-numeric
                        ' value raises an exception that the Catch below reports.
                        con_pasivo = Dt.Tables(0).Rows(0).Item("con_pasivo").ToString
                    End If
                End If

                myConnection.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "frm_edocta_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_actu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_actu.Click
        buscar()
    End Sub

    Private Sub btn_excel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_excel.Click
        Try
            If dg_statusped.Rows.Count < 1 Then
                MessageBox.Show("Debe actualizar el estado de pedidos para exportar", "Exportando a Excel", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim fila_act As Integer = 0
            Dim fila_det As Integer = 2
            ' Under Mono the interop type is used directly. Otherwise the ProgID lookup returns
            ' Nothing when Excel is not registered, which the next check turns into a message.
            Dim appType As Type = If(Type.GetType("Mono.Runtime") Is Nothing, Type.GetTypeFromProgID("Excel.Application"), GetType(Microsoft.Office.Interop.Excel.Application))

            If appType Is Nothing Then
                MessageBox.Show("Por favor, instale Microsoft Excel.")
                Exit Sub
            End If

            frm_main.tsl_registro.Text = "Enviando a Excel el estado de pedidos"
            Application.DoEvents()
            Dim hojaTrabajo As Excel.Worksheet
            Dim libroTrabajo As Excel.Workbook
            ' Excel stays hidden while the sheet is filled and is only shown at the end, after
            ' every row has been written.
            objExcel = New Excel.Application()
            objExcel.Visible = False
            libroTrabajo = objExcel.Workbooks.Add
            hojaTrabajo = libroTrabajo.Worksheets.Item(1)
            hojaTrabajo.Visible = Excel.XlSheetVisibility.xlSheetVisible
            hojaTrabajo.Activate()

            hojaTrabajo.Range("A1").Value = "Pedido Original"
            hojaTrabajo.Range("A1").Font.Bold = True
            ' Text format "@" keeps order numbers as typed, so leading zeros survive.
            hojaTrabajo.Range("A1").EntireColumn.NumberFormat = "@"
            hojaTrabajo.Range("B1").Value = "Pedido Mirafen"
            hojaTrabajo.Range("B1").Font.Bold = True
            hojaTrabajo.Range("B1").EntireColumn.NumberFormat = "@"
            hojaTrabajo.Range("C1").Value = "Fecha de procesamiento"
            hojaTrabajo.Range("C1").Font.Bold = True
            ' Columns C and D get date and time formats, but the values written below are strings
            ' taken from the grid. Excel applies these formats only to text it can parse as a date
            ' or time.
            hojaTrabajo.Range("C1").EntireColumn.NumberFormat = "dd-MMM-yyyy"
            hojaTrabajo.Range("D1").Value = "Hora de procesamiento"
            hojaTrabajo.Range("D1").Font.Bold = True
            hojaTrabajo.Range("D1").EntireColumn.NumberFormat = "hh:mm tt"

            Dim row As DataGridViewRow
            ' Sheet row 1 holds the headers, so grid row 0 goes to sheet row 2, grid row 1 to row
            ' 3, and so on.
            For fila_act = 0 To dg_statusped.Rows.Count - 1
                row = dg_statusped.Rows(fila_act)
                ' A cell whose Value is Nothing makes ToString throw, which ends the export
                ' through the Catch.
                hojaTrabajo.Cells(fila_det, 1) = row.Cells(0).Value.ToString()
                hojaTrabajo.Cells(fila_det, 2) = row.Cells(1).Value.ToString()
                hojaTrabajo.Cells(fila_det, 3) = row.Cells(2).Value.ToString()
                hojaTrabajo.Cells(fila_det, 4) = row.Cells(3).Value.ToString()
                fila_det += 1
                row = Nothing
            Next

            frm_main.tsl_registro.Text = "Envío generado con éxito"
            Application.DoEvents()
            ' The workbook is handed to the user unsaved; nothing here closes or releases
            ' objExcel.
            objExcel.Visible = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btn_excel_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        Me.Close()
    End Sub

    Private Sub FtpConnection1_BytesTransferred(ByVal sender As Object, ByVal e As EnterpriseDT.Net.Ftp.BytesTransferredEventArgs) Handles FtpConnection1.BytesTransferred
        Try
            ' Setting Value above Maximum would throw, so updates happen only while the count
            ' fits. With Maximum 2000 and ByteCount 500, the label shows 25 %.
            If ProgressBar1.Maximum >= e.ByteCount Then
                ProgressBar1.Value = e.ByteCount
                lbl_porc.Text = CStr(CLng(ProgressBar1.Value * 100 / ProgressBar1.Maximum)) & " %"
                Application.DoEvents()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub buscar()
        frm_main.tsl_registro.Text = ""
        Application.DoEvents()

        ' Any answer other than Yes leaves the grid and the connection untouched.
        If MessageBox.Show("¿Desea comenzar la búsqueda del estado de pedidos?", "Estado de pedidos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            descarga()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub descarga()
        Dim la_Size As Long

        Try
            ProgressBar1.Value = 0
            lbl_porc.Text = "0 %"
            Panel1.Visible = True

            ' Drops any connection left open so the settings below apply to a fresh connect.
            If FtpConnection1.IsConnected Then
                FtpConnection1.Close()
            End If

            lbl_mensaje.Text = "Estado: CONECTANDO CON EL SERVIDOR DE MIRAFEN ... " & vbCr & "Por favor espere, este proceso puede demorar unos minutos"
            Application.DoEvents()

            FtpConnection1.ServerAddress = con_server
            FtpConnection1.ServerPort = 21
            FtpConnection1.UserName = con_login
            FtpConnection1.Password = con_pass
            FtpConnection1.SynchronizePassiveConnections = False
            FtpConnection1.TransferType = EnterpriseDT.Net.Ftp.FTPTransferType.BINARY

            ' Mirrors con_pasivo: 0 is active mode, and anything else is passive.
            If con_pasivo = 0 Then
                FtpConnection1.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.ACTIVE
            Else
                FtpConnection1.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.PASV
            End If

            FtpConnection1.Connect()
            Application.DoEvents()

            ProgressBar1.Value = 0
            lbl_porc.Text = "0 %"

            lbl_mensaje.Text = "Estado: OBTENIENDO TAMAÑO DE ARCHIVO DE ESTADO DE PEDIDOS "
            Application.DoEvents()

            ' The remote name is relative to the directory the login lands in after connecting.
            If FtpConnection1.Exists("status.txt") Then
                la_Size = FtpConnection1.GetSize("status.txt")
                ' Maximum is set to the file size in bytes so that the BytesTransferred handler
                ' can turn byte counts into a percentage.
                ProgressBar1.Maximum = la_Size
                ProgressBar1.Step = 1

                lbl_mensaje.Text = "Estado: DESCARGANDO ARCHIVO DE ESTADO DE PEDIDOS 'status.txt'"
                Application.DoEvents()

                ' The local path Pedidos\<login>\status.txt under the application directory must
                ' match the path cargar opens.
                If My.Computer.FileSystem.DirectoryExists(AppDomain.CurrentDomain.BaseDirectory & "Pedidos\" & con_login) = False Then
                    My.Computer.FileSystem.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory & "Pedidos\" & con_login)
                End If

                ' Takes the local destination first and the remote file name second.
                FtpConnection1.DownloadFile(AppDomain.CurrentDomain.BaseDirectory & "Pedidos\" & con_login & "\status.txt", "status.txt")
                Application.DoEvents()
                cargar()
            Else
                MessageBox.Show("No tiene ningún archivo de estado de pedidos", "Estado de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Runs after both the download branch and the no-file branch, so the panel is hidden
            ' and the connection closed either way.
            Panel1.Visible = False
            If FtpConnection1.IsConnected Then
                FtpConnection1.Close()
            End If
        Catch ex As Exception
            Panel1.Visible = False
            If FtpConnection1.IsConnected Then
                FtpConnection1.Close()
            End If
            ' FTP reply 550 means the file was unavailable, so that case gets a retry message;
            ' other errors show their raw text.
            If InStr(ex.Message, "550") > 0 Then
                MessageBox.Show("Ocurrió un error en la descarga del archivo. Por favor intente de nuevo.", "Buscando y descargando estado de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show(ex.Message, "Buscando y descargando estado de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            frm_main.tsl_registro.Text = ""
            Application.DoEvents()
        End Try
    End Sub

    Private Sub cargar()
        Try
            ' Clearing first means each refresh replaces the grid instead of appending to it.
            dg_statusped.Rows.Clear()
            Dim ls_tipo, ls_pedido_d, ls_pedido_o As String
            Dim li_leidos As Integer = 0

            ls_tipo = ""
            ls_pedido_d = ""
            ls_pedido_o = ""
            li_leidos = 0

            Using objReader As New System.IO.StreamReader(AppDomain.CurrentDomain.BaseDirectory & "Pedidos\" & con_login & "\status.txt")
                Dim sline As String = ""
                Dim arrText() As String

                Do
                    sline = objReader.ReadLine()
                    If Not sline Is Nothing Then
                        ' Each line must have at least four pipe-separated fields. A shorter line
                        ' throws on arrText(3), and the Catch stops loading at that line, keeping
                        ' the rows added so far.
                        arrText = sline.Split("|")
                        ' Lines whose first field starts with V, O, L or T, in either case, are
                        ' hidden only when frm_main.type is "Cliente"; other user types see every
                        ' line. Mid on an empty first field returns "", which matches none of the
                        ' letters.
                        If Mid(arrText(0), 1, 1) = "V" Or Mid(arrText(0), 1, 1) = "O" Or Mid(arrText(0), 1, 1) = "L" Or Mid(arrText(0), 1, 1) = "T" Then
                            If frm_main.type = "Cliente" Then
                                ' Continue Do goes to the Loop Until test, and since sline is not
                                ' Nothing, reading goes on with the next line.
                                Continue Do
                            End If
                        End If
                        dg_statusped.Rows.Add(arrText(0), arrText(1), arrText(2), arrText(3))
                        Application.DoEvents()
                    End If
                Loop Until sline Is Nothing
            End Using
        Catch ex As Exception
            ' The panel is hidden here as well because the error message is shown before descarga
            ' reaches its own cleanup.
            Panel1.Visible = False
            MessageBox.Show(ex.Message, "cargar", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
