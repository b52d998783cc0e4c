' Stands in for the Access OLE DB provider (Jet/ACE), which cannot be had here: it hands the SQL to
' SQLite through Mono.Data.Sqlite, so a .mdb/.accdb file is an SQLite database file.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Private ReadOnly Testo As String
        Private ReadOnly Connessione As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            Testo = cmdText
            Connessione = connection
        End Sub

        ''' <summary>
        ''' The SQLite command: Jet's "DELETE * FROM" and "SELECT TOP n" rewritten, and the values of
        ''' the ? markers added without names, so that they bind by position.
        ''' </summary>
        Friend Function Comando() As SqliteCommand
            Dim sql As String = Regex.Replace(Testo, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "^\s*SELECT\s+TOP\s+(\d+)\s+(.*)$", "SELECT $2 LIMIT $1", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim cmd As New SqliteCommand(sql, Connessione.Sqlite)
            For Each valore As Object In Parameters.Valori
                cmd.Parameters.Add(New SqliteParameter With {.Value = valore})
            Next
            Return cmd
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim cmd As SqliteCommand = Comando()
            Return New OleDbDataReader(cmd.ExecuteReader(), cmd)
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = Comando()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = Comando()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Valori As New List(Of Object)

        ''' <summary>Only the order counts: the name is not used.</summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Valori.Add(value)
        End Sub
    End Class

End Namespace
