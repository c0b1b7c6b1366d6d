<TestFixture>
Public Class ArranqueTest

    <SetUp>
    Public Sub Preparar()
        BaseNueva()
    End Sub

    <Test>
    Public Sub ElArranqueEligeElUnicoCliente()
        Sql("Insert Into config (con_nombre, con_login, con_pass, con_dpp, con_corre, con_insta, con_pasivo) Values ('FARMACIA UNO', 'c1234', '', 0, '000001', '001', 1)")
        Dim main = Arrancar()
        Assert.That(main.IsMdiContainer)
        Assert.That(main.cliente, [Is].EqualTo(CInt(Valor("Select con_id From config"))))
        Assert.That(main.tsl_login.Text, [Is].EqualTo("Cliente:FARMACIA UNO"))
        Assert.That(Vistos, [Is].Empty)
    End Sub

    <Test>
    Public Sub CadaMenuAbreSuPantallaUnaVez()
        Dim main = Arrancar()
        main.actualizado = True
        For Each menu In {main.mnu_pedido, main.mnu_statusped, main.mnu_edocta, main.mnu_datos, main.mnu_pedxcli, main.mnu_clientes, main.mnu_acceso, main.mnu_pedido}
            menu.PerformClick()
        Next
        Assert.That(main.MdiChildren.Select(Function(f) f.Name).OrderBy(Function(n) n),
                    [Is].EqualTo({"frm_acceso", "frm_config", "frm_datos", "frm_edocta", "frm_parametros", "frm_pedido", "frm_statusped"}))
        Assert.That(main.openPedido And main.openStatusPed And main.openEdocta And main.openDatos And main.openParam And main.openConfig And main.openAccess)
        main.mnu_vtaxpro.PerformClick()
        Assert.That(main.nreport, [Is].EqualTo("vtaxpro"))
        Formas.frm_edocta.Close()
        Assert.That(main.openEdocta, [Is].False)
    End Sub
End Class
