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
End Class
