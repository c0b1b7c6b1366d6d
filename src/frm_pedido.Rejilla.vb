' Keeps the order grid of frm_pedido in step with the database. When a quantity cell edit ends,
' the stored order line for the current client and order number is deleted, updated or inserted,
' and the product's stock is adjusted, all inside one transaction. totales is then called after
' the commit. The other handlers colour rows by quantity, stock and a flag column, hook Validar to
' the editing control's key presses, open frm_conpedido as an MDI child, and reload through
' cargar. Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Configuration

Partial Public Class frm_pedido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any quantity already stored for the row's product goes back to stock first. The new quantity
    ''' in cell 0 then decides the outcome: empty or "0" deletes the line, and any other value is
    ''' checked by existencia before it is deducted. A stored line is updated, and a new one is
    ''' inserted.
    ''' </summary>
    Private Sub dg_productos_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg_productos.CellEndEdit
        Try
            Using Connection As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                Connection.Open()
                ' Stock and order line change together: an error part way leaves both as they were.
                Dim tr As OleDbTransaction = Connection.BeginTransaction()

                ' The client id is written into the SQL text, while product (cell 1) and order
                ' number are bound to the two "?" markers in that order. OleDb matches parameters
                ' by position, not by name.
                Dim sql As String = "Select * From pedidos Where ped_prod = ? And ped_cli = " & frm_main.cliente & " And ped_numero = ?"
                Dim adaptador As New OleDb.OleDbDataAdapter
                Dim data As New DataSet
                Dim comando As New OleDbCommand(sql, Connection, tr)
                ' A row whose cell 1 holds Nothing throws here. That lands in the Catch before
                ' anything is written.
                comando.Parameters.AddWithValue("@ped_prod", dg_productos.Rows(e.RowIndex).Cells(1).Value.ToString)
                comando.Parameters.AddWithValue("@ped_numero", txt_pedido.Text)
                adaptador.SelectCommand = comando
                adaptador.SelectCommand.CommandType = CommandType.Text
                adaptador.Fill(data)

                If data.Tables.Count > 0 Then
                    If data.Tables(0).Rows.Count > 0 Then
                        Dim fila As DataRow = data.Tables(0).Rows(0)
                        ' cant is the quantity stored before this edit, and every later branch
                        ' treats it as already deducted from stock.
                        Dim cant As Double = CType(fila.Item("ped_cant"), Double)

                        ' The old quantity is returned to stock before anything else. The new
                        ' quantity is then deducted, so the net change is the difference. For
                        ' example, with 10 in stock, an old quantity of 3 and a new one of 5: 10 +
                        ' 3 = 13, then 13 - 5 = 8.
                        sql = "Update productos Set pro_cant = pro_cant + " & cant & " Where pro_id = ?"
                        Dim cmd As OleDbCommand = New OleDbCommand(sql, Connection, tr)
                        cmd.Parameters.AddWithValue("@pro_id", dg_productos.Rows(e.RowIndex).Cells(1).Value.ToString)
                        cmd.ExecuteNonQuery()
                        cmd = Nothing

                        ' The grid's stock cell mirrors the same return, so existencia below sees
                        ' stock that includes the old quantity.
                        dg_productos.Rows(e.RowIndex).Cells(3).Value += cant

                        ' An emptied quantity removes the stored line. Its stock was already
                        ' returned just above, and the row's quantity and amount cells are
                        ' cleared.
                        If dg_productos.Rows(e.RowIndex).Cells(0).Value.ToString = "" Then
                            sql = "Delete * From pedidos Where ped_prod = ? And ped_cli = " & frm_main.cliente & " And ped_numero = ?"
                            Dim cmd_borrar As OleDbCommand = New OleDbCommand(sql, Connection, tr)
                            cmd_borrar.Parameters.AddWithValue("@ped_prod", dg_productos.Rows(e.RowIndex).Cells(1).Value.ToString)
                            cmd_borrar.Parameters.AddWithValue("@ped_numero", txt_pedido.Text)
                            cmd_borrar.ExecuteNonQuery()
                            cmd_borrar = Nothing
                            dg_productos.Rows(e.RowIndex).Cells(0).Value = DBNull.Value
                            dg_productos.Rows(e.RowIndex).Cells(8).Value = DBNull.Value
                        ElseIf dg_productos.Rows(e.RowIndex).Cells(0).Value = "0" Then
                            ' "0" is handled exactly like an empty cell: the line is deleted and
                            ' the cells are cleared.
                            sql = "Delete * From pedidos Where ped_prod = ? And ped_cli = " & frm_main.cliente & " And ped_numero = ?"
                            Dim cmd_borrar As OleDbCommand = New OleDbCommand(sql, Connection, tr)
                            cmd_borrar.Parameters.AddWithValue("@ped_prod", dg_productos.Rows(e.RowIndex).Cells(1).Value.ToString)
                            cmd_borrar.Parameters.AddWithValue("@ped_numero", txt_pedido.Text)
                            cmd_borrar.ExecuteNonQuery()
                            cmd_borrar = Nothing
                            dg_productos.Rows(e.RowIndex).Cells(0).Value = DBNull.Value
                            dg_productos.Rows(e.RowIndex).Cells(8).Value = DBNull.Value
                        Else
                            ' existencia receives the new quantity, the grid stock (already raised
                            ' by cant), cells 12 to 14, the product id, cell 4 and the row index.
                            ' Its result decides whether the new quantity is accepted. Text in
                            ' these cells that is not a whole number makes Convert.ToInt32 throw,
                            ' and the transaction is not committed.
                            If existencia(Convert.ToInt32(dg_productos.Rows(e.RowIndex).Cells(0).Value), Convert.ToInt32(dg_productos.Rows(e.RowIndex).Cells(3).Value), Convert.ToInt32(dg_productos.Rows(e.RowIndex).Cells(12).Value), Convert.ToInt32(dg_productos.Rows(e.RowIndex).Cells(13).Value), Convert.ToInt32(dg_productos.Rows(e.RowIndex).Cells(14).Value), dg_productos.Rows(e.RowIndex).Cells(1).Value.ToString, dg_productos.Rows(e.RowIndex).Cells(4).Value.ToString, e.RowIndex) = True Then
                                ' The accepted new quantity is deducted from stock inside the same
                                ' transaction as the earlier return.
                                sql = "Update productos Set pro_cant = pro_cant - ? Where pro_id = ?"
                                Dim cmd2 As OleDbCommand = New OleDbCommand(sql, Connection, tr)
                                cmd2.Parameters.AddWithValue("@pro_cant", Convert.ToInt32(dg_productos.Rows(e.RowIndex).Cells(0).Value))
                                cmd2.Parameters.AddWithValue("@pro_id", dg_productos.Rows(e.RowIndex).Cells(1).Value.ToString)
                                cmd2.ExecuteNonQuery()
                                cmd2 = Nothing

                                ' The amounts are derived from price (cell 5) and quantity. Total
                                ' is price × quantity, ped_pp is total × con_dpp / 100, and
                                ' ped_iva is (total − ped_pp) × cell 10 / 100. For example, price
                                ' 12.5, quantity 4, con_dpp 5 and cell 10 of 16 give a total of
                                ' 50, ped_pp of 2.5 and ped_iva of 47.5 × 0.16 = 7.6.
                                sql = "Update pedidos Set ped_cant = ?, ped_precio = ?, ped_total = ?, ped_pp = ?, ped_iva = ?" & _
                                        " Where ped_prod = ? And ped_cli = " & frm_main.cliente & " And ped_numero = ?"

                                Dim cmd_actualizar As OleDbCommand = New OleDbCommand(sql, Connection, tr)
                                ' Positional parameter order: ped_cant, the four amounts, then
                                ' ped_prod and ped_numero, matching the "?" markers.
                                cmd_actualizar.Parameters.AddWithValue("@ped_cant", Convert.ToInt32(dg_productos.Rows(e.RowIndex).Cells(0).Value))
                                cmd_actualizar.Parameters.AddWithValue("@ped_precio", Convert.ToDouble(dg_productos.Rows(e.RowIndex).Cells(5).Value.ToString))
                                ' The quantity goes through Convert.ToInt16 in the amount
                                ' formulas, so a quantity above 32767 throws an OverflowException.
                                ' That ends in the Catch.
                                cmd_actualizar.Parameters.AddWithValue("@ped_total", (Convert.ToDouble(dg_productos.Rows(e.RowIndex).Cells(5).Value.ToString) * Convert.ToInt16(dg_productos.Rows(e.RowIndex).Cells(0).Value)))
                                cmd_actualizar.Parameters.AddWithValue("@ped_pp", (Convert.ToDouble(dg_productos.Rows(e.RowIndex).Cells(5).Value.ToString) * Convert.ToInt16(dg_productos.Rows(e.RowIndex).Cells(0).Value) * (con_dpp / 100)))
                                cmd_actualizar.Parameters.AddWithValue("@ped_iva", ((Convert.ToDouble(dg_productos.Rows(e.RowIndex).Cells(5).Value.ToString) * Convert.ToInt16(dg_productos.Rows(e.RowIndex).Cells(0).Value)) - (Convert.ToDouble(dg_productos.Rows(e.RowIndex).Cells(5).Value.ToString) * Convert.ToInt16(dg_productos.Rows(e.RowIndex).Cells(0).Value) * (con_dpp / 100))) * (CType(dg_productos.Rows(e.RowIndex).Cells(10).Value.ToString, Double) / 100))
                                cmd_actualizar.Parameters.AddWithValue("@ped_prod", dg_productos.Rows(e.RowIndex).Cells(1).Value.ToString)
                                cmd_actualizar.Parameters.AddWithValue("@ped_numero", txt_pedido.Text)
                                cmd_actualizar.ExecuteNonQuery()
                                cmd_actualizar = Nothing

                                ' The shown line amount in cell 8 is cell 6 times the quantity,
                                ' while the stored amounts use cell 5.
                                dg_productos.Rows(e.RowIndex).Cells(3).Value -= dg_productos.Rows(e.RowIndex).Cells(0).Value
                                dg_productos.Rows(e.RowIndex).Cells(8).Value = dg_productos.Rows(e.RowIndex).Cells(6).Value * dg_productos.Rows(e.RowIndex).Cells(0).Value
                            Else
                                ' When existencia rejects the new quantity, the cell is put back
                                ' to the old quantity. The old quantity is then deducted again,
                                ' undoing the return made at the start. For example, stock 13
                                ' after the return minus old 3 gives the original 10.
                                dg_productos.Rows(e.RowIndex).Cells(0).Value = cant

                                ' The net stock change on this path is zero, and the stored order
                                ' line is not touched.
                                sql = "Update productos Set pro_cant = pro_cant - " & cant & " Where pro_id = ?"
                                Dim cmd_restar As OleDbCommand = New OleDbCommand(sql, Connection, tr)
                                cmd_restar.Parameters.AddWithValue("@pro_id", dg_productos.Rows(e.RowIndex).Cells(1).Value.ToString)
                                cmd_restar.ExecuteNonQuery()
                                cmd_restar = Nothing

                                dg_productos.Rows(e.RowIndex).Cells(3).Value -= cant

                                dg_productos.Rows(e.RowIndex).Cells(8).Value = dg_productos.Rows(e.RowIndex).Cells(6).Value * dg_productos.Rows(e.RowIndex).Cells(0).Value
                                ' This path commits and leaves early, so totales is not called.
                                ' The order line is the same as before the edit.
                                tr.Commit()
                                Connection.Close()
                                Exit Sub
                            End If
                        End If
                        fila = Nothing
                    Else
                        ' With no stored line, an empty or "0" quantity only clears the cells.
                        ' Nothing was written, so leaving without Commit loses nothing.
                        If dg_productos.Rows(e.RowIndex).Cells(0).Value.ToString = "" Then
                            dg_productos.Rows(e.RowIndex).Cells(0).Value = DBNull.Value
                            dg_productos.Rows(e.RowIndex).Cells(8).Value = DBNull.Value
                            Exit Sub
                        ElseIf dg_productos.Rows(e.RowIndex).Cells(0).Value = "0" Then
                            dg_productos.Rows(e.RowIndex).Cells(0).Value = DBNull.Value
                            dg_productos.Rows(e.RowIndex).Cells(8).Value = DBNull.Value
                            Exit Sub
                        Else
                            ' A first quantity for this product creates a new order line once
                            ' existencia accepts it.
                            If existencia(Convert.ToInt32(dg_productos.Rows(e.RowIndex).Cells(0).Value), Convert.ToInt32(dg_productos.Rows(e.RowIndex).Cells(3).Value), Convert.ToInt32(dg_productos.Rows(e.RowIndex).Cells(12).Value), Convert.ToInt32(dg_productos.Rows(e.RowIndex).Cells(13).Value), Convert.ToInt32(dg_productos.Rows(e.RowIndex).Cells(14).Value), dg_productos.Rows(e.RowIndex).Cells(1).Value.ToString, dg_productos.Rows(e.RowIndex).Cells(4).Value.ToString, e.RowIndex) = True Then
                                sql = "Update productos Set pro_cant = pro_cant - ? Where pro_id = ?"
                                Dim cmd2 As OleDbCommand = New OleDbCommand(sql, Connection, tr)
                                cmd2.Parameters.AddWithValue("@pro_cant", Convert.ToInt32(dg_productos.Rows(e.RowIndex).Cells(0).Value))
                                cmd2.Parameters.AddWithValue("@pro_id", dg_productos.Rows(e.RowIndex).Cells(1).Value.ToString)
                                cmd2.ExecuteNonQuery()
                                cmd2 = Nothing
                                Dim inactivo As Integer
                                ' ped_inactivo is 1 when an inactivo.txt file exists under
                                ' EdoCta\<con_login>\ in the application's base directory, and 0
                                ' otherwise.
                                If My.Computer.FileSystem.FileExists(AppDomain.CurrentDomain.BaseDirectory & "EdoCta\" & con_login & "\inactivo.txt") Then
                                    inactivo = 1
                                Else
                                    inactivo = 0
                                End If
                                ' The Values list binds ped_numero, ped_prod, ped_descrip, ped_cant and the
                                ' four amounts to its "?" markers, in that order.
                                sql = "Insert Into pedidos (ped_cli, ped_numero, ped_prod, ped_descrip, ped_cant, ped_precio, ped_total, ped_pp, ped_iva, ped_fcre, ped_fenv, ped_enviado, ped_inactivo) " & _
                                        "Values (" & frm_main.cliente & ", " & _
                                        "?, ?, ?, ?, ?, ?, ?, ?, " & _
                                        "'"
                                ' The creation time is written into the SQL text as a quoted
                                ' literal in the fixed dd/MM/yyyy HH:mm:ss form, not bound as a
                                ' parameter.
                                Dim d As Date = DateTime.Now
                                sql &= d.ToString("dd/MM/yyyy HH:mm:ss") & "', " &
                                        "Null, " & _
                                        "0, " & inactivo & ")"
                                ' New lines start with ped_fenv Null and ped_enviado 0.
                                Dim cmd_insertar As OleDbCommand = New OleDbCommand(sql, Connection, tr)
                                cmd_insertar.Parameters.AddWithValue("@ped_numero", txt_pedido.Text)
                                cmd_insertar.Parameters.AddWithValue("@ped_prod", dg_productos.Rows(e.RowIndex).Cells(1).Value.ToString)
                                cmd_insertar.Parameters.AddWithValue("@ped_descrip", dg_productos.Rows(e.RowIndex).Cells(2).Value.ToString)
                                cmd_insertar.Parameters.AddWithValue("@ped_cant", Convert.ToInt32(dg_productos.Rows(e.RowIndex).Cells(0).Value))
                                cmd_insertar.Parameters.AddWithValue("@ped_precio", Convert.ToDouble(dg_productos.Rows(e.RowIndex).Cells(5).Value.ToString))
                                ' These amounts use the same formulas as the update above,
                                ' including the Int16 limit on the quantity.
                                cmd_insertar.Parameters.AddWithValue("@ped_total", (Convert.ToDouble(dg_productos.Rows(e.RowIndex).Cells(5).Value.ToString) * Convert.ToInt16(dg_productos.Rows(e.RowIndex).Cells(0).Value)))
                                cmd_insertar.Parameters.AddWithValue("@ped_pp", (Convert.ToDouble(dg_productos.Rows(e.RowIndex).Cells(5).Value.ToString) * Convert.ToInt16(dg_productos.Rows(e.RowIndex).Cells(0).Value) * (con_dpp / 100)))
                                cmd_insertar.Parameters.AddWithValue("@ped_iva", ((Convert.ToDouble(dg_productos.Rows(e.RowIndex).Cells(5).Value.ToString) * Convert.ToInt16(dg_productos.Rows(e.RowIndex).Cells(0).Value)) - (Convert.ToDouble(dg_productos.Rows(e.RowIndex).Cells(5).Value.ToString) * Convert.ToInt16(dg_productos.Rows(e.RowIndex).Cells(0).Value) * (con_dpp / 100))) * (CType(dg_productos.Rows(e.RowIndex).Cells(10).Value.ToString, Double) / 100))
                                cmd_insertar.ExecuteNonQuery()
                                cmd_insertar = Nothing

                                dg_productos.Rows(e.RowIndex).Cells(3).Value -= dg_productos.Rows(e.RowIndex).Cells(0).Value
                                dg_productos.Rows(e.RowIndex).Cells(8).Value = dg_productos.Rows(e.RowIndex).Cells(6).Value * dg_productos.Rows(e.RowIndex).Cells(0).Value
                            Else
                                ' A rejected first quantity clears the row's cells without writing
                                ' anything. The commit and totales below still run.
                                dg_productos.Rows(e.RowIndex).Cells(0).Value = DBNull.Value
                                dg_productos.Rows(e.RowIndex).Cells(8).Value = DBNull.Value
                            End If
                        End If
                    End If
                End If

                ' Committed first, since totales reads the order through its own connection.
                tr.Commit()
                totales()

                Connection.Close()
            End Using
        Catch ex As Exception
            ' Any failure partway through (conversion, overflow, database) is shown in a message
            ' box; the transaction is not committed, so the updates that already ran are undone.
            MessageBox.Show(ex.Message, "dg_productos_CellEndEdit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub dg_productos_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dg_productos.CellBeginEdit
        ' Mono's grid starts editing its current cell whenever it is bound, and takes the focus.
        ' As on .NET, a cell is edited only while the grid is the focused control, so that no edit
        ' outlives the order it was typed in or ends while the grid is being bound again.
        e.Cancel = Not (dg_productos.ContainsFocus Or ActiveControl Is dg_productos)
    End Sub

    Private Sub dg_productos_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg_productos.Leave
        ' The grid has ended its edit on leaving, except one left empty, which Mono cannot end (it
        ' reads "" as no number); that edit is dropped and the cell keeps its quantity.
        dg_productos.CancelEdit()
    End Sub

    Private Sub dg_productos_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dg_productos.MouseDown
        ' An edit left empty, which Mono cannot end, is dropped before the click moves the edit to
        ' the clicked cell, the grid keeping the focus; a typed quantity is still ended on its own row.
        If dg_productos.IsCurrentCellInEditMode AndAlso dg_productos.EditingControl.Text = "" Then
            dg_productos.Focus()
            dg_productos.CancelEdit()
        End If
    End Sub

    ''' <summary>
    ''' Runs for each cell being painted. Rows with a quantity other than empty or "0" are drawn
    ''' blue and bold. Other rows are drawn black and regular. The stock cell turns orange-red when
    ''' that stock is negative.
    ''' </summary>
    Private Sub dg_productos_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dg_productos.CellFormatting
        ' Both comparisons are made as text. A quantity stored as the string "00" would therefore
        ' count as ordered.
        If dg_productos.Rows(e.RowIndex).Cells(0).Value.ToString <> "" And dg_productos.Rows(e.RowIndex).Cells(0).Value.ToString <> "0" Then
            dg_productos.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = Color.DeepSkyBlue
            dg_productos.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Drawing.Font(dg_productos.DefaultCellStyle.Font, FontStyle.Bold)
            ' Stock is compared as a number, so a negative stock shows as a shortage.
            If Val(dg_productos.Rows(e.RowIndex).Cells(3).Value.ToString) < 0 Then
                dg_productos.Rows(e.RowIndex).Cells(3).Style.ForeColor = Color.OrangeRed
            Else
                dg_productos.Rows(e.RowIndex).Cells(3).Style.ForeColor = Color.DeepSkyBlue
            End If
        Else
            dg_productos.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = Color.Black
            dg_productos.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Drawing.Font(dg_productos.DefaultCellStyle.Font, FontStyle.Regular)
            ' The stock cell's colour is only reset when the stock is above 0. Otherwise it keeps
            ' the colour set earlier.
            If Val(dg_productos.Rows(e.RowIndex).Cells(3).Value.ToString) > 0 Then
                dg_productos.Rows(e.RowIndex).Cells(3).Style.ForeColor = Color.Black
                dg_productos.Rows(e.RowIndex).Cells(3).Style.Font = New Drawing.Font(dg_productos.DefaultCellStyle.Font, FontStyle.Regular)
            End If
        End If
        ' The "S" flag in cell 11 also matches "s" under Option Compare Text. This handler only
        ' ever sets the MistyRose background and never resets it.
        If dg_productos.Rows(e.RowIndex).Cells(11).Value.ToString = "S" Then
            dg_productos.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Color.MistyRose
        End If
    End Sub

    Private Sub dg_productos_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dg_productos.ColumnWidthChanged
        ' Each new column width is written to the console.
        Console.WriteLine(e.Column.Width)
    End Sub

    Private Sub dg_productos_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dg_productos.EditingControlShowing
        ' The editing control can be shown again for later edits. Removing Validar before adding
        ' it keeps it attached once, so it runs a single time per key press.
        RemoveHandler e.Control.KeyPress, AddressOf Validar
        AddHandler e.Control.KeyPress, AddressOf Validar
    End Sub

    ''' <summary>
    ''' openConPedido records whether frm_conpedido has already been shown. The first click makes
    ''' frm_main an MDI container and shows frm_conpedido inside it. Later clicks restore, activate
    ''' and move that form to the top-left corner instead.
    ''' </summary>
    Private Sub btn_pedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pedido.Click
        If openConPedido = False Then
            frm_main.IsMdiContainer = True
            frm_conpedido.MdiParent = frm_main
            frm_conpedido.Show()
            openConPedido = True
        Else
            frm_conpedido.WindowState = FormWindowState.Normal
            frm_conpedido.Activate()
            frm_conpedido.Top = 0
            frm_conpedido.Left = 0
        End If
    End Sub

    ''' <summary>
    ''' Each toggle of the check box reloads through cargar with the current text of cmb_lineas and
    ''' an empty second argument.
    ''' </summary>
    Private Sub chb_pedido_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chb_pedido.CheckedChanged
        cargar(cmb_lineas.Text, "")
    End Sub
End Class
