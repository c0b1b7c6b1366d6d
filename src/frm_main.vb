Option Compare Text

Imports System.Data.OleDb
Imports System.Configuration

Public Class frm_main
    ' Each child form clears its flag when it closes.
    Friend openPedido, openConfig, openAccess, openDatos, openEdocta, openStatusPed, openParam As Boolean
    ' con_id of the chosen config row.
    Friend cliente As Integer
    ' "Cliente", "Vendedor" or "Oficina", from the installation's settings.
    Friend type As String = My.Settings.tipo
    Friend actualizado As Boolean = False
    ' "pedxcli" or "vtaxpro", read by frm_parametros.
    Friend nreport As String = ""
    Private clientes As New DataTable

    Private Sub frm_main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cargar_clientes()
        If clientes.Rows.Count = 1 Then cmb_cliente.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The clients are the config rows; the list is read again each time it is opened, so a client
    ''' added in Configuración can be chosen at once.
    ''' </summary>
    Private Sub cargar_clientes() Handles cmb_cliente.DropDown
        Try
            Using cn As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                cn.Open()
                Dim da As New OleDbDataAdapter
                Dim ds As New DataSet
                da.SelectCommand = New OleDbCommand("Select con_id, con_nombre From config Order By con_nombre", cn)
                da.Fill(ds)
                clientes = ds.Tables(0)
                cn.Close()
            End Using
            Dim actual As String = cmb_cliente.Text
            cmb_cliente.Items.Clear()
            For Each dr As DataRow In clientes.Rows
                cmb_cliente.Items.Add(dr("con_nombre").ToString)
            Next
            cmb_cliente.SelectedIndex = cmb_cliente.Items.IndexOf(actual)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "cargar_clientes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmb_cliente_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_cliente.SelectedIndexChanged
        If cmb_cliente.SelectedIndex < 0 Then Exit Sub
        cliente = CInt(clientes.Rows(cmb_cliente.SelectedIndex)("con_id"))
        tsl_login.Text = "Cliente:" & cmb_cliente.Text
    End Sub

    ''' <summary>
    ''' Opens a screen once; later calls bring it forward. The flag is raised before Show, so a
    ''' screen that closes itself while loading leaves it cleared.
    ''' </summary>
    Private Sub abrir(ByVal frm As Form, ByRef abierto As Boolean)
        If abierto = False Then
            abierto = True
            frm.MdiParent = Me
            frm.Show()
        Else
            frm.WindowState = FormWindowState.Normal
            frm.Activate()
        End If
    End Sub

    Private Sub mnu_pedido_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_pedido.Click
        abrir(frm_pedido, openPedido)
    End Sub

    Private Sub mnu_statusped_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_statusped.Click
        abrir(frm_statusped, openStatusPed)
    End Sub

    Private Sub mnu_edocta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_edocta.Click
        abrir(frm_edocta, openEdocta)
    End Sub

    Private Sub mnu_datos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_datos.Click
        abrir(frm_datos, openDatos)
    End Sub

    Private Sub mnu_pedxcli_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_pedxcli.Click
        nreport = "pedxcli"
        abrir(frm_parametros, openParam)
    End Sub

    Private Sub mnu_vtaxpro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_vtaxpro.Click
        nreport = "vtaxpro"
        abrir(frm_parametros, openParam)
    End Sub

    Private Sub mnu_clientes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_clientes.Click
        abrir(frm_config, openConfig)
    End Sub

    Private Sub mnu_acceso_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_acceso.Click
        abrir(frm_acceso, openAccess)
    End Sub

    Private Sub mnu_salir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_salir.Click
        Me.Close()
    End Sub

    ' Makes the inactive-account warning blink while frm_pedido keeps the timer on.
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        lbl_inactivo.Visible = Not lbl_inactivo.Visible
    End Sub

    Private Sub FtpConnection1_BytesTransferred(ByVal sender As Object, ByVal e As EnterpriseDT.Net.Ftp.BytesTransferredEventArgs) Handles FtpConnection1.BytesTransferred
        If ProgressBar1.Maximum >= e.ByteCount Then
            ProgressBar1.Value = e.ByteCount
            lbl_porc.Text = CStr(CLng((ProgressBar1.Value * 100) / ProgressBar1.Maximum)) & " %"
            My.Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Inventory update: with descarga, the inventory files (one comma-separated file per table,
    ''' the first row naming the columns) are downloaded from the client's con_dirinv; each is then
    ''' read through the text driver and replaces that table's rows. An earlier success in this run
    ''' is kept unless forzar asks for a new update.
    ''' </summary>
    Friend Sub actuinvent(ByVal descarga As Boolean, ByVal forzar As Boolean)
        If actualizado And Not forzar Then Exit Sub
        Dim objseguridad As New Seguridad
        Dim tablas() As String = {"productos", "lineas", "codbarras", "controlados", "imagenes"}
        actualizado = False
        Try
            Using cn As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString), cnt As New OleDbConnection(ModuleDataAccessText.ConnectionString)
                cn.Open()
                Dim da As New OleDbDataAdapter
                Dim ds As New DataSet
                da.SelectCommand = New OleDbCommand("Select con_server, con_login, con_pass, con_dirinv, con_pasivo From config Where con_id = ?", cn)
                da.SelectCommand.Parameters.AddWithValue("@con_id", cliente)
                da.Fill(ds)
                Dim dr As DataRow = ds.Tables(0).Rows(0)

                If descarga Then
                    ProgressBar1.Value = 0
                    lbl_porc.Text = "0 %"
                    Panel1.Visible = True
                    If FtpConnection1.IsConnected Then FtpConnection1.Close()
                    lbl_mensaje.Text = "Estado: CONECTANDO CON EL SERVIDOR ... " & vbCr & "Por favor espere, este proceso puede demorar unos minutos"
                    My.Application.DoEvents()

                    FtpConnection1.ServerAddress = dr("con_server").ToString
                    FtpConnection1.ServerPort = 21
                    FtpConnection1.UserName = dr("con_login").ToString
                    objseguridad.texto = dr("con_pass").ToString
                    objseguridad.desencripta()
                    FtpConnection1.Password = objseguridad.rdesencripta
                    FtpConnection1.SynchronizePassiveConnections = False
                    FtpConnection1.TransferType = EnterpriseDT.Net.Ftp.FTPTransferType.BINARY
                    If CInt(dr("con_pasivo")) = 0 Then
                        FtpConnection1.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.ACTIVE
                    Else
                        FtpConnection1.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.PASV
                    End If
                    FtpConnection1.Connect()
                    My.Application.DoEvents()

                    For Each tabla As String In tablas
                        Dim remoto As String = "../.." & dr("con_dirinv").ToString & tabla & ".txt"
                        If Not FtpConnection1.Exists(remoto) Then Throw New System.IO.FileNotFoundException("No se encontró el archivo de inventario '" & tabla & ".txt'")
                        ProgressBar1.Value = 0
                        ProgressBar1.Maximum = CInt(FtpConnection1.GetSize(remoto))
                        lbl_porc.Text = "0 %"
                        lbl_mensaje.Text = "Estado: DESCARGANDO ARCHIVO DE INVENTARIO '" & tabla & ".txt'"
                        My.Application.DoEvents()
                        FtpConnection1.DownloadFile(AppDomain.CurrentDomain.BaseDirectory & tabla & ".txt", remoto)
                    Next
                    FtpConnection1.Close()
                End If

                lbl_mensaje.Text = "Estado: CARGANDO INVENTARIO"
                My.Application.DoEvents()
                cnt.Open()
                For Each tabla As String In tablas
                    ds = New DataSet
                    da.SelectCommand = New OleDbCommand("Select * From [" & tabla & ".txt]", cnt)
                    da.Fill(ds)
                    Call New OleDbCommand("Delete * From " & tabla, cn).ExecuteNonQuery()
                    ' The columns are those the file's first row names; the values go as parameters.
                    Dim columnas = ds.Tables(0).Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToArray()
                    Dim insert As String = "Insert Into " & tabla & " (" & String.Join(", ", columnas) & ") Values (" & String.Join(", ", columnas.Select(Function(c) "?")) & ")"
                    For Each fila As DataRow In ds.Tables(0).Rows
                        Dim cmd As New OleDbCommand(insert, cn)
                        For Each columna As String In columnas
                            cmd.Parameters.AddWithValue("@" & columna, fila(columna))
                        Next
                        cmd.ExecuteNonQuery()
                    Next
                Next
                cnt.Close()
                cn.Close()
            End Using

            ' frm_pedido's reminder reads the date and time back from character 57 on.
            tsl_fecha.Text = "La última actualización del inventario se realizó el día " & Date.Now.ToString()
            actualizado = True
            Panel1.Visible = False
        Catch ex As Exception
            If FtpConnection1.IsConnected Then FtpConnection1.Close()
            Panel1.Visible = False
            MessageBox.Show(ex.Message, "Actualizando inventario", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
