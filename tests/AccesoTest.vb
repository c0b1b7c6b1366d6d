<TestFixture>
Public Class AccesoTest

    <Test>
    Public Sub ActualizaAccesoYCadaCliente()
        BaseNueva()
        Sql("Insert Into config (con_nombre, con_login) Values ('UNO', 'c1111'), ('DOS', 'c2222')")
        Arrancar().mnu_acceso.PerformClick()
        With Formas.frm_acceso
            Assert.That(.txt_dirfac.Text, [Is].EqualTo("/facturas/c0000/"))
            Assert.That(.chk_pasivo.Checked)
            .txt_server.Text = "localhost"
            ' A folder without the client's c0000 cannot be saved, and acceso stays as it was.
            .txt_dirfal.Text = "/f/x/"
            Responder(DialogResult.OK)
            .btn_up.PerformClick()
            Assert.That(Valor("Select acc_server || acc_dirfal From acceso"), [Is].EqualTo("127.0.0.1/fallas/c0000/"))
            .txt_dirfal.Text = "/f/c0000/x/"
            .chk_pasivo.Checked = False
            Responder(DialogResult.OK)
            .btn_up.PerformClick()
        End With
        Assert.That(Vistos.Skip(1), [Is].EqualTo({"Acceso modificado. Reinicie la aplicación para recargar los datos"}))
        Assert.That(Valor("Select acc_server || acc_pasivo From acceso"), [Is].EqualTo("localhost0"))
        Assert.That(Valor("Select group_concat(con_server || con_dirfal || con_pasivo, ' ') From config"), [Is].EqualTo("localhost/f/c1111/x/0 localhost/f/c2222/x/0"))
    End Sub
End Class
