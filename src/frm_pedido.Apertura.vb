' Opens the order form: it fills two image panels from the Info folder, reads this client's
' settings from the local config table, warns about account inactivity from a per-login text file,
' and fills the line and type filters. It then reserves an order number and loads the catalogue.
' Load runs in a fixed order. The inventory refresh must succeed first, and all setup shares one
' Try whose failure closes the form. Only after both do id and cargar run. Option Compare Text
' makes every string comparison here ignore case, including the user-type checks.
Option Compare Text

Imports System.IO
Imports System.Data.OleDb
Imports System.Configuration

Partial Public Class frm_pedido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load works in three stages: the inventory refresh, then settings and lists inside one Try,
    ''' then the order number and catalogue. A failure in either of the first two stages clears
    ''' frm_main.openPedido before the deferred Close.
    ''' </summary>
    Private Sub frm_pedido_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form stays hidden until loading finishes. After an error it is closed instead, and
        ' id and cargar do not run.
        Me.Visible = False
        Me.MdiParent = frm_main

        frm_main.tsl_registro.Text = ""
        My.Application.DoEvents()

        frm_main.actuinvent(True, False)

        ' Loading continues only when actuinvent has left frm_main.actualizado True. Otherwise no
        ' file or database work is done.
        If frm_main.actualizado = False Then
            frm_main.openPedido = False
            ' Closed once Show has finished: Mono fails when an MDI child closes inside its Load.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Exit Sub
        End If

        Try
            ' lista restarts with one empty slot. The loop fills slot 0 with the first file and
            ' grows the array by one for each later file, so three rot*.jpg files give indices 0
            ' to 2.
            ReDim lista(0)

            ' flag marks that slot 0 is still unused; flagt records whether any banner file was
            ' found.
            Dim flag As Boolean = True, flagt As Boolean = False

            Dim str_f As String
            Dim archivos() As String
            Dim finf As System.IO.FileInfo

            ' Only files directly in Info whose names match rot*.jpg count. A missing Info folder
            ' makes GetFiles throw, and the Catch then closes the form.
            archivos = System.IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory & "Info\", "rot*.jpg", System.IO.SearchOption.TopDirectoryOnly)

            For Each str_f In archivos
                finf = New System.IO.FileInfo(str_f)

                If flag = False Then ReDim Preserve lista(UBound(lista) + 1)
                lista(UBound(lista)) = AppDomain.CurrentDomain.BaseDirectory & "Info\" & finf.Name
                If flag = True Then flag = False

                flagt = True
            Next

            ' With no banner files, the placeholder image is shown and no rotation timer is
            ' created.
            If flagt = True Then
                ' The banner at index contImg is shown first. An index past the end of lista
                ' throws, and the Catch closes the form.
                If System.IO.File.Exists(lista(contImg)) = True Then
                    Dim f1 As System.IO.FileStream = New System.IO.FileStream(lista(contImg), System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    ' Copying the decoded image into a new Bitmap lets the stream close at once,
                    ' so the jpg file is not held open.
                    pic_publi1.Image = New System.Drawing.Bitmap(System.Drawing.Image.FromStream(f1))
                    f1.Close()
                End If

                Timer1 = New System.Windows.Forms.Timer
                With Timer1
                    .Enabled = True
                    .Interval = 8000
                End With
            Else
                pic_publi1.Image = System.Drawing.Image.FromFile(AppDomain.CurrentDomain.BaseDirectory & "Info\nopubli.png")
            End If

            If System.IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory & "Info\fija.jpg") = True Then
                Dim f2 As System.IO.FileStream = New System.IO.FileStream(AppDomain.CurrentDomain.BaseDirectory & "Info\fija.jpg", System.IO.FileMode.Open, System.IO.FileAccess.Read)
                pic_publi2.Image = New System.Drawing.Bitmap(System.Drawing.Image.FromStream(f2))
                f2.Close()
            Else
                pic_publi2.Image = System.Drawing.Image.FromFile(AppDomain.CurrentDomain.BaseDirectory & "Info\nopubli.png")
            End If

            ' The connection string is read from the cs_prinelia entry of the application config.
            ' Using closes the connection even when a query throws.
            Using con As New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                con.Open()

                Dim str As String = "Select con_server, con_login, con_pass, con_dirped, con_dpp, con_insta, con_pasivo From config Where con_id = ?"

                Dim cmd As New OleDbCommand(str, con)
                ' OleDb binds parameters by position, not by name, so this value fills the single
                ' ? placeholder.
                cmd.Parameters.AddWithValue("@con_id", frm_main.cliente)
                Dim da As New OleDbDataAdapter
                Dim ds As New DataSet

                da.SelectCommand = cmd
                da.SelectCommand.CommandType = CommandType.Text

                da.Fill(ds)

                ' When no config row matches frm_main.cliente, the fields keep their earlier
                ' values and loading goes on.
                If ds.Tables.Count > 0 Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        Dim dr As DataRow

                        dr = ds.Tables(0).Rows(0)

                        con_server = dr("con_server").ToString
                        con_login = dr("con_login").ToString
                        ' The stored password passes through objseguridad: texto is set,
                        ' desencripta runs, and rdesencripta is read into con_pass. The three
                        ' calls must stay in this order.
                        objseguridad.texto = dr("con_pass").ToString
                        objseguridad.desencripta()
                        con_pass = objseguridad.rdesencripta
                        con_dirped = dr("con_dirped").ToString
                        ' A null con_dpp makes CInt throw, and the Catch closes the form.
                        con_dpp = CInt(dr("con_dpp"))
                        con_insta = dr("con_insta").ToString
                        con_pasivo = dr("con_pasivo").ToString
                    End If
                End If

                ' The mere presence of inactivo.txt, in the EdoCta subfolder named after
                ' con_login, turns on the main form's warning label and its Timer2. The file's
                ' lines then decide which messages appear.
                If My.Computer.FileSystem.FileExists(AppDomain.CurrentDomain.BaseDirectory & "EdoCta\" & con_login & "\inactivo.txt") = True Then
                    frm_main.lbl_inactivo.Text = "Revise su estado de cuenta"
                    frm_main.Timer2.Enabled = True

                    Dim sr As System.IO.StreamReader
                    sr = New System.IO.StreamReader(AppDomain.CurrentDomain.BaseDirectory & "EdoCta\" & con_login & "\inactivo.txt")

                    Dim linea As String = "", i As Integer = 0, chn As String = "", frg As String = "", fvc As String = ""
                    Dim monto As Double = 0

                    ' Each line is handled on its own, so a file with several records shows one
                    ' message box per matching line, in file order.
                    Do
                        linea = sr.ReadLine

                        If Not IsNothing(linea) Then
                            ' Option Compare Text makes this Select Case ignore case, so "cd|"
                            ' matches "CD|". A line shorter than three characters matches none.
                            Select Case Mid(linea, 1, 3)
                                ' A record reads CD|number|issued|due|amount. After the prefix is
                                ' cut off, each InStr finds the next bar (1-based), Substring(0, i
                                ' - 1) takes the field before it, and Substring(i) drops that
                                ' field and its bar. For "CD|A|B|C|9" this gives chn "A", frg "B"
                                ' and fvc "C", leaving "9" for the amount.
                                Case "CD|"
                                    linea = linea.Substring(3)
                                    i = InStr(linea, "|")
                                    ' If a field has no bar after it, InStr returns 0 and
                                    ' Substring(0, -1) throws. Control then goes to the Catch,
                                    ' which closes the form.
                                    chn = linea.Substring(0, i - 1)
                                    linea = linea.Substring(i)

                                    i = InStr(linea, "|")
                                    frg = linea.Substring(0, i - 1)
                                    linea = linea.Substring(i)

                                    i = InStr(linea, "|")
                                    fvc = linea.Substring(0, i - 1)
                                    linea = linea.Substring(i)

                                    ' CDbl reads the amount with the current culture's number
                                    ' format, while both dates are parsed with the invariant
                                    ' culture.
                                    monto = CDbl(linea)

                                    ' Both dates must match M/d/yyyy H:mm:ss tt exactly, or
                                    ' ParseExact throws. They are shown as day-month-year, and the
                                    ' amount with two decimals.
                                    MessageBox.Show("USTED SE ENCUENTRA INACTIVO" & vbCr & vbCr & _
                                                    "Motivo: Cheque devuelto # " & chn & vbCr & _
                                                    "Fecha: " & DateTime.ParseExact(frg, "M/d/yyyy H:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture).ToString("dd-MM-yyyy") & vbCr & _
                                                    "Vencimiento: " & DateTime.ParseExact(fvc, "M/d/yyyy H:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture).ToString("dd-MM-yyyy") & vbCr & _
                                                    "Monto: " & String.Format("{0:n2}", monto) & vbCr & vbCr & _
                                                    "Favor notifique el pago en www.pagos-mayorista.example" & vbCr & _
                                                    "con sus retenciones en el caso que aplique" & vbCr & _
                                                    "o por correo a cobranzas@mayorista.example" & vbCr & _
                                                    "con todos los soportes (comprobante de pago y retenciones)" & vbCr & vbCr & _
                                                    "Le recordamos que puede depositar en las siguientes cuentas corrientes:" & vbCr & _
                                                    "Banesco # 0000-0000-00-0000000001" & vbCr & _
                                                    "Mercantil # 0000-0000-00-0000000002" & vbCr & _
                                                    "Exterior # 0000-0000-00-0000000003" & vbCr & _
                                                    "Bancaribe # 0000-0000-00-0000000004", _
                                        "Envío de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                ' An SC record carries no fields; only its prefix is checked
                                ' before a fixed message is shown.
                                Case "SC|"
                                    MessageBox.Show("Disculpe, en este momento no podemos procesar su pedido." & vbCr & vbCr & _
                                                    "Para más información favor escribir a la dirección de correo: " & vbCr & _
                                                    "atencion@mayorista.example" & vbCr & _
                                                    "Gracias y disculpe las molestias ocasionadas.", "Envío de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                ' FV records share the CD layout and parsing and differ only in
                                ' the reason shown.
                                Case "FV|" ' facturas vencidas
                                    linea = linea.Substring(3)
                                    i = InStr(linea, "|")
                                    chn = linea.Substring(0, i - 1)
                                    linea = linea.Substring(i)

                                    i = InStr(linea, "|")
                                    frg = linea.Substring(0, i - 1)
                                    linea = linea.Substring(i)

                                    i = InStr(linea, "|")
                                    fvc = linea.Substring(0, i - 1)
                                    linea = linea.Substring(i)

                                    monto = CDbl(linea)

                                    MessageBox.Show("USTED SE ENCUENTRA INACTIVO" & vbCr & vbCr & _
                                                    "Motivo: Factura vencida # " & chn & vbCr & _
                                                    "Fecha: " & DateTime.ParseExact(frg, "M/d/yyyy H:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture).ToString("dd-MM-yyyy") & vbCr & _
                                                    "Vencimiento: " & DateTime.ParseExact(fvc, "M/d/yyyy H:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture).ToString("dd-MM-yyyy") & vbCr & _
                                                    "Monto: " & String.Format("{0:n2}", monto) & vbCr & vbCr & _
                                                    "Favor notifique el pago en www.pagos-mayorista.example" & vbCr & _
                                                    "con sus retenciones en el caso que aplique" & vbCr & _
                                                    "o por correo a cobranzas@mayorista.example" & vbCr & _
                                                    "con todos los soportes (comprobante de pago y retenciones)" & vbCr & vbCr & _
                                                    "Le recordamos que puede depositar en las siguientes cuentas corrientes:" & vbCr & _
                                                    "Banesco # 0000-0000-00-0000000001" & vbCr & _
                                                    "Mercantil # 0000-0000-00-0000000002" & vbCr & _
                                                    "Exterior # 0000-0000-00-0000000003" & vbCr & _
                                                    "Bancaribe # 0000-0000-00-0000000004", _
                                        "Envío de pedidos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End Select
                        End If
                    Loop While Not linea Is Nothing

                    sr.Close()
                Else
                    ' Without the file, the main form's warning is cleared and its Timer2 stopped,
                    ' so an earlier warning does not linger.
                    frm_main.lbl_inactivo.Text = ""
                    frm_main.Timer2.Enabled = False
                End If

                cmb_lineas.Items.Add("<Todos>")
                cmb_lineas.Items.Add("<Últimos ingresos (5 días)>")
                cmb_lineas.Items.Add("<Combos>")

                ' The right outer join keeps products with no matching line. Their null
                ' description becomes an empty entry through ToString, and Distinct merges
                ' repeated descriptions into one.
                str = "Select Distinct lineas.lin_descrip From lineas Right Outer Join productos On lineas.lin_id = productos.pro_lin Order By lineas.lin_descrip"

                Dim cmd2 As New OleDbCommand(str, con)
                Dim da2 As New OleDbDataAdapter
                Dim ds2 As New DataSet

                da2.SelectCommand = cmd2
                da2.SelectCommand.CommandType = CommandType.Text

                da2.Fill(ds2)

                If ds2.Tables.Count > 0 Then
                    If ds2.Tables(0).Rows.Count > 0 Then
                        Dim cont As Integer = 0

                        For cont = 0 To ds2.Tables(0).Rows.Count - 1
                            Dim dr As DataRow = ds2.Tables(0).Rows(cont)

                            cmb_lineas.Items.Add(dr("lin_descrip").ToString)
                        Next cont
                    End If
                End If
                cmb_lineas.SelectedIndex = 0

                With cmb_tipo.Items
                    .Add("<Todos>")
                    .Add("Acondicionadores")
                    .Add("Alcoholes")
                    .Add("Algodones")
                    .Add("Champúes")
                    .Add("Cremas")
                    .Add("Desodorantes")
                    .Add("Guantes")
                    .Add("Inyectadoras")
                    .Add("Preservativos")
                End With
                cmb_tipo.SelectedIndex = 0

                con.Close()

                ' For these three user types, chb_fallas is hidden and unidcero is cleared. Any
                ' other type leaves both unchanged.
                If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                    chb_fallas.Visible = False
                    unidcero = False
                ElseIf frm_main.type = "Cliente" Then
                    chb_fallas.Visible = False
                    unidcero = False
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "frm_pedido_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Without its configuration the order screen is closed as when the inventory fails.
            frm_main.openPedido = False
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Exit Sub
        End Try

        ' The form becomes visible only after all setup has passed.
        Me.Visible = True

        ' id reports its own errors, so Load carries on even when no number was reserved.
        id()

        ' This is the form's own Timer2, not the main form's Timer2 used for the inactivity
        ' warning.
        Timer2.Enabled = True

        cargar("<Todos>", "")
    End Sub

    ''' <summary>
    ''' Reserves the next order number. It reads this client's counter, shows it in txt_pedido with
    ''' a user-type prefix, and writes the counter back plus one. For a Vendedor with con_insta "3"
    ''' and a stored counter of 41, txt_pedido shows "V3000041" and config then holds "000042".
    ''' </summary>
    Friend Sub id()
        Try
            Using con As New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                con.Open()

                Dim str As String = "Select con_corre From config Where con_id = ?"
                Dim cmd As New OleDbCommand(str, con)
                cmd.Parameters.AddWithValue("@con_id", frm_main.cliente)

                con_corre = cmd.ExecuteScalar()

                If frm_main.type = "Vendedor" Then
                    ' The counter is padded to six digits; a value above 999999 prints with all
                    ' its digits.
                    txt_pedido.Text = "V" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre))
                ElseIf frm_main.type = "Oficina" Then
                    txt_pedido.Text = "O" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre))
                ElseIf frm_main.type = "Cliente" Then
                    txt_pedido.Text = "C" & con_insta & String.Format("{0:000000}", Convert.ToInt32(con_corre))
                End If

                ' The update runs even when the user type matched no branch, so the counter
                ' advances with no number shown.
                str = "Update config Set con_corre = ? Where con_id = ?"

                cmd = New OleDbCommand(str, con)
                ' Values go in placeholder order, counter first and client second, and the counter
                ' is saved as six-digit text.
                cmd.Parameters.AddWithValue("@con_corre", String.Format("{0:000000}", Convert.ToInt32(con_corre + 1)))
                cmd.Parameters.AddWithValue("@con_id", frm_main.cliente)
                cmd.ExecuteNonQuery()

                con.Close()
            End Using
        Catch ex As Exception
            ' A failure here only shows a message; Load still goes on to show the form and load
            ' the catalogue.
            MessageBox.Show(ex.Message, "id", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
