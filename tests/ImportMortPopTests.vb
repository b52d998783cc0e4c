Imports System.IO
Imports Mono.Data.Sqlite

' The deaths and population imports as the main window starts them (FileCasi set, then the form shown),
' driven as a user would: table, columns, Elabora, the closing message and Esci.
Public Class ImportMortPopTests
    Implements IDisposable

    Private Shared ReadOnly Impostazioni As Global.CheckSOLVOLIN.My.MySettings = Global.CheckSOLVOLIN.My.MySettings.Default
    Private ReadOnly cartella As String = ApriDatabase()

    Public Sub New()
        Crea("crdata01.mdb", "INSERT INTO tblMorti VALUES ('1999', '1', 1, '151', 9)", "INSERT INTO tblPopolazione VALUES ('1999', '1', 1, 9)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        db.Close()
        dbCon.Close()
        Directory.Delete(cartella, True)
    End Sub

    ''' <summary>Runs the statements on an SQLite file of the test folder, creating it if absent.</summary>
    Private Function Crea(nome As String, ParamArray sql() As String) As String
        For Each s In sql
            EseguiSql(cartella & nome, s)
        Next
        Return cartella & nome
    End Function

    Private Function Righe(sql As String) As String
        Dim testo As New List(Of String)
        Using c As New SqliteConnection("Data Source=" & cartella & "crdata01.mdb")
            c.Open()
            Using r = New SqliteCommand(sql, c).ExecuteReader()
                While r.Read()
                    Dim campi(r.FieldCount - 1) As Object
                    r.GetValues(campi)
                    testo.Add(String.Join("|", campi))
                End While
            End Using
        End Using
        Return String.Join(" ", testo)
    End Function

    ''' <summary>Picks the table, moves on, maps the columns in order, presses Elabora and then Esci.</summary>
    Private Shared Function Importa(tabella As String, ParamArray colonne() As String) As Action(Of Form)
        Return Sub(f)
                   Trova(Of ListBox)(f).SelectedItem = tabella
                   Premi("Avanti")(f)
                   For i = 0 To colonne.Length - 1
                       CType(f.Controls.Find("_cmbImporta_" & i, True)(0), ComboBox).SelectedItem = colonne(i)
                   Next
                   ' Posted, so that this answer returns and the next one can meet the closing message.
                   f.BeginInvoke(Sub()
                                     Premi("Elabora")(f)
                                     Premi("Esci")(f)
                                 End Sub)
               End Sub
    End Function

    <Fact>
    Public Sub Mortalita_importa_i_decessi_in_tblMorti()
        Dim file = Crea("decessi.mdb",
            "CREATE TABLE Decessi (ANNO INTEGER, SESSO TEXT, ETA INTEGER, CAUSA9 TEXT, CAUSA10 TEXT, NUMERO INTEGER)",
            "INSERT INTO Decessi VALUES (2010, 'M', 47, '1519', NULL, 3), (2011, 'f', 62, NULL, 'C189', 2), " &
            "(2012, '2', 90, '', 'C50', 4), (2013, 'X', 30, '162', NULL, 1), (2012, '1', NULL, '162', NULL, 1)")
        FileCasi = file
        Dim t = Rispondi(Importa("DECESSI", "ANNO", "SESSO", "ETA", "CAUSA9", "CAUSA10", "NUMERO"), Premi("OK"))
        Using f As New frmImportMort
            f.ShowDialog()
        End Using
        t.Dispose()
        Assert.Equal({"Importazione terminata!"}, Messaggi)
        ' Ages in years become classes; C189 is converted by its first three characters, C50 exactly;
        ' the invalid sex and the missing age are skipped, and the row of 1999 is gone.
        Assert.Equal("2010|1|10|151|3 2011|2|13|153|2 2012|2|18|174|4", Righe("SELECT * FROM tblMorti ORDER BY ANN"))
        Assert.Equal(3, ImportatiM)
        Assert.Equal({"DECESSI", "2010", "2012"}, {strTabMorti, AnnoMinM, AnnoMaxM})
        Assert.Equal({"DECESSI", "2010", "2012"}, {Impostazioni.Decessi_Tabella, Impostazioni.Decessi_AnnoMin, Impostazioni.Decessi_AnnoMax})
    End Sub

    <Fact>
    Public Sub Popolazione_importa_due_file_nella_stessa_sessione()
        Dim valori As New List(Of String)
        For anno = 2010 To 2011
            For Each sesso In {"M", "F"}
                For classe = 1 To 18
                    valori.Add(String.Format("({0}, '{1}', {2}, 1000)", anno, sesso, classe))
                Next
            Next
        Next
        Dim primo = Crea("pop1.mdb", "CREATE TABLE Popolazione (ANNO INTEGER, SESSO TEXT, CLASSE INTEGER, RESIDENTI INTEGER)",
                         "INSERT INTO Popolazione VALUES " & String.Join(", ", valori) & ", (2012, 'X', 1, 5)")
        Dim secondo = Crea("pop2.mdb", "CREATE TABLE Residenti (A TEXT, S INTEGER, ETA INTEGER, N INTEGER)",
                           "INSERT INTO Residenti VALUES ('2014', 1, 0, 10), ('2014', 2, 47, 20), ('2016', 2, 90, 30)")
        ' frmMain shows this form through its default instance.
        Dim forms = Global.CheckSOLVOLIN.My.MyProject.Forms
        FileCasi = primo
        Dim t = Rispondi(Importa("POPOLAZIONE", "ANNO", "SESSO", "CLASSE", "RESIDENTI"), Premi("OK"))
        forms.frmImportPop.ShowDialog()
        t.Dispose()
        Assert.Equal("72|72000|1|18", Righe("SELECT count(*), sum(NUM), min(FAS), max(FAS) FROM tblPopolazione"))
        Assert.Equal({"72", "POPOLAZIONE", "2010", "2011"}, {CStr(ImportatiP), strTabPopolazione, AnnoMinP, AnnoMaxP})

        ' The second import in the same session reads the newly chosen file.
        FileCasi = secondo
        t = Rispondi(Importa("RESIDENTI", "A", "S", "ETA", "N"), Premi("OK"))
        forms.frmImportPop.ShowDialog()
        t.Dispose()
        Assert.Equal({"Importazione terminata!"}, Messaggi)
        Assert.Equal("2014|1|1|10 2014|2|10|20 2016|2|18|30", Righe("SELECT * FROM tblPopolazione ORDER BY ANN, SES"))
        Assert.Equal({"3", "RESIDENTI", "2014", "2016"}, {CStr(ImportatiP), strTabPopolazione, AnnoMinP, AnnoMaxP})
        Assert.Equal({"RESIDENTI", "2014", "2016"}, {Impostazioni.Popolazione_Tabella, Impostazioni.Popolazione_AnnoMin, Impostazioni.Popolazione_AnnoMax})
    End Sub

    <Fact>
    Public Sub ConvertiICD10_codice_esatto_poi_tre_caratteri_poi_XXX()
        Assert.Equal("174", ConvertiICD10("C50"))
        Assert.Equal("153", ConvertiICD10("C182"))
        ' A code of three characters or fewer gets no prefix search.
        Assert.Equal("XXX", ConvertiICD10("C1"))
        Assert.Equal("XXX", ConvertiICD10("C999"))
    End Sub
End Class
