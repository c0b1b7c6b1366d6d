<TestFixture>
Public Class PedidoTest
    Private main As frm_main
    Private ped As frm_pedido

    <SetUp>
    Public Sub Preparar()
        BaseNueva()
        Sql("Insert Into config (con_nombre, con_server, con_login, con_pass, con_dirped, con_dpp, con_corre, con_insta, con_pasivo) Values ('UNO', '127.0.0.1', 'c1234', '', '/pedidos/', 10, '000001', '001', 1)")
        Sql("Insert Into lineas Values ('1', 'JABONES'), ('2', 'CREMAS')")
        ' id, descrip, stock, empaque, precio, iva, min, max, mul, tipo, combo, linea, fecha
        For Each p In {({"P1", "JABON AZUL", 50, "C-12", 10.0, 16.0, 0, 0, 0, 1, 0, "1", Date.Now.AddDays(-1)}),
                       ({"P2", "CREMA ROSA", 100, "C-1", 20.0, 0.0, 6, 0, 0, 2, 0, "2", Date.Now.AddDays(-30)}),
                       ({"P3", "1 COMBO CREMAS", 8, "C-12", 5.0, 0.0, 0, 10, 2, 2, 1, "2", Date.Now.AddDays(-30)}),
                       ({"P4", "JABON SIN STOCK", 0, "", 1.0, 0.0, 0, 0, 0, 1, 0, "1", Date.Now.AddDays(-30)})}
            Sql("Insert Into productos (pro_id, pro_descrip, pro_cant, pro_umanejo, pro_precio, pro_iva, pro_minvtaxped, pro_maxvtamen, pro_multvta, pro_tipo, pro_combo, pro_lin, pro_fechauc, pro_ean, pro_regulado) Values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 'E' || ?, 0)",
                p(0), p(1), p(2), p(3), p(4), p(5), p(6), p(7), p(8), p(9), p(10), p(11), CDate(p(12)).ToString("yyyy-MM-dd HH:mm:ss"), p(0))
        Next
        main = Arrancar()
        main.actualizado = True
        main.mnu_pedido.PerformClick()
        ped = Formas.frm_pedido
    End Sub

    Private Function Productos() As String()
        Return ped.dg_productos.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray()
    End Function

    ' A click on the cell through the grid's own mouse events.
    Private Sub Pulsar(ByVal columna As Integer, ByVal fila As Integer)
        Dim r = ped.dg_productos.GetCellDisplayRectangle(columna, fila, False)
        Dim m As New MouseEventArgs(MouseButtons.Left, 1, r.X + 5, r.Y + 5, 0)
        Disparar(ped.dg_productos, "MouseDown", m)
        Disparar(ped.dg_productos, "MouseUp", m)
    End Sub

    Private Sub Pedir(ByVal producto As String, ByVal cantidad As Object)
        Dim fila = Array.IndexOf(Productos(), producto)
        ped.dg_productos.Rows(fila).Cells(0).Value = cantidad
        Disparar(ped.dg_productos, "CellEndEdit", New DataGridViewCellEventArgs(0, fila))
    End Sub

    <Test>
    Public Sub AbreConNumeroLineasYProductosConExistencia()
        Assert.That(ped.Visible)
        Assert.That(main.openPedido)
        Assert.That(ped.txt_pedido.Text, [Is].EqualTo("C001000001"))
        Assert.That(Valor("Select con_corre From config"), [Is].EqualTo("000002"))
        Assert.That(ped.cmb_lineas.Items.Cast(Of String).Skip(3), [Is].EqualTo({"CREMAS", "JABONES"}))
        Assert.That(Productos(), [Is].EqualTo({"P3", "P2", "P1"}))
        Assert.That(Vistos, [Is].Empty)
    End Sub

    <Test>
    Public Sub FiltraPorLineaCombosBusquedaTipoYRecientes()
        ped.cmb_lineas.SelectedItem = "JABONES"
        Assert.That(Productos(), [Is].EqualTo({"P1"}))
        ped.cmb_lineas.SelectedItem = "<Combos>"
        Assert.That(Productos(), [Is].EqualTo({"P3"}))
        ped.cmb_lineas.SelectedItem = "<Últimos ingresos (5 días)>"
        Assert.That(Productos(), [Is].EqualTo({"P1"}))
        ped.cmb_lineas.SelectedItem = "<Todos>"
        ' Typed in the search box after a quantity cell was entered and left empty; the box keeps
        ' the focus while the list reloads.
        ped.dg_productos.Focus()
        ped.dg_productos.BeginEdit(True)
        ped.txt_producto.Focus()
        ped.txt_producto.Text = "rosa"
        Disparar(ped.txt_producto, "KeyUp", New KeyEventArgs(Keys.A))
        Assert.That(Productos(), [Is].EqualTo({"P2"}))
        Assert.That(ped.txt_producto.Focused)
        ' F1 with no product listed shows no picture.
        ped.txt_producto.Text = "zzz"
        Disparar(ped.txt_producto, "KeyUp", New KeyEventArgs(Keys.A))
        Disparar(ped, "KeyDown", New KeyEventArgs(Keys.F1))
        ped.txt_producto.Text = ""
        ped.cargar("<Todos>", "EP3")
        Assert.That(Productos(), [Is].EqualTo({"P3"}))
        ped.cmb_tipo.SelectedItem = "Cremas"
        Assert.That(Productos(), [Is].EqualTo({"P3", "P2"}))
        ped.rdb_misc.Checked = True
        Assert.That(Productos(), [Is].EqualTo({"P1"}))
        ped.rdb_todos.Checked = True
        Pedir("P2", 6)
        ped.chb_pedido.Checked = True
        Assert.That(Productos(), [Is].EqualTo({"P2"}))
        ped.cmb_lineas.SelectedItem = "CREMAS"
        Assert.That(Productos(), [Is].EqualTo({"P2"}))
        Assert.That(Vistos, [Is].Empty)
    End Sub

    <Test>
    Public Sub AlAbrirSeSaltaLaLineaCortaDelAvisoYUnErrorCierraElPedido()
        ped.Close()
        Dim aviso = IO.Path.Combine(Carpeta, "EdoCta", "c1234", "inactivo.txt")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(aviso))
        IO.File.WriteAllLines(aviso, {"", "SC|"})
        Responder(DialogResult.OK)
        main.mnu_pedido.PerformClick()
        IO.File.Delete(aviso)
        ped = Formas.frm_pedido
        Assert.That(Vistos.Single(), Does.StartWith("Disculpe"))
        Assert.That(ped.cmb_lineas.Items.Cast(Of String).Skip(3), [Is].EqualTo({"CREMAS", "JABONES"}))
        ' Without its configuration (no discount) the screen closes and takes no order number.
        ped.Close()
        Sql("Update config Set con_dpp = Null")
        Responder(DialogResult.OK)
        main.mnu_pedido.PerformClick()
        Application.DoEvents()
        Assert.That(Formas.frm_pedido.Visible Or main.openPedido, [Is].False)
        Assert.That(Valor("Select con_corre From config"), [Is].EqualTo("000001"))
    End Sub

    ' Under a culture that writes decimals with a comma.
    <Test, SetCulture("es-ES")>
    Public Sub GuardaLineaDescuentaExistenciaYTotaliza()
        Pedir("P1", 3)
        Assert.That(Valor("Select pro_cant From productos Where pro_id = 'P1'"), [Is].EqualTo(47))
        Assert.That(Valor("Select ped_cant || '|' || ped_total || '|' || ped_pp || '|' || ped_iva || '|' || ped_enviado From pedidos"), [Is].EqualTo("3|30.0|3.0|4.32|0"))
        Assert.That(CDate(Valor("Select ped_fcre From pedidos")), [Is].EqualTo(Date.Now).Within(1).Minutes)
        Assert.That(ped.txt_unidades.Text & " " & ped.txt_renglones.Text & " " & ped.txt_total.Text, [Is].EqualTo("3 1 31,32"))
        Pedir("P1", 5)
        Assert.That(Valor("Select pro_cant || '|' || ped_iva From productos, pedidos Where pro_id = 'P1'"), [Is].EqualTo("45|7.2"))
        Pedir("P1", "0")
        Assert.That(Valor("Select Count(*) From pedidos"), [Is].EqualTo(0))
        Assert.That(Valor("Select pro_cant From productos Where pro_id = 'P1'"), [Is].EqualTo(50))
        Assert.That(Vistos, [Is].Empty)
        ' A line that cannot be saved (a quantity beyond Int16) leaves the stock as it was.
        Sql("Update productos Set pro_cant = 40000 Where pro_id = 'P4'")
        ped.cargar("<Todos>", "")
        Responder(DialogResult.OK)
        Pedir("P4", 40000)
        Assert.That(Vistos, Has.Count.EqualTo(1))
        Assert.That(Valor("Select pro_cant From productos Where pro_id = 'P4'"), [Is].EqualTo(40000))
        Assert.That(Valor("Select Count(*) From pedidos"), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub ReglasDeExistencia()
        Responder(DialogResult.OK)
        Pedir("P2", 2)
        Assert.That(Vistos, [Is].EqualTo({"El producto requiere un mínimo de venta de 6 unid."}))
        Assert.That(Valor("Select ped_cant From pedidos Where ped_prod = 'P2'"), [Is].EqualTo(6))
        Vistos.Clear()
        Responder(DialogResult.OK)
        Pedir("P3", 3)
        Assert.That(Vistos, [Is].EqualTo({"El producto se vende por múltiplos de 2"}))
        Assert.That(Valor("Select ped_cant From pedidos Where ped_prod = 'P3'"), [Is].EqualTo(2))
        ' Of a maximum of 10: 3 controlled and 4 sent in the last days leave 3.
        Sql("Insert Into controlados Values ('P3', 3)")
        Sql("Insert Into pedidos (ped_cli, ped_numero, ped_prod, ped_cant, ped_enviado, ped_fenv) Values (?, 'C001000000', 'P3', 4, 1, ?)", main.cliente, Date.Now.AddDays(-2).ToString("yyyy-MM-dd HH:mm:ss"))
        Vistos.Clear()
        Responder(DialogResult.OK)
        Pedir("P3", 4)
        Assert.That(Vistos, [Is].EqualTo({"Sólo disponible 3 unidades"}))
        Assert.That(Valor("Select ped_cant From pedidos Where ped_prod = 'P3' And ped_enviado = 0"), [Is].EqualTo(2))
        ' Rounded up to the next full package of 12, 50 would order 60 of the 50 in stock.
        Vistos.Clear()
        Responder(DialogResult.Yes, DialogResult.OK)
        Pedir("P1", 50)
        Assert.That(Vistos.Skip(1), [Is].EqualTo({"Cantidad excedida"}))
        Assert.That(Valor("Select Count(*) From pedidos Where ped_prod = 'P1'"), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub TotalesConFallasYLimpiarDevuelveElNumero()
        Pedir("P2", 10)
        Sql("Update productos Set pro_cant = -4 Where pro_id = 'P2'")
        main.type = "Cliente"
        ped.chb_fallas.Checked = True
        Assert.That(ped.txt_unidades.Text & " " & ped.txt_renglones.Text & " " & ped.txt_bruto.Text, [Is].EqualTo("6 0 120.00"))
        ped.chb_fallas.Checked = False
        Assert.That(ped.txt_bruto.Text, [Is].EqualTo("200.00"))
        Sql("Delete From pedidos")
        ped.btn_clean.PerformClick()
        Assert.That(ped.txt_pedido.Text, [Is].EqualTo("C001000001"))
        Assert.That(Valor("Select con_corre From config"), [Is].EqualTo("000002"))
        Assert.That(Vistos, [Is].Empty)
    End Sub

    ' Types a quantity in the product's cell and leaves the edit pending, then clicks the button,
    ' which takes the focus from the grid as the user's click does.
    Private Sub TeclearYPulsar(ByVal producto As String, ByVal cantidad As String, ByVal boton As Button)
        ped.dg_productos.Focus()
        ped.dg_productos.CurrentCell = ped.dg_productos.Rows(Array.IndexOf(Productos(), producto)).Cells(0)
        ped.dg_productos.EditingControl.Text = cantidad
        boton.Focus()
        boton.PerformClick()
    End Sub

    <Test>
    Public Sub LaCantidadPendienteQuedaEnSuPedidoAlLimpiarOConsultar()
        TeclearYPulsar("P1", "4", ped.btn_clean)
        Assert.That(ped.txt_pedido.Text, [Is].EqualTo("C001000002"))
        TeclearYPulsar("P2", "6", ped.btn_pedido)
        Formas.frm_conpedido.dg_conpedido.Rows(0).Selected = True
        Disparar(Formas.frm_conpedido.dg_conpedido, "DoubleClick", EventArgs.Empty)
        Application.DoEvents()
        Assert.That(ped.txt_pedido.Text, [Is].EqualTo("C001000001"))
        Assert.That(Valor("Select group_concat(ped_numero || ':' || ped_prod || ':' || ped_cant) From pedidos"), [Is].EqualTo("C001000001:P1:4,C001000002:P2:6"))
        Assert.That(Valor("Select group_concat(pro_cant) From (Select pro_cant From productos Order By pro_id)"), [Is].EqualTo("46,94,8,0"))
        Assert.That(Vistos, [Is].Empty)
    End Sub

    <Test>
    Public Sub ElPedidoSinEnviarDeLaConsultaSeEditaConLaCasillaMarcada()
        Pedir("P2", 6)
        ped.btn_clean.PerformClick()
        ' Ticked before the lookup loads the unsent order, so ticking it there changes nothing.
        ped.chb_pedido.Checked = True
        ped.btn_pedido.PerformClick()
        Formas.frm_conpedido.dg_conpedido.Rows(0).Selected = True
        Disparar(Formas.frm_conpedido.dg_conpedido, "DoubleClick", EventArgs.Empty)
        Application.DoEvents()
        Pedir("P2", 12)
        Assert.That(Valor("Select ped_numero || ':' || ped_cant From pedidos"), [Is].EqualTo("C001000001:12"))
        Assert.That(Valor("Select pro_cant From productos Where pro_id = 'P2'"), [Is].EqualTo(88))
        Assert.That(Vistos, [Is].Empty)
    End Sub

    <Test>
    Public Sub ElClicEnLaPrimeraFilaLlevaLaEdicionAElla()
        ' While the third row's quantity is edited, a click on the first row's description.
        Pedir("P1", 3)
        ped.dg_productos.Focus()
        ped.dg_productos.CurrentCell = ped.dg_productos.Rows(2).Cells(0)
        Pulsar(2, 0)
        ped.dg_productos.EditingControl.Text = "2"
        ped.dg_productos.EndEdit()
        Assert.That(Valor("Select group_concat(ped_prod || ':' || ped_cant) From pedidos"), [Is].EqualTo("P1:3,P3:2"))
    End Sub

    <Test>
    Public Sub ElClicTrasEnterLlevaLaEdicionVaciaALaFilaPulsada()
        ' P3 gets 2 and Enter, which opens the empty edit of P2's quantity; then a click on P1.
        Responder()
        ped.dg_productos.Focus()
        ped.dg_productos.BeginEdit(True)
        ped.dg_productos.EditingControl.Text = "2"
        Disparar(ped.dg_productos, "KeyDown", New KeyEventArgs(Keys.Enter))
        Pulsar(0, 2)
        ped.dg_productos.EditingControl.Text = "3"
        ped.dg_productos.EndEdit()
        Assert.That(Valor("Select group_concat(ped_prod || ':' || ped_cant) From (Select * From pedidos Order By ped_prod)"), [Is].EqualTo("P1:3,P3:2"))
        Assert.That(Vistos, [Is].Empty)
    End Sub

    ' Under a culture that writes decimals with a comma.
    <Test, SetCulture("es-ES")>
    Public Sub CargaArchivoConRechazosYGeneraFallas()
        Sql("Insert Into codbarras Values ('P3', 'B3')")
        Sql("Insert Into productos (pro_id, pro_descrip, pro_cant) Values ('P5', 'NEGATIVO', -2)")
        Dim archivo = IO.Path.Combine(Carpeta, "carga.txt")
        IO.File.WriteAllLines(archivo, {"P1" & vbTab & "3", "EP2" & vbTab & "6", "B3" & vbTab & "10", "", "P2", "XX" & vbTab & "2", "P4" & vbTab & "1", "P5" & vbTab & "1", "P1" & vbTab & "dos", "P2" & vbTab & "40000"})
        Responder(archivo)
        ped.btn_cargaped.PerformClick()
        Assert.That(Valor("Select group_concat(ped_prod || ':' || ped_cant) From (Select * From pedidos Order By ped_prod)"), [Is].EqualTo("P1:3,P2:6,P3:8"))
        Assert.That(Valor("Select pro_cant From productos Where pro_id = 'P3'"), [Is].EqualTo(0))
        Assert.That(ped.chb_pedido.Checked And ped.btn_rechazo.Enabled)
        Dim rechazos = ped.dg_rechazo.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value)))).ToArray()
        Assert.That(rechazos, [Is].EqualTo({"B3|1 COMBO CREMAS|2|Existencia incompleta", "P2|||Cantidad incorrecta", "XX||2|No existe", "P4|JABON SIN STOCK|1|Sin existencia", "P5|NEGATIVO|1|Sin existencia", "P1||dos|Cantidad incorrecta", "P2||40000|Cantidad incorrecta"}))
        ped.btn_rechazo.PerformClick()
        ped.btn_generar.PerformClick()
        Assert.That(IO.File.ReadAllLines(IO.Path.Combine(Carpeta, "cargaFALLA.txt")), [Is].EqualTo({"C?digo" & vbTab & "Producto" & vbTab & "Cantidad" & vbTab & "Observaciones"}.Concat(rechazos.Select(Function(r) r.Replace("|", vbTab)))))
    End Sub
End Class
