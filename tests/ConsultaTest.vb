<TestFixture>
Public Class ConsultaTest
    Private main As frm_main

    <SetUp>
    Public Sub Preparar()
        BaseNueva()
        Sql("Insert Into config (con_nombre, con_login, con_pass, con_dirped, con_dirfac, con_dirfal, con_dpp, con_corre, con_insta, con_pasivo) Values ('UNO', 'c1234', '', '/pedidos/', '/facturas/c1234/', '/fallas/c1234/', 0, '000004', '001', 1)")
        Sql("Insert Into productos (pro_id, pro_descrip, pro_cant, pro_precio, pro_iva, pro_tipo, pro_combo, pro_regulado, pro_umanejo, pro_minvtaxped, pro_maxvtamen, pro_multvta) Values ('P1', 'JABON', 10, 10, 0, 1, 0, 0, '', 0, 0, 0), ('P2', 'CREMA', 10, 10, 0, 1, 0, 0, '', 0, 0, 0)")
        ' Two sent orders, on 2 and 20 November, and one unsent.
        For Each l In {({"C001000001", "P1", 2, "2026-11-02 10:00:00", 1}), ({"C001000001", "P2", 4, "2026-11-02 10:00:00", 1}),
                       ({"C001000002", "P1", 1, "2026-11-20 18:30:00", 1}), ({"C001000003", "P2", 3, Nothing, 0})}
            Sql("Insert Into pedidos (ped_cli, ped_numero, ped_prod, ped_descrip, ped_cant, ped_precio, ped_total, ped_pp, ped_iva, ped_fcre, ped_fenv, ped_enviado, ped_inactivo) Values (1, ?, ?, 'X', ?, 1, ?, 0, 0, '2026-11-01 09:00:00', ?, ?, 0)", l(0), l(1), l(2), l(2) * 10, l(3), l(4))
        Next
        main = Arrancar()
    End Sub

    <Test>
    Public Sub ListaCargaYBorraPedidos()
        main.actualizado = True
        main.mnu_pedido.PerformClick()
        Formas.frm_pedido.btn_pedido.PerformClick()
        Dim con = Formas.frm_conpedido
        Assert.That(con.dg_conpedido.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & " " & r.Cells(2).Value & " " & r.Cells(4).Value),
                    [Is].EqualTo({"C001000001 60.00 02-11-2026 10:00 a. m.", "C001000002 10.00 20-11-2026 06:30 p. m.", "C001000003 30.00 "}))
        con.dg_conpedido.Rows(0).Selected = True
        Responder(DialogResult.OK)
        con.btn_del.PerformClick()
        Assert.That(Vistos, [Is].EqualTo({"No puede eliminar el pedido porque ya fue enviado"}))
        con.dg_conpedido.Rows(0).Selected = False
        con.dg_conpedido.Rows(2).Selected = True
        ' Another client's order under the same number stays.
        Sql("Insert Into pedidos (ped_cli, ped_numero, ped_prod, ped_cant) Values (2, 'C001000003', 'P1', 1)")
        Responder(DialogResult.Yes)
        con.btn_del.PerformClick()
        Assert.That(Valor("Select group_concat(ped_cli) From pedidos Where ped_numero = 'C001000003'"), [Is].EqualTo("2"))
        con.dg_conpedido.Rows(0).Selected = True
        Disparar(con.dg_conpedido, "DoubleClick", EventArgs.Empty)
        Application.DoEvents()
        Assert.That(con.IsDisposed And Not main.IsDisposed)
        With Formas.frm_pedido
            Assert.That(.txt_pedido.Text, [Is].EqualTo("C001000001"))
            Assert.That(.dg_productos.Rows.Count, [Is].EqualTo(2))
            Assert.That(.btn_send.Enabled, [Is].False)
            Assert.That(.btn_excel.Enabled)
            Assert.That(.txt_total.Text, [Is].EqualTo("60.00"))
        End With
    End Sub

    <Test>
    Public Sub ReportesDeLosPedidosEnviadosEnElRango()
        ' Shipped at midnight on the day after a "Hasta" of 19 November.
        Sql("Update pedidos Set ped_fenv = '2026-11-20 00:00:00' Where ped_numero = 'C001000002'")
        main.mnu_pedxcli.PerformClick()
        With Formas.frm_parametros
            .dtp_desde.Value = #11/1/2026#
            .dtp_hasta.Value = #11/19/2026#
            .btn_run.PerformClick()
            Assert.That(Hoja(), Does.Contain("C001000001" & vbTab & "11-02-2026" & vbTab & "6" & vbTab & "60"))
            Assert.That(Hoja(), Does.Not.Contain("C001000002"))
            .dtp_hasta.Value = #11/20/2026#
            .btn_run.PerformClick()
            Assert.That(Hoja(), Does.Contain("C001000002"))
        End With
        main.mnu_vtaxpro.PerformClick()
        Formas.frm_parametros.btn_run.PerformClick()
        ' A product's amount is the sum of its lines in the sent orders: 20 and 10.
        Assert.That(Hoja(), Does.Contain("P1" & vbTab & "X" & vbTab & "3" & vbTab & "1" & vbTab & "30" & vbLf))
        Formas.frm_parametros.dtp_hasta.Value = #11/19/2026#
        Formas.frm_parametros.btn_run.PerformClick()
        Assert.That(Hoja(), Does.Contain("P1" & vbTab & "X" & vbTab & "2" & vbTab & "1" & vbTab & "20" & vbLf))
        Assert.That(Vistos, [Is].Empty)
    End Sub

    Private Function Hoja() As String
        Return IO.File.ReadAllText(Microsoft.Office.Interop.Excel.Workbook.UltimoArchivo)
    End Function

    <Test>
    Public Sub ExportaElPedidoEnviadoConSusNotas()
        Sql("Update pedidos Set ped_inactivo = 1 Where ped_numero = 'C001000001'")
        main.actualizado = True
        main.mnu_pedido.PerformClick()
        Dim ped = Formas.frm_pedido
        Responder("excel", DialogResult.OK)
        Disparar(ped, "KeyDown", New KeyEventArgs(Keys.F12))
        Assert.That(Vistos.Last(), [Is].EqualTo("Clave para activar el botón de Excel inconrrecta. Intente de nuevo"))
        Assert.That(ped.btn_excel.Enabled, [Is].False)
        Responder("sanitas")
        Disparar(ped, "KeyDown", New KeyEventArgs(Keys.F12))
        Assert.That(ped.btn_excel.Enabled)
        ped.btn_pedido.PerformClick()
        Dim con = Formas.frm_conpedido
        con.dg_conpedido.Rows(0).Selected = True
        Disparar(con.dg_conpedido, "DoubleClick", EventArgs.Empty)
        ped.btn_excel.PerformClick()
        Dim filas = Hoja().Split({vbCrLf, vbLf}, StringSplitOptions.None).Select(Function(f) f.TrimEnd(CChar(vbTab))).ToArray()
        Assert.That(filas.Take(4), [Is].EqualTo({"Cliente:" & vbTab & "UNO", "Pedido:" & vbTab & "C001000001", "Fecha creación:" & vbTab & "01-11-2026 09:00 a. m.", "Fecha enviado:" & vbTab & "02-11-2026 10:00 a. m."}))
        Assert.That(filas.Skip(6).Take(2), [Is].EqualTo({"P2" & vbTab & "CREMA" & vbTab & "4" & vbTab & vbTab & "10" & vbTab & "10" & vbTab & "40", "P1" & vbTab & "JABON" & vbTab & "2" & vbTab & vbTab & "10" & vbTab & "10" & vbTab & "20"}))
        Assert.That(filas(14), [Is].EqualTo(New String(CChar(vbTab), 7) & "Total" & vbTab & "60.00"))
        Assert.That(filas(16), Does.StartWith("El presente pedido puede presentar variaciones"))
        Assert.That(filas(19), Does.StartWith("Este pedido esta siendo registrado con la condición de inactivo"))
    End Sub
End Class
