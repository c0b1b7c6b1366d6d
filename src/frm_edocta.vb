Option Compare Text

Imports System.IO
Imports System.Globalization
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Public Class frm_edocta
    Private objseguridad As New Seguridad                           'Variable de encriptación
    Private objExcel As Excel.Application                           'Variable para exportar a excel
    Private contArchivo As Integer = 0                              'Contador de archivos cargados

    'Datos ftp
    Private con_server, con_login, con_pass, con_dirfac As String
    Private con_pasivo As Integer

    Private Sub frm_edocta_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This runs however the form closes: Escape, Salir or the window's close box.
        frm_main.openEdocta = False
    End Sub

    Private Sub frm_edocta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' This only fires because KeyPreview is True on the form.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub frm_edocta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The form is maximized only when both screen dimensions are at most 1024x768.
        If Screen.PrimaryScreen.Bounds.Width <= 1024 And Screen.PrimaryScreen.Bounds.Height <= 768 Then
            Me.WindowState = FormWindowState.Maximized
        End If

        frm_main.tsl_registro.Text = ""
        ' DoEvents lets the status text repaint before the blocking work on the UI thread.
        My.Application.DoEvents()

        Try
            Using cn As New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)

                cn.Open()

                Dim strSql As String = ""

                strSql = "Select con_server, con_login, con_pass, con_dirfac, con_pasivo From config Where con_id = ?"
                Dim l_Command = New OleDbCommand(strSql, cn)
                l_Command.Parameters.AddWithValue("@con_id", frm_main.cliente)
                Dim l_DataAdapter = New OleDbDataAdapter()
                Dim dset = New DataSet()
                l_DataAdapter.SelectCommand = l_Command
                l_DataAdapter.SelectCommand.CommandType = CommandType.Text
                l_DataAdapter.Fill(dset)

                ' If no config row matches frm_main.cliente, the FTP fields stay Nothing and the
                ' later connection attempt fails.
                If dset.Tables.Count > 0 Then
                    If dset.Tables(0).Rows.Count > 0 Then

                        con_server = dset.Tables(0).Rows(0).Item("con_server").ToString
                        con_login = dset.Tables(0).Rows(0).Item("con_login").ToString
                        ' texto must be set before desencripta is called; the plain password is
                        ' then read from rdesencripta.
                        objseguridad.texto = dset.Tables(0).Rows(0).Item("con_pass").ToString
                        objseguridad.desencripta()
                        con_pass = objseguridad.rdesencripta

                        con_dirfac = dset.Tables(0).Rows(0).Item("con_dirfac").ToString
                        ' A non-numeric con_pasivo makes CInt throw; con_dirfac and the earlier
                        ' fields are already set by then.
                        con_pasivo = CInt(dset.Tables(0).Rows(0).Item("con_pasivo").ToString)

                    End If
                End If

                cn.Close()

            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, "frm_edocta_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btn_actu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_actu.Click
        buscar()
    End Sub

    Private Sub btn_excel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_excel.Click

        Try

            If dg_cuentas.Rows.Count < 1 Then
                MessageBox.Show("Debe actualizar el estado de cuenta para exportar", "Exportando a Excel", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim xlSheet As Excel.Worksheet
            Dim xlBook As Excel.Workbook

            Dim i As Integer = 0
            Dim rowExcel As Integer = 2

            Dim oXL As Type
            ' The ProgID is checked before New Excel.Application so that a machine without Excel
            ' gets a message instead of a COM error.
            oXL = If(Type.GetType("Mono.Runtime") Is Nothing, Type.GetTypeFromProgID("Excel.Application"), GetType(Microsoft.Office.Interop.Excel.Application))
            If oXL Is Nothing Then
                MessageBox.Show("Por favor, instale Microsoft Excel.")
                Exit Sub
            End If

            frm_main.tsl_registro.Text = "Enviando a Excel el estado de cuenta"
            My.Application.DoEvents()

            objExcel = New Excel.Application
            objExcel.Visible = False

            xlBook = objExcel.Workbooks.Add
            xlSheet = xlBook.Worksheets(1)

            'carga las cabeceras de exel
            xlSheet.Visible = Excel.XlSheetVisibility.xlSheetVisible
            xlSheet.Activate()

            xlSheet.Range("A1").Value = "Tipo"
            xlSheet.Range("A1").Font.Bold = True
            xlSheet.Range("B1").Value = "Número"
            xlSheet.Range("B1").Font.Bold = True
            ' Text format keeps document numbers as typed, including leading zeros.
            xlSheet.Range("B1").EntireColumn.NumberFormat = "@"
            xlSheet.Range("C1").Value = "Fecha"
            xlSheet.Range("C1").Font.Bold = True
            xlSheet.Range("C1").EntireColumn.NumberFormat = "dd-MM-yyyy"
            xlSheet.Range("D1").Value = "Vencimiento"
            xlSheet.Range("D1").Font.Bold = True
            xlSheet.Range("D1").EntireColumn.NumberFormat = "dd-MM-yyyy"
            xlSheet.Range("E1").Value = "Monto"
            xlSheet.Range("E1").Font.Bold = True
            xlSheet.Range("E1").EntireColumn.NumberFormat = "#,##0.00"

            ' Only the first five grid columns are exported; row 1 holds the headers, so data
            ' starts at rowExcel = 2.
            For i = 0 To dg_cuentas.Rows.Count - 1
                With dg_cuentas.Rows(i)
                    xlSheet.Cells(rowExcel, 1) = .Cells(0).Value.ToString
                    xlSheet.Cells(rowExcel, 2) = .Cells(1).Value.ToString
                    xlSheet.Cells(rowExcel, 3) = .Cells(2).Value.ToString
                    xlSheet.Cells(rowExcel, 4) = .Cells(3).Value.ToString
                    xlSheet.Cells(rowExcel, 5) = .Cells(4).Value.ToString
                    rowExcel += 1
                End With
            Next

            frm_main.tsl_registro.Text = "Envío generado con éxito"
            My.Application.DoEvents()

            ' Excel stays hidden until all rows are written.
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
            ' Setting Value above Maximum throws, so larger counts are skipped. Example: with
            ' Maximum 8192 and ByteCount 4096 the label shows "50 %".
            If ProgressBar1.Maximum >= e.ByteCount Then
                ProgressBar1.Value = e.ByteCount
                lbl_porc.Text = CStr(CLng((ProgressBar1.Value * 100) / ProgressBar1.Maximum)) & " %"
                My.Application.DoEvents()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub buscar()

        frm_main.tsl_registro.Text = ""
        My.Application.DoEvents()

        If MessageBox.Show("¿Desea comenzar la búsqueda del estado de cuenta?", "Estado de cuenta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            descarga()
        End If

    End Sub

    Private Sub descarga()
        Try
            ProgressBar1.Value = 0
            lbl_porc.Text = "0 %"
            Panel1.Visible = True

            ' Closing any open session first means each search connects again with the current
            ' settings.
            If FtpConnection1.IsConnected Then FtpConnection1.Close()

            lbl_mensaje.Text = "Estado: CONECTANDO CON EL SERVIDOR DE MIRAFEN ... " & vbCr & "Por favor espere, este proceso puede demorar unos minutos"
            My.Application.DoEvents()

            FtpConnection1.ServerAddress = con_server
            FtpConnection1.ServerPort = 21
            FtpConnection1.UserName = con_login
            FtpConnection1.Password = con_pass
            FtpConnection1.SynchronizePassiveConnections = False
            FtpConnection1.TransferType = EnterpriseDT.Net.Ftp.FTPTransferType.BINARY

            ' Zero selects active mode, and any other value selects passive mode.
            If con_pasivo = 0 Then
                FtpConnection1.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.ACTIVE
            Else
                FtpConnection1.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.PASV
            End If

            FtpConnection1.Connect()
            My.Application.DoEvents()

            ProgressBar1.Value = 0
            lbl_porc.Text = "0 %"
            lbl_mensaje.Text = "Estado: OBTENIENDO TAMAÑO DE ARCHIVO DE EDO CUENTA "
            My.Application.DoEvents()

            If FtpConnection1.Exists("edocta.txt") Then

                'indicando el tamaño del barra en función del tamaño del archivo
                Dim FileSize As Long = FtpConnection1.GetSize("edocta.txt")
                ' CInt throws for files over Integer.MaxValue bytes, and the catch in this method
                ' then abandons the download.
                ProgressBar1.Maximum = CInt(FileSize)
                ProgressBar1.Step = 1


                lbl_mensaje.Text = "Estado: DESCARGANDO ARCHIVO DE EDO CUENTA '" & "edocta.txt" & "'"
                My.Application.DoEvents()

                ' Files are kept per login under the application folder. cargar reads this same
                ' path, so the two must stay in step.
                If Not My.Computer.FileSystem.DirectoryExists(AppDomain.CurrentDomain.BaseDirectory & "EdoCta\" & con_login) Then
                    My.Computer.FileSystem.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory & "EdoCta\" & con_login)
                End If

                'Descarga el archivo en la ruta local
                FtpConnection1.DownloadFile(AppDomain.CurrentDomain.BaseDirectory & "EdoCta\" & con_login & "\edocta.txt", "edocta.txt")
                My.Application.DoEvents()
                cargar()
            Else
                MessageBox.Show("No tiene ningún archivo de estado de cuenta", "Estado de cuenta", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Panel1.Visible = False

            If FtpConnection1.IsConnected Then FtpConnection1.Close()

        Catch ex As Exception
            If FtpConnection1.IsConnected Then FtpConnection1.Close()

            MessageBox.Show(ex.Message, "Buscando y descargando estado de cuenta", MessageBoxButtons.OK, MessageBoxIcon.Error)

            frm_main.tsl_registro.Text = ""
            My.Application.DoEvents()

        End Try
    End Sub

    Private Sub cargar()

        Dim sr As New IO.StreamReader(AppDomain.CurrentDomain.BaseDirectory & "EdoCta\" & con_login & "\edocta.txt")

        Try

            dg_cuentas.Rows.Clear()

            Dim tipo, vence, fecha, numero As String
            Dim monto, abono, cargo, saldo As Decimal

            numero = ""
            tipo = ""
            monto = 0
            abono = 0
            cargo = 0
            saldo = 0

            Dim linea As String = String.Empty
            Dim largo As Integer = 0

            Do
                linea = sr.ReadLine()
                If Not IsNothing(linea) Then
                    ' Each line must hold eight fields split by seven pipes:
                    ' numero|fecha|vence|tipo|monto|abono|cargo|saldo. InStr is 1-based, so for
                    ' "F001|…" it returns 5: the field is Substring(0, 4) and the rest starts at
                    ' Substring(5). A missing pipe gives 0, Substring(0, -1) throws, and loading
                    ' stops with the rows read so far left in the grid.
                    largo = InStr(linea, "|", CompareMethod.Text)
                    numero = linea.Substring(0, largo - 1)

                    linea = linea.Substring(largo)
                    largo = InStr(linea, "|", CompareMethod.Text)
                    fecha = linea.Substring(0, largo - 1)

                    linea = linea.Substring(largo)
                    largo = InStr(linea, "|", CompareMethod.Text)
                    vence = linea.Substring(0, largo - 1)

                    linea = linea.Substring(largo)
                    largo = InStr(linea, "|", CompareMethod.Text)
                    tipo = linea.Substring(0, largo - 1)

                    linea = linea.Substring(largo)
                    largo = InStr(linea, "|", CompareMethod.Text)
                    monto = CDec(linea.Substring(0, largo - 1))

                    linea = linea.Substring(largo)
                    largo = InStr(linea, "|", CompareMethod.Text)
                    ' abono and cargo are not shown, but they must still be numeric: CDec uses the
                    ' current culture and throws on bad text.
                    abono = CDec(linea.Substring(0, largo - 1))

                    linea = linea.Substring(largo)
                    largo = InStr(linea, "|", CompareMethod.Text)
                    cargo = CDec(linea.Substring(0, largo - 1))

                    linea = linea.Substring(largo)
                    saldo = CDec(linea)

                    ' Both dates must match this exact pattern, including an AM/PM designator.
                    ' They are stored in the grid as "dd-MM-yyyy" text, not as dates. The row gets its
                    ' values before it is added, because Mono's Rows.Add(values) paints it empty first.
                    Dim fila As New DataGridViewRow
                    fila.CreateCells(dg_cuentas, tipo, numero, Date.ParseExact(fecha, "M/d/yyyy H:mm:ss tt", CultureInfo.InvariantCulture).ToString("dd-MM-yyyy"), _
                                         Date.ParseExact(vence, "M/d/yyyy H:mm:ss tt", CultureInfo.InvariantCulture).ToString("dd-MM-yyyy"), monto, saldo)
                    dg_cuentas.Rows.Add(fila)

                    ' Clearing the selection keeps the selection highlight from hiding the row
                    ' colour.
                    dg_cuentas.ClearSelection()
                    My.Application.DoEvents()
                End If
            Loop Until linea Is Nothing
            sr.Close()

        Catch ex As Exception
            sr.Close()
            MessageBox.Show(ex.Message, "cargar", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub dg_cuentas_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dg_cuentas.CellFormatting

        ' Option Compare Text makes this match case-insensitive. CHD rows get their own colour
        ' whatever their due date, because this branch is tested first.
        If (dg_cuentas.Rows(e.RowIndex).Cells(0).Value.ToString = "CHD") Then
            'Color SW02
            dg_cuentas.Rows(e.RowIndex).Cells(0).Style.BackColor = System.Drawing.Color.FromArgb(255, 200, 200)
            dg_cuentas.Rows(e.RowIndex).Cells(1).Style.BackColor = System.Drawing.Color.FromArgb(255, 200, 200)
            dg_cuentas.Rows(e.RowIndex).Cells(2).Style.BackColor = System.Drawing.Color.FromArgb(255, 200, 200)
            dg_cuentas.Rows(e.RowIndex).Cells(3).Style.BackColor = System.Drawing.Color.FromArgb(255, 200, 200)
            dg_cuentas.Rows(e.RowIndex).Cells(4).Style.BackColor = System.Drawing.Color.FromArgb(255, 200, 200)
            dg_cuentas.Rows(e.RowIndex).Cells(5).Style.BackColor = System.Drawing.Color.FromArgb(255, 200, 200)

        ElseIf DateAdd(DateInterval.Day, -5, Date.Now()) >= dg_cuentas.Rows(e.RowIndex).Cells(3).Value Then
            'Color COR01
            dg_cuentas.Rows(e.RowIndex).Cells(0).Style.BackColor = System.Drawing.Color.FromArgb(255, 233, 233)
            dg_cuentas.Rows(e.RowIndex).Cells(1).Style.BackColor = System.Drawing.Color.FromArgb(255, 233, 233)
            dg_cuentas.Rows(e.RowIndex).Cells(2).Style.BackColor = System.Drawing.Color.FromArgb(255, 233, 233)
            dg_cuentas.Rows(e.RowIndex).Cells(3).Style.BackColor = System.Drawing.Color.FromArgb(255, 233, 233)
            dg_cuentas.Rows(e.RowIndex).Cells(4).Style.BackColor = System.Drawing.Color.FromArgb(255, 233, 233)
            dg_cuentas.Rows(e.RowIndex).Cells(5).Style.BackColor = System.Drawing.Color.FromArgb(255, 233, 233)

        ElseIf Date.Now() >= dg_cuentas.Rows(e.RowIndex).Cells(3).Value Then
            dg_cuentas.Rows(e.RowIndex).Cells(0).Style.BackColor = System.Drawing.Color.LemonChiffon
            dg_cuentas.Rows(e.RowIndex).Cells(1).Style.BackColor = System.Drawing.Color.LemonChiffon
            dg_cuentas.Rows(e.RowIndex).Cells(2).Style.BackColor = System.Drawing.Color.LemonChiffon
            dg_cuentas.Rows(e.RowIndex).Cells(3).Style.BackColor = System.Drawing.Color.LemonChiffon
            dg_cuentas.Rows(e.RowIndex).Cells(4).Style.BackColor = System.Drawing.Color.LemonChiffon
            dg_cuentas.Rows(e.RowIndex).Cells(5).Style.BackColor = System.Drawing.Color.LemonChiffon

        Else
            'Color verde
            dg_cuentas.Rows(e.RowIndex).Cells(0).Style.BackColor = System.Drawing.Color.FromArgb(220, 252, 222)
            dg_cuentas.Rows(e.RowIndex).Cells(1).Style.BackColor = System.Drawing.Color.FromArgb(220, 252, 222)
            dg_cuentas.Rows(e.RowIndex).Cells(2).Style.BackColor = System.Drawing.Color.FromArgb(220, 252, 222)
            dg_cuentas.Rows(e.RowIndex).Cells(3).Style.BackColor = System.Drawing.Color.FromArgb(220, 252, 222)
            dg_cuentas.Rows(e.RowIndex).Cells(4).Style.BackColor = System.Drawing.Color.FromArgb(220, 252, 222)
            dg_cuentas.Rows(e.RowIndex).Cells(5).Style.BackColor = System.Drawing.Color.FromArgb(220, 252, 222)
        End If
    End Sub

    ''' <summary>
    ''' Clearing the selection on every click keeps the row colours visible.
    ''' </summary>
    Private Sub dg_cuentas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg_cuentas.Click
        dg_cuentas.ClearSelection()
    End Sub
End Class
