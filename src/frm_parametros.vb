' Builds an Excel report of the current client's shipped orders for the date range picked on this
' form, in one of two layouts chosen by frm_main.nreport: one row per order ("pedxcli") or one row
' per product ("vtaxpro"). btn_run_Click starts Excel through COM interop, writes a title, the
' date range and column headers, then runs a parameterized OLE DB query on the "cs_prinelia"
' connection string and writes one row per result from row 7, followed by three total rows. The
' form reads frm_main.cliente, nreport and tsl_login, reports progress in frm_main.tsl_registro,
' and clears frm_main.openParam when it closes. Option Compare Text makes the nreport comparisons
' case-insensitive.
Option Compare Text
Imports Microsoft.Office.Interop
Public Class frm_parametros
    ''' <summary>
    ''' Holds the Excel instance created by the last run; each run replaces it, and the instance is
    ''' left open and visible so the user keeps the report.
    ''' </summary>
    Private objExcel As Excel.Application

#Region " Controles "


    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Runs however the form closes (button, Escape or window close), so frm_main.openParam is
    ''' always reset to False.
    ''' </summary>
    Private Sub frm_parametros_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            frm_main.openParam = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "frm_parametros_FormClosing", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frm_parametros_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

#End Region



    Private Sub btn_run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_run.Click
        Try
            Dim dtdesde As Date = Me.dtp_desde.Value
            Dim dthasta As Date = Me.dtp_hasta.Value
            Dim reg As Integer = 0
            Dim SQLStat As String = ""
            '********* Excel *********
            Dim objExcelConn As Type = If(Type.GetType("Mono.Runtime") Is Nothing, Type.GetTypeFromProgID("Excel.Application"), GetType(Microsoft.Office.Interop.Excel.Application)) ' Como VBA pero creando la conexión con la aplicación
            ' Outside Mono, GetTypeFromProgID returns Nothing when Excel is not registered on the
            ' machine, which stops the run here before any COM object is created.
            If objExcelConn Is Nothing Then
                MessageBox.Show("Por favor, instale Microsoft Excel.")
                Exit Sub
            Else
                objExcel = New Excel.Application
            End If

            ' Excel stays hidden while the sheet is filled cell by cell and is only shown at the
            ' end of a run that finishes without an exception.
            objExcel.Visible = False
            Dim objNewWorkBook As Excel.Workbook = objExcel.Workbooks.Add
            Dim objnewworksheet As Excel.Worksheet = objNewWorkBook.Worksheets(1)

            objnewworksheet.Visible = Excel.XlSheetVisibility.xlSheetVisible
            objnewworksheet.Activate()

            ' If nreport matches neither value, no sheet content is written, but the blank
            ' workbook is still shown and the success message set.
            If frm_main.nreport = "pedxcli" Then
                frm_main.tsl_registro.Text = "Generando listado de pedidos"
                ' DoEvents lets the status strip repaint before the query and cell writes block
                ' the UI thread.
                My.Application.DoEvents()

                Dim Registros As Integer = 0
                Dim TotalMonto As Double = 0.0
                Dim TotalUnids As Double = 0.0
                Dim fpedido As Date

                'Escribe Hoja
                reg = 7
                ' reg is the next free row; rows 1 to 6 hold the title, the date range and the
                ' column headers, so data starts at row 7.
                objnewworksheet.Range("A1").Value = "Pedidos del " & frm_main.tsl_login.Text
                objnewworksheet.Range("A1").Font.Bold = True
                objnewworksheet.Range("A3").Value = "Desde:"
                objnewworksheet.Range("A3").Font.Bold = True
                objnewworksheet.Range("B3").NumberFormat = "dd-MM-yyyy"
                ' The date is written as a month-day-year string for Excel to read as a date, and
                ' the cell format then shows it day first.
                objnewworksheet.Range("B3").Value = dtdesde.ToString("MM-dd-yyyy")
                objnewworksheet.Range("B3").Font.Bold = True
                objnewworksheet.Range("A4").Value = "Hasta:"
                objnewworksheet.Range("A4").Font.Bold = True
                objnewworksheet.Range("B4").NumberFormat = "dd-MM-yyyy"
                objnewworksheet.Range("B4").Value = dthasta.ToString("MM-dd-yyyy")
                objnewworksheet.Range("B4").Font.Bold = True

                objnewworksheet.Range("A6").Value = "Pedido"
                objnewworksheet.Range("A6").Font.Bold = True
                ' Text format on column A keeps order numbers as written, for example with leading
                ' zeros, instead of Excel turning them into numbers.
                objnewworksheet.Range("A6").EntireColumn.NumberFormat = "@"

                objnewworksheet.Range("B6").Value = "Fecha"
                objnewworksheet.Range("B6").Font.Bold = True
                objnewworksheet.Range("B6").EntireColumn.NumberFormat = "dd-MM-yyyy"

                objnewworksheet.Range("C6").Value = "Unidades"
                objnewworksheet.Range("C6").Font.Bold = True
                ' The "#,###" format shows a zero as an empty cell.
                objnewworksheet.Range("C6").EntireColumn.NumberFormat = "#,###"

                objnewworksheet.Range("D6").Value = "Monto"
                objnewworksheet.Range("D6").Font.Bold = True
                objnewworksheet.Range("D6").EntireColumn.NumberFormat = "#,##0.00"

                '******** Crea la conexión ********
                Using MyConnection As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                    MyConnection.Open()
                    ' Groups the client's shipped rows by order number; per order it sums units
                    ' and computes the amount as totals minus ped_pp plus ped_iva, with Min used
                    ' to pick the single name and ship date of the group.
                    SQLStat = "Select Min(con_nombre) As con_nombre, ped_numero, Sum(ped_cant) as ped_cant" & _
                                ", Sum(ped_total) - Sum(ped_pp) + Sum(ped_iva) as ped_total, Min(ped_fenv) As ped_fenv " & _
                                "From pedidos Inner Join config On ped_cli = con_id " & _
                                "Where ped_cli = ? And ped_enviado = 1" & _
                                " And ped_fenv Between ? And ?" & _
                                " Group By ped_numero"

                    '******** Prepara las consultas ********
                    Dim MyCmd As New OleDb.OleDbCommand(SQLStat, MyConnection)
                    ' OLE DB "?" placeholders are positional, so parameters must be added in the
                    ' order client, from, to; the name passed to AddWithValue is not used for
                    ' matching.
                    MyCmd.Parameters.AddWithValue("?", frm_main.cliente)
                    ' Taking .Date drops the picker's time of day so orders from the start of the
                    ' first day are included.
                    MyCmd.Parameters.AddWithValue("?", dtdesde.Date)
                    ' The upper bound is the last second of "Hasta", so orders shipped at any
                    ' time on the last day are included and none of the next day's.
                    MyCmd.Parameters.AddWithValue("?", Convert.ToDateTime(dthasta).AddDays(1).Date.AddSeconds(-1))
                    Dim MyDataA As New OleDb.OleDbDataAdapter
                    Dim MyDataS As New DataSet

                    '******** Componentes de la consulta ********
                    MyDataA.SelectCommand = MyCmd
                    MyDataA.SelectCommand.CommandType = CommandType.Text
                    ' Fill runs the query on the already open connection and leaves it open; an
                    ' empty result still yields one table with no rows.
                    MyDataA.Fill(MyDataS)

                    '******** Recorre el dataset ********
                    If MyDataS.Tables.Count > 0 Then
                        If MyDataS.Tables.Item(0).Rows.Count > 0 Then
                            Dim i As Integer = 0
                            ' Each row fills columns A to D at row reg and adds to the running
                            ' count, unit and amount totals.
                            For i = 0 To MyDataS.Tables(0).Rows.Count - 1
                                Dim dr As DataRow
                                dr = MyDataS.Tables(0).Rows(i)
                                objnewworksheet.Cells(reg, 1) = dr("ped_numero").ToString
                                Registros += 1
                                ' The ship date goes to a string and back to Date under the
                                ' current culture, then is written in the same month-day-year form
                                ' used for the header dates.
                                fpedido = dr("ped_fenv").ToString
                                objnewworksheet.Cells(reg, 2) = fpedido.ToString("MM-dd-yyyy")
                                objnewworksheet.Cells(reg, 3) = dr("ped_cant").ToString
                                ' A NULL sum turns into an empty string, which makes CDbl throw;
                                ' the run then ends in the Catch with the sheet partly written.
                                TotalUnids += CDbl(dr("ped_cant").ToString)
                                objnewworksheet.Cells(reg, 4) = dr("ped_total").ToString
                                TotalMonto += CDbl(dr("ped_total").ToString)
                                reg += 1
                                dr = Nothing
                            Next
                        End If
                    End If
                    ' Skips one row so a blank line separates data from totals; for 3 orders data
                    ' fills rows 7 to 9, reg is 10 after the loop, and the totals land in rows 11,
                    ' 12 and 13.
                    reg += 1
                    objnewworksheet.Range("C" & reg).Value = "Total pedidos"
                    objnewworksheet.Range("C" & reg).Font.Bold = True
                    ' Overrides the column-wide "#,##0.00" format for this cell so the order count
                    ' shows as a whole number; a count of zero shows as an empty cell.
                    objnewworksheet.Range("D" & reg).NumberFormat = "#,###"
                    objnewworksheet.Range("D" & reg).Value = Registros
                    objnewworksheet.Range("D" & reg).Font.Bold = True
                    reg += 1
                    objnewworksheet.Range("C" & reg).Value = "Total unidades"
                    objnewworksheet.Range("C" & reg).Font.Bold = True
                    objnewworksheet.Range("D" & reg).NumberFormat = "#,##0.00"
                    objnewworksheet.Range("D" & reg).Value = TotalUnids
                    objnewworksheet.Range("D" & reg).Font.Bold = True
                    reg += 1
                    objnewworksheet.Range("C" & reg).Value = "Total monto"
                    objnewworksheet.Range("C" & reg).Font.Bold = True
                    objnewworksheet.Range("D" & reg).NumberFormat = "#,##0.00"
                    objnewworksheet.Range("D" & reg).Value = TotalMonto
                    objnewworksheet.Range("D" & reg).Font.Bold = True
                    ' Closing here is redundant with the Using block, which also disposes the
                    ' connection.
                    MyConnection.Close()
                End Using
            ElseIf frm_main.nreport = "vtaxpro" Then
                ' Same flow as the order report, grouped by product code with columns A code, B
                ' description, C units, D price and E amount, and totals one column further right.
                frm_main.tsl_registro.Text = "Generando listado de ventas por producto"
                My.Application.DoEvents()

                Dim Registros As Integer = 0
                Dim TotalMonto As Double = 0.0
                Dim TotalUnids As Double = 0.0

                'Escribe Hoja
                reg = 7
                objnewworksheet.Range("A1").Value = "Ventas por Producto del " & frm_main.tsl_login.Text
                objnewworksheet.Range("A1").Font.Bold = True
                objnewworksheet.Range("A3").Value = "Desde:"
                objnewworksheet.Range("A3").Font.Bold = True
                objnewworksheet.Range("B3").NumberFormat = "dd-MM-yyyy"
                objnewworksheet.Range("B3").Value = dtdesde.ToString("MM-dd-yyyy")
                objnewworksheet.Range("B3").Font.Bold = True
                objnewworksheet.Range("A4").Value = "Hasta:"
                objnewworksheet.Range("A4").Font.Bold = True
                objnewworksheet.Range("B4").NumberFormat = "dd-MM-yyyy"
                objnewworksheet.Range("B4").Value = dthasta.ToString("MM-dd-yyyy")
                objnewworksheet.Range("B4").Font.Bold = True

                ' Column B receives the product description but gets no header or format of its
                ' own.
                objnewworksheet.Range("A6").Value = "Producto"
                objnewworksheet.Range("A6").Font.Bold = True
                objnewworksheet.Range("A6").EntireColumn.NumberFormat = "@"

                objnewworksheet.Range("C6").Value = "Unidades"
                objnewworksheet.Range("C6").Font.Bold = True
                objnewworksheet.Range("C6").EntireColumn.NumberFormat = "#,###"

                objnewworksheet.Range("D6").Value = "Precio"
                objnewworksheet.Range("D6").Font.Bold = True
                objnewworksheet.Range("D6").EntireColumn.NumberFormat = "#,##0.00"

                objnewworksheet.Range("E6").Value = "Monto"
                objnewworksheet.Range("E6").Font.Bold = True
                objnewworksheet.Range("E6").EntireColumn.NumberFormat = "#,##0.00"

                '******** Crea la conexión ********
                Using MyConnection As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                    MyConnection.Open()
                    ' Min(ped_precio) reports the lowest unit price found for the product in the
                    ' range, and the amount is computed row by row before being summed.
                    SQLStat = "Select Min(con_nombre) As con_nombre, ped_prod, Min(ped_descrip) As ped_descrip" & _
                                ", Sum(ped_cant) As ped_cant, Min(ped_precio) As ped_precio" & _
                                ", Sum(ped_total - ped_pp + ped_iva) As ped_total" & _
                                " From pedidos Inner Join config On ped_cli = con_id Where ped_cli = ?" & _
                                " And ped_enviado = 1 And ped_fenv Between ? And ?" & _
                                " Group By ped_prod"

                    '******** Prepara las consultas ********
                    Dim MyCmd As New OleDb.OleDbCommand(SQLStat, MyConnection)
                    MyCmd.Parameters.AddWithValue("?", frm_main.cliente)
                    MyCmd.Parameters.AddWithValue("?", dtdesde.Date)
                    ' Same end-of-day upper bound as the order report, so the whole "Hasta" day is
                    ' included.
                    MyCmd.Parameters.AddWithValue("?", Convert.ToDateTime(dthasta).AddDays(1).Date.AddSeconds(-1))
                    Dim MyDataA As New OleDb.OleDbDataAdapter
                    Dim MyDataS As New DataSet

                    '******** Componentes de la consulta ********
                    MyDataA.SelectCommand = MyCmd
                    MyDataA.SelectCommand.CommandType = CommandType.Text
                    MyDataA.Fill(MyDataS)

                    '******** Recorre el dataset ********
                    If MyDataS.Tables.Count > 0 Then
                        If MyDataS.Tables.Item(0).Rows.Count > 0 Then
                            Dim i As Integer = 0
                            For i = 0 To MyDataS.Tables(0).Rows.Count - 1
                                Dim dr As DataRow
                                dr = MyDataS.Tables(0).Rows(i)
                                objnewworksheet.Cells(reg, 1) = dr("ped_prod").ToString
                                objnewworksheet.Cells(reg, 2) = dr("ped_descrip").ToString
                                Registros += 1
                                objnewworksheet.Cells(reg, 3) = dr("ped_cant").ToString
                                TotalUnids += CDbl(dr("ped_cant").ToString)
                                objnewworksheet.Cells(reg, 4) = dr("ped_precio").ToString
                                objnewworksheet.Cells(reg, 5) = dr("ped_total").ToString
                                TotalMonto += CDbl(dr("ped_total").ToString)
                                reg += 1
                                dr = Nothing
                            Next
                        End If
                    End If
                    ' One blank row after the data, then count, units and amount in column E with
                    ' labels in column D.
                    reg += 1
                    objnewworksheet.Range("D" & reg).Value = "Total productos"
                    objnewworksheet.Range("D" & reg).Font.Bold = True
                    objnewworksheet.Range("E" & reg).NumberFormat = "#,###"
                    objnewworksheet.Range("E" & reg).Value = Registros
                    objnewworksheet.Range("E" & reg).Font.Bold = True
                    reg += 1
                    objnewworksheet.Range("D" & reg).Value = "Total unidades"
                    objnewworksheet.Range("D" & reg).Font.Bold = True
                    objnewworksheet.Range("E" & reg).NumberFormat = "#,##0.00"
                    objnewworksheet.Range("E" & reg).Value = TotalUnids
                    objnewworksheet.Range("E" & reg).Font.Bold = True
                    reg += 1
                    objnewworksheet.Range("D" & reg).Value = "Total monto"
                    objnewworksheet.Range("D" & reg).Font.Bold = True
                    objnewworksheet.Range("E" & reg).NumberFormat = "#,##0.00"
                    objnewworksheet.Range("E" & reg).Value = TotalMonto
                    objnewworksheet.Range("E" & reg).Font.Bold = True
                    MyConnection.Close()
                End Using
            End If
            ' Reached only when no exception occurred; the workbook is handed to the user in the
            ' visible Excel window.
            objExcel.Visible = True
            frm_main.tsl_registro.Text = "Listado generado con éxito"
            My.Application.DoEvents()
        Catch ex As Exception
            ' Any Excel, database or conversion error lands here; Excel was never made visible in
            ' that case, so the partly built workbook stays hidden.
            MessageBox.Show(ex.Message, "btn_run_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clears any status text left by an earlier run or form when this form opens.
    ''' </summary>
    Private Sub frm_parametros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frm_main.tsl_registro.Text = ""
        My.Application.DoEvents()
    End Sub

End Class
