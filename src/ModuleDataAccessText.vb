' Runs OLE DB commands against text files through the ACE provider, which treats the application's
' startup folder as the database, so each text file there acts as a table. The module-level
' connection string is used by every call, and the export routine passes its command straight to
' the action runner.
Option Compare Text

Imports System.Data.OleDb

Public Module ModuleDataAccessText

    ''' <summary>
    ''' HDR=Yes makes the first row of each file supply the column names.
    ''' </summary>
    Private m_connectionString As String = _
        "Provider=Microsoft.ACE.OLEDB.12.0; " & _
        "Extended Properties='TEXT;HDR=Yes;';" & _
        "Data Source=" & Application.StartupPath & ""

    Public Property ConnectionString() As String
        Get
            Return m_connectionString
        End Get
        Set(ByVal Value As String)
            If m_connectionString <> Value Then
                m_connectionString = Value
            End If
        End Set
    End Property

    Public Function ExecuteAction(ByVal cmd As OleDbCommand) As Integer
        If cmd Is Nothing Then Throw New ArgumentNullException

        Try
            ' Each call opens its own connection, and Using disposes it even when ExecuteNonQuery
            ' throws.
            Using cn As New OleDbConnection(m_connectionString)
                cmd.Connection = cn
                cn.Open()
                ' Returns the number of rows the provider reports as affected.
                Return cmd.ExecuteNonQuery
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Function


    Private Declare Auto Function GetLocaleInfo Lib "kernel32" (ByVal Locale As Int32, ByVal LCType As Int32, ByVal lpLCData As String, ByVal cchData As Int32) As Int32
    Private Declare Auto Function SetLocaleInfo Lib "kernel32" (ByVal Locale As Int32, ByVal lCType As Int32, ByVal lpLCData As String) As Int32



    ''//////////////////TEXT Export/////////////////////
    Public Function ExportTextFile(ByVal cmd As OleDbCommand) As Integer
        Try
            ' Any exception from ExecuteAction reaches the caller unchanged.
            Return ExecuteAction(cmd)
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Function


    ''//////////////////TEXT Export/////////////////////

End Module
