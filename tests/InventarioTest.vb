''' <summary>The inventory update that the order screen starts: frm_main.actuinvent against pyftpdlib.</summary>
<TestFixture>
Public Class InventarioTest
    Private servidor As Process
    Private raiz As String
    Private main As frm_main

    <SetUp>
    Public Sub Preparar()
        BaseNueva()
        raiz = RaizFtp("inventario")
        Productos(50)
        Inventario("lineas", "lin_id,lin_descrip", """1"",""JABONES""", """2"",""CREMAS""")
        Inventario("codbarras", "bar_id,bar_ean", """P1"",""B1""")
        Inventario("controlados", "cont_codprod,cont_cant", """P1"",5")
        Inventario("imagenes", "imag_codprod,imag_url", """P1"",""Info/p1.jpg""")
        ' The text driver reads the program's folder, which under the test runner is this one.
        ModuleDataAccessText.ConnectionString = ModuleDataAccessText.ConnectionString.Replace(Application.StartupPath, Carpeta)
        Dim clave As New Seguridad With {.texto = "4321"}
        clave.encripta()
        Sql("Insert Into config (con_nombre, con_server, con_login, con_pass, con_dirinv, con_dirped, con_dpp, con_corre, con_insta, con_pasivo) Values ('UNO', '127.0.0.1', 'c1234', ?, '/inventario/', '/pedidos/', 0, '000001', '001', 1)", clave.rencripta)
        Sql("Insert Into productos (pro_id, pro_descrip, pro_cant) Values ('VIEJO', 'YA NO ESTA', 9)")
        main = Arrancar()
    End Sub

    <TearDown>
    Public Sub Parar()
        If servidor IsNot Nothing AndAlso Not servidor.HasExited Then servidor.Kill()
        servidor = Nothing
    End Sub

    Private Sub Inventario(ByVal tabla As String, ByVal ParamArray lineas() As String)
        IO.File.WriteAllLines(IO.Path.Combine(raiz, "inventario", tabla & ".txt"), lineas)
    End Sub

    Private Sub Productos(ByVal existencia As Integer)
        Inventario("productos", "pro_id,pro_descrip,pro_cant,pro_umanejo,pro_precio,pro_ean,pro_volumen,pro_iva,pro_regulado,pro_minvtaxped,pro_maxvtamen,pro_multvta,pro_tipo,pro_combo,pro_fechauc,pro_lin",
                   """P1"",""JABON AZUL""," & existencia & ",""C-12"",10.5,""7590001"",0,16,0,0,10,0,1,0," & Date.Today.ToString("dd/MM/yyyy") & ",""1""",
                   """P2"",""CREMA ROSA"",0,""C-1"",20,""7590002"",0,0,0,0,0,0,2,0,01/01/2026,""2""")
    End Sub

    <Test>
    Public Sub AbrirElPedidoCargaElInventarioDelServidor()
        servidor = ServidorFtp(raiz)
        main.mnu_pedido.PerformClick()
        Assert.That(Vistos, [Is].Empty)
        Assert.That(main.actualizado)
        Assert.That(main.tsl_fecha.Text, Does.StartWith("La"))
        Assert.That(CDate(main.tsl_fecha.Text.Substring(57)), [Is].EqualTo(Date.Now).Within(1).Minutes)
        Assert.That(Valor("Select group_concat(pro_id || ':' || pro_cant || ':' || pro_precio || ':' || pro_fechauc) From productos"), [Is].EqualTo("P1:50:10.5:" & Date.Today.ToString("yyyy-MM-dd") & " 00:00:00,P2:0:20.0:2026-01-01 00:00:00"))
        Assert.That(Valor("Select bar_ean || cont_cant || imag_url From codbarras, controlados, imagenes"), [Is].EqualTo("B15Info/p1.jpg"))
        With Formas.frm_pedido
            Assert.That(.Visible)
            Assert.That(.cmb_lineas.Items.Cast(Of String).Skip(3), [Is].EqualTo({"CREMAS", "JABONES"}))
            Assert.That(.dg_productos.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)), [Is].EqualTo({"P1"}))
        End With
        ' An earlier success is kept unless the update is forced, as the five-minute reminder does.
        Productos(40)
        main.actuinvent(True, False)
        Assert.That(Valor("Select pro_cant From productos Where pro_id = 'P1'"), [Is].EqualTo(50))
        main.actuinvent(True, True)
        Assert.That(Valor("Select pro_cant From productos Where pro_id = 'P1'"), [Is].EqualTo(40))
        Assert.That(Vistos, [Is].Empty)
    End Sub

    <Test>
    Public Sub SinArchivoOSinServidorElPedidoNoAbre()
        IO.File.Delete(IO.Path.Combine(raiz, "inventario", "imagenes.txt"))
        servidor = ServidorFtp(raiz)
        Responder(DialogResult.OK)
        main.mnu_pedido.PerformClick()
        Application.DoEvents()
        Assert.That(Vistos, [Is].EqualTo({"No se encontró el archivo de inventario 'imagenes.txt'"}))
        servidor.Kill()
        servidor.WaitForExit()
        Responder(DialogResult.OK)
        main.mnu_pedido.PerformClick()
        Application.DoEvents()
        Assert.That(Vistos.Count, [Is].EqualTo(2))
        Assert.That(main.actualizado Or main.openPedido Or Formas.frm_pedido.Visible, [Is].False)
        Assert.That(main.Panel1.Visible, [Is].False)
    End Sub
End Class
