''' <summary>The jobs that talk to the distributor's server, against Debian's pyftpdlib on 127.0.0.1:21.</summary>
<TestFixture>
Public Class FtpTest
    Private servidor As Process
    Private raiz As String
    Private main As frm_main

    <SetUp>
    Public Sub Preparar()
        BaseNueva()
        raiz = RaizFtp("pedidos")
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
        servidor = ServidorFtp(raiz)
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

    <Test>
    Public Sub PedidoDePruebaConSuClave()
        Arrancar_servidor()
        Responder("1", DialogResult.OK)
        Disparar(Formas.frm_pedido, "KeyDown", New KeyEventArgs(Keys.F11))
        Assert.That(Vistos.Last(), [Is].EqualTo("Clave de envío inconrrecta. Intente de nuevo"))
        Responder("2424527", DialogResult.OK, DialogResult.OK)
        Disparar(Formas.frm_pedido, "KeyDown", New KeyEventArgs(Keys.F11))
        Assert.That(Vistos.Last(), [Is].EqualTo("El pedido de prueba fue enviado con éxito"))
        Assert.That(IO.File.ReadAllLines(IO.Path.Combine(raiz, "pedidos", "1234P888000001.txt")), [Is].EqualTo({"D000 P888000001", "D001 P1", "D002 1", "D003 JABON", "D004 PEDIDO DE PRUEBA, NO DESPACHAR!!!"}))
    End Sub

    <Test>
    Public Sub CerrarElPedidoSubeLasEstadisticas()
        Arrancar_servidor()
        Formas.frm_pedido.Close()
        Assert.That(IO.File.ReadAllText(IO.Path.Combine(raiz, "stats")), Does.Match("^C\|[0-9.]+\|S\|1234\|[0-9]{8} [0-9]{6}\s*$"))
        Assert.That(main.Panel1.Visible, [Is].False)
    End Sub

    <Test>
    Public Sub DatosDelClienteSeValidanYSeSuben()
        Arrancar_servidor()
        Dim local = IO.Path.Combine(Carpeta, "EdoCta", "c1234")
        IO.Directory.CreateDirectory(local)
        IO.File.WriteAllText(IO.Path.Combine(local, "datos.txt"), "a@b.com|4141234567|4247654321" & vbCrLf)
        main.mnu_datos.PerformClick()
        With Formas.frm_datos
            Assert.That({ .txt_email.Text, .txt_tipcelcli.Text, .txt_celcli.Text, .txt_tipcelvend.Text, .txt_celvend.Text}, [Is].EqualTo({"a@b.com", "414", "1234567", "424", "7654321"}))
            For Each caso In {({"txt_email", "a@b", "Debe indicar un e-mail válido"}), ({"txt_celvend", "", "Todos los campos son obligatorios"}),
                              ({"txt_celcli", "123456", "Los códigos de telefonía son de 3 caracteres y los números de 7 caracteres"}),
                              ({"txt_tipcelcli", "421", "Debe indicar un código de telefonía válido"}), ({"txt_tipcelvend", "111", "Debe indicar un código de telefonía válido"})}
                Dim caja = .Controls.Find(caso(0), True)(0)
                Dim antes = caja.Text
                caja.Text = caso(1)
                Responder(DialogResult.OK)
                .btn_up.PerformClick()
                Assert.That(Vistos.Last(), [Is].EqualTo(caso(2)))
                caja.Text = antes
            Next
            .txt_celcli.Text = "7654321"
            .btn_up.PerformClick()
        End With
        Assert.That(IO.File.ReadAllText(IO.Path.Combine(raiz, "datos.txt")), [Is].EqualTo("a@b.com|4147654321|4247654321" & Environment.NewLine))
        Assert.That(Vistos.Count, [Is].EqualTo(5))
    End Sub

    <Test>
    Public Sub EstadoDeCuentaSeDescargaConSusColores()
        Arrancar_servidor()
        main.mnu_edocta.PerformClick()
        Dim edo = Formas.frm_edocta
        Responder(DialogResult.Yes, DialogResult.OK)
        edo.btn_actu.PerformClick()
        Assert.That(Vistos.Last(), [Is].EqualTo("No tiene ningún archivo de estado de cuenta"))
        Dim fecha = Function(d As Integer) Date.Today.AddDays(d).AddHours(10).ToString("M/d/yyyy H:mm:ss tt", Globalization.CultureInfo.InvariantCulture)
        IO.File.WriteAllLines(IO.Path.Combine(raiz, "edocta.txt"), {"F001|" & fecha(-40) & "|" & fecha(-10) & "|FAC|100.50|0|0|100.50", "C002|" & fecha(-40) & "|" & fecha(-10) & "|CHD|20|0|0|20",
                                                                    "F003|" & fecha(-20) & "|" & fecha(-2) & "|FAC|30|0|0|30", "F004|" & fecha(-1) & "|" & fecha(20) & "|FAC|40|0|0|40"})
        Responder(DialogResult.Yes)
        edo.btn_actu.PerformClick()
        Dim filas = edo.dg_cuentas.Rows.Cast(Of DataGridViewRow)
        Assert.That(filas.Select(Function(r) r.Cells(0).Value & " " & r.Cells(1).Value & " " & r.Cells(3).Value & " " & r.Cells(4).Value),
                    [Is].EqualTo({"FAC F001 " & Date.Today.AddDays(-10).ToString("dd-MM-yyyy") & " 100.50", "CHD C002 " & Date.Today.AddDays(-10).ToString("dd-MM-yyyy") & " 20",
                                  "FAC F003 " & Date.Today.AddDays(-2).ToString("dd-MM-yyyy") & " 30", "FAC F004 " & Date.Today.AddDays(20).ToString("dd-MM-yyyy") & " 40"}))
        ' Formatting a cell colours its row.
        Assert.That(filas.Select(Function(r) r.Cells(0).FormattedValue), Has.None.Null)
        Assert.That(filas.Select(Function(r) r.Cells(5).Style.BackColor), [Is].EqualTo({Drawing.Color.FromArgb(255, 233, 233), Drawing.Color.FromArgb(255, 200, 200), Drawing.Color.LemonChiffon, Drawing.Color.FromArgb(220, 252, 222)}))
        Assert.That(edo.lbl_porc.Text, [Is].EqualTo("100 %"))
        Assert.That(Vistos.Count, [Is].EqualTo(3))
    End Sub

    <Test>
    Public Sub EstadoDePedidosOcultaAlClienteLasLineasDeVendedoresYOficina()
        Arrancar_servidor()
        IO.File.WriteAllLines(IO.Path.Combine(raiz, "status.txt"), {"C001000001|F0001|02-Nov-2026|10:00 AM", "V001000002|F0002|03-Nov-2026|11:00 AM", "T001000003|F0003|04-Nov-2026|12:00 PM"})
        main.mnu_statusped.PerformClick()
        Responder(DialogResult.Yes)
        Formas.frm_statusped.btn_actu.PerformClick()
        Assert.That(Formas.frm_statusped.dg_statusped.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)), [Is].EqualTo({"F0001"}))
        main.type = "Vendedor"
        Responder(DialogResult.Yes)
        Formas.frm_statusped.btn_actu.PerformClick()
        Assert.That(Formas.frm_statusped.dg_statusped.Rows.Count, [Is].EqualTo(3))
        Assert.That(Vistos.Count, [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub ExportaElEstadoDeCuentaYElDePedidos()
        Arrancar_servidor()
        IO.File.WriteAllText(IO.Path.Combine(raiz, "edocta.txt"), "F001|11/2/2026 10:00:00 AM|12/2/2026 10:00:00 AM|FAC|100.50|0|0|80.25")
        IO.File.WriteAllText(IO.Path.Combine(raiz, "status.txt"), "C001000001|F0001|02-Nov-2026|10:00 AM")
        main.mnu_edocta.PerformClick()
        Responder(DialogResult.OK)
        Formas.frm_edocta.btn_excel.PerformClick()
        Assert.That(Vistos.Last(), [Is].EqualTo("Debe actualizar el estado de cuenta para exportar"))
        Responder(DialogResult.Yes)
        Formas.frm_edocta.btn_actu.PerformClick()
        Formas.frm_edocta.btn_excel.PerformClick()
        Assert.That(IO.File.ReadAllLines(Microsoft.Office.Interop.Excel.Workbook.UltimoArchivo), [Is].EqualTo({String.Join(vbTab, "Tipo", "Número", "Fecha", "Vencimiento", "Monto"), String.Join(vbTab, "FAC", "F001", "02-11-2026", "02-12-2026", "100.50")}))
        main.mnu_statusped.PerformClick()
        Responder(DialogResult.Yes)
        Formas.frm_statusped.btn_actu.PerformClick()
        Formas.frm_statusped.btn_excel.PerformClick()
        Dim hoja = IO.File.ReadAllLines(Microsoft.Office.Interop.Excel.Workbook.UltimoArchivo)
        Assert.That(hoja(0), Does.StartWith("Pedido Original" & vbTab))
        Assert.That(hoja.Skip(1), [Is].EqualTo({String.Join(vbTab, "C001000001", "F0001", "02-Nov-2026", "10:00 AM")}))
        Assert.That(Vistos.Count, [Is].EqualTo(3))
    End Sub
End Class
