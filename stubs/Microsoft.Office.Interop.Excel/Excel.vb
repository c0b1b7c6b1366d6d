' Stand-in for the Excel program (Microsoft.Office.Interop.Excel), which is not rebuilt here: it
' keeps the cells the program writes and, when the program makes Excel visible, writes each
' workbook as a tab-separated text file in the application folder instead of opening a window.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlSheetVisibility
        xlSheetVisible = -1
        xlSheetHidden = 0
    End Enum

    Public Enum XlVAlign
        xlVAlignCenter = -4108
    End Enum

    Public Enum XlHAlign
        xlHAlignCenter = -4108
    End Enum

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks
        Private _visible As Boolean

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then
                    For Each libro As Workbook In Workbooks.Libros
                        libro.Guardar()
                    Next
                End If
            End Set
        End Property
    End Class

    Public Class Workbooks
        Friend ReadOnly Libros As New List(Of Workbook)

        Public Function Add() As Workbook
            Dim libro As New Workbook
            Libros.Add(libro)
            Return libro
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets
        Private Shared contador As Integer
        ' Where the workbook was last written.
        Public Shared UltimoArchivo As String

        Friend Sub Guardar()
            contador += 1
            UltimoArchivo = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "excel-" & Date.Now.ToString("yyyyMMdd-HHmmss") & "-" & contador & ".tsv")
            Dim hoja As Worksheet = Worksheets(1)
            Dim filas As Integer = 0, columnas As Integer = 0
            For Each celda In hoja.Celdas.Keys
                filas = Math.Max(filas, celda.Item1)
                columnas = Math.Max(columnas, celda.Item2)
            Next
            Using sw As New System.IO.StreamWriter(UltimoArchivo)
                For fila As Integer = 1 To filas
                    Dim linea(columnas - 1) As String
                    For col As Integer = 1 To columnas
                        Dim valor As Object = Nothing
                        hoja.Celdas.TryGetValue(Tuple.Create(fila, col), valor)
                        linea(col - 1) = Convert.ToString(valor)
                    Next
                    sw.WriteLine(String.Join(vbTab, linea))
                Next
            End Using
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly hoja As New Worksheet

        Default Public ReadOnly Property Item(index As Object) As Object
            Get
                Return hoja
            End Get
        End Property
    End Class

    Public Class Worksheet
        Friend ReadOnly Celdas As New Dictionary(Of Tuple(Of Integer, Integer), Object)
        Public Property Visible As XlSheetVisibility

        Public Sub Activate()
        End Sub

        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim desde = Celda(CStr(Cell1))
                Return New Range(Me, desde.Item1, desde.Item2)
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1)
            End Get
        End Property

        ' "B12" is row 12, column 2.
        Private Shared Function Celda(nombre As String) As Tuple(Of Integer, Integer)
            Dim col As Integer = 0, i As Integer = 0
            While Char.IsLetter(nombre(i))
                col = col * 26 + (Asc(Char.ToUpper(nombre(i))) - 64)
                i += 1
            End While
            Return Tuple.Create(CInt(nombre.Substring(i)), col)
        End Function
    End Class

    Public Class Range
        Private ReadOnly hoja As Worksheet
        Private ReadOnly fila, columna As Integer
        Public ReadOnly Property Font As New Font
        Public Property NumberFormat As Object
        Public Property WrapText As Object
        Public Property VerticalAlignment As Object
        Public Property HorizontalAlignment As Object

        Friend Sub New(hoja As Worksheet, fila As Integer, columna As Integer)
            Me.hoja = hoja
            Me.fila = fila
            Me.columna = columna
        End Sub

        Public Property Value As Object
            Get
                Return Item(1, 1)
            End Get
            Set(valor As Object)
                Item(1, 1) = valor
            End Set
        End Property

        ' Cells(row, column), counted from this range's first cell.
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = 1) As Object
            Get
                Dim valor As Object = Nothing
                hoja.Celdas.TryGetValue(Tuple.Create(fila + CInt(RowIndex) - 1, columna + CInt(ColumnIndex) - 1), valor)
                Return valor
            End Get
            Set(valor As Object)
                hoja.Celdas(Tuple.Create(fila + CInt(RowIndex) - 1, columna + CInt(ColumnIndex) - 1)) = valor
            End Set
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return Me
            End Get
        End Property

        Public Sub Merge()
        End Sub
    End Class

    Public Class Font
        Public Property Bold As Object
    End Class
End Namespace
