Imports System.IO
Imports System.Text.RegularExpressions

' The analysis window (toolbar "Esegui l'analisi", frmAnalisi) and its advanced options (frmAvanzate).
Public Class AnalisiTests

    ' Three years of cases (ten sites), the population of every year, sex and age class, and deaths.
    Private Const Dati As String =
        "WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i+1 FROM n WHERE i<3600) INSERT INTO tblDati SELECT 'C'||i," &
        " CASE WHEN i%10=3 THEN '2' WHEN i%10=7 THEN '1' ELSE CAST(1+(i/10)%2 AS TEXT) END, CAST(2010+i%3 AS TEXT)," &
        " substr('C16C18C34C50C19C20C44C61C80C67', 1+3*(i%10), 3), CAST((i/3)%10 AS TEXT)," &
        " CASE (i/7)%6 WHEN 0 THEN '8000' WHEN 1 THEN '8070' WHEN 2 THEN '8041' WHEN 3 THEN '8720' ELSE '8140' END, ''," &
        " CASE WHEN i%50=0 THEN '0' WHEN i%9=0 THEN '2' ELSE '7' END, 1+(i/11)%18," &
        " CASE WHEN i%97=0 THEN '0' WHEN (i/13)%3=0 THEN '2' ELSE '1' END, '2025', CASE WHEN i%4=0 THEN '9' ELSE '2' END FROM n;" &
        "WITH RECURSIVE a(y) AS (SELECT 2010 UNION ALL SELECT y+1 FROM a WHERE y<2012), f(c) AS (SELECT 1 UNION ALL SELECT c+1 FROM f WHERE c<18)" &
        " INSERT INTO tblPopolazione SELECT CAST(y AS TEXT), s, c, 20000 FROM a, f, (SELECT '1' AS s UNION SELECT '2');" &
        "WITH RECURSIVE a(y) AS (SELECT 2010 UNION ALL SELECT y+1 FROM a WHERE y<2012) INSERT INTO tblMorti SELECT CAST(y AS TEXT), s, 16, d, 30" &
        " FROM a, (SELECT '1' AS s UNION SELECT '2'), (SELECT '151' AS d UNION SELECT '153' UNION SELECT '154' UNION SELECT '162' UNION SELECT '174');"

    ''' <summary>
    ''' Folder of the databases made by the last Apri call. Esegui and the tests build their
    ''' database and report paths from it, so it holds a usable value only after Apri has run.
    ''' </summary>
    Private Shared Cartella As String

    ''' <summary>
    ''' The window as Esegui l'analisi opens it on new databases, with the imported years and the options
    ''' saved by the previous session.
    ''' </summary>
    Private Shared Function Apri(ByVal sql As String, ByVal anno1 As String, ByVal anno2 As String) As frmAnalisi
        ' The folder is joined directly with file names below, so it must end in a path separator.
        Cartella = ApriDatabase()
        ' The data go in before the form is built, so whatever the form reads when shown already
        ' includes them.
        EseguiSql(Cartella & "crdata01.mdb", sql)
        ' Cases and deaths get the same year range; the first test checks that the window shows it
        ' in both the period and the trend boxes.
        AnnoMin = anno1 : AnnoMax = anno2 : AnnoMinM = anno1 : AnnoMaxM = anno2
        ' Manual mode with no weight, correction or exclusion, so each test starts from the same
        ' options whatever the previous test left in the globals.
        actAuto = False : actRT = "" : actRTS = "" : actPeso = 0 : actCorr = 0 : actCorrV = 0
        actEsclC = False : actEsclV = False : actEsclE = False : actEsclM = False
        ' Saving the reset options makes them the ones the window reads as the previous session's.
        ScriviSettaggiINI()
        ' The form is shown but not disposed here; callers release it through Using.
        Dim f As New frmAnalisi
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Clicks OK (btsOk), answering the save dialog with the report file, then "Elaborazione finita!" (or
    ''' an error message, so that a failing run ends).
    ''' </summary>
    Private Shared Function Esegui(ByVal f As frmAnalisi) As String
        ' When no report file exists, the result is "" rather than an exception, so a failed or
        ' cancelled run gives empty text.
        Dim report = Cartella & "report.txt"
        ' The handlers follow the expected order of dialogs: the save dialog, then the message
        ' box, then a question answered No.
        Dim t = Rispondi(Sub(d)
                             ' The first ComboBox whose text ends in .txt is taken as the file
                             ' name box, and its suggested name is replaced by the report path.
                             Tutti(Of ComboBox)(d).First(Function(c) c.Text.EndsWith(".txt")).Text = report
                             Premi("Save")(d)
                         End Sub, Premi("OK"), Premi("No"))
        ' The dialogs open while the click is still running, so the answers must be registered
        ' before it.
        f.btsOk.PerformClick()
        ' t is disposed once the click returns, so its answers cover only the dialogs raised
        ' during this run.
        t.Dispose()
        Return If(File.Exists(report), File.ReadAllText(report), "")
    End Function

    <Fact>
    Public Sub Tutti_i_test_scrivono_report_esiti_e_indicatori()
        Using f = Apri(Dati, "2010", "2012")
            Assert.Equal({"2010", "2012", "2010", "2012"}, {f.txtAnno1.Text, f.txtAnno2.Text, f.txtTrend1.Text, f.txtTrend2.Text})
            ' Setting actChiaviL makes the run write the CHIAVI DI LETTURA sections checked below.
            actChiaviL = True
            ' A key weighing 1% expects Fix(20 / 100) = 0 points: it gets no relative weight.
            EseguiSql(Cartella & "crdata01.mdb", "UPDATE cfgTestInterpretazioni SET Peso=1 WHERE Valore='FUP'")
            ' Every test is selected, so the report holds 19 "Test superati: " lines, one per
            ' test.
            f.bSelAll.PerformClick()
            Dim report = Esegui(f)
            Assert.Equal({"Elaborazione finita!"}, Messaggi)
            For Each riga In {"CONTROLLO DATI", "Anni di diagnosi: 2010-2012", "Tipo RT: Manuale", "ESITO TEST", "TEST PIU' RILEVANTI:",
                              "CHIAVI DI LETTURA (PESI ASSOLUTI):", "CHIAVI DI LETTURA (PESI RELATIVI):"}
                Assert.Contains(riga, report)
            Next
            Assert.Equal(19, Regex.Matches(report, "Test superati: ").Count)
            ' Only the text after the relative-weights header is searched, because the follow-up
            ' key, at 0 points, must be missing there.
            Assert.DoesNotContain("follow-up", report.Substring(report.IndexOf("(PESI RELATIVI)")))
            ' The per-test boxes are read by name through late binding, from _txtSi_1 to
            ' _txtSi_19.
            Dim si = Enumerable.Range(1, 19).Sum(Function(i) CInt(CallByName(f, "_txtSi_" & i, CallType.Get).Text))
            ' The No boxes are named _txtNO_ up to 17 and _txtNo_ for 18 and 19, hence the If.
            Dim no = Enumerable.Range(1, 19).Sum(Function(i) CInt(CallByName(f, If(i < 18, "_txtNO_", "_txtNo_") & i, CallType.Get).Text))
            ' + binds tighter than &, so si + no is summed first: with 30 and 10 the line reads
            ' "VERIFICHE SUPERATE: 30/40".
            Assert.Contains("VERIFICHE SUPERATE: " & si & "/" & si + no, report)
            Assert.Equal({CStr(si), CStr(no)}, {f.txtSiTot.Text, f.txtNoTot.Text})
            Assert.All({f.picTot, f.picAcc, f.picCom, f.picErr}, Sub(p) Assert.NotNull(p.Image))
            Assert.All({f.lblTot, f.lblAcc, f.lblCom}, Sub(l) Assert.EndsWith("%", l.Text))
            Assert.True(f.FrameRis.Visible And f.btsVisualizzaReport.Enabled)
            ' The run saved the registry chosen (none, "00"): the next session still reads every check.
            LeggiSettaggiINI()
            ' An empty clause, unlike the WHERE of the advanced-options test, means that no case
            ' is filtered out.
            Assert.Equal("", f.SistemaExtraSQL())
        End Using
    End Sub

    <Fact>
    Public Sub Test07_un_valore_fuori_limiti_che_supera_il_test_non_e_grave()
        ' Deaths over cases 2/10 as the benchmark (20/100 at each registry), below a minimum of 1000%.
        Using f = Apri("INSERT INTO tblDati (IDC, SES, ANN, TO1) SELECT 'S'||i, '1', '2010', 'C16' FROM (SELECT 1 AS i UNION SELECT 2 UNION" &
                       " SELECT 3 UNION SELECT 4 UNION SELECT 5 UNION SELECT 6 UNION SELECT 7 UNION SELECT 8 UNION SELECT 9 UNION SELECT 10);" &
                       "INSERT INTO tblMorti VALUES ('2010', '1', 14, '151', 2)", "2010", "2010")
            ' One Stomaco row for test 07 with a minimum of 1000, plus outcome rows for registries
            ' 1 to 3 at 20 out of 100.
            EseguiSql(Cartella & "CRconfig01.mdb", "DELETE FROM tblTest07; INSERT INTO tblTest07 VALUES (1, 'Stomaco', 'ICD9=''151''', 'TO1=''C16''', 1000, NULL, 10, 0, '0');" &
                      "DELETE FROM cfgEsitiTest WHERE NTest='07'; INSERT INTO cfgEsitiTest VALUES ('07', 1, 1, 20, 100, 20, NULL), ('07', 2, 1, 20, 100, 20, NULL), ('07', 3, 1, 20, 100, 20, NULL)")
            f._chkTest_7.Checked = True
            Dim report = Esegui(f)
            ' 2 deaths over 10 cases give 20%, equal to the 20% benchmark, so the p-value is 1.
            Assert.Contains("   001) Stomaco (20% - 20%) p-value: 1", report)
            ' Both counters are zero: the ratio lies below the 1000% minimum, yet the test passes,
            ' and neither count includes it.
            Assert.Contains("VALORI FUORI LIMITI:  0" & vbCrLf & "VALORI FUORI LIMITI GRAVI:  0" & vbCrLf, report)
        End Using
    End Sub

    <Fact>
    Public Sub Annullare_il_salvataggio_non_esegue_l_analisi()
        Using f = Apri(Dati, "2010", "2012")
            f._chkTest_1.Checked = True
            ' The suggested name is relative, so a save would land in the working directory.
            Dim suggerito = Left(strTabCasi, 3) & "_" & f.cmbZona.Text & ".txt"
            ' The save dialog is answered Cancel; the empty Messaggi asserted below shows the run
            ' stopped there.
            Dim t = Rispondi(Premi("Cancel"), Premi("OK"), Premi("No"))
            f.btsOk.PerformClick()
            t.Dispose()
            Dim scritto = File.Exists(suggerito)
            ' Any written file is removed before the asserts, so a failing test leaves nothing
            ' behind.
            If scritto Then File.Delete(suggerito)
            Assert.Empty(Messaggi)
            Assert.False(scritto Or f.btsVisualizzaReport.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Un_trend_di_meno_di_tre_anni_e_rifiutato()
        Using f = Apri(Dati, "2010", "2012")
            f._chkTest_8.Checked = True
            ' 2011 to 2012 spans two years, fewer than the three the trend needs.
            f.txtTrend1.Text = "2011"
            Dim t = Rispondi(Premi("OK"))
            f.btsOk.PerformClick()
            t.Dispose()
            Assert.Equal({"Impossibile calcolare il trend: richiesto periodo di 3-5 anni"}, Messaggi)
            Assert.False(File.Exists(Cartella & "report.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub Opzioni_avanzate_arrivano_alla_analisi_e_sopravvivono_al_riavvio()
        ' Known starting values, so that every change checked below comes from the dialog.
        actAuto = False : actRT = "1" : actRTS = "" : actEsclV = False : actCorr = 0 : actChiaviL = False
        Using f As New frmAnalisi
            ' This handler fills in the advanced-options window that ToolStripButton1 opens, then
            ' closes it with bEsci.
            Dim t = Rispondi(Sub(a)
                                 Dim av = CType(a, frmAvanzate)
                                 av.RadioButton1.Checked = True
                                 av.cmbRTS.SelectedItem = "Colon-retto"
                                 av.chkEsclV.Checked = True
                                 av.chkCorr1.Checked = True
                                 av.cmbCorrV1.Text = "3"
                                 av.chkInterpreta.Checked = True
                                 av.txtAnnoF.Text = "2015"
                                 av.bEsci.PerformClick()
                             End Sub)
            f.ToolStripButton1.PerformClick()
            t.Dispose()
            ' Extra<>'V' comes from excluding V; Extra='2' comes from the Colon-retto choice,
            ' which is stored as "2".
            Assert.Equal(" WHERE  Extra<>'V' AND  Extra='2'", f.SistemaExtraSQL())
            Assert.True(actChiaviL)
            ' The follow-up year typed into txtAnnoF reaches actFoll.
            Assert.Equal("2015", actFoll)
        End Using
        ' A restart starts from the saved settings.
        actRTS = "" : actEsclV = False : actCorr = 0 : actCorrV = 0 : actAuto = True
        LeggiSettaggiINI()
        ' A new frmAvanzate shows the options reloaded from the settings, not those from the first
        ' window.
        Using av As New frmAvanzate
            av.Show()
            Assert.True(av.RadioButton1.Checked)
            Assert.Equal("Colon-retto", av.cmbRTS.Text)
            Assert.True(av.chkEsclV.Checked)
            Assert.True(av.chkCorr1.Checked)
            Assert.Equal("3", av.cmbCorrV1.Text)
            Assert.Equal("2", actRTS)
        End Using
    End Sub

End Class
