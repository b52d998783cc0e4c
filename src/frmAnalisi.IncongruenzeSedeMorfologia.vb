Imports System.Data.OleDb

Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

#Region "Test 17 - Percentuale di incongruenze sede-morfologia"
    ''' <summary>
    ''' Test su incongruenze sede-morfologia
    ''' </summary>
    ''' <param name="LessOrEqual">Valore di ritorno della proc.chiamante</param>
    ''' <param name="GreatOrEqual">Valore di ritorno della proc. chiamante</param>
    Public Function Test17(Optional ByRef LessOrEqual As Boolean = False, Optional ByRef GreatOrEqual As Boolean = False) As Boolean
        On Error GoTo errTest17

        ' File 8 stays open in append mode for the whole test and is closed only on the normal
        ' exit.
        FileOpen(8, NomeFileOut, OpenMode.Append)

        Dim cmdTmp As OleDbCommand 'oggetto OleDbcommand che recupera informazioni
        Dim ExactTest As Single 'Risultato del test esatto di Fisher
        Dim IDTest As Integer 'Chiave di accesso della tabella tblTest slot delle opzioni (sistema Exxxxx)
        Dim NTestTotGruppo As Integer
        Dim NTestSupGruppo As Integer
        Dim PunteggioMaxGruppo As Integer
        Dim Tasso As Single 'Tasso osservato nel sistema soggetto a verifica
        Dim rdrNumDen As OleDbDataReader 'lettore delle tblTestXXXNum e tblTestXXXDen

        Dim OKVal As Boolean
        Dim np As Integer
        Dim dp As Integer
        Dim i As Integer
        Dim i2 As Integer

        PrintLine(8, "")
        PrintLine(8, "ANALISI DELLE INCONGRUENZE SEDE-MORFOLOGIA (CONTROLLI HAEMACARE/EUROCARE):")

        IDTest = 17
        i2 = 0
        i = 0
        ' The running totals are cumulative over all tests, so this group's figures are the
        ' differences from these starting values.
        NTestTotGruppo = NTest
        NTestSupGruppo = NTestSup
        PunteggioMaxGruppo = PuntiPoss

        'Creazione tabella tblTest adeguata in tblTest
        SistemaNumDen(Format(IDTest, "00"), False, True)

        ' Ordering by NCheck makes the progress bar advance in step.
        cmdTmp = New OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti FROM tblTest" & Format(IDTest, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        rdrNumDen = cmdTmp.ExecuteReader 'carica il lettore con i controlli da effettuare
        ' This count ignores SistemaExtra. Every NCheck must stay within it, because each NCheck
        ' is assigned to pBar.Value.
        cmdTmp = New OleDbCommand("SELECT count(*) FROM tblTest" & Format(IDTest, "00"), dbCon)

        'Impostazione della ProgressBar
        pBar.Maximum = cmdTmp.ExecuteScalar
        pBar.Visible = True

        'inserimento nella status bar
        lbltsCommento.Text = chkObj(IDTest).Text

        Do While rdrNumDen.Read
            'Acquisizione PunteggioMax e Incrementa PunteggioMax
            NTest = NTest + 1
            ' The maximum score grows by the points of each check read, whether or not it passes.
            PuntiPoss += rdrNumDen.GetValue(6)

            'Status ProgresisBar
            pBar.Value = rdrNumDen.GetValue(0)

            'Step 0 - Condizione di accettabilità negativa

            'Determinazione del Numeratore
            cmdTmp = New OleDbCommand("SELECT count(IDC) FROM tblDati" & _
                                        " WHERE " & _
                                        "ANN>=? " & _
                                        " AND ANN<=? AND (" & rdrNumDen.GetValue(2) & ")", db)
            ' OleDb binds "?" parameters by position, so Anno1 must be added before Anno2; the
            ' names are not used.
            cmdTmp.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            cmdTmp.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            ' SQLNUM and SQLDEN come from the test table and are inserted into the query text as
            ' they are.
            np = cmdTmp.ExecuteScalar

            'Setup della condizione di validità dei valori della tabella
            OKVal = True

            'Determinazione del Denominatore
            cmdTmp = New OleDbCommand("SELECT count(IDC) FROM tblDati" & _
                                     " WHERE " & _
                                     "ANN>=? " & _
                                     " AND ANN<=? AND (" & rdrNumDen.GetValue(3) & ")", db)
            cmdTmp.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            cmdTmp.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            dp = cmdTmp.ExecuteScalar

            OKVal = True

            'Step 1 - Verifica la presenza di Valori msp da testare
            '-----------------------------------------------------------------------
            'Verifica assenza di denominatore
            If dp <> 0 Then
                'Calcolo del tasso osservato nel sistema soggetto a verifica
                Tasso = Math.Round(np / dp * 100, 1)
                'Verifica del numeratore rispetto a min e max
                If Not rdrNumDen.IsDBNull(4) Then
                    ' Tasso is a percentage rounded to one decimal, for example 3 of 40 gives 7.5.
                    ' A null MinVal or MaxVal skips that bound, and each violated bound adds one
                    ' to checkErr.
                    If CSng(rdrNumDen.GetValue(4)) > Tasso Then
                        OKVal = False
                        'Aggiornamento manuale dell'errore
                        checkErr += 1
                    End If
                End If
                If Not rdrNumDen.IsDBNull(5) Then
                    If CSng(rdrNumDen.GetValue(5)) < Tasso Then
                        OKVal = False
                        checkErr += 1
                    End If
                End If
            Else
                ' -1 marks a missing denominator and is printed as "n.d." in the report lines.
                Tasso = -1
            End If

            'Calcola il numeratore sistema originale
            'nota ogni TEST è stato predisposto per generare un l'indice in uscita in punti
            'gli output del test devono essere forniti obbligatoriamente numeratore e denominatore
            ExactTest = FisherTest(Numeratori(rdrNumDen.GetValue(0)), Denominatori(rdrNumDen.GetValue(0)) - Numeratori(rdrNumDen.GetValue(0)), np, dp - np, False, True)

            'Step 2  - Condizione di accettabilità 
            '-----------------------------------------------------------------------
            'Sequenza di test per l'accettabilità
            'il sistema risuta positivo al test:
            'se p-value è superiore a 0.05
            'Ovvero
            'p-value >= 0 e Tasso del Sistema analizzato < al Tasso di riferimento (LessOrEqual)
            'Ovvero
            'p-value >= 0 e Tasso del Sistema analizzato > al Tasso di riferimento (GreatOrEqual)
            '-----------------------------------------------------------------------
            If (ExactTest >= 0.05 Or (ExactTest >= 0 And Tasso < Numeratori(rdrNumDen.GetValue(0)) / Denominatori(rdrNumDen.GetValue(0)) * 100) And LessOrEqual) _
            Or (ExactTest >= 0 And Tasso > Numeratori(rdrNumDen.GetValue(0)) / Denominatori(rdrNumDen.GetValue(0)) * 100 And GreatOrEqual) Then
                'Aggiorna Risultato del Controllo
                If OKVal = False Then
                    ' A passed test takes back an error already counted against MinVal or MaxVal.
                    checkErr -= 1
                End If
                'Aggiorna Punteggio del sistema
                Punti = Punti + rdrNumDen.GetValue(6)
                'incremento del numero dei test accettabili o non rifiutabili
                NTestSup += 1
                ' i counts the tests passed in this group, and i2 sums the points this group
                ' actually earned.
                i += 1
                i2 += rdrNumDen.GetValue(6)
                'in df verrà inserita la dicitura (si/no)
                PrintLine(8, "   " & Format(rdrNumDen.GetValue(0), "000") & ") " & rdrNumDen.GetValue(1) & " (" & IIf(Tasso <> -1, Tasso & "%", "n.d.") & " - " & Math.Round(Numeratori(rdrNumDen.GetValue(0)) / Denominatori(rdrNumDen.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(ExactTest, 3) & IIf(OKVal = True, "", " *** VALORE FUORI LIMITI ***"))

                'Scrittura dell'errore nel file chiave-valore
                If actChiaviL Then
                    ' The arguments are the check number, test code, "A", points awarded and
                    ' maximum points.
                    ScriviChiaviL(rdrNumDen.GetValue(0), Format(IDTest, "00"), "A", rdrNumDen.GetValue(6), rdrNumDen.GetValue(6))
                End If

                'Step 3  - Condizione di accettabilità condizionata
                'simile al punteggio premiale
                'Il test è accettabile con punteggio pari 1/2 di quello assegnato per il test accettato
                'se il p-value >= 0.01 e <0.05
            ElseIf ExactTest >= 0.01 Or (Tasso < Numeratori(rdrNumDen.GetValue(0)) / Denominatori(rdrNumDen.GetValue(0)) * 100) And LessOrEqual _
            Or (Tasso > Numeratori(rdrNumDen.GetValue(0)) / Denominatori(rdrNumDen.GetValue(0)) * 100) And GreatOrEqual Then
                'Aggiorna Punteggio del sistema
                Punti = Punti + Fix(rdrNumDen.GetValue(6) / 2) - IIf(OKVal = True, 0, rdrNumDen.GetValue(6))
                'incremento del numero dei test accettabili o non rifiutabili
                NTestSup += 1
                i += 1
                ' A conditional pass scores half the points, truncated, minus the full points if
                ' out of limits. For example, with 5 points it is Fix(2.5) = 2, or 2 - 5 = -3.
                i2 += Fix(rdrNumDen.GetValue(6) / 2) - IIf(OKVal = True, 0, rdrNumDen.GetValue(6))
                'in df verrà inserita la dicitura (si/cond)
                PrintLine(8, " ! " & Format(rdrNumDen.GetValue(0), "000") & ") " & rdrNumDen.GetValue(1) & " (" & IIf(Tasso <> -1, Tasso & "%", "n.d.") & " - " & Math.Round(Numeratori(rdrNumDen.GetValue(0)) / Denominatori(rdrNumDen.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(ExactTest, 3) & IIf(OKVal = True, "", " *** VALORE FUORI LIMITI ***"))

                'Scrittura dell'errore nel file chiave-valore
                If actChiaviL Then
                    ScriviChiaviL(rdrNumDen.GetValue(0), Format(IDTest, "00"), "A", CInt(Fix(rdrNumDen.GetValue(6) / 2) - IIf(OKVal = True, 0, rdrNumDen.GetValue(6))), rdrNumDen.GetValue(6))
                End If
            Else
                'Aggiorna Score del sistema
                Punti = Punti - IIf(OKVal = True, 0, rdrNumDen.GetValue(6))
                ' A failed test scores nothing, or loses its full points if its rate is out of
                ' limits.
                i2 = i2 - IIf(OKVal = True, 0, rdrNumDen.GetValue(6))
                'in df verrà inserita la dicitura (no)
                PrintLine(8, "!!!" & Format(rdrNumDen.GetValue(0), "000") & ") " & rdrNumDen.GetValue(1) & " (" & IIf(Tasso <> -1, Tasso & "%", "n.d.") & " - " & Math.Round(Numeratori(rdrNumDen.GetValue(0)) / Denominatori(rdrNumDen.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(ExactTest, 3) & IIf(OKVal = True, "", " *** VALORE FUORI LIMITI ***"))

                'Scrittura dell'errore nel file chiave-valore
                If actChiaviL Then
                    ScriviChiaviL(rdrNumDen.GetValue(0), Format(IDTest, "00"), "A", -IIf(OKVal = True, 0, rdrNumDen.GetValue(6)), rdrNumDen.GetValue(6))
                End If
            End If

            'Status Form
            Application.DoEvents()
        Loop

        'min e max da valutare
        txtObj(0, IDTest).Text = NTestSup - NTestSupGruppo
        ' Failures in this group are the new tests minus the new passes.
        txtObj(1, IDTest).Text = NTest - NTestSup - (NTestTotGruppo - NTestSupGruppo)
        txtObj(0, IDTest).BackColor = System.Drawing.Color.Honeydew
        txtObj(1, IDTest).BackColor = System.Drawing.Color.LavenderBlush

        'Scrittura risultati test
        'Aggiunta del punteggio - 
        PrintLine(8, "")
        'inserimento del punteggio a tutti i test e del gruppo (serve per grid)
        PrintLine(8, "Test superati: " & i & "/" & NTest - NTestTotGruppo & " (benchmark: " & i2 & "/" & PuntiPoss - PunteggioMaxGruppo & ")")

        ' TestGap is the number of points this group fell short of its maximum.
        TestNome(IDTest) = "Test " & IDTest & ". Percentuale di incongruenze sede-morfologia"
        'Memorizza la differenza che si è ottenuta dal massimo
        TestGap(IDTest) = PuntiPoss - PunteggioMaxGruppo - i2
        'Status ProgressBar
        pBar.Value = pBar.Maximum
        'azzeramento statusbar e variabile commento
        lbltsCommento.Text = ""

        'Status Form
        Application.DoEvents()

        'Conta gli errori e calcola il punteggio
        checkAcc += i2
        ' checkAccT receives this group's maximum points, and checkAcc (above) the points earned.
        checkAccT += PuntiPoss - PunteggioMaxGruppo

        FileClose(8)
        rdrNumDen.Close()
        Test17 = True 'Restituisce un risultato positivo
        Exit Function

errTest17:
        If (ErrGest("errTest17")) Then
            ' ErrGest decides whether to retry; Resume re-runs the statement that raised the
            ' error, and otherwise the function returns False.
            Resume
        End If
        FileClose(8)
        If Not rdrNumDen Is Nothing Then rdrNumDen.Close()
        Test17 = False
    End Function
#End Region

End Class
