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
    ''' Inventory update. Only declared here so far: the download and load are still to come.
    ''' </summary>
    Friend Sub actuinvent(ByVal descarga As Boolean, ByVal forzar As Boolean)
    End Sub
End Class
