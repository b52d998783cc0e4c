Imports System.Globalization
Imports System.IO
Imports System.Threading

' The case import (toolbar "Importa i CASI", frmImport): a cases file is chosen, its table and ten
' columns mapped, and Elabora fills tblDati.
Public Class ImportCasiTests

    Private Const Colonne As String = "ID, SESSO, NASCITA, DIAGNOSI, TOPOGRAFIA, MORFOLOGIA, BASE, FOLLOWUP, VITA, GRADING"

    ''' <summary>
    ''' Writes the rows into table CASI of a new cases file, runs frmImport on it as a user would
    ''' answering "Importazione terminata!" (Dialoghi.Messaggi), with the SQL filter if one is given.
    ''' Returns the databases' folder.
    ''' </summary>
    Private Shared Function Importa(ByVal righe As String, Optional ByVal filtro As String = "", Optional ByVal followUp As String = "DATE") As String
        Dim cultura = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        Dim cartella = ApriDatabase()
        FileCasi = cartella & "casi.mdb"
        EseguiSql(FileCasi, "CREATE TABLE altro (X TEXT); CREATE TABLE casi (ID TEXT, SESSO TEXT, NASCITA DATE, DIAGNOSI TEXT," &
                  " TOPOGRAFIA TEXT, MORFOLOGIA TEXT, BASE TEXT, FOLLOWUP " & followUp & ", VITA INTEGER, GRADING TEXT);" &
                  "INSERT INTO casi (" & Colonne & ") VALUES " & righe)
        Try
            Using frm As New frmImport
                frm.Show()
                Assert.Equal({"ALTRO", "CASI"}, frm.lstTabella.Items.Cast(Of String).OrderBy(Function(s) s))
                frm.Text1.Text = "3"
                frm.lstTabella.SelectedItem = "CASI"
                Assert.Equal(3, CType(frm.DataGrid1.DataSource, System.Data.DataTable).Rows.Count)
                frm.bAvanti.PerformClick()
                Dim combo() As ComboBox = {frm._cmbImporta_0, frm._cmbImporta_1, frm._cmbImporta_2, frm._cmbImporta_3, frm._cmbImporta_4,
                                           frm._cmbImporta_5, frm._cmbImporta_6, frm._cmbImporta_7, frm._cmbImporta_8, frm._cmbImporta_9}
                Dim nomi = Colonne.Split(","c).Select(Function(s) s.Trim).ToArray
                For i = 0 To 9
                    Assert.Equal(nomi, combo(i).Items.Cast(Of String))
                    combo(i).Text = nomi(i)
                Next
                Assert.True(frm.bFine.Enabled)
                If filtro <> "" Then
                    frm.Command2.PerformClick()
                    frm.txtSQL.Text = filtro
                End If
                Dim t = Rispondi(Premi("OK"))
                frm.bFine.PerformClick()
                t.Dispose()
                ' However the run ended, the form can be left; a run that found no rows also unlocks the columns.
                Assert.Equal({"Elabora", "True"}, {frm.bFine.Text, CStr(frm.bEsci.Enabled)})
                If filtro <> "" Then Assert.True(combo(0).Enabled)
                frm.bEsci.PerformClick()
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = cultura
        End Try
        Return cartella
    End Function

    <Fact>
    Public Sub Elabora_riempie_tblDati_e_salta_i_casi_errati()
        Dim cartella = Importa(
            "('A1','M','1950-03-15','2010-05-02','C509','81403','7','2011-06-10',1,'2')," &
            "('A2','F','1980-07-01','2012-01-20','C18','8140','5',NULL,NULL,NULL)," &
            "('A3','X','1960-01-01','2012-02-02','C16','81403','6','2013-01-01',1,'1')," &
            "('A4','M','1960-01-01','ignota','C16','81403','6','2013-01-01',1,'1')")
        Assert.Equal({"Importazione terminata!"}, Messaggi)
        Assert.Equal({"A1 C50 9 8140 3 7 2 1", "A2 C18 8 8140 0 5 9 0"},
                     Leggi(cartella & "crdata01.mdb", "SELECT IDC||' '||TO1||' '||TO2||' '||MO1||' '||MO2||' '||BAS||' '||GRA||' '||SOP FROM tblDati ORDER BY IDC"))
        Assert.Equal({"2010", "2012"}, {AnnoMin, AnnoMax})
        Assert.Equal({"A3 motivo: Campo sesso non valido: X", "A4 motivo: Campo data diagnosi non valido: ignota"},
                     File.ReadAllLines(cartella & "CasiSaltati.txt"))
    End Sub

    <Fact>
    Public Sub Sesso_classe_di_eta_e_follow_up()
        ' Sex M/F in either case or 1/2. Age in completed years at diagnosis, in five-year
        ' classes (0-4 is 1, 85 and over 18). A December follow-up counts as the next year;
        ' status 2 gives FOL 9999 (SOP 1 once a whole year of follow-up has passed).
        Dim cartella = Importa(
            "('S1','m','2010-05-02','2010-05-02','C16','81403','7',NULL,NULL,NULL)," &
            "('S2','f','2005-05-03','2010-05-02','C16','81403','7',NULL,NULL,NULL)," &
            "('S3','1','2005-05-02','2010-05-02','C16','81403','7',NULL,NULL,NULL)," &
            "('S4','2','1963-01-01','2010-05-02','C16','81403','7',NULL,NULL,NULL)," &
            "('S5','M','1925-05-03','2010-05-02','C16','81403','7',NULL,NULL,NULL)," &
            "('S6','M','1925-05-02','2010-05-02','C16','81403','7',NULL,NULL,NULL)," &
            "('S7','M','1910-01-01','2010-05-02','C16','81403','7',NULL,NULL,NULL)," &
            "('F1','M','1950-01-01','2010-05-02','C16','81403','7','2012-12-10',1,NULL)," &
            "('F2','M','1950-01-01','2010-05-02','C16','81403','7','2012-11-30',1,NULL)," &
            "('F3','M','1950-01-01','2010-05-02','C16','81403','7','2010-09-01',2,NULL)," &
            "('F4','M','1950-01-01','2010-05-02','C16','81403','7','2012-12-01',2,NULL)")
        Assert.Equal({"F1 1 2010 13 1 2013", "F2 1 2010 13 1 2012", "F3 1 2010 13 2 9999", "F4 1 2010 13 1 9999",
                      "S1 1 2010 1 0 2010", "S2 2 2010 1 0 2010", "S3 1 2010 2 0 2010", "S4 2 2010 10 0 2010",
                      "S5 1 2010 17 0 2010", "S6 1 2010 18 0 2010", "S7 1 2010 18 0 2010"},
                     Leggi(cartella & "crdata01.mdb", "SELECT IDC||' '||SES||' '||ANN||' '||FAS||' '||SOP||' '||FOL FROM tblDati ORDER BY IDC"))
    End Sub

    <Fact>
    Public Sub Follow_up_in_mesi_dalla_diagnosi()
        ' 30 months from May 2010 end in November 2012, 11 months in April 2011, 0 months in May 2010.
        Dim cartella = Importa(
            "('M1','M','1950-01-01','2010-05-02','C16','81403','7','30',1,NULL)," &
            "('M2','M','1950-01-01','2010-05-02','C16','81403','7','11',1,NULL)," &
            "('M3','M','1950-01-01','2010-05-02','C16','81403','7','0',1,NULL)", followUp:="TEXT")
        Assert.Equal({"M1 1 2012", "M2 0 2011", "M3 0 2010"},
                     Leggi(cartella & "crdata01.mdb", "SELECT IDC||' '||SOP||' '||FOL FROM tblDati ORDER BY IDC"))
    End Sub

    <Fact>
    Public Sub Un_filtro_senza_righe_non_importa_nulla()
        Dim cartella = Importa(String.Join(",", From id In {"A1", "A2", "A3"} Select $"('{id}','M','1950-03-15','2010-05-02','C509','81403','7','2011-06-10',1,'2')"), "ID = 'nessuno'")
        Assert.Equal({"la tabella CASI non sembra avere record."}, Messaggi)
        Assert.Empty(Leggi(cartella & "crdata01.mdb", "SELECT IDC FROM tblDati"))
    End Sub
End Class
