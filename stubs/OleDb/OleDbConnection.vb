' Stands in for the Access OLE DB provider (Jet/ACE), which cannot be had here: it hands the SQL to
' SQLite through Mono.Data.Sqlite, so a .mdb/.accdb file is an SQLite database file.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend Sqlite As SqliteConnection

        ''' <summary>
        ''' Opens the file named by Data Source (or DBQ); a missing file fails instead of being created.
        ''' </summary>
        Public Sub Open()
            Dim percorso As String = ""
            For Each parte As String In ConnectionString.Split(";"c)
                Dim coppia() As String = parte.Split(New Char() {"="c}, 2)
                If coppia.Length = 2 AndAlso (UCase(Trim(coppia(0))) = "DATA SOURCE" OrElse UCase(Trim(coppia(0))) = "DBQ") Then
                    percorso = Trim(coppia(1)).Replace("\", "/")
                End If
            Next
            Sqlite = New SqliteConnection("Data Source=" & percorso & ";FailIfMissing=True")
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
        End Sub

        ''' <summary>
        ''' Tables: TABLE_NAME and TABLE_TYPE ("TABLE"); Columns: COLUMN_NAME in column order, restricted
        ''' by {catalog, schema, table, column}.
        ''' </summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            If schema = OleDbSchemaGuid.Tables Then
                Dim tabelle As DataTable = Sqlite.GetSchema("Tables")
                For Each riga As DataRow In tabelle.Rows
                    riga("TABLE_TYPE") = UCase(riga("TABLE_TYPE").ToString)
                Next
                Return tabelle
            End If
            Return Sqlite.GetSchema("Columns", Array.ConvertAll(restrictions, Function(r) If(r Is Nothing, Nothing, r.ToString)))
        End Function
    End Class

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
    End Class

End Namespace
