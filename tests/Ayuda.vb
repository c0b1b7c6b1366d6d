Imports Mono.Data.Sqlite
Imports System.Reflection

<Assembly: Apartment(Threading.ApartmentState.STA)>

''' <summary>
''' What the tests share: a fresh database from the shipped schema, the program's own start, and
''' answers to the modal boxes the screens open, so that no test waits on one.
''' </summary>
Friend Module Ayuda
    Public ReadOnly Carpeta As String = AppDomain.CurrentDomain.BaseDirectory
    ' Text of each box answered, in order.
    Public ReadOnly Vistos As New List(Of String)
    Private ReadOnly respuestas As New Queue(Of Object)
    Private WithEvents reloj As New Timer With {.Interval = 50}

    ' The program's default form instances (My.Forms).
    Public ReadOnly Property Formas As Global.PRINELIA.My.MyProject.MyForms
        Get
            Return Global.PRINELIA.My.MyProject.Forms
        End Get
    End Property

    Public Sub BaseNueva()
        Environment.CurrentDirectory = Carpeta
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        IO.File.Delete(IO.Path.Combine(Carpeta, "prinelia.accdb"))
        Vistos.Clear()
        respuestas.Clear()
    End Sub

    ' Straight to the database file, which the program's first use creates from schema.sql.
    Private Function Comando(ByVal texto As String, ByVal valores() As Object) As SqliteCommand
        Dim archivo = IO.Path.Combine(Carpeta, "prinelia.accdb")
        Dim nueva = Not IO.File.Exists(archivo)
        Dim cn As New SqliteConnection("Data Source=" & archivo)
        cn.Open()
        If nueva Then
            Call New SqliteCommand(IO.File.ReadAllText(IO.Path.Combine(Carpeta, "schema.sql")), cn).ExecuteNonQuery()
        End If
        Dim cmd As New SqliteCommand(texto, cn)
        For Each v In valores
            cmd.Parameters.Add(New SqliteParameter With {.Value = v})
        Next
        Return cmd
    End Function

    Public Sub Sql(ByVal texto As String, ParamArray valores() As Object)
        Using cmd = Comando(texto, valores), cn = cmd.Connection
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Valor(ByVal texto As String, ParamArray valores() As Object) As Object
        Using cmd = Comando(texto, valores), cn = cmd.Connection
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' The FTP server's root, emptied, holding the folder carpeta.
    Public Function RaizFtp(ByVal carpeta As String) As String
        Dim raiz = IO.Path.Combine(IO.Path.GetTempPath(), "prinelia-ftp")
        If IO.Directory.Exists(raiz) Then IO.Directory.Delete(raiz, True)
        IO.Directory.CreateDirectory(IO.Path.Combine(raiz, carpeta))
        Return raiz
    End Function

    ' Debian's pyftpdlib on 127.0.0.1:21 with the user c1234 (password 4321), serving the folder raiz.
    Public Function ServidorFtp(ByVal raiz As String) As Process
        Dim servidor = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p 21 -w -u c1234 -P 4321 -d " & raiz) With {.UseShellExecute = False, .RedirectStandardError = True})
        For i = 1 To 50
            Try
                Using s As New Net.Sockets.TcpClient("127.0.0.1", 21)
                    Exit For
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Return servidor
    End Function

    ''' <summary>The program's start: My.MyApplication creates the main window, which is shown.</summary>
    Public Function Arrancar() As frm_main
        Dim app As New Global.PRINELIA.My.MyApplication
        GetType(Global.PRINELIA.My.MyApplication).GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        Formas.frm_main.Show()
        Application.DoEvents()
        Return Formas.frm_main
    End Function

    ' Raises a control's event as the user's action would, through its protected On... method.
    Public Sub Disparar(ByVal c As Object, ByVal evento As String, ByVal e As EventArgs)
        c.GetType().GetMethod("On" & evento, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>
    ''' Queues answers for the next boxes: a DialogResult for a message box, a String for an input
    ''' box or a file dialog.
    ''' </summary>
    Public Sub Responder(ParamArray valores() As Object)
        For Each v In valores
            respuestas.Enqueue(v)
        Next
        reloj.Start()
    End Sub

    Private Sub reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles reloj.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible Then Continue For
            Dim r As Object = If(respuestas.Count > 0, respuestas.Dequeue(), DialogResult.OK)
            Vistos.Add(Texto(f))
            If TypeOf r Is String Then
                ' Mono's file dialog takes the name in a combo box and reads it on its Open button.
                Dim caja = Controles(f).FirstOrDefault(Function(c) TypeOf c Is TextBox OrElse TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)
                caja.Text = CStr(r)
                If f.AcceptButton IsNot Nothing Then
                    f.AcceptButton.PerformClick()
                    Return
                End If
                r = DialogResult.OK
            End If
            f.DialogResult = CType(r, DialogResult)
            Return
        Next
    End Sub

    Private Function Controles(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(h) {h}.Concat(Controles(h)))
    End Function

    ' A message box keeps its text in a field of Mono's own form.
    Private Function Texto(ByVal f As Form) As String
        Dim campo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(campo Is Nothing, f.Text, CStr(campo.GetValue(f)))
    End Function
End Module
