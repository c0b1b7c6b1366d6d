<TestFixture>
Public Class ConfigTest

    <SetUp>
    Public Sub Preparar()
        BaseNueva()
        Arrancar().mnu_clientes.PerformClick()
    End Sub

    Private Sub Llenar(ByVal nombre As String, ByVal login As String, ByVal corre As String)
        With Formas.frm_config
            .txt_nombre.Text = nombre
            .txt_login.Text = login
            .txt_pass.Text = "4321"
            .txt_dpp.Text = "10"
            .txt_nroinstal.Text = "002"
            .txt_corre.Text = corre
        End With
    End Sub

    <Test>
    Public Sub AgregaClienteConClaveCifradaYCarpetas()
        Llenar("farmacia uno", "c1234", "000005")
        ' The installation number box left empty stays empty.
        With Formas.frm_config.txt_nroinstal
            .Text = ""
            Disparar(Formas.frm_config.txt_nroinstal, "Leave", EventArgs.Empty)
            Assert.That(.Text, [Is].Empty)
            .Text = "002"
        End With
        Formas.frm_config.btn_add.PerformClick()
        Assert.That(Valor("Select con_nombre From config"), [Is].EqualTo("FARMACIA UNO"))
        Assert.That(Valor("Select con_pass From config"), [Is].Not.EqualTo("4321"))
        Assert.That(Valor("Select con_dirfac From config"), [Is].EqualTo("/facturas/c1234/"))
        Assert.That(Valor("Select con_corre || con_insta From config"), [Is].EqualTo("000005002"))
        For Each raiz In {"Facturas", "Fallas", "Pedidos", "EdoCta"}
            Assert.That(IO.Directory.Exists(IO.Path.Combine(Carpeta, raiz, "c1234")), raiz)
        Next
        Assert.That(Formas.frm_config.dg_config.Rows.Count, [Is].EqualTo(1))
        Assert.That(Vistos, [Is].Empty)
    End Sub

    <Test>
    Public Sub RechazaClienteRepetido()
        Llenar("UNO", "c1234", "000001")
        Formas.frm_config.btn_add.PerformClick()
        Llenar("OTRO", "c1234", "000001")
        Responder(DialogResult.OK)
        Formas.frm_config.btn_add.PerformClick()
        Assert.That(Vistos, [Is].EqualTo({"Esa configuración ya existe"}))
        Assert.That(Valor("Select Count(*) From config"), [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub EditaYNoAceptaCorrelativoMenor()
        Llenar("UNO", "c1234", "000007")
        With Formas.frm_config
            .btn_add.PerformClick()
            .dg_config.Rows(0).Selected = True
            Disparar(.dg_config, "DoubleClick", EventArgs.Empty)
            Assert.That(.txt_pass.Text, [Is].EqualTo("4321"))
            Assert.That(.btn_up.Enabled)
            .txt_corre.Text = "000003"
            Responder(DialogResult.OK)
            .btn_up.PerformClick()
            Assert.That(Vistos, [Is].EqualTo({"No puede colocar un correlativo menor al actual"}))
            .txt_corre.Text = "000009"
            .txt_login.Text = "c5555"
            .btn_up.PerformClick()
        End With
        Assert.That(Valor("Select con_login || con_corre || con_dirfal From config"), [Is].EqualTo("c5555000009/fallas/c5555/"))
    End Sub

    <Test>
    Public Sub NoBorraElUltimoNiUnoConPedidos()
        Llenar("UNO", "c1111", "000001")
        Formas.frm_config.btn_add.PerformClick()
        Llenar("DOS", "c2222", "000001")
        Formas.frm_config.btn_add.PerformClick()
        Dim dos = CLng(Valor("Select con_id From config Where con_login = 'c2222'"))
        Sql("Insert Into pedidos (ped_cli, ped_numero) Values (?, 'C001000001')", dos)
        With Formas.frm_config
            .dg_config.Rows(1).Selected = True
            Disparar(.dg_config, "DoubleClick", EventArgs.Empty)
            Responder(DialogResult.Yes, DialogResult.OK)
            .btn_del.PerformClick()
            Assert.That(Valor("Select Count(*) From config"), [Is].EqualTo(2))
            Sql("Delete From pedidos")
            ' The login box edited to the other client's: the loaded client's folders go.
            .txt_login.Text = "c1111"
            Responder(DialogResult.Yes)
            .btn_del.PerformClick()
            Assert.That(Valor("Select Count(*) From config"), [Is].EqualTo(1))
            Assert.That(IO.Directory.Exists(IO.Path.Combine(Carpeta, "Pedidos", "c2222")), [Is].False)
            Assert.That(IO.Directory.Exists(IO.Path.Combine(Carpeta, "Pedidos", "c1111")))
            .dg_config.Rows(0).Selected = True
            Disparar(.dg_config, "DoubleClick", EventArgs.Empty)
            Responder(DialogResult.Yes, DialogResult.OK)
            .btn_del.PerformClick()
        End With
        Assert.That(Vistos.Last(), [Is].EqualTo("No se puede eliminar. Sólo existe una configuración"))
        Assert.That(Valor("Select Count(*) From config"), [Is].EqualTo(1))
    End Sub
End Class
