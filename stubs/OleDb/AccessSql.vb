' Part of the Access engine stand-in (see OleDb.vb): rewrites the Access SQL the program issues into
' SQLite's, outside string literals: Select Top n, Delete *, IsNull(x), Mid, + between text, and
' dd/MM/yyyy date literals. Iif is SQLite's own, which takes three arguments as Access's does; more
' than two tables joined without parentheses are refused, as Access refuses them.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Module AccessSql
        Private ReadOnly fecha As New Regex("^\d{1,2}/\d{1,2}/\d{4}( \d{1,2}:\d{2}:\d{2})?$")

        Sub New()
            SqliteFunction.RegisterFunction(GetType(EsNumerico))
        End Sub

        ' A parameter value as SQLite stores it: dates, and text that reads as one, in sortable form.
        Friend Function Valor(ByVal v As Object) As Object
            If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            If TypeOf v Is String AndAlso fecha.IsMatch(CStr(v)) Then
                Return Date.ParseExact(CStr(v), {"d/M/yyyy", "d/M/yyyy H:mm:ss"}, CultureInfo.InvariantCulture, DateTimeStyles.None).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            End If
            Return If(v, DBNull.Value)
        End Function

        Friend Function Traducir(ByVal sql As String, ByVal valores As List(Of Object)) As String
            Dim t = Piezas(sql)
            ' Access joins a third table only to a join set in parentheses.
            Dim abiertos = 0, juntas = 0
            For Each p In t
                If p = "(" Then abiertos += 1
                If p = ")" Then abiertos -= 1
                If Es(p, "Join") AndAlso abiertos = 0 Then juntas += 1
            Next
            If juntas > 1 Then Throw New InvalidOperationException("Error de sintaxis (falta operador) en la expresión de consulta.")
            Dim limite As String = ""
            Dim parametro As Integer = 0
            Dim i As Integer = 0
            While i < t.Count
                Dim p = t(i)
                If p = "?" Then
                    parametro += 1
                ElseIf p.StartsWith("'") Then
                    Dim texto = p.Substring(1, p.Length - 2)
                    If fecha.IsMatch(texto) Then t(i) = "'" & CStr(Valor(texto)) & "'"
                ElseIf Es(p, "Top") AndAlso i > 0 AndAlso Es(t(i - 1), "Select") Then
                    limite = " LIMIT " & t(i + 1)
                    t.RemoveRange(i, 2)
                    Continue While
                ElseIf p = "*" AndAlso i > 0 AndAlso Es(t(i - 1), "Delete") Then
                    t.RemoveAt(i)
                    Continue While
                ElseIf p = "+" AndAlso (EsTexto(t(i - 1), valores, parametro - 1) OrElse EsTexto(t(i + 1), valores, parametro)) Then
                    t(i) = "||"
                ElseIf Es(p, "Mid") AndAlso t(i + 1) = "(" Then
                    t(i) = "substr"
                ElseIf Es(p, "IsNull") AndAlso t(i + 1) = "(" Then
                    Dim cierra = i + 1, nivel = 0
                    Do
                        If t(cierra) = "(" Then nivel += 1
                        If t(cierra) = ")" Then nivel -= 1
                        cierra += 1
                    Loop Until nivel = 0
                    t(cierra - 1) = ") IS NULL)"
                    t(i) = "("
                End If
                i += 1
            End While
            Return String.Join(" ", t) & limite
        End Function

        Private Function Es(ByVal pieza As String, ByVal palabra As String) As Boolean
            Return String.Equals(pieza, palabra, StringComparison.OrdinalIgnoreCase)
        End Function

        ' Whether the operand next to a + is text: a string literal or a ? bound to a String.
        Private Function EsTexto(ByVal pieza As String, ByVal valores As List(Of Object), ByVal parametro As Integer) As Boolean
            If pieza.StartsWith("'") Then Return True
            Return pieza = "?" AndAlso parametro >= 0 AndAlso parametro < valores.Count AndAlso TypeOf valores(parametro) Is String
        End Function

        ' Splits SQL into string literals, words, numbers and symbols; white space is dropped.
        Private Function Piezas(ByVal sql As String) As List(Of String)
            Dim t As New List(Of String)
            For Each m As Match In Regex.Matches(sql, "'(?:[^']|'')*'|[A-Za-z_][A-Za-z_0-9.]*|\[[^\]]*\]|\d+(?:\.\d+)?(?:[Ee][-+]?\d+)?|<>|<=|>=|\|\||\S")
                t.Add(m.Value)
            Next
            Return t
        End Function
    End Module

    ' Access's IsNumeric, with Access's True (-1).
    <SqliteFunction(Name:="IsNumeric", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class EsNumerico
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(args(0) IsNot DBNull.Value AndAlso Microsoft.VisualBasic.IsNumeric(args(0)), -1, 0)
        End Function
    End Class
End Namespace
