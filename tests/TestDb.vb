Imports System.IO
Imports Mono.Data.Sqlite

' Shared by the tests: the two databases built in a temp folder from src/Database/*.sql, opened as
' Generale.db and Generale.dbCon as Main opens them.
Friend Module TestDb

    ''' <summary>A new temp folder, ending with "/".</summary>
    Function NuovaCartella() As String
        Dim cartella As String = Path.Combine(Path.GetTempPath(), "CheckSOLVOLIN-test-" & Guid.NewGuid.ToString("N")) & "/"
        Directory.CreateDirectory(cartella)
        Return cartella
    End Function

    ''' <summary>Runs the SQL on the SQLite file, creating it if absent.</summary>
    Sub EseguiSql(ByVal file As String, ByVal sql As String)
        Using cn As New SqliteConnection("Data Source=" & file)
            cn.Open()
            Using cmd As New SqliteCommand(sql, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>The first column of every row of the query.</summary>
    Function Leggi(ByVal file As String, ByVal sql As String) As List(Of Object)
        Dim righe As New List(Of Object)
        Using cn As New SqliteConnection("Data Source=" & file & ";FailIfMissing=True")
            cn.Open()
            Using cmd As New SqliteCommand(sql, cn), rd As SqliteDataReader = cmd.ExecuteReader()
                While rd.Read()
                    righe.Add(rd.GetValue(0))
                End While
            End Using
        End Using
        Return righe
    End Function

    ''' <summary>src/Database/, where the two database scripts are.</summary>
    Function CartellaScript() As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../src/Database/")
    End Function

    ''' <summary>Creates each named database (crdata01, CRconfig01) in the folder from its script.</summary>
    Sub CreaDatabase(ByVal cartella As String, ByVal ParamArray nomi() As String)
        For Each nome In nomi
            EseguiSql(cartella & nome & ".mdb", File.ReadAllText(CartellaScript() & nome & ".sql"))
        Next
    End Sub

    ''' <summary>
    ''' Builds crdata01.mdb and CRconfig01.mdb in a new temp folder, sets Connessione, DirCasi and
    ''' opens db and dbCon there. Returns the folder.
    ''' </summary>
    Function ApriDatabase() As String
        Dim cartella As String = NuovaCartella()
        CreaDatabase(cartella, "crdata01", "CRconfig01")
        Connessione(0) = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
        Connessione(1) = "Driver={Microsoft Access Driver (*.mdb)};DBQ="
        Connessione(2) = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source="
        DirCasi = cartella
        ' The stand-in's connection type, named through the field: the test project also sees
        ' System.Data's type of the same name.
        db = Activator.CreateInstance(GetType(Generale).GetField("db").FieldType)
        db.ConnectionString = Connessione(2) & cartella & "crdata01.mdb;"
        db.Open()
        dbCon = Activator.CreateInstance(GetType(Generale).GetField("dbCon").FieldType)
        dbCon.ConnectionString = Connessione(2) & cartella & "CRconfig01.mdb;"
        dbCon.Open()
        Return cartella
    End Function
End Module
