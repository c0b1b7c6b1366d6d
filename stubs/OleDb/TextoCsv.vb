' Part of the Access engine stand-in (see OleDb.vb): the text driver. Each [name.txt] that a
' command names is a comma-separated file in the connection's folder, whose first row holds the
' column names (HDR=Yes); it is loaded as a table before the command runs, and written back in the
' same form after an action command.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Module TextoCsv

        Private Function Tablas(ByVal sql As String) As IEnumerable(Of String)
            Return Regex.Matches(sql, "\[([^\]]+)\]").Cast(Of Match).Select(Function(m) m.Groups(1).Value).Distinct()
        End Function

        Friend Sub Cargar(ByVal cn As OleDbConnection, ByVal sql As String)
            For Each tabla In Tablas(sql)
                Dim archivo = IO.Path.Combine(cn.carpetaTexto, tabla)
                Ejecutar(cn, "Drop Table If Exists [" & tabla & "]")
                If Not IO.File.Exists(archivo) OrElse Regex.IsMatch(sql, "^\s*Create\s", RegexOptions.IgnoreCase) Then Continue For
                Dim lineas = IO.File.ReadAllLines(archivo).Where(Function(l) l <> "").ToList()
                Dim columnas = Campos(lineas(0))
                Ejecutar(cn, "Create Table [" & tabla & "] (" & String.Join(", ", columnas.Select(Function(c) "[" & c & "]")) & ")")
                Dim insertar = "Insert Into [" & tabla & "] Values (" & String.Join(", ", columnas.Select(Function(c) "?")) & ")"
                For Each linea In lineas.Skip(1)
                    Using cmd As New SqliteCommand(insertar, cn.sqlite)
                        For Each dato In Campos(linea)
                            cmd.Parameters.Add(New SqliteParameter With {.Value = dato})
                        Next
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            Next
        End Sub

        Friend Sub Guardar(ByVal cn As OleDbConnection, ByVal sql As String)
            For Each tabla In Tablas(sql)
                Using cmd As New SqliteCommand("Select * From [" & tabla & "]", cn.sqlite), lector = cmd.ExecuteReader()
                    Using sw As New IO.StreamWriter(IO.Path.Combine(cn.carpetaTexto, tabla), False)
                        sw.WriteLine(String.Join(",", Enumerable.Range(0, lector.FieldCount).Select(Function(c) Campo(lector.GetName(c)))))
                        While lector.Read()
                            sw.WriteLine(String.Join(",", Enumerable.Range(0, lector.FieldCount).Select(Function(c) Campo(lector(c)))))
                        End While
                    End Using
                End Using
            Next
        End Sub

        Private Sub Ejecutar(ByVal cn As OleDbConnection, ByVal sql As String)
            Using cmd As New SqliteCommand(sql, cn.sqlite)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        ' One line's fields: separated by commas, a field in double quotes may hold commas and "".
        Private Function Campos(ByVal linea As String) As List(Of String)
            Return Regex.Matches(linea, "(?<=^|,)(?:""((?:[^""]|"""")*)""|([^,]*))").Cast(Of Match).Select(Function(m) If(m.Groups(1).Success, m.Groups(1).Value.Replace("""""", """"), m.Groups(2).Value)).ToList()
        End Function

        Private Function Campo(ByVal valor As Object) As String
            Dim texto = Convert.ToString(valor, Globalization.CultureInfo.InvariantCulture)
            Return If(TypeOf valor Is String, """" & texto.Replace("""", """""") & """", texto)
        End Function
    End Module
End Namespace
