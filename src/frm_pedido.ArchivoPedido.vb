' Loads a tab-separated order file into the current order, taking stock for each accepted line,
' and writes the rejected lines to a companion file. The load handler parses each line and
' resolves its code to a product by id, by EAN or by an extra barcode. It then accepts or rejects
' the line by stock and user type, and hands accepted quantities to calculo, which inserts or
' overwrites the order line in pedidos and adjusts pro_cant. Rejections build up in dg_rechazo,
' which btn_rechazo shows or hides, and btn_generar writes them beside the last loaded file, whose
' path ultautoped holds, so generating follows a load. Option Compare Text makes string = and <>
' in this file case-insensitive, including the user-type checks.
Option Compare Text

Imports System.IO

Partial Public Class frm_pedido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the chosen file line by line and sends each line either to dg_rechazo or through
    ''' calculo into the order. If any line reached calculo, it rebinds dg_productos to the whole
    ''' stored order and refreshes totals. Any exception ends the whole load with one message box,
    ''' and lines already processed stay applied.
    ''' </summary>
    Private Sub btn_cargaped_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cargaped.Click
        Try
            ' Rejections from an earlier load are discarded even if the dialog is then cancelled.
            Me.dg_rechazo.Rows.Clear()
            If Me.ofd_pedido.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' Kept so btn_generar can name the rejection file after the loaded one.
            Me.ultautoped = Me.ofd_pedido.FileName
            Dim lea_pedido As StreamReader = New StreamReader(Me.ofd_pedido.FileName, System.Text.Encoding.Default)
            Dim linea_pedido As String = ""
            Dim codigo As String = ""
            Dim separa As Integer
            Dim prod As String = ""
            Dim cantidad As Integer = 0
            Dim existencia As String = ""
            Dim descrip As String = ""
            ' Records whether any line reached calculo, which decides whether the grid is reloaded
            ' after the loop.
            Dim flag As Boolean = False
            Do
                linea_pedido = lea_pedido.ReadLine
                ' ReadLine returns Nothing at end of file, so that last pass skips the body. Blank
                ' lines are skipped without adding a rejection row.
                If Not IsNothing(linea_pedido) And Len(linea_pedido) > 0 Then
                    ' Each line is expected as a code, a tab, then a quantity. Only the first tab
                    ' splits the line; one without a tab is a code with no quantity.
                    separa = InStr(linea_pedido, vbTab, CompareMethod.Text)
                    ' With no tab, separa points just past the end, so prod is the whole line and
                    ' the quantity text is empty, which fails IsNumeric and is rejected.
                    If separa = 0 Then separa = Len(linea_pedido) + 1
                    ' Example: "7501", a tab, then "12" gives separa 5, prod "7501" and quantity
                    ' text "12".
                    prod = Trim$(Mid(linea_pedido, 1, separa - 1))
                    If Not IsNumeric(Trim$(Mid(linea_pedido, separa + 1))) Then
                        ' Rejection rows hold code, description (unknown at this point), quantity
                        ' as read and reason, the four cells btn_generar writes in that order.
                        Me.dg_rechazo.Rows.Add(prod, "", Trim$(Mid(linea_pedido, separa + 1)), "Cantidad incorrecta")
                        Me.btn_rechazo.Enabled = True
                    Else
                        ' Quantities above 30000 or below 1 are rejected. This keeps accepted
                        ' quantities inside the Int16 range that calculo converts them to.
                        If Trim$(Mid(linea_pedido, separa + 1)) > 30000 Or Trim$(Mid(linea_pedido, separa + 1)) < 1 Then
                            Me.dg_rechazo.Rows.Add(prod, "", Trim$(Mid(linea_pedido, separa + 1)), "Cantidad incorrecta")
                            Me.btn_rechazo.Enabled = True
                        Else
                            ' The text is converted to Integer with rounding, so for example
                            ' "12.6" passes the range check and becomes 13.
                            cantidad = Trim$(Mid(linea_pedido, separa + 1))
                            ' One connection is opened per accepted line, and the Using block
                            ' disposes it.
                            Using cn As New System.Data.OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                                cn.Open()
                                Dim consulta As String = "Select pro_descrip From productos Where pro_id = ?"
                                Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(consulta, cn)
                                cmd.Parameters.AddWithValue("@prod", prod)
                                ' ExecuteScalar returns Nothing when no row matches. In VB,
                                ' Nothing compared with "" counts as equal, so an unknown code
                                ' falls through to the next lookup.
                                descrip = cmd.ExecuteScalar()
                                cmd = Nothing
                                consulta = "Select pro_cant From productos Where pro_id = ?"
                                cmd = New OleDb.OleDbCommand(consulta, cn)
                                cmd.Parameters.AddWithValue("@prod", prod)
                                existencia = cmd.ExecuteScalar()
                                cmd = Nothing
                                ' Starts as the raw text and is replaced by the matching pro_id
                                ' when the match comes from an EAN, so calculo receives a product
                                ' id rather than a barcode.
                                codigo = prod
                                ' Second lookup: the text is tried as the product's own EAN, and
                                ' all three values are overwritten with its results.
                                If descrip = "" Then
                                    consulta = "Select pro_descrip From productos Where pro_ean = ?"
                                    cmd = New OleDb.OleDbCommand(consulta, cn)
                                    cmd.Parameters.AddWithValue("@prod", prod)
                                    descrip = cmd.ExecuteScalar()
                                    cmd = Nothing
                                    consulta = "Select pro_cant From productos Where pro_ean = ?"
                                    cmd = New OleDb.OleDbCommand(consulta, cn)
                                    cmd.Parameters.AddWithValue("@prod", prod)
                                    existencia = cmd.ExecuteScalar()
                                    cmd = Nothing
                                    consulta = "Select pro_id From productos Where pro_ean = ?"
                                    cmd = New OleDb.OleDbCommand(consulta, cn)
                                    cmd.Parameters.AddWithValue("@prod", prod)
                                    codigo = cmd.ExecuteScalar()
                                    cmd = Nothing
                                    ' Third lookup: the text is tried as an extra barcode in
                                    ' codbarras, joined to its product through bar_id.
                                    If descrip = "" Then
                                        consulta = "Select pro_descrip From productos Inner Join codbarras On pro_id = bar_id Where bar_ean = ?"
                                        cmd = New OleDb.OleDbCommand(consulta, cn)
                                        cmd.Parameters.AddWithValue("@prod", prod)
                                        descrip = cmd.ExecuteScalar()
                                        cmd = Nothing
                                        consulta = "Select pro_cant From productos Inner Join codbarras On pro_id = bar_id Where bar_ean = ?"
                                        cmd = New OleDb.OleDbCommand(consulta, cn)
                                        cmd.Parameters.AddWithValue("@prod", prod)
                                        existencia = cmd.ExecuteScalar()
                                        cmd = Nothing
                                        consulta = "Select pro_id From productos Inner Join codbarras On pro_id = bar_id Where bar_ean = ?"
                                        cmd = New OleDb.OleDbCommand(consulta, cn)
                                        cmd.Parameters.AddWithValue("@prod", prod)
                                        codigo = cmd.ExecuteScalar()
                                        cmd = Nothing
                                    End If
                                End If
                                ' Empty or Nothing stock means none of the three lookups found the
                                ' product. The rejection keeps the quantity as read.
                                If existencia = "" Then
                                    Me.dg_rechazo.Rows.Add(prod, descrip, cantidad, "No existe")
                                    Me.btn_rechazo.Enabled = True
                                ElseIf Int(existencia) <= 0 And (frm_main.type <> "Vendedor" And frm_main.type <> "Oficina") Then
                                    Me.dg_rechazo.Rows.Add(prod, descrip, cantidad, "Sin existencia")
                                    Me.btn_rechazo.Enabled = True
                                ElseIf (cantidad > Int(existencia)) And (frm_main.type <> "Vendedor" And frm_main.type <> "Oficina") Then
                                    Me.dg_rechazo.Rows.Add(prod, descrip, cantidad - Int(existencia), "Existencia incompleta")
                                    Me.btn_rechazo.Enabled = True
                                    calculo(codigo, cantidad - (cantidad - Int(existencia)))
                                    flag = True
                                Else
                                    ' Reached when the quantity fits the stock, or when the user
                                    ' type skips the checks.
                                    calculo(codigo, cantidad)
                                    flag = True
                                End If
                                cn.Close()
                            End Using
                        End If
                    End If
                End If
            Loop While Not linea_pedido Is Nothing
            lea_pedido.Close()
            ' When no line was accepted, the product grid and totals are left as they were.
            If flag = True Then
                Using cn As New System.Data.OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                    cn.Open()
                    Me.dg_productos.DataSource = Nothing
                    Dim adp_producto As New OleDb.OleDbDataAdapter
                    Dim ds_producto As New DataSet
                    ' The client number is concatenated into the text, while the order number is a
                    ' ? parameter. The select order fixes the column indexes set below. pro_precio
                    ' appears twice, the second time as pro_costo, and total is ped_cant times the
                    ' current price, ordered by creation time.
                    Dim consulta As String = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant, productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total, productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado, productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta From pedidos Inner Join productos On productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente & " And pedidos.ped_numero = ? Order By ped_fcre"
                    Dim cmd As New OleDb.OleDbCommand(consulta, cn)
                    cmd.Parameters.AddWithValue("@numero", Me.txt_pedido.Text)
                    adp_producto.SelectCommand = cmd
                    adp_producto.SelectCommand.CommandType = CommandType.Text
                    adp_producto.Fill(ds_producto)
                    If ds_producto.Tables.Count > 0 Then
                        If ds_producto.Tables(0).Rows.Count > 0 Then
                            Me.dg_productos.DataSource = ds_producto.Tables(0).DefaultView
                            ' Column 0, the ordered quantity, is the only column left editable;
                            ' every other column is set read-only.
                            Me.dg_productos.Columns(0).HeaderText = "Cant."
                            Me.dg_productos.Columns(0).Width = 40
                            Me.dg_productos.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Me.dg_productos.Columns(0).DefaultCellStyle.Format = "N0"
                            Me.dg_productos.Columns(0).ReadOnly = False
                            Me.dg_productos.Columns(1).HeaderText = "Código"
                            ' The product id stays bound but hidden from the user.
                            Me.dg_productos.Columns(1).Visible = False
                            Me.dg_productos.Columns(1).ReadOnly = True
                            Me.dg_productos.Columns(2).HeaderText = "Producto"
                            Me.dg_productos.Columns(2).Width = 284
                            Me.dg_productos.Columns(2).ReadOnly = True
                            Me.dg_productos.Columns(3).HeaderText = "Existencia"
                            Me.dg_productos.Columns(3).Width = 70
                            Me.dg_productos.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Me.dg_productos.Columns(3).DefaultCellStyle.Format = "N0"
                            Me.dg_productos.Columns(3).ReadOnly = True
                            Me.dg_productos.Columns(4).HeaderText = "Manejo"
                            Me.dg_productos.Columns(4).Width = 50
                            Me.dg_productos.Columns(4).ReadOnly = True
                            Me.dg_productos.Columns(5).HeaderText = "Precio"
                            Me.dg_productos.Columns(5).Width = 65
                            Me.dg_productos.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Me.dg_productos.Columns(5).DefaultCellStyle.Format = "N2"
                            Me.dg_productos.Columns(5).ReadOnly = True
                            Me.dg_productos.Columns(6).HeaderText = "Costo"
                            Me.dg_productos.Columns(6).Width = 65
                            Me.dg_productos.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Me.dg_productos.Columns(6).DefaultCellStyle.Format = "N2"
                            Me.dg_productos.Columns(6).ReadOnly = True
                            Me.dg_productos.Columns(7).HeaderText = "Barras"
                            Me.dg_productos.Columns(7).Width = 100
                            Me.dg_productos.Columns(7).ReadOnly = True
                            Me.dg_productos.Columns(8).HeaderText = "Total"
                            Me.dg_productos.Columns(8).Width = 65
                            Me.dg_productos.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Me.dg_productos.Columns(8).DefaultCellStyle.Format = "N2"
                            Me.dg_productos.Columns(8).ReadOnly = True
                            Me.dg_productos.Columns(9).HeaderText = "I.V.A."
                            Me.dg_productos.Columns(9).Width = 48
                            Me.dg_productos.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Me.dg_productos.Columns(9).DefaultCellStyle.Format = "N2"
                            Me.dg_productos.Columns(9).ReadOnly = True
                            Me.dg_productos.Columns(10).HeaderText = "Reg."
                            Me.dg_productos.Columns(10).Width = 40
                            Me.dg_productos.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Me.dg_productos.Columns(10).ReadOnly = True
                            Me.dg_productos.Columns(11).HeaderText = "Min."
                            Me.dg_productos.Columns(11).Width = 40
                            Me.dg_productos.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Me.dg_productos.Columns(11).ReadOnly = True
                            Me.dg_productos.Columns(12).HeaderText = "Max."
                            Me.dg_productos.Columns(12).Width = 40
                            Me.dg_productos.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Me.dg_productos.Columns(12).ReadOnly = True
                            Me.dg_productos.Columns(13).HeaderText = "Mul."
                            Me.dg_productos.Columns(13).Width = 40
                            Me.dg_productos.Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Me.dg_productos.Columns(13).ReadOnly = True
                            ' Checked only when the reloaded order has at least one row.
                            Me.chb_pedido.Checked = True
                        End If
                    End If
                    cmd = Nothing
                    ' Clears the selection that binding the new data source leaves on the grid.
                    Me.dg_productos.ClearSelection()
                    cn.Close()
                    ' Runs whenever at least one line was accepted, even if the reload returned no
                    ' rows.
                    Call totales()
                    Me.txt_producto.Focus()
                End Using
            End If
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "btn_cargaped_Click", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stores one order line for product id prod with quantity cant under frm_main.cliente and the
    ''' order number in txt_pedido, keeping pro_cant in step. An existing line gets its old quantity
    ''' returned to stock before the new one is taken, and is overwritten, not added to. Otherwise
    ''' stock is reduced and a new line is inserted. Errors are shown and swallowed, so the caller
    ''' goes on with its next line.
    ''' </summary>
    Private Sub calculo(ByVal prod As String, ByVal cant As Double)
        Try
            Using cn As New System.Data.OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                cn.Open()
                Dim descrip As String
                Dim consulta As String = "Select pro_descrip From productos Where pro_id = ?"
                Dim cms As OleDb.OleDbCommand = New OleDb.OleDbCommand(consulta, cn)
                cms.Parameters.AddWithValue("@prod", prod)
                ' May be Nothing, and the insert below stores that as "" through If(descrip, "").
                descrip = cms.ExecuteScalar()
                consulta = "Select pro_precio From productos Where pro_id = ?"
                cms = New OleDb.OleDbCommand(consulta, cn)
                cms.Parameters.AddWithValue("@prod", prod)
                Dim precio As Double = cms.ExecuteScalar()
                consulta = "Select pro_iva From productos Where pro_id = ?"
                cms = New OleDb.OleDbCommand(consulta, cn)
                cms.Parameters.AddWithValue("@prod", prod)
                Dim pctiva As Double = cms.ExecuteScalar()
                ' Looks for this product's line in the current order; only the first matching row
                ' is used.
                consulta = "Select * From pedidos Where ped_prod = ? And ped_cli = " & frm_main.cliente & " And ped_numero = ?"
                Dim adp_producto As New OleDb.OleDbDataAdapter
                Dim ds_producto As New DataSet
                Dim cmd As New OleDb.OleDbCommand(consulta, cn)
                cmd.Parameters.AddWithValue("@prod", prod)
                cmd.Parameters.AddWithValue("@numero", Me.txt_pedido.Text)
                adp_producto.SelectCommand = cmd
                adp_producto.SelectCommand.CommandType = CommandType.Text
                adp_producto.Fill(ds_producto)
                If ds_producto.Tables.Count > 0 Then
                    If ds_producto.Tables(0).Rows.Count > 0 Then
                        Dim dr_producto As DataRow
                        dr_producto = ds_producto.Tables(0).Rows(0)
                        ' Example: a stored ped_cant of 5 with stock 20 gives 25 after the first
                        ' update and 22 after taking cant 3, and the line is rewritten as 3. A
                        ' product listed twice in one file therefore ends with its last quantity.
                        Dim cantidad As Double = dr_producto("ped_cant")
                        ' Quantities are concatenated into the SQL text, while the product id is a
                        ' parameter.
                        consulta = "Update productos Set pro_cant = pro_cant + " & cantidad & " Where pro_id = ?"
                        cms = New OleDb.OleDbCommand(consulta, cn)
                        cms.Parameters.AddWithValue("@prod", prod)
                        cms.ExecuteNonQuery()
                        cms = Nothing
                        consulta = "Update productos Set pro_cant = pro_cant - " & cant & " Where pro_id = ?"
                        cms = New OleDb.OleDbCommand(consulta, cn)
                        cms.Parameters.AddWithValue("@prod", prod)
                        cms.ExecuteNonQuery()
                        cms = Nothing
                        consulta = "Update pedidos Set ped_cant = ?, ped_precio = ?, ped_total = ?, ped_pp = ?, ped_iva = ? Where ped_prod = ? And ped_cli = " & frm_main.cliente & " And " & "ped_numero = ?"
                        cms = New OleDb.OleDbCommand(consulta, cn)
                        ' Same positional order as the ? marks: the quantity and the four amounts,
                        ' then product and order number.
                        cms.Parameters.AddWithValue("@cant", cant)
                        cms.Parameters.AddWithValue("@precio", precio)
                        ' total = precio × cant; pp = total × con_dpp / 100; iva applies pctiva to
                        ' total minus pp. Example: precio 10, cant 3, con_dpp 5, pctiva 16 give
                        ' total 30, pp 1.5 and iva 28.5 × 0.16 = 4.56. Convert.ToInt16 needs cant
                        ' within −32768 to 32767.
                        cms.Parameters.AddWithValue("@total", precio * Convert.ToInt16(cant))
                        cms.Parameters.AddWithValue("@pp", (precio * Convert.ToInt16(cant)) * (Me.con_dpp / 100))
                        cms.Parameters.AddWithValue("@iva", ((precio * Convert.ToInt16(cant)) - ((precio * Convert.ToInt16(cant)) * (Me.con_dpp / 100))) * (pctiva / 100))
                        cms.Parameters.AddWithValue("@prod", prod)
                        cms.Parameters.AddWithValue("@numero", Me.txt_pedido.Text)
                        cms.ExecuteNonQuery()
                        cms = Nothing
                        dr_producto = Nothing
                    Else
                        ' New line: only the new quantity is taken from stock, as nothing was
                        ' reserved before.
                        consulta = "Update productos Set pro_cant = pro_cant - " & cant & " Where pro_id = ?"
                        cms = New OleDb.OleDbCommand(consulta, cn)
                        cms.Parameters.AddWithValue("@prod", prod)
                        cms.ExecuteNonQuery()
                        cms = Nothing
                        Dim inac As Integer
                        ' ped_inactivo is 1 when inactivo.txt exists in the EdoCta folder named
                        ' after con_login under the application's base directory, and 0 otherwise.
                        If My.Computer.FileSystem.FileExists(System.AppDomain.CurrentDomain.BaseDirectory & "EdoCta\" & Me.con_login & "\inactivo.txt") Then
                            inac = 1
                        Else
                            inac = 0
                        End If
                        ' OLE DB parameters are positional, so the Add calls below must follow the
                        ' order of the ? marks: numero, prod, descrip, the quantity and the four
                        ' amounts. A new line is stored as not sent: ped_fenv Null and ped_enviado
                        ' 0. Its creation time is stored as dd/MM/yyyy HH:mm:ss text.
                        consulta = "Insert Into pedidos (ped_cli, ped_numero, ped_prod, ped_descrip, ped_cant, ped_precio, ped_total, ped_pp, ped_iva, ped_fcre, ped_fenv, ped_enviado, ped_inactivo) Values (" & frm_main.cliente & ", ?, ?, ?, ?, ?, ?, ?, ?, '" & Date.Now.ToString("dd/MM/yyyy HH:mm:ss") & "', Null, 0, " & inac & ")"
                        cms = New OleDb.OleDbCommand(consulta, cn)
                        cms.Parameters.AddWithValue("@numero", Me.txt_pedido.Text)
                        cms.Parameters.AddWithValue("@prod", prod)
                        cms.Parameters.AddWithValue("@descrip", If(descrip, ""))
                        cms.Parameters.AddWithValue("@cant", cant)
                        cms.Parameters.AddWithValue("@precio", precio)
                        ' Same total, pp and iva formulas as the update branch, so inserted and
                        ' rewritten lines are priced alike.
                        cms.Parameters.AddWithValue("@total", precio * Convert.ToInt16(cant))
                        cms.Parameters.AddWithValue("@pp", (precio * Convert.ToInt16(cant)) * (Me.con_dpp / 100))
                        cms.Parameters.AddWithValue("@iva", ((precio * Convert.ToInt16(cant)) - ((precio * Convert.ToInt16(cant)) * (Me.con_dpp / 100))) * (pctiva / 100))
                        cms.ExecuteNonQuery()
                        cms = Nothing
                    End If
                End If
                cn.Close()
            End Using
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "calculo", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' rechazo mirrors whether GroupBox1 is shown, so each click flips the rejection panel between
    ''' hidden and visible.
    ''' </summary>
    Private Sub btn_rechazo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_rechazo.Click
        If rechazo = False Then
            Me.GroupBox1.Visible = True
            rechazo = True
        Else
            Me.GroupBox1.Visible = False
            rechazo = False
        End If
    End Sub

    Private Sub btn_generar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_generar.Click
        ' The rejection file goes beside the last loaded file. Every ".txt" in the path, matched
        ' case-insensitively, is removed and "FALLA.txt" is appended, so "orden.TXT" becomes
        ' "ordenFALLA.txt".
        Dim falla As String = Replace(Me.ultautoped, ".txt", "", 1, -1, CompareMethod.Text) & "FALLA.txt"
        Dim linea As String
        ' Passing False overwrites any earlier rejection file. ASCII encoding writes any non-ASCII
        ' character, such as the accented letter in the header, as "?".
        Dim escribe_rechazado As StreamWriter = New StreamWriter(falla, False, System.Text.Encoding.ASCII)
        linea = ""
        linea = "Código" & vbTab & "Producto" & vbTab & "Cantidad" & vbTab & "Observaciones"
        escribe_rechazado.WriteLine(linea)
        linea = ""
        For fila As Integer = 0 To Me.dg_rechazo.Rows.Count - 1
            ' Cell 1 goes through Convert.ToString because the description is Nothing for codes
            ' that were not found. Every Rows.Add in this file fills the other three cells.
            linea = Me.dg_rechazo.Rows.Item(fila).Cells(0).Value.ToString & vbTab & Convert.ToString(Me.dg_rechazo.Rows.Item(fila).Cells(1).Value) & vbTab & Me.dg_rechazo.Rows.Item(fila).Cells(2).Value.ToString & vbTab & Me.dg_rechazo.Rows.Item(fila).Cells(3).Value.ToString
            escribe_rechazado.WriteLine(linea)
        Next
        ' Reached only if every row was written without an exception; the writer is closed here.
        escribe_rechazado.Close()
    End Sub

End Class
