''' <summary>The jobs that talk to the distributor's server, against Debian's pyftpdlib on 127.0.0.1:21.</summary>
<TestFixture>
Public Class FtpTest
    Private servidor As Process
    Private raiz As String
    Private main As frm_main

    <SetUp>
    Public Sub Preparar()
        BaseNueva()
        raiz = IO.Path.Combine(IO.Path.GetTempPath(), "prinelia-ftp")
        If IO.Directory.Exists(raiz) Then IO.Directory.Delete(raiz, True)
        IO.Directory.CreateDirectory(IO.Path.Combine(raiz, "pedidos"))
        IO.Directory.CreateDirectory(IO.Path.Combine(Carpeta, "Pedidos", "c1234"))
        Dim clave As New Seguridad With {.texto = "4321"}
        clave.encripta()
        Sql("Insert Into config (con_nombre, con_server, con_login, con_pass, con_dirped, con_dpp, con_corre, con_insta, con_pasivo) Values ('UNO', '127.0.0.1', 'c1234', ?, '/pedidos/', 0, '000001', '001', 1)", clave.rencripta)
        Sql("Insert Into productos (pro_id, pro_descrip, pro_cant, pro_precio, pro_iva, pro_tipo, pro_combo, pro_regulado, pro_umanejo, pro_minvtaxped, pro_maxvtamen, pro_multvta) Values ('P1', 'JABON', 100, 30, 0, 1, 0, 0, '', 0, 0, 0)")
        main = Arrancar()
        main.actualizado = True
        main.mnu_pedido.PerformClick()
    End Sub

    Private Sub Arrancar_servidor()
        servidor = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p 21 -w -u c1234 -P 4321 -d " & raiz) With {.UseShellExecute = False, .RedirectStandardError = True})
        For i = 1 To 50
            Try
                Using s As New Net.Sockets.TcpClient("127.0.0.1", 21)
                    Exit For
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    <TearDown>
    Public Sub Parar()
        If servidor IsNot Nothing AndAlso Not servidor.HasExited Then servidor.Kill()
        servidor = Nothing
    End Sub

    Private Sub Pedir(ByVal cantidad As Integer)
        With Formas.frm_pedido
            .dg_productos.Rows(0).Cells(0).Value = cantidad
            Disparar(.dg_productos, "CellEndEdit", New DataGridViewCellEventArgs(0, 0))
        End With
    End Sub

    <Test>
    Public Sub EnviaElPedidoAlServidor()
        Arrancar_servidor()
        Pedir(4)
        Responder(DialogResult.Yes, DialogResult.No, DialogResult.OK)
        Formas.frm_pedido.btn_send.PerformClick()
        Assert.That(Vistos.Last(), [Is].EqualTo("El pedido 1234C001000001.tmp fue enviado con éxito"))
        Assert.That(IO.File.ReadAllLines(IO.Path.Combine(raiz, "pedidos", "1234C001000001.txt")).Take(4), [Is].EqualTo({"D000 C001000001", "D001 P1", "D002 4", "D003 JABON"}))
        Assert.That(Valor("Select ped_enviado From pedidos"), [Is].EqualTo(1))
        Assert.That(CDate(Valor("Select ped_fenv From pedidos")), [Is].EqualTo(Date.Now).Within(1).Minutes)
        Assert.That(Formas.frm_pedido.txt_pedido.Text, [Is].EqualTo("C001000002"))
    End Sub

    <Test>
    Public Sub NoEnviaBajoElMinimoNiSinServidor()
        Pedir(3)
        Responder(DialogResult.Yes, DialogResult.OK)
        Formas.frm_pedido.btn_send.PerformClick()
        Assert.That(Vistos.Last(), [Is].EqualTo("El monto de su pedido no cumple con el monto mínimo de compra"))
        Pedir(4)
        Responder(DialogResult.Yes, DialogResult.No, DialogResult.OK)
        Formas.frm_pedido.btn_send.PerformClick()
        Assert.That(Vistos.Last(), Does.StartWith("ATENCIÓN: El pedido 'NO' fue enviado."))
        Assert.That(Valor("Select ped_enviado From pedidos"), [Is].EqualTo(0))
    End Sub
End Class
