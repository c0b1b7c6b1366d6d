' Exports the order shown on the form to a new Excel workbook, and handles the form's filter
' controls, keyboard shortcut and timers. The export reads the order dates and inactive flag from
' the database, then copies the grid rows and the form's total text boxes onto the sheet. The
' filter handlers all call cargar with the line combo's text and a search text. Option Compare
' Text makes every string comparison here case-insensitive, including the Select Case in cmb_tipo
' and the "La" prefix test in Timer2.
Option Compare Text

Imports System.Configuration

Partial Public Class frm_pedido
    Inherits System.Windows.Forms.Form

    Private Sub btn_excel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_excel.Click
        Dim objWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim objWorkSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim fcre As Date
        Dim fenv As Date
        Dim inactivo As Boolean = False
        Dim cant, fila As Integer
        Dim tipo As Type
        Try
            cant = 0
            fila = 7
            ' On Mono the interop type is used directly. Otherwise the type is looked up by its
            ' COM ProgID, which yields Nothing when Excel is not registered on the machine.
            tipo = If(Type.GetType("Mono.Runtime") Is Nothing, Type.GetTypeFromProgID("Excel.Application"), GetType(Microsoft.Office.Interop.Excel.Application))
            If tipo Is Nothing Then
                MessageBox.Show("Por favor, instale Microsoft Excel.")
            Else
                frm_main.tsl_registro.Text = "Enviando a Excel el pedido enviado"
                My.Application.DoEvents()
                ' The connection string is read by name from the application configuration. The
                ' Using block closes the connection even when a query throws.
                Using conn As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                    conn.Open()
                    ' OleDb binds ? placeholders by position, not by name, so the client parameter
                    ' must be added before the order number in each of the three commands.
                    Dim sel As String = "Select ped_fcre From pedidos Where ped_cli = ? And ped_numero = ?"
                    Dim cmdf As New OleDb.OleDbCommand(sel, conn)
                    cmdf.Parameters.AddWithValue("@cli", frm_main.cliente)
                    cmdf.Parameters.AddWithValue("@numero", txt_pedido.Text)
                    ' ExecuteScalar returns the first column of the first matching row. A DBNull
                    ' value makes CDate throw, and the Catch at the bottom reports it.
                    fcre = CDate(cmdf.ExecuteScalar)
                    sel = "Select ped_fenv From pedidos Where ped_cli = ? And ped_numero = ?"
                    cmdf = New OleDb.OleDbCommand(sel, conn)
                    cmdf.Parameters.AddWithValue("@cli", frm_main.cliente)
                    cmdf.Parameters.AddWithValue("@numero", txt_pedido.Text)
                    fenv = CDate(cmdf.ExecuteScalar)
                    sel = "Select ped_inactivo From pedidos Where ped_cli = ? And ped_numero = ?"
                    cmdf = New OleDb.OleDbCommand(sel, conn)
                    cmdf.Parameters.AddWithValue("@cli", frm_main.cliente)
                    cmdf.Parameters.AddWithValue("@numero", txt_pedido.Text)
                    inactivo = CBool(cmdf.ExecuteScalar)
                    conn.Close()
                End Using
                ' The application object is kept in objExcel rather than a local variable. It
                ' stays hidden while the sheet is built, so the user never sees a half-filled
                ' workbook.
                objExcel = New Microsoft.Office.Interop.Excel.Application
                objExcel.Visible = False
                objWorkBook = objExcel.Workbooks.Add
                objWorkSheet = objWorkBook.Worksheets(1)
                objWorkSheet.Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible
                objWorkSheet.Activate()
                objWorkSheet.Range("A1").Value = "Cliente:"
                objWorkSheet.Range("A1").Font.Bold = True
                ' Mid starts at the 9th character, so the first eight characters of the login
                ' label are dropped from the client name.
                objWorkSheet.Range("B1").Value = Mid(frm_main.tsl_login.Text, 9)
                objWorkSheet.Range("B1").Font.Bold = True
                objWorkSheet.Range("A2").Value = "Pedido:"
                objWorkSheet.Range("A2").Font.Bold = True
                objWorkSheet.Range("B2").Value = txt_pedido.Text
                objWorkSheet.Range("B2").Font.Bold = True
                objWorkSheet.Range("A3").Value = "Fecha creación:"
                objWorkSheet.Range("A3").Font.Bold = True
                ' EntireColumn applies the date format to all of column B, not only to B3.
                objWorkSheet.Range("B3").EntireColumn.NumberFormat = "dd-MM-yyyy"
                objWorkSheet.Range("B3").Value = fcre.ToString("dd-MM-yyyy hh:mm tt")
                objWorkSheet.Range("B3").Font.Bold = True
                objWorkSheet.Range("A4").Value = "Fecha enviado:"
                objWorkSheet.Range("A4").Font.Bold = True
                objWorkSheet.Range("B4").EntireColumn.NumberFormat = "dd-MM-yyyy"
                objWorkSheet.Range("B4").Value = fenv.ToString("dd-MM-yyyy hh:mm tt")
                objWorkSheet.Range("B4").Font.Bold = True

                objWorkSheet.Range("A6").Value = "Código"
                objWorkSheet.Range("A6").Font.Bold = True
                objWorkSheet.Range("A6").EntireColumn.NumberFormat = "@"
                objWorkSheet.Range("B6").Value = "Producto"
                objWorkSheet.Range("B6").Font.Bold = True
                objWorkSheet.Range("C6").Value = "Cantidad"
                objWorkSheet.Range("C6").Font.Bold = True
                objWorkSheet.Range("C6").EntireColumn.NumberFormat = "#,###"
                objWorkSheet.Range("D6").Value = "Manejo"
                objWorkSheet.Range("D6").Font.Bold = True
                objWorkSheet.Range("E6").Value = "Precio"
                objWorkSheet.Range("E6").Font.Bold = True
                objWorkSheet.Range("E6").EntireColumn.NumberFormat = "#,##0.00"
                objWorkSheet.Range("F6").Value = "Costo"
                objWorkSheet.Range("F6").Font.Bold = True
                objWorkSheet.Range("F6").EntireColumn.NumberFormat = "#,##0.00"
                objWorkSheet.Range("G6").Value = "Total"
                objWorkSheet.Range("G6").Font.Bold = True
                objWorkSheet.Range("G6").EntireColumn.NumberFormat = "#,##0.00"
                objWorkSheet.Range("H6").Value = "I.V.A."
                objWorkSheet.Range("H6").Font.Bold = True
                objWorkSheet.Range("H6").EntireColumn.NumberFormat = "#,##0.00"
                objWorkSheet.Range("I6").Value = "Barras"
                objWorkSheet.Range("I6").Font.Bold = True
                objWorkSheet.Range("I6").EntireColumn.NumberFormat = "@"
                ' Grid cells are reordered into sheet columns. Grid cell 1 goes to A, 2 to B, 0 to
                ' C, 4 to D, 5 to E, 6 to F, 8 to G, 9 to H and 7 to I. Any cell whose Value is
                ' Nothing throws on ToString and ends the export through the Catch.
                For cant = 0 To dg_productos.Rows.Count - 1
                    With dg_productos.Rows(cant)
                        objWorkSheet.Cells(fila, 1) = .Cells(1).Value.ToString
                        objWorkSheet.Cells(fila, 2) = .Cells(2).Value.ToString
                        objWorkSheet.Cells(fila, 3) = .Cells(0).Value.ToString
                        objWorkSheet.Cells(fila, 4) = .Cells(4).Value.ToString
                        objWorkSheet.Cells(fila, 5) = .Cells(5).Value.ToString
                        objWorkSheet.Cells(fila, 6) = .Cells(6).Value.ToString
                        objWorkSheet.Cells(fila, 7) = .Cells(8).Value.ToString
                        objWorkSheet.Cells(fila, 8) = .Cells(9).Value.ToString
                        objWorkSheet.Cells(fila, 9) = .Cells(7).Value.ToString
                        fila += 1
                    End With
                Next
                ' A blank row separates the items from the totals. For example, with 3 grid rows
                ' the items fill rows 7 to 9 and fila leaves the loop at 10. The totals then run
                ' from Unidades at row 11 down to Total at row 16.
                fila += 1
                objWorkSheet.Range("H" & fila).Value = "Unidades"
                objWorkSheet.Range("H" & fila).Font.Bold = True
                objWorkSheet.Range("I" & fila).NumberFormat = "#,###"
                objWorkSheet.Range("I" & fila).Value = txt_unidades.Text
                objWorkSheet.Range("I" & fila).Font.Bold = True
                fila += 1

                objWorkSheet.Range("H" & fila).Value = "Renglones"
                objWorkSheet.Range("H" & fila).Font.Bold = True
                objWorkSheet.Range("I" & fila).NumberFormat = "#,###"
                objWorkSheet.Range("I" & fila).Value = txt_renglones.Text
                objWorkSheet.Range("I" & fila).Font.Bold = True
                fila += 1

                objWorkSheet.Range("H" & fila).Value = "Total bruto"
                objWorkSheet.Range("H" & fila).Font.Bold = True
                objWorkSheet.Range("I" & fila).EntireColumn.NumberFormat = "#,##0.00"
                objWorkSheet.Range("I" & fila).Value = txt_bruto.Text
                objWorkSheet.Range("I" & fila).Font.Bold = True
                fila += 1
                objWorkSheet.Range("H" & fila).Value = "Total P.P."
                objWorkSheet.Range("H" & fila).Font.Bold = True
                objWorkSheet.Range("I" & fila).EntireColumn.NumberFormat = "#,##0.00"
                objWorkSheet.Range("I" & fila).Value = txt_pp.Text
                objWorkSheet.Range("I" & fila).Font.Bold = True
                fila += 1
                objWorkSheet.Range("H" & fila).Value = "Total I.V.A."
                objWorkSheet.Range("H" & fila).Font.Bold = True
                objWorkSheet.Range("I" & fila).EntireColumn.NumberFormat = "#,##0.00"
                objWorkSheet.Range("I" & fila).Value = txt_iva.Text
                objWorkSheet.Range("I" & fila).Font.Bold = True
                fila += 1

                objWorkSheet.Range("H" & fila).Value = "Total"
                objWorkSheet.Range("H" & fila).Font.Bold = True
                objWorkSheet.Range("I" & fila).EntireColumn.NumberFormat = "#,##0.00"
                objWorkSheet.Range("I" & fila).Value = txt_total.Text
                objWorkSheet.Range("I" & fila).Font.Bold = True
                'Se deja dos filas antes de poner la nota y con dos filas unidas para soportar el texto
                fila += 2
                objWorkSheet.Range("A" & fila, "I" & (fila + 1)).Merge()
                objWorkSheet.Range("A" & fila, "I" & (fila + 1)).Font.Bold = True
                objWorkSheet.Range("A" & fila, "I" & (fila + 1)).WrapText = True
                objWorkSheet.Range("A" & fila, "I" & (fila + 1)).VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
                objWorkSheet.Range("A" & fila, "I" & (fila + 1)).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
                objWorkSheet.Range("A" & fila).Value = "El presente pedido puede presentar variaciones en las cantidades solicitadas, ya que el sistema NO es en línea. Consulte la sección de fallas, a los 5 min de enviado."

                ' The inactive-order notice is added only when ped_inactivo is true. It goes three
                ' rows below the first note (row 21 in the 3-row example), which leaves one empty
                ' row after the two-row merge.
                If inactivo Then
                    fila += 3
                    objWorkSheet.Range("A" & fila, "I" & (fila + 1)).Merge()
                    objWorkSheet.Range("A" & fila, "I" & (fila + 1)).Font.Bold = True
                    objWorkSheet.Range("A" & fila, "I" & (fila + 1)).WrapText = True
                    objWorkSheet.Range("A" & fila, "I" & (fila + 1)).VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
                    objWorkSheet.Range("A" & fila, "I" & (fila + 1)).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
                    objWorkSheet.Range("A" & fila).Value = "Este pedido esta siendo registrado con la condición de inactivo, las cantidades pueden variar una vez activado para procesar."
                End If
                frm_main.tsl_registro.Text = "Envío generado con éxito"
                My.Application.DoEvents()
                ' Making Excel visible at the end hands the unsaved workbook to the user. Nothing
                ' in this method saves or closes it.
                objExcel.Visible = True
            End If
        Catch Ex As Exception
            MessageBox.Show(Ex.Message, "btn_excel_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Escape in the grid sends focus back to the product search box.
    ''' </summary>
    Private Sub dg_productos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dg_productos.KeyDown
        If e.KeyCode = Keys.Escape Then
            txt_producto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Toggling the failures checkbox only recalculates the totals. It does not reload the product
    ''' list.
    ''' </summary>
    Private Sub chb_fallas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chb_fallas.CheckedChanged
        totales()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when a button is checked and when it is unchecked. When these
    ''' buttons share a container, moving from one to another can run cargar twice.
    ''' </summary>
    Private Sub rdb_todos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_todos.CheckedChanged
        cargar(cmb_lineas.Text, txt_producto.Text)
    End Sub

    Private Sub rdb_misc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_misc.CheckedChanged
        cargar(cmb_lineas.Text, txt_producto.Text)
    End Sub

    Private Sub rdb_hospi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_hospi.CheckedChanged
        cargar(cmb_lineas.Text, txt_producto.Text)
    End Sub

    ''' <summary>
    ''' Timer2 keeps checking the inventory time shown in the main form's status label, and warns
    ''' the user once more than five minutes have passed. cincomin is set to True before the modal
    ''' dialog so that ticks raised while the dialog is open skip the check. It is set back to False
    ''' afterwards, so the warning can appear again on later ticks.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim fecha1, fecha2 As Date
        If cincomin = False Then
            ' Only a status text beginning with "La" is parsed. From character index 57 onward the
            ' text is read as the date of the last inventory refresh.
            If frm_main.tsl_fecha.Text.Substring(0, 2) = "La" Then
                fecha1 = CDate(frm_main.tsl_fecha.Text.Substring(57))
                fecha2 = fecha1.AddMinutes(5)
                ' Compared as dates. For a refresh at 10:02 the limit is 10:07, and the prompt
                ' fires once that time has passed.
                If fecha2 < Date.Now Then
                    cincomin = True
                    If MessageBox.Show("Han pasado más de 5 min desde que actualizó el inventario." & Chr(13) & "Recuerde que pueden haber variaciones en las existencias." & Chr(13) & "Su pedido no se compromete hasta tanto sea enviado y procesado." & Chr(13) & "¿Desea actualizar el inventario ahora?", "Carga de pedidos", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                        ' The two True arguments are passed unchanged to frm_main.actuinvent.
                        frm_main.actuinvent(True, True)
                    End If
                    cincomin = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Timer3 is one-shot: on its first tick it turns itself off and hides PictureBox1.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer3.Enabled = False
        PictureBox1.Visible = False
    End Sub

    Private Sub cmb_tipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_tipo.SelectedIndexChanged
        Dim sele As String = ""
        Select Case cmb_tipo.Text
            Case "<Todos>"
                sele = ""
            Case "Acondicionadores"
                sele = "acon"
            Case "Alcoholes"
                sele = "alcohol"
            Case "Algodones"
                sele = "algodon"
            Case "Champúes"
                sele = "champ"
            Case "Cremas"
                sele = "crema"
            Case "Desodorantes"
                sele = "deso"
            Case "Guantes"
                sele = "guante"
            Case "Inyectadoras"
                sele = "inyec"
            Case "Preservativos"
                sele = "preserv"
        End Select
        cargar(cmb_lineas.Text, sele)
        ' Focus returns to the product box so the user can keep typing after choosing a category.
        txt_producto.Focus()
    End Sub
End Class
