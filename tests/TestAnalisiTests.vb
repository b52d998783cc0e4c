Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports System.Reflection

' The 19 analysis tests of frmAnalisi, each through its own function on a small dataset, against the checks
' and the benchmarks of the shipped configuration (src/Database/*.sql).
Public Class TestAnalisiTests
    Implements IDisposable

    Private ReadOnly cartella As String = ApriDatabase()
    Private ReadOnly report As String = cartella & "report.txt"
    Private ReadOnly f As frmAnalisi
    Private ReadOnly cultura As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        ' As Generale.Main sets them: the European standard population by age class.
        Dim pesi() As Integer = {100, 8, 7, 7, 7, 7, 7, 7, 7, 7, 7, 7, 6, 5, 4, 3, 2, 1, 1}
        pesi.CopyTo(PopStd, 0)
        AnnoMin = "2018" : AnnoMax = "2022" : AnnoMinM = "2018" : AnnoMaxM = "2022"
        actAuto = False : actRTS = "" : actChiaviL = True : actCorr = 0
        actEsclC = False : actEsclE = False : actEsclV = False : actEsclM = False
        ' Population of 1000 per year, sex and age class, so 5000 per class over 2018-2022.
        Inserisci("tblPopolazione", From a In Enumerable.Range(2018, 5), s In {1, 2}, c In Enumerable.Range(1, 18) Select $"'{a}', '{s}', {c}, 1000")
        f = New frmAnalisi
        f.Show()
        actFoll = "2024"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Close()
        db.Close()
        dbCon.Close()
        Directory.Delete(cartella, True)
        Thread.CurrentThread.CurrentCulture = cultura
    End Sub

    Private Sub Inserisci(tabella As String, righe As IEnumerable(Of String))
        EseguiSql(cartella & "crdata01.mdb", "INSERT INTO " & tabella & " VALUES (" & String.Join("), (", righe) & ")")
    End Sub

    ''' <summary>
    ''' Fills tblDati and tblMorti from groups "n*COL=val,COL=val" separated by spaces: n cases that differ
    ''' from a default case in the columns named, or with "M" in front a tblMorti row of n deaths.
    ''' ANN=2018|2020 repeats the group for each year, ANN=* for each year of 2018-2022.
    ''' </summary>
    Private Sub Dati(gruppi As String)
        Dim colonne = {"SES", "ANN", "TO1", "TO2", "MO1", "MO2", "BAS", "FAS", "SOP", "FOL", "GRA"}
        For Each g In gruppi.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim morti = g.StartsWith("M")
            Dim parti = g.TrimStart("M"c).Split({"*"c}, 2)
            Dim riga As New Dictionary(Of String, String)
            For Each cv In (If(morti, "ICD9=153", "TO1=C18,TO2=0,MO1=8140,MO2=3,BAS=7,SOP=1,FOL=2025,GRA=2") &
                            ",SES=1,FAS=14,ANN=2020," & If(parti.Length > 1, parti(1), "")).Split(","c)
                If cv <> "" Then riga(cv.Split("="c)(0)) = cv.Split("="c)(1)
            Next
            For Each anno In If(riga("ANN") = "*", "2018|2019|2020|2021|2022", riga("ANN")).Split("|"c)
                riga("ANN") = anno
                If morti Then
                    Inserisci("tblMorti", {$"'{anno}', '{riga("SES")}', {riga("FAS")}, '{riga("ICD9")}', {parti(0)}"})
                Else
                    Dim valori = String.Join(", ", colonne.Select(Function(c) If(c = "FAS", riga(c), $"'{riga(c)}'")))
                    Inserisci("tblDati (IDC, " & String.Join(", ", colonne) & ")", Enumerable.Repeat("'x', " & valori, CInt(parti(0))))
                End If
            Next
        Next
    End Sub

    Private Function Campo(nome As String) As FieldInfo
        Return GetType(frmAnalisi).GetField(nome, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

    ''' <summary>
    ''' Runs one test function as btsOk_Click does (registry and zone from the combos, the Extra filter, the
    ''' same arguments) and returns its report section without the title.
    ''' </summary>
    Private Function Analisi(numero As Integer, Optional registro As String = "(nessuno)", Optional zona As String = "Italia", Optional riuscita As Boolean = True) As String()
        f.cmbRT.Text = registro
        f.cmbZona.Text = zona
        Campo("NomeFileOut").SetValue(f, report)
        Campo("SistemaExtra").SetValue(f, f.SistemaExtraSQL())
        GetType(frmAnalisi).GetMethod("SistemaPesi", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
        File.WriteAllText(report, "")
        Dim nome = If(numero = 16, "Test16bis", "Test" & numero.ToString("00"))
        Dim metodo = GetType(frmAnalisi).GetMethod(nome)
        Dim argomenti = {{2, 3, 6, 17, 18, 19}.Contains(numero), numero = 4}.Take(metodo.GetParameters().Length).Cast(Of Object).ToArray()
        ' An error would ask "RIPROVARE?" (ErrGest): answer No, so the function returns False.
        Using Rispondi(Premi("No"))
            Assert.True(riuscita = CBool(metodo.Invoke(f, argomenti)), String.Join(" / ", Messaggi))
        End Using
        Return File.ReadAllLines(report).Skip(2).Where(Function(r) r <> "").ToArray()
    End Function

    ' Each test has a check that passes and one that fails, for a reason the data shows:
    ' 01. C16.9 as common as elsewhere passes; C18.9 at 80% fails and is beyond MaxVal 30, so it costs its points.
    ' 02. 3% ill-defined sites passes; C26 at 10% of the digestive tumours fails (right tail) beyond MaxVal 3.
    ' 03. D.C.O. at 7.1% breaks the obligatory MaxVal 5: three times its points off; no D.C.O. among lung cases passes.
    ' 04. Microscopic verification as elsewhere passes (higher is allowed); stomach at 40% fails below MinVal 60.
    '     Skin baso-squamous carcinomas (100%) and brain (60%) verified as elsewhere pass.
    ' 05. Stomach M8140 as elsewhere passes; small cell lung carcinomas at 40% fail beyond MaxVal 25.
    '     M9950+ at 20% of the haematological tumours passes.
    ' 06. No M8000 at all passes; lung M8010 at 40% fails beyond MaxVal 20.
    ' 07. Stomach deaths at 30% of the cases fail below MinVal 40 (three times the points off); lung M/I 85% passes,
    '     and so does bladder M/I 30%.
    ' 08. A flat stomach M/I passes; a lung M/I rising by 10 points a year fails.
    ' 09. A steady colon-rectum M/I passes; breast M/I jumping to 100% in 2020 fails.
    ' 10. Stomach in men at 18 per 100,000 passes; breast in women at 20 fails below MinVal 50.
    ' 11. 60% men among stomach cases passes; 15% among lung cases fails below MinVal 55.
    ' 12. Stomach rates in men agree in all five age bands; breast cases only at 75+ leave three bands low.
    ' 13. A steady colon-rectum verification passes; lung falling to 10% in 2021 fails (no half points).
    ' 14. 5 children's tumours (16.8 per 100,000) pass; no leukaemia fails below MinVal 1.
    ' 15. Stomach survival 50% passes; breast survival 70% gets half points, minus its points below MinVal 85.
    ' 16. A steady number of cases in men passes; one breast case in 2020 (S.I.R. 0.1) fails.
    ' 17. Squamous stomach tumours at 30% fail beyond MaxVal 3; melanomas only in the skin pass.
    ' 18. Unknown grading in 30% of stomach cases passes; 80% in colon-rectum fails beyond MaxVal 40.
    ' 19. 4% unknown vital status gets half points; 48% of follow-ups not updated fails beyond MaxVal 10.
    <Theory>
    <InlineData(1, "15*TO1=C16 5*TO1=C16,TO2=9 2*TO1=C18 8*TO1=C18,TO2=9",
        "   001) Stomaco: sottosede non specificata (C16.9) (25% - 24.8%) p-value: 0.999",
        "!!!002) Colon: sottosede non specificata (C18.9) (80% - 7.4%) p-value: 0 *** VALORE FUORI LIMITI ***",
        "Test superati: 1/2 (benchmark: 0/10)")>
    <InlineData(2, "87 3*TO1=C80 10*TO1=C26",
        "   001) Sedi mal definite o ignote (C76, C80) su tutti i casi (3% - 2.7%) p-value: 0.543",
        "!!!002) Apparato digerente, sede non specificata (C26) sui tumori digestivi (10.3% - 0.9%) p-value: 0 *** VALORE FUORI LIMITI ***",
        "Test superati: 1/2 (benchmark: 0/10)")>
    <InlineData(3, "110 10*BAS=0 20*TO1=C34",
        "!!!001) Casi D.C.O. su tutti i casi (7.1% - 1.8%) p-value: 0 *** VALORE FUORI LIMITI ***",
        "   002) Polmone: casi D.C.O. (0% - 3.3%) p-value: 1",
        "Test superati: 1/2 (benchmark: -25/15)")>
    <InlineData(4, "50 5*BAS=2 19*TO1=C50 1*TO1=C50,BAS=1 4*TO1=C16 6*TO1=C16,BAS=2 15*TO1=C80 10*TO1=C44,MO1=8090 6*TO1=C71 4*TO1=C71,BAS=2",
        "   001) Casi con verifica microscopica su tutti i casi (86.7% - 83.6%) p-value: 0.472",
        "!!!002) Stomaco: casi con verifica microscopica (40% - 82.1%) p-value: 0.004 *** VALORE FUORI LIMITI ***",
        "   003) Mammella: casi con verifica microscopica (95% - 94.1%) p-value: 0.996",
        "   004) Colon-retto: casi con verifica microscopica (90.9% - 91.2%) p-value: 0.816",
        "   005) Cute: carcinomi baso-squamocellulari (M8070, M8090) con verifica microscopica (100% - 97.6%) p-value: 0.993",
        "   006) Encefalo e SNC (C70-C72): casi con verifica microscopica (60% - 61.4%) p-value: 1",
        "Test superati: 5/6 (benchmark: 25/35)")>
    <InlineData(5, "4*TO1=C16 6*TO1=C16,MO1=8144 8*TO1=C34,MO1=8041 12*TO1=C34,MO1=8140 3*MO1=9989 12*MO1=9823",
        "   001) Stomaco: adenocarcinomi NAS (M8140) (40% - 39.7%) p-value: 0.999",
        "!!!002) Polmone: carcinomi a piccole cellule (M8041) (40% - 12.4%) p-value: 0.002 *** VALORE FUORI LIMITI ***",
        "   003) Emolinfopoietici: neoplasie mieloproliferative e mielodisplastiche (M9950+) (20% - 18%) p-value: 0.743",
        "Test superati: 2/3 (benchmark: 5/15)")>
    <InlineData(5, "5*TO1=C34,MO1=8041 10*TO1=C34",
        "   001) Stomaco: adenocarcinomi NAS (M8140) (n.d. - 39.7%) p-value: 1",
        " ! 002) Polmone: carcinomi a piccole cellule (M8041) (33.3% - 12.4%) p-value: 0.03 *** VALORE FUORI LIMITI ***",
        "   003) Emolinfopoietici: neoplasie mieloproliferative e mielodisplastiche (M9950+) (n.d. - 18%) p-value: 1",
        "Test superati: 3/3 (benchmark: 7/15)")>
    <InlineData(6, "50 8*TO1=C34,MO1=8010 12*TO1=C34",
        "   001) Tumori maligni NAS (M8000, M8001) su tutti i casi (0% - 3.5%) p-value: 0.959",
        "!!!002) Polmone: carcinomi NAS (M8010) (40% - 8.9%) p-value: 0 *** VALORE FUORI LIMITI ***",
        "Test superati: 1/2 (benchmark: 0/10)")>
    <InlineData(7, "60*TO1=C16 M18*ICD9=151 20*TO1=C34 M17*ICD9=162 20*TO1=C67 M6*ICD9=188",
        "!!!001) Stomaco: rapporto mortalità/incidenza (30% - 65.5%) p-value: 0.003 *** VALORE FUORI LIMITI ***",
        "   002) Polmone: rapporto mortalità/incidenza (85% - 83.4%) p-value: 1",
        "   003) Vescica: rapporto mortalità/incidenza (30% - 30.3%) p-value: 0.997",
        "Test superati: 2/3 (benchmark: -10/30)")>
    <InlineData(8, "10*TO1=C16,ANN=* M3*ICD9=151,ANN=* 10*TO1=C34,ANN=* M5*ICD9=162,ANN=2018 M6*ICD9=162,ANN=2019 M7*ICD9=162,ANN=2020 M8*ICD9=162,ANN=2021 M9*ICD9=162,ANN=2022",
        "   001) Stomaco: trend del rapporto M/I ( 30%  30%  30%  30%  30% )",
        "!!!002) Polmone: trend del rapporto M/I ( 50%  60%  70%  80%  90% )",
        "Test superati: 1/2 (benchmark: 5/10)")>
    <InlineData(9, "20*ANN=* M8*ANN=* 40*TO1=C50,SES=2,ANN=2018|2019|2021|2022 8*TO1=C50,SES=2 M8*ICD9=174,SES=2,ANN=*",
        "   001) Colon-retto: stabilità del rapporto M/I (40% 40% 40% 40% 40% )",
        "!!!002) Mammella femminile: stabilità del rapporto M/I (*20% *20% *100% *20% *20% )",
        "Test superati: 1/2 (benchmark: 5/10)")>
    <InlineData(10, "45*TO1=C16,FAS=16 50*TO1=C50,SES=2,FAS=16",
        "   001) Stomaco, maschi: tasso standardizzato (x 100.000) (18 - 18.57)",
        "!!!002) Mammella, femmine: tasso standardizzato (x 100.000) (20 - 118.03)",
        "Test superati: 1/2 (benchmark: 0/20)")>
    <InlineData(10, "70*TO1=C16,FAS=16 50*TO1=C50,SES=2,FAS=16",
        " ! 001) Stomaco, maschi: tasso standardizzato (x 100.000) (28 - 18.57)",
        "!!!002) Mammella, femmine: tasso standardizzato (x 100.000) (20 - 118.03)",
        "Test superati: 1/2 (benchmark: -5/20)")>
    <InlineData(11, "6*TO1=C16 4*TO1=C16,SES=2 3*TO1=C34 17*TO1=C34,SES=2",
        "   001) Stomaco: percentuale di maschi (60% - 59.2%) p-value: 1",
        "!!!002) Polmone: percentuale di maschi (15% - 70%) p-value: 0 *** VALORE FUORI LIMITI ***",
        "Test superati: 1/2 (benchmark: 0/10)")>
    <InlineData(12, "1*TO1=C16,FAS=5 2*TO1=C16,FAS=11 9*TO1=C16 24*TO1=C16,FAS=16 50*TO1=C50,SES=2,FAS=16",
        "   001) Stomaco, maschi: tassi età-specifici (=====)",
        "!!!002) Mammella, femmine: tassi età-specifici (=---=)",
        "Test superati: 1/2 (benchmark: 5/10)")>
    <InlineData(13, "10*ANN=* 10*TO1=C34,ANN=2018|2019|2020|2022 1*TO1=C34,ANN=2021 9*TO1=C34,ANN=2021,BAS=2",
        "   001) Colon-retto: stabilità annuale della verifica microscopica (100%, 100%, 100%, 100%, 100%)",
        " ! 002) Polmone: stabilità annuale della verifica microscopica (100%, 100%, 100%, 10%*, 100%*)",
        "Test superati: 1/2 (benchmark: 5/10)")>
    <InlineData(14, "2*FAS=1 2*FAS=2 1*FAS=3",
        "   001) Tutti i tumori infantili (0-14 anni) (168.18 - 167.33)",
        "!!!002) Leucemie infantili (M98-M99) (0 - 46.67)",
        "Test superati: 1/2 (benchmark: 0/10)")>
    <InlineData(15, "5*TO1=C16 5*TO1=C16,SOP=2 7*TO1=C50,SES=2 3*TO1=C50,SES=2,SOP=2",
        "   001) Stomaco: vivi a 1 anno dalla diagnosi (50% - 51%) p-value: 1",
        " ! 002) Mammella femminile: vivi a 1 anno dalla diagnosi (70% - 94.3%) p-value: 0.017 *** VALORE FUORI LIMITI ***",
        "Test superati: 2/2 (benchmark: 2/10)")>
    <InlineData(16, "10*ANN=* 10*TO1=C50,SES=2,ANN=2018|2019|2021|2022 1*TO1=C50,SES=2",
        "   001) Tutti i tumori, maschi: S.I.R. annuale (1, 1, 1, 1, 1)",
        "!!!002) Mammella, femmine: S.I.R. annuale (1.2, 1.2, 0.1***, 1.2, 1.2)",
        "Test superati: 1/2 (benchmark: 5/10)")>
    <InlineData(17, "7*TO1=C16 3*TO1=C16,MO1=8070 5*TO1=C44,MO1=8720",
        "!!!001) Stomaco con morfologia squamocellulare (M8070) (30% - 0.9%) p-value: 0 *** VALORE FUORI LIMITI ***",
        "   002) Melanomi (M8720) in sedi diverse da cute e occhio (0% - 1.6%) p-value: 1",
        "Test superati: 1/2 (benchmark: 0/10)")>
    <InlineData(18, "7*TO1=C16 3*TO1=C16,GRA=9 2 8*GRA=9",
        "   001) Stomaco: grading non noto (30% - 31.5%) p-value: 0.656",
        "!!!002) Colon-retto: grading non noto (80% - 21.3%) p-value: 0 *** VALORE FUORI LIMITI ***",
        "Test superati: 1/2 (benchmark: 0/10)")>
    <InlineData(18, "1*TO1=C16 2*TO1=C16,GRA=9",
        "   001) Stomaco: grading non noto (66.7% - 31.5%) p-value: 0.236 *** VALORE FUORI LIMITI ***",
        "   002) Colon-retto: grading non noto (n.d. - 21.3%) p-value: 1",
        "Test superati: 2/2 (benchmark: 5/10)")>
    <InlineData(19, "12 1*SOP=0 12*FOL=2024",
        " ! 001) Casi con stato in vita non noto (4%) ",
        "!!!002) Casi non deceduti con follow-up non aggiornato (48%)  *** VALORE FUORI LIMITI ***",
        "Test superati: 1/2 (benchmark: -3/10)")>
    Public Sub Analisi_per_test(numero As Integer, gruppi As String, ParamArray attese() As String)
        Dati(gruppi)
        Dim righe = Analisi(numero)
        Assert.Equal(String.Join(vbLf, attese), String.Join(vbLf, righe))
        ' Every check writes its interpretation key rows, A and C in tests 3 and 4, none in 11 and 12, and no row is left out.
        Dim chiavi = $"SELECT 1 FROM cfgTestInterpretazioni WHERE NTest='{numero:00}' AND Atteso IS "
        Assert.Equal({(righe.Length - 1) * If(numero = 3 OrElse numero = 4, 2, If(numero = 11 OrElse numero = 12, 0, 1)), 0},
                     {Leggi(cartella & "crdata01.mdb", chiavi & "NOT NULL").Count, Leggi(cartella & "crdata01.mdb", chiavi & "NULL").Count})
    End Sub

    <Fact>
    Public Sub Registro_zona_e_registro_specializzato_cambiano_il_benchmark()
        Dati("45*TO1=C16,FAS=16 19*TO1=C50 1*TO1=C50,BAS=1")
        ' A breast registry runs only the checks marked Extra '1'.
        actRTS = "1"
        Assert.Equal({"Test superati: 0/0 (benchmark: 0/0)"}, Analisi(1))
        Assert.Equal({"   003) Mammella: casi con verifica microscopica (95% - 94.1%) p-value: 0.996", "Test superati: 1/1 (benchmark: 5/5)"}, Analisi(4))
        actRTS = ""
        ' Test 10 weighs the other registries by zone: all three alike, without REGISTRO A, REGISTRO C thrice.
        Assert.Equal("   001) Stomaco, maschi: tasso standardizzato (x 100.000) (18 - 18.57)", Analisi(10)(0))
        Assert.Equal("   001) Stomaco, maschi: tasso standardizzato (x 100.000) (18 - 18.6)", Analisi(10, "REGISTRO A")(0))
        Assert.Equal("   001) Stomaco, maschi: tasso standardizzato (x 100.000) (18 - 17.62)", Analisi(10, zona:="Sud")(0))
    End Sub

    <Fact>
    Public Sub Ogni_esclusione_toglie_solo_il_suo_controllo()
        ' The checks that the exclusions of frmAvanzate drop (Extra C, E, V, M), in the order of the flags below.
        Dim controlli = {"005) Cute:", "006) Encefalo", "003) Vescica:", "003) Emolinfopoietici:"}
        ' 0 to 3 ticks one exclusion, 4 none.
        For escluso = 0 To 4
            actEsclC = (escluso = 0) : actEsclE = (escluso = 1) : actEsclV = (escluso = 2) : actEsclM = (escluso = 3)
            Dim report = String.Join(vbLf, {4, 7, 5}.SelectMany(Function(n) Analisi(n)))
            For i = 0 To 3
                Assert.Equal(i <> escluso, report.Contains(controlli(i)))
            Next
        Next
    End Sub

    <Fact>
    Public Sub Test03_un_controllo_non_obbligatorio_non_toglie_errori_DCO()
        ' D.C.O. at 7.5% breaks the obligatory limit; lung D.C.O. at 20% breaks its own but passes the test.
        Dati("120 9*BAS=0 4*TO1=C34 1*TO1=C34,BAS=0")
        checkErrDco = 0
        Analisi(3)
        Assert.Equal(1, checkErrDco)
    End Sub

    <Fact>
    Public Sub Una_fascia_di_eta_senza_popolazione_non_conta()
        ' No residents aged 85 and over (test 10) or 10-14 (test 14): the rates come from the other classes.
        EseguiSql(cartella & "crdata01.mdb", "UPDATE tblPopolazione SET NUM=0 WHERE FAS IN (3, 18)")
        Dati("45*TO1=C16,FAS=16 3*FAS=1 2*FAS=2")
        Assert.StartsWith("   001) Stomaco, maschi: tasso standardizzato (x 100.000) (18 - 18.57)", Analisi(10)(0))
        Assert.StartsWith("   001) Tutti i tumori infantili (0-14 anni) (", Analisi(14)(0))
    End Sub

    <Fact>
    Public Sub Dopo_un_errore_il_report_si_puo_riaprire()
        ' Without tblDati every test stops on its first query, the error answered No: each still writes its
        ' title and closes the report, so the next test (and test 1 again after test 19) can open it.
        EseguiSql(cartella & "crdata01.mdb", "ALTER TABLE tblDati RENAME TO tblAltro")
        For Each numero In Enumerable.Range(1, 19).Concat({1})
            Analisi(numero, riuscita:=False)
            Assert.Matches(numero & " [A-Z].*:$", numero & " " & File.ReadAllText(report).Trim())
        Next
    End Sub
End Class
