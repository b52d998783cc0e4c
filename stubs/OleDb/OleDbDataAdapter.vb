' Stands in for the Access OLE DB provider (Jet/ACE), which cannot be had here: it hands the SQL to
' SQLite through Mono.Data.Sqlite, so a .mdb/.accdb file is an SQLite database file.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Using cmd As SqliteCommand = SelectCommand.Comando(), adattatore As New SqliteDataAdapter(cmd)
                Return adattatore.Fill(dataTable)
            End Using
        End Function
    End Class

End Namespace
