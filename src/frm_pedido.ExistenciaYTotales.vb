' Validates a quantity typed into the product grid and totals the current order. existencia checks
' the requested units against a minimum, a per-product cap shared with units already controlled
' and recently sent, a sale multiple and a package size. It writes any corrected amount back into
' column 0 of dg_productos and returns whether the result fits the available units. totales
' re-reads the saved lines of the order in txt_pedido for the client held by frm_main and fills
' the unit, line and money boxes, optionally adjusting lines whose product stock is below one. The
' remaining handlers keep those boxes keyboard-proof, steer focus to txt_producto and restrict
' grid input in the quantity column.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Configuration

Partial Public Class frm_pedido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a Boolean boxed as Object. ped is the requested units, act the units available and
    ''' fila the grid row whose column 0 is rewritten. A zero in min, max or mul turns that check
    ''' off. The minimum and multiple corrections update both the cell and ped. The cap corrections
    ''' change only the cell, so later checks still see the typed ped.
    ''' </summary>
    Public Function existencia(ByVal ped As Integer, ByVal act As Integer, ByVal min As Integer, ByVal max As Integer, ByVal mul As Integer, ByVal producto As String, ByVal um As String, ByVal fila As Integer) As Object
        ' These flags start False. Any flag still False at verificar sends the result to the
        ' fallback branch.
        Dim ok_control, ok_maximo, ok_multiplo As Boolean
        ' Detached so the writes to column 0 below do not trigger cell formatting; it is attached
        ' again before each way out to verificar.
        RemoveHandler dg_productos.CellFormatting, AddressOf dg_productos_CellFormatting
        Dim cant_controlada As Integer
        Dim ok_minimo As Boolean
        Dim cant_enviada As Integer
        ' The unit of measure is reduced to a package size by stripping C, c, hyphens and spaces;
        ' for example "C-12" gives 12.
        Dim bulto As String = um
        bulto = bulto.Replace("C", "")
        bulto = bulto.Replace("c", "")
        bulto = bulto.Replace("-", "")
        bulto = bulto.Replace(" ", "")
        Dim cmd As OleDbCommand
        Dim sql As String
        ' The prefixed 0 lets an empty result convert to 0, which becomes a package of 1, as with
        ' "C". From here CInt(0 & bulto) is at least 1.
        If CInt(0 & bulto) = 0 Then bulto = "1"
        ' Below the minimum, if fewer units than the minimum are available, the quantity silently
        ' drops to all available units. Otherwise the user is warned and the quantity rises to the
        ' minimum. Either way ok_minimo ends True.
        If min <> 0 Then
            If ped >= min Then
                ok_minimo = True
            Else
                If act < min Then
                    dg_productos.Rows(fila).Cells(0).Value = act
                    ped = act
                Else
                    MessageBox.Show("El producto requiere un mínimo de venta de " & min & " unid.", "Carga de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    dg_productos.Rows(fila).Cells(0).Value = min
                    ped = min
                End If
                ok_minimo = True
            End If
        Else
            ok_minimo = True
        End If
        If max <> 0 Then
            ' The cap is shared: units recorded in controlados for this product plus units
            ' recently sent are subtracted from max before the typed quantity is compared.
            Using cn As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString())
                cn.Open()
                sql = "Select Iif(IsNull(cont_cant), 0, cont_cant) From controlados Where cont_codprod = ?"
                cmd = New OleDbCommand(sql, cn)
                cmd.Parameters.AddWithValue("?", producto)
                ' CInt of a missing row gives 0, so a product absent from controlados counts as
                ' having nothing controlled.
                cant_controlada = CInt(cmd.ExecuteScalar())
                ' Units already sent to this client for this product from four days ago through
                ' tomorrow, each day from its midnight, compared as dates.
                sql = "Select Iif(IsNull(Sum(ped_cant)), 0, Sum(ped_cant)) From pedidos Where ped_cli = " & My.Forms.frm_main.cliente & " And ped_prod = ? And ped_enviado = 1 And ped_fenv Between ? And ?"
                cmd = New OleDbCommand(sql, cn)
                cmd.Parameters.AddWithValue("?", producto)
                cmd.Parameters.AddWithValue("?", DateAdd(DateInterval.Day, -4, Now).Date)
                cmd.Parameters.AddWithValue("?", DateAdd(DateInterval.Day, 1, Now).Date)
                cant_enviada = CInt(cmd.ExecuteScalar())
                ' When nothing is controlled or sent, only the plain max test below applies.
                ' Example: max 10, controlled 3, sent 4 leaves 3. Then ped 5 fails, the cell is
                ' set to 3 and the user is told 3 remain. With max 7 nothing remains and the cell
                ' is left alone.
                If cant_controlada + cant_enviada <> 0 Then
                    If ped <= max - (cant_controlada + cant_enviada) Then
                        ok_control = True
                    Else
                        ok_control = False
                        If max - (cant_controlada + cant_enviada) < 1 Then
                            MessageBox.Show("Ya no hay unidades disponibles", "Carga de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            MessageBox.Show("Sólo disponible " & (max - (cant_controlada + cant_enviada)) & " unidades", "Carga de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            dg_productos.Rows(fila).Cells(0).Value = max - (cant_controlada + cant_enviada)
                        End If
                        AddHandler dg_productos.CellFormatting, AddressOf dg_productos_CellFormatting
                        ' Jumping to verificar leaves the Using block, which disposes the
                        ' connection. ok_maximo and ok_multiplo are still False and max is
                        ' nonzero, so the call returns False.
                        GoTo verificar
                    End If
                Else
                    ok_control = True
                End If
                cn.Close()
            End Using
            ' Above max the cell is lowered to max, but ped keeps the typed value and ok_maximo is
            ' still set. The multiple and package checks below therefore run on the original
            ' amount.
            If ped <= max Then
                ok_maximo = True
            Else
                MessageBox.Show("Sólo disponible " & max & " unidades", "Carga de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                dg_productos.Rows(fila).Cells(0).Value = max
                ok_maximo = True
            End If
        Else
            ok_maximo = True
        End If
        ' Quantities smaller than one package must be multiples of mul; from one package up they
        ' must be whole packages. In both cases a product with fewer available units than mul is
        ' accepted as typed.
        If mul <> 0 Then
            If ped < CInt(0 & bulto) Then
                If ped Mod mul = 0 Then
                    ok_multiplo = True
                    ok_control = True
                Else
                    If act < mul Then
                        ok_multiplo = True
                        ok_control = True
                    Else
                        MessageBox.Show("El producto se vende por múltiplos de " & mul, "Carga de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' Rounds down to a multiple but never to zero: with mul 6, 15 becomes 12
                        ' and 4 becomes 6.
                        If Int(ped / mul) = 0 Then
                            dg_productos.Rows(fila).Cells(0).Value = mul
                            ped = mul
                        Else
                            dg_productos.Rows(fila).Cells(0).Value = Int(ped / mul) * mul
                            ped = CInt(Int(ped / mul) * mul)
                        End If
                        ok_multiplo = True
                        ok_control = True
                    End If
                End If
            Else
                If ped Mod CInt(0 & bulto) = 0 Then
                    ok_multiplo = True
                    ok_control = True
                Else
                    If act < mul Then
                        ok_multiplo = True
                        ok_control = True
                    Else
                        If CInt(0 & bulto) > 0 Then
                            ' ok_control is still False here only when max is 0, because the cap
                            ' block otherwise sets it True or has already jumped away. Without a
                            ' cap, the user is asked whenever the quantity passes a package
                            ' boundary. With a cap, the second branch asks only if ped is within
                            ' max. Example: package 12, ped 30 becomes 36 on Yes and 24 on No.
                            If ped Mod CInt(0 & bulto) <> 0 And ped > CInt(0 & bulto) And Not ok_control Then
                                If MessageBox.Show("El bulto original de este producto contiene " & bulto & " unidades." & vbCr & "¿Desea aumentar las unidades al siguiente bulto completo?", "Carga de pedidos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                    dg_productos.Rows(fila).Cells(0).Value = (Int(ped / CDbl(bulto)) + 1) * CDbl(bulto)
                                    ped = CInt((Int(ped / CDbl(bulto)) + 1) * CDbl(bulto))
                                Else
                                    dg_productos.Rows(fila).Cells(0).Value = Int(ped / CDbl(bulto)) * CDbl(bulto)
                                    ped = CInt(Int(ped / CDbl(bulto)) * CDbl(bulto))
                                End If
                                ok_multiplo = True
                            Else
                                If ped <= max Then
                                    If MessageBox.Show("El bulto original de este producto contiene " & bulto & " unidades." & vbCr & "¿Desea aumentar las unidades al siguiente bulto completo?", "Carga de pedidos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                        dg_productos.Rows(fila).Cells(0).Value = (Int(ped / CDbl(bulto)) + 1) * CDbl(bulto)
                                        ped = CInt((Int(ped / CDbl(bulto)) + 1) * CDbl(bulto))
                                    Else
                                        dg_productos.Rows(fila).Cells(0).Value = Int(ped / CDbl(bulto)) * CDbl(bulto)
                                        ped = CInt(Int(ped / CDbl(bulto)) * CDbl(bulto))
                                    End If
                                    ok_multiplo = True
                                Else
                                    ok_multiplo = True
                                End If
                            End If
                            ok_control = True
                        End If
                    End If
                End If
            End If
        Else
            ok_multiplo = True
        End If
        ' With no multiple, only package rounding applies; the rounded quantity meets the final
        ' stock check.
        If mul = 0 And CInt(0 & bulto) > 0 Then
            ' With no cap, ok_control is still False and the rounding question is asked. With a
            ' cap that passed, it is True and the quantity is kept unrounded. ok_control ends True
            ' in both cases.
            If ped Mod CInt(0 & bulto) <> 0 And ped > CInt(0 & bulto) And Not ok_control Then
                If MessageBox.Show("El bulto original de este producto contiene " & bulto & " unidades." & vbCr & "¿Desea aumentar las unidades al siguiente bulto completo?", "Carga de pedidos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    dg_productos.Rows(fila).Cells(0).Value = (Int(ped / CDbl(bulto)) + 1) * CDbl(bulto)
                    ped = CInt((Int(ped / CDbl(bulto)) + 1) * CDbl(bulto))
                Else
                    dg_productos.Rows(fila).Cells(0).Value = Int(ped / CDbl(bulto)) * CDbl(bulto)
                    ped = CInt(Int(ped / CDbl(bulto)) * CDbl(bulto))
                End If
                ok_control = True
            Else
                ok_control = True
            End If
        End If
        AddHandler dg_productos.CellFormatting, AddressOf dg_productos_CellFormatting
verificar:
        ' An accepted quantity must still fit the available units. A rounding up past act, such as
        ' package 12 turning 26 into 36 with 30 available, returns False after the cell has
        ' already changed. Zero available units fail here too.
        If ok_minimo And ok_maximo And ok_multiplo And ok_control Then
            If ped > act Then
                MessageBox.Show("Cantidad excedida", "Carga de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            Else
                If act = 0 Then
                    MessageBox.Show("Cantidad excedida", "Carga de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                Else
                    Return True
                End If
            End If
        Else
            ' The fallback repeats the availability test only when min, max, mul and the package
            ' are all zero; every other way into this branch returns False.
            If min = 0 And max = 0 And mul = 0 And CInt(0 & bulto) = 0 And Not ok_control Then
                If ped > act Then
                    MessageBox.Show("Cantidad excedida", "Carga de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                Else
                    If act = 0 Then
                        MessageBox.Show("Cantidad excedida", "Carga de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    Else
                        Return True
                    End If
                End If
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Refreshes the summary boxes from pedidos for order txt_pedido.Text and client
    ''' frm_main.cliente, running one scalar query per box on a single connection.
    ''' </summary>
    Friend Sub totales()
        Dim cmd As OleDbCommand
        Dim sql As String
        Try
            Using cn As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString())
                cn.Open()
                ' With chb_fallas checked, lines whose product has pro_cant below 1 are reduced by
                ' that shortfall. Units become pro_cant + ped_cant and each money column is
                ' prorated per unit. Example: ped_cant 10, pro_cant -4, ped_total 100 gives 6
                ' units and 60. Such lines add nothing to the line count.
                If chb_fallas.Checked Then
                    sql = "Select Sum(Iif(pro_cant < 1, pro_cant + ped_cant, ped_cant)) From pedidos Inner Join productos On pro_id = ped_prod Where ped_cli = " & My.Forms.frm_main.cliente & " And ped_numero = ?"
                    cmd = New OleDbCommand(sql, cn)
                    cmd.Parameters.AddWithValue("?", txt_pedido.Text)
                    txt_unidades.Text = String.Format("{0:n0}", cmd.ExecuteScalar())
                    cmd = Nothing
                    sql = "Select Sum(Iif(pro_cant < 1, 0, 1)) From pedidos Inner Join productos On pro_id = ped_prod Where ped_cli = " & My.Forms.frm_main.cliente & " And ped_numero = ?"
                    cmd = New OleDbCommand(sql, cn)
                    cmd.Parameters.AddWithValue("?", txt_pedido.Text)
                    txt_renglones.Text = String.Format("{0:n0}", cmd.ExecuteScalar())
                    cmd = Nothing
                    ' The prorating divides by ped_cant, so each line of a product with pro_cant
                    ' below 1 needs a nonzero quantity.
                    sql = "Select Sum(Iif(pro_cant < 1, (ped_total / ped_cant) * (pro_cant + ped_cant), ped_total)) From pedidos Inner Join productos On pro_id = ped_prod Where ped_cli = " & My.Forms.frm_main.cliente & " And ped_numero = ?"
                    cmd = New OleDbCommand(sql, cn)
                    cmd.Parameters.AddWithValue("?", txt_pedido.Text)
                    txt_bruto.Text = String.Format("{0:n2}", cmd.ExecuteScalar())
                    cmd = Nothing
                    sql = "Select Sum(Iif(pro_cant < 1, (ped_pp / ped_cant) * (pro_cant + ped_cant), ped_pp)) From pedidos Inner Join productos On pro_id = ped_prod Where ped_cli = " & My.Forms.frm_main.cliente & " And ped_numero = ?"
                    cmd = New OleDbCommand(sql, cn)
                    cmd.Parameters.AddWithValue("?", txt_pedido.Text)
                    txt_pp.Text = String.Format("{0:n2}", cmd.ExecuteScalar())
                    cmd = Nothing
                    sql = "Select Sum(Iif(pro_cant < 1, (ped_iva / ped_cant) * (pro_cant + ped_cant), ped_iva)) From pedidos Inner Join productos On pro_id = ped_prod Where ped_cli = " & My.Forms.frm_main.cliente & " And ped_numero = ?"
                    cmd = New OleDbCommand(sql, cn)
                    cmd.Parameters.AddWithValue("?", txt_pedido.Text)
                    txt_iva.Text = String.Format("{0:n2}", cmd.ExecuteScalar())
                Else
                    ' Without the adjustment, every line counts as stored: plain sums of units and
                    ' money, and one per line for the line count.
                    sql = "Select Sum(ped_cant) From pedidos Where ped_cli = " & My.Forms.frm_main.cliente & " And ped_numero = ?"
                    cmd = New OleDbCommand(sql, cn)
                    cmd.Parameters.AddWithValue("?", txt_pedido.Text)
                    txt_unidades.Text = String.Format("{0:n0}", cmd.ExecuteScalar())
                    cmd = Nothing
                    sql = "Select Count(ped_prod) From pedidos Where ped_cli = " & My.Forms.frm_main.cliente & " And ped_numero = ?"
                    cmd = New OleDbCommand(sql, cn)
                    cmd.Parameters.AddWithValue("?", txt_pedido.Text)
                    txt_renglones.Text = String.Format("{0:n0}", cmd.ExecuteScalar())
                    cmd = Nothing
                    sql = "Select Sum(ped_total) From pedidos Where ped_cli = " & My.Forms.frm_main.cliente & " And ped_numero = ?"
                    cmd = New OleDbCommand(sql, cn)
                    cmd.Parameters.AddWithValue("?", txt_pedido.Text)
                    txt_bruto.Text = String.Format("{0:n2}", cmd.ExecuteScalar())
                    cmd = Nothing
                    sql = "Select Sum(ped_pp) From pedidos Where ped_cli = " & My.Forms.frm_main.cliente & " And ped_numero = ?"
                    cmd = New OleDbCommand(sql, cn)
                    cmd.Parameters.AddWithValue("?", txt_pedido.Text)
                    txt_pp.Text = String.Format("{0:n2}", cmd.ExecuteScalar())
                    cmd = Nothing
                    sql = "Select Sum(ped_iva) From pedidos Where ped_cli = " & My.Forms.frm_main.cliente & " And ped_numero = ?"
                    cmd = New OleDbCommand(sql, cn)
                    cmd.Parameters.AddWithValue("?", txt_pedido.Text)
                    txt_iva.Text = String.Format("{0:n2}", cmd.ExecuteScalar())
                End If
                ' The total is bruto minus ped_pp plus iva, parsed back from the boxes just
                ' filled. An order with no lines makes each Sum null, which formats as an empty
                ' box; the prefixed 0 lets those boxes convert as zero.
                txt_total.Text = String.Format("{0:n2}", CDbl(0 & txt_bruto.Text) - CDbl(0 & txt_pp.Text) + CDbl(0 & txt_iva.Text))
                cn.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "totales", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' The order number box never keeps focus; entry moves straight to the product box.
    ''' </summary>
    Private Sub txt_pedido_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_pedido.GotFocus
        txt_producto.Focus()
    End Sub

    ''' <summary>
    ''' Swallowing every key makes this box and the summary boxes below read-only from the keyboard,
    ''' while totales fills them in code.
    ''' </summary>
    Private Sub txt_pedido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_pedido.KeyPress
        e.Handled = True
    End Sub

    Private Sub txt_unidades_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_unidades.KeyPress
        e.Handled = True
    End Sub

    Private Sub txt_pp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_pp.KeyPress
        e.Handled = True
    End Sub

    Private Sub txt_iva_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_iva.KeyPress
        e.Handled = True
    End Sub

    Private Sub txt_bruto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_bruto.KeyPress
        e.Handled = True
    End Sub

    Private Sub txt_total_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_total.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Reloads through cargar with the selected line and the current product text, then returns
    ''' focus to the product box for the next entry.
    ''' </summary>
    Private Sub cmb_lineas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_lineas.SelectedIndexChanged
        cargar(cmb_lineas.Text, txt_producto.Text)
        txt_producto.Focus()
    End Sub

    ''' <summary>
    ''' Acts only when the grid's current cell is in the quantity column. Digits and backspace (8)
    ''' pass through. Escape (27) moves focus to the product box without being marked handled. Every
    ''' other key is dropped. Keys in other columns are left alone.
    ''' </summary>
    Private Sub Validar(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim celda As DataGridViewCell = dg_productos.CurrentCell
        If celda.ColumnIndex = 0 Then
            If Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = 8 Then
                e.Handled = False
            Else
                If Asc(e.KeyChar) = 27 Then
                    txt_producto.Focus()
                Else
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub dg_productos_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg_productos.CellClick
        ' The header (-1) is excluded; a click on any product row jumps to its quantity cell
        ' and starts editing it.
        If e.RowIndex >= 0 Then
            dg_productos.CurrentCell = dg_productos.Rows.Item(e.RowIndex).Cells(0)
            ' BeginEdit(True) selects the whole cell content, so typing replaces the old quantity
            ' instead of appending to it.
            dg_productos.BeginEdit(True)
        End If
    End Sub

End Class
