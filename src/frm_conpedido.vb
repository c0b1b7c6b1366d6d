' Lists the current client's orders, one row per order number, and lets the user load one into the
' order editor or delete it. cargar reads rows of pedidos for frm_main.cliente, groups them by
' order number and fills this form's grid. A double-click copies the chosen order's lines into
' frm_pedido's grid. It then sets that form's controls by whether the order was sent, and closes
' this form. frm_pedido.txt_pedido names the loaded order, so btn_del refuses to delete it. Option
' Compare Text makes the string "=" tests below case-insensitive.
Option Compare Text
Imports System.Data.OleDb
Imports System.Configuration
Public Class frm_conpedido
    ''' <summary>
    ''' Leaving without a selection changes nothing in frm_pedido; closing still runs FormClosing.
    ''' </summary>
    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Loads the order in the selected row into frm_pedido's product grid. The order's sent state
    ''' then decides whether that form can edit it. The same connection serves both queries and is
    ''' disposed by the Using block.
    ''' </summary>
    Private Sub dg_conpedido_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dg_conpedido.DoubleClick
        Try
            Using cnx As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                cnx.Open()
                ' The grid is unbound first, so an order with no matching product rows leaves it
                ' empty instead of showing the previous order.
                frm_pedido.dg_productos.DataSource = Nothing
                Dim strsql As String = ""
                ' Cost is price less the con_dpp percent, and the unnamed ninth column is quantity
                ' times that cost. For example, price 100 and con_dpp 10 give 100 - 100 * 10 / 100
                ' = 90, and 3 units give 270. con_dpp is joined into the SQL text as its string
                ' form, not sent as a parameter. The column indices 0 to 13 set below follow this
                ' select list's order, so adding or moving a field shifts every index.
                strsql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant, productos.pro_umanejo, productos.pro_precio, " & _
                    "productos.pro_precio - productos.pro_precio * " & frm_pedido.con_dpp & " / 100 As pro_costo, " & _
                    "productos.pro_ean, " & _
                    "pedidos.ped_cant * (productos.pro_precio - productos.pro_precio * " & frm_pedido.con_dpp & " / 100), productos.pro_iva, " & _
                    "Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado, " & _
                    "productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta " & _
                    "From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = ? And pedidos.ped_numero = ?) " & _
                    "Order By pedidos.ped_fcre"
                Dim dataadapter As New OleDbDataAdapter()
                Dim dataset As New DataSet()
                Dim command As New OleDbCommand(strsql, cnx)
                ' OleDb matches "?" markers by position, so the client must be added before the
                ' order number, as in the Join condition.
                command.Parameters.AddWithValue("?", frm_main.cliente)
                ' Cell 0 of the selected row holds the order number that cargar wrote, with
                ' trailing spaces trimmed.
                command.Parameters.AddWithValue("?", Me.dg_conpedido.SelectedRows(0).Cells(0).Value.ToString)
                dataadapter.SelectCommand = command

                dataadapter.SelectCommand.CommandType = CommandType.Text
                dataadapter.Fill(dataset)
                If dataset.Tables.Count > 0 Then
                    If dataset.Tables(0).Rows.Count > 0 Then
                        ' Binding the DefaultView lets the grid generate one column per selected
                        ' field, which the formatting below addresses by index.
                        frm_pedido.dg_productos.DataSource = dataset.Tables(0).DefaultView
                        frm_pedido.dg_productos.Columns(0).HeaderText = "Cant."
                        frm_pedido.dg_productos.Columns(0).Width = 40
                        frm_pedido.dg_productos.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        frm_pedido.dg_productos.Columns(0).DefaultCellStyle.Format = "N0"
                        ' Quantity is the only column left editable; every other column is set
                        ' read-only.
                        frm_pedido.dg_productos.Columns(0).ReadOnly = False

                        frm_pedido.dg_productos.Columns(1).HeaderText = "Código"
                        ' The product code stays in the bound data while hidden from view.
                        frm_pedido.dg_productos.Columns(1).Visible = False
                        frm_pedido.dg_productos.Columns(1).ReadOnly = True

                        frm_pedido.dg_productos.Columns(2).HeaderText = "Producto"
                        frm_pedido.dg_productos.Columns(2).Width = 284
                        frm_pedido.dg_productos.Columns(2).ReadOnly = True

                        frm_pedido.dg_productos.Columns(3).HeaderText = "Existencia"
                        frm_pedido.dg_productos.Columns(3).Width = 70
                        frm_pedido.dg_productos.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        frm_pedido.dg_productos.Columns(3).DefaultCellStyle.Format = "N0"
                        frm_pedido.dg_productos.Columns(3).ReadOnly = True

                        frm_pedido.dg_productos.Columns(4).HeaderText = "Manejo"
                        frm_pedido.dg_productos.Columns(4).Width = 50
                        frm_pedido.dg_productos.Columns(4).ReadOnly = True

                        frm_pedido.dg_productos.Columns(5).HeaderText = "Precio"
                        frm_pedido.dg_productos.Columns(5).Width = 65
                        frm_pedido.dg_productos.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        frm_pedido.dg_productos.Columns(5).DefaultCellStyle.Format = "N2"
                        frm_pedido.dg_productos.Columns(5).ReadOnly = True

                        frm_pedido.dg_productos.Columns(6).HeaderText = "Costo"
                        frm_pedido.dg_productos.Columns(6).Width = 65
                        frm_pedido.dg_productos.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        frm_pedido.dg_productos.Columns(6).DefaultCellStyle.Format = "N2"
                        frm_pedido.dg_productos.Columns(6).ReadOnly = True

                        frm_pedido.dg_productos.Columns(7).HeaderText = "Barras"
                        frm_pedido.dg_productos.Columns(7).Width = 100
                        frm_pedido.dg_productos.Columns(7).ReadOnly = True

                        frm_pedido.dg_productos.Columns(8).HeaderText = "Total"
                        frm_pedido.dg_productos.Columns(8).Width = 65
                        frm_pedido.dg_productos.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        frm_pedido.dg_productos.Columns(8).DefaultCellStyle.Format = "N2"
                        frm_pedido.dg_productos.Columns(8).ReadOnly = True

                        frm_pedido.dg_productos.Columns(9).HeaderText = "I.V.A."
                        frm_pedido.dg_productos.Columns(9).Width = 48
                        frm_pedido.dg_productos.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        frm_pedido.dg_productos.Columns(9).DefaultCellStyle.Format = "N2"
                        frm_pedido.dg_productos.Columns(9).ReadOnly = True

                        frm_pedido.dg_productos.Columns(10).HeaderText = "Reg."
                        frm_pedido.dg_productos.Columns(10).Width = 40
                        frm_pedido.dg_productos.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        frm_pedido.dg_productos.Columns(10).ReadOnly = True

                        frm_pedido.dg_productos.Columns(11).HeaderText = "Min."
                        frm_pedido.dg_productos.Columns(11).Width = 40
                        frm_pedido.dg_productos.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        frm_pedido.dg_productos.Columns(11).ReadOnly = True

                        frm_pedido.dg_productos.Columns(12).HeaderText = "Max."
                        frm_pedido.dg_productos.Columns(12).Width = 40
                        frm_pedido.dg_productos.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        frm_pedido.dg_productos.Columns(12).ReadOnly = True

                        frm_pedido.dg_productos.Columns(13).HeaderText = "Mul."
                        frm_pedido.dg_productos.Columns(13).Width = 40
                        frm_pedido.dg_productos.Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        frm_pedido.dg_productos.Columns(13).ReadOnly = True

                        ' Recording the order number here is what makes btn_del refuse to delete
                        ' the order while it is loaded.
                        frm_pedido.txt_pedido.Text = Me.dg_conpedido.SelectedRows(0).Cells(0).Value.ToString
                        frm_pedido.chb_pedido.Checked = True
                    End If
                End If
                command = Nothing

                ' Runs even when no rows were found, so the grid never opens with a row
                ' preselected.
                frm_pedido.dg_productos.ClearSelection()
                ' Min over the order's rows is 0 when any row still has ped_enviado = 0. For
                ' example, rows with 1, 0 and 1 give 0, so the order stays editable. Only when
                ' every row is nonzero does it count as sent.
                strsql = "Select Min(ped_enviado) as ped_enviado From pedidos Where ped_cli = ? And ped_numero = ?"
                command = New OleDbCommand(strsql, cnx)
                command.Parameters.AddWithValue("?", frm_main.cliente)
                command.Parameters.AddWithValue("?", Me.dg_conpedido.SelectedRows(0).Cells(0).Value.ToString)
                If command.ExecuteScalar = "0" Then
                    ' An editable order is shown in the order screen's own list, whose quantity
                    ' edits read the columns this select lacks; ticking the box above reloads it
                    ' only when it was not ticked yet.
                    frm_pedido.cargar(frm_pedido.cmb_lineas.Text, "")
                    frm_pedido.btn_send.Enabled = True
                    frm_pedido.chb_pedido.Enabled = True
                    frm_pedido.dg_productos.Enabled = True
                    frm_pedido.btn_excel.Enabled = False
                Else
                    ' A sent order is read-only: sending, the order checkbox and the grid are
                    ' disabled, and only the Excel button is enabled.
                    frm_pedido.btn_send.Enabled = False
                    frm_pedido.chb_pedido.Enabled = False
                    frm_pedido.dg_productos.Enabled = False
                    frm_pedido.btn_excel.Enabled = True
                End If
                cnx.Close()
                ' Totals are recomputed after the grid holds the loaded lines, whichever branch
                ' above ran.
                frm_pedido.totales()
                frm_pedido.txt_producto.Focus()
                ' Closing raises FormClosing, which clears openConPedido in the editor. It runs once
                ' the double-click has ended: Mono's grid fails when its form closes inside it.
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            End Using
        Catch ex As Exception
            ' Any failure, including a double-click with no selected row, is reported and this
            ' form stays open.
            MessageBox.Show(ex.Message, Me.Name & "(dg_conpedido_DoubleClick)", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Every close path reaches this handler: the exit button, Escape and the delayed close after a
    ''' double-click.
    ''' </summary>
    Private Sub frm_conpedido_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frm_pedido.openConPedido = False
    End Sub
    Private Sub frm_conpedido_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only Escape is handled; other keys pass through unchanged.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub frm_conpedido_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both limits must hold. A 1024 x 768 screen maximizes the form, while a 1280 x 768 screen
        ' does not, because its width exceeds 1024.
        If Screen.PrimaryScreen.Bounds.Width <= 1024 And Screen.PrimaryScreen.Bounds.Height <= 768 Then
            Me.WindowState = FormWindowState.Maximized
        End If
        ' The status label is cleared, and DoEvents lets it repaint before cargar blocks the UI
        ' thread on the query.
        frm_main.tsl_registro.Text = ""
        My.Application.DoEvents()
        cargar()
    End Sub
    ''' <summary>
    ''' Rebuilds the order list from the database; it is called on load and again after a delete.
    ''' Each order's total is the sum of totals, less the sum of ped_pp, plus the sum of IVA. For
    ''' example, 100 - 5 + 16 = 111. The creation date is the earliest ped_fcre and the send date
    ''' the earliest ped_fenv.
    ''' </summary>
    Private Sub cargar()
        Dim datFechac As New Date
        Dim datFechae As New Date
        Try
            Using cnx As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                cnx.Open()
                ' The grid is cleared before filling, so a reload after a delete does not add
                ' duplicate rows.
                dg_conpedido.Rows.Clear()
                Dim Str As String = "Select ped_numero, Sum(ped_cant) as ped_cant, Sum(ped_total) - Sum(ped_pp) + Sum(ped_iva) as ped_total, " & _
                    "Min(ped_fcre) As ped_fcre, Min(ped_fenv) As ped_fenv From pedidos " & _
                    "Where ped_cli = ? Group By ped_numero"
                Dim cmd As New OleDbCommand(Str, cnx)
                ' The single "?" in the Where clause takes the current client, so only that
                ' client's orders are listed.
                cmd.Parameters.AddWithValue("?", frm_main.cliente)
                Dim da = New OleDbDataAdapter
                Dim ds = New DataSet

                da.SelectCommand = cmd
                da.SelectCommand.CommandType = CommandType.Text
                da.Fill(ds)
                Dim dr As DataRow
                If ds.Tables.Count > 0 Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        Dim i As Integer
                        For i = 0 To ds.Tables(0).Rows.Count - 1
                            dr = ds.Tables(0).Rows(i)
                            ' Dates are shown as day-month-year with a 12-hour clock and AM/PM
                            ' marker, such as "05-03-2024 02:30 PM".
                            datFechac = CDate(dr("ped_fcre").ToString)
                            ' A null send date converts to an empty string. This test therefore
                            ' splits sent orders, shown with their date, from unsent ones, shown
                            ' with a blank fifth cell.
                            If dr("ped_fenv").ToString = "" = False Then
                                datFechae = CDate(dr("ped_fenv").ToString)
                                ' The five values fill the grid's columns in order: number,
                                ' quantity without decimals, total with two decimals, creation
                                ' date and send date.
                                dg_conpedido.Rows.Add(dr("ped_numero").ToString.TrimEnd(" "), _
                                    FormatNumber(dr("ped_cant").ToString.TrimEnd(" "), 0), _
                                    FormatNumber(dr("ped_total").ToString.TrimEnd(" "), 2), _
                                    datFechac.ToString("dd-MM-yyyy hh:mm tt"), datFechae.ToString("dd-MM-yyyy hh:mm tt"))
                            Else
                                dg_conpedido.Rows.Add(dr("ped_numero").ToString.TrimEnd(" "), _
                                FormatNumber(dr("ped_cant").ToString.TrimEnd(" "), 0), _
                                FormatNumber(dr("ped_total").ToString.TrimEnd(" "), 2), _
                                datFechac.ToString("dd-MM-yyyy hh:mm tt"), "")
                            End If
                            dr = Nothing
                        Next i
                    End If
                End If
                cnx.Close()
            End Using
        Catch ex As Exception
            ' The caption names the load handler, since cargar is also reached from btn_del.
            MessageBox.Show(ex.Message, Me.Name & "(frm_conpedido_Load)", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected order after three checks: a row is selected, it has no send date, and
    ''' it is not the order loaded in frm_pedido. The user must also confirm.
    ''' </summary>
    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click
        Try
            If dg_conpedido.SelectedRows.Count < 1 Then
                MessageBox.Show("Debe seleccionar algún pedido para eliminar", "Eliminando pedidos", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Cell 4 is the send-date column that cargar fills only for sent orders, so a
                ' non-empty value blocks deletion.
                If Me.dg_conpedido.SelectedRows(0).Cells(4).Value.ToString = "" = False Then
                    MessageBox.Show("No puede eliminar el pedido porque ya fue enviado", "Eliminando pedidos", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf Me.dg_conpedido.SelectedRows(0).Cells(0).Value.ToString = frm_pedido.txt_pedido.Text Then
                    MessageBox.Show("No puede eliminar el pedido porque está siendo utilizado", "Eliminando pedidos", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf MessageBox.Show("¿Está seguro que desea eliminar el pedido # " & Me.dg_conpedido.SelectedRows(0).Cells(0).Value.ToString & "?", _
                                       "Eliminando pedidos", _
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Dim cmd As OleDbCommand = Nothing
                    Dim Str As String
                    Using cnx As New OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                        cnx.Open()
                        ' Every row of this client with this order number is removed, then the
                        ' grid is rebuilt from the database.
                        Str = "Delete * From pedidos Where ped_cli = ? And ped_numero = ?"
                        cmd = New OleDbCommand(Str, cnx)
                        cmd.Parameters.AddWithValue("?", frm_main.cliente)
                        ' The parameters follow the same positional order as the Where clause,
                        ' client first and order number second.
                        cmd.Parameters.AddWithValue("?", Me.dg_conpedido.SelectedRows(0).Cells(0).Value.ToString)
                        cmd.ExecuteNonQuery()
                        ' cargar opens its own connection while this one is still open, and
                        ' rebuilds the list without the deleted order.
                        cargar()
                        cnx.Close()
                    End Using
                End If
            End If
        Catch ex As Exception
            ' Errors from the delete or the reload are reported, and the grid keeps whatever state
            ' it reached.
            MessageBox.Show(ex.Message, "btn_del_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
