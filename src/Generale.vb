' Holds the program's shared state, its startup routine and the numeric helpers for significance
' tests on counts and proportions. Main runs first: it loads the settings into the act* globals,
' tries the connection-string prefixes on two database files, and leaves the connections open in
' db and dbCon for later lookups such as ConvertiICD10. The proportion tests (DiffProp and its
' variants) get exact binomial limits from BinomLow and BinomHigh, which bisect over BinomP;
' FisherTest sums hypergeometric terms built from LnFattSt; and the Poisson branches use LnFatt.
' FisherTest depends on actCorr and actCorrV, so LeggiSettaggiINI must have run before it.
Imports System.Data.OleDb
Imports System.Globalization
Module Generale
    Public FileCasi As String
    Public DirCasi As String
    ''' <summary>
    ''' Selects how FisherTest rescales the exposed row. 1 makes its total actCorrV times the
    ''' unexposed total, 2 makes its total actCorrV, and 3 tries 1, 2 or 3 times the unexposed
    ''' total. Any other value leaves the table unscaled.
    ''' </summary>
    Public actCorr As Integer
    Public actCorrV As Long
    Public dtfi As DateTimeFormatInfo = New CultureInfo("it-IT").DateTimeFormat
    ''' <summary>
    ''' Connection-string prefixes indexed by ProvaConnessioni's Tentativo; the file path and a
    ''' closing semicolon are appended to each one.
    ''' </summary>
    Public Connessione(2) As String
    Public dbExt2 As OleDbConnection
    Public ds As DataSet

    Public db As OleDbConnection
    Public dbCon As OleDbConnection
    Public rsTab As DataTable
    Public Const NCAMPI As Short = 9 's/c
    Public Const NCAMPIM As Short = 5 's/c
    Public Const NCAMPIP As Short = 3 's/c
    Public AnnoMin As String
    Public AnnoMax As String
    Public Importati As Integer
    Public ImportatiM As Integer
    Public ImportatiP As Integer
    Public AnnoMinM As String
    Public AnnoMaxM As String
    Public AnnoMinP As String
    Public AnnoMaxP As String
    Public strTabCasi As String
    Public strTabMorti As String
    Public strTabPopolazione As String
    Public checkAcc As Integer 'casi accertati non importati
    Public checkAtt As Integer 'casi attesi non importati
    Public checkAccT As Integer 'casi accertati totali
    Public checkAttT As Integer 'casi attesi totali
    Public checkErr As Integer 'casi errati
    Public checkErrG As Integer 'casi errati con diagnosi generata da comune as failed geocoding
    Public checkErrDco As Integer 'casi errati con diagnosi generici o di decesso
    Public actAuto As Boolean
    Public actEsclC As Boolean
    Public actEsclV As Boolean
    Public actEsclE As Boolean
    Public actEsclM As Boolean
    Public actFoll As String
    Public actRT As String
    Public actRTS As String
    Public actPeso As Long
    Public actChiaviL As Boolean 'se true nuove variabili chiavi, false vecchie variabili
    '######################################
    Public PopStd(18) As Integer
    '######################################
    Public Declare Function ShellExecute Lib "shell32.dll" _
        Alias "ShellExecuteA" _
        (ByVal hwnd As Integer, _
        ByVal lpOperation As String, _
        ByVal lpFile As String, _
        ByVal lpParameters As String, _
        ByVal lpDirectory As String, _
        ByVal nShowCmd As Integer) As Integer

    Public Sub Main()

        Dim strDir As String
        Dim strDB As String

        ' From here on, any runtime error jumps to ErrMain, where the user can retry the failing
        ' statement or end the program.
        On Error GoTo ErrMain
        Dim FormAvvio = New frmSplash
        FormAvvio.Show()

        FormAvvio.Opacity = 1
        Application.DoEvents()

        Connessione(0) = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
        Connessione(1) = "Driver={Microsoft Access Driver (*.mdb)};DBQ="
        Connessione(2) = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source="
        ' Elements 1 to 18 are weights that add up to 100 (8 + ten 7s + 6 + 5 + 4 + 3 + 2 + 1 +
        ' 1), and element 0 holds that total.
        PopStd(0) = 100
        PopStd(1) = 8
        PopStd(2) = 7
        PopStd(3) = 7
        PopStd(4) = 7
        PopStd(5) = 7
        PopStd(6) = 7
        PopStd(7) = 7
        PopStd(8) = 7
        PopStd(9) = 7
        PopStd(10) = 7
        PopStd(11) = 7
        PopStd(12) = 6
        PopStd(13) = 5
        PopStd(14) = 4
        PopStd(15) = 3
        PopStd(16) = 2
        PopStd(17) = 1
        PopStd(18) = 1

        ' Each stage sets a message, advances the progress bar and lowers the opacity; DoEvents
        ' lets the splash repaint before the next blocking step.
        FormAvvio.Commento.Text = "Caricamento settaggi iniziali in corso..."
        FormAvvio.ProgressBar1.Value = 15
        FormAvvio.Opacity = 0.95
        Application.DoEvents()

        ' The act* globals must be filled before any test runs, because FisherTest reads actCorr
        ' and actCorrV.
        LeggiSettaggiINI()

        DirCasi = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\"

        actChiaviL = False
        ' The stored path defaults to "0" when missing. It is rewritten in upper case when missing
        ' or when it differs from the current folder, compared without regard to case, so moving
        ' the program updates it.
        strDir = GetSetting(My.Application.Info.AssemblyName, "Startup", "PathName", "0")
        If (strDir = "0") Or (UCase(strDir) <> UCase(My.Application.Info.DirectoryPath)) Then
            SaveSetting(My.Application.Info.AssemblyName, "Startup", "PathName", UCase(My.Application.Info.DirectoryPath))
        End If

        My.Settings.Apertura_default = "0"
        AnnoMin = My.Settings.Casi_AnnoMin
        AnnoMax = My.Settings.Casi_AnnoMax
        strTabCasi = My.Settings.Casi_Tabella
        ' An empty stored range becomes the sentinel pair 9999/0, which any real year lies inside;
        ' the same rule is repeated for the second and third range.
        If AnnoMin = "" Then AnnoMin = "9999"
        If AnnoMax = "" Then AnnoMax = "0"
        AnnoMinM = My.Settings.Decessi_AnnoMin
        AnnoMaxM = My.Settings.Decessi_AnnoMax
        strTabMorti = My.Settings.Decessi_Tabella
        If AnnoMinM = "" Then AnnoMinM = "9999"
        If AnnoMaxM = "" Then AnnoMaxM = "0"
        AnnoMinP = My.Settings.Popolazione_AnnoMin
        AnnoMaxP = My.Settings.Popolazione_AnnoMax
        strTabPopolazione = My.Settings.Popolazione_Tabella
        If AnnoMinP = "" Then AnnoMinP = "9999"
        If AnnoMaxP = "" Then AnnoMaxP = "0"

        FormAvvio.Commento.Text = "Connessioni in corso..."
        FormAvvio.ProgressBar1.Value = 30
        FormAvvio.Opacity = 0.9
        Application.DoEvents()


        db = New OleDbConnection()

        strDB = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\CheckSOLVOLIN\crdata01.mdb"

        ' The providers are tried in the order 2, 0, 1. The first one that opens the file is kept,
        ' and if none works the program shows the path and ends at once.
        If ProvaConnessioni(2, strDB) = True Then
            db.ConnectionString = Connessione(2) & strDB & ";"
        Else
            If ProvaConnessioni(0, strDB) = True Then
                db.ConnectionString = Connessione(0) & strDB & ";"
            Else
                If ProvaConnessioni(1, strDB) = True Then
                    db.ConnectionString = Connessione(1) & strDB & ";"
                Else
                    MsgBox("Impossibile connettersi al file " & strDB, MsgBoxStyle.Critical)
                    End
                End If
            End If
        End If
        ' This connection stays open for the whole run; GetDataOledb reuses an open connection
        ' without closing it.
        db.Open()

        FormAvvio.Commento.Text = "Connessioni in corso..."
        FormAvvio.ProgressBar1.Value = 40
        FormAvvio.Opacity = 0.8
        Application.DoEvents()

        dbCon = New OleDbConnection()
        ' dbCon is the connection that ConvertiICD10 queries; it is chosen with the same fallback
        ' order as db.
        strDB = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\CheckSOLVOLIN\CRconfig01.mdb;"

        If ProvaConnessioni(2, strDB) = True Then
            dbCon.ConnectionString = Connessione(2) & strDB & ";"
        Else
            If ProvaConnessioni(0, strDB) = True Then
                dbCon.ConnectionString = Connessione(0) & strDB & ";"
            Else
                If ProvaConnessioni(1, strDB) = True Then
                    dbCon.ConnectionString = Connessione(1) & strDB & ";"
                Else
                    MsgBox("Impossibile connettersi al file " & strDB, MsgBoxStyle.Critical)
                    End
                End If
            End If
        End If
        dbCon.Open()

        FormAvvio.Commento.Text = "Connessioni in corso..."
        FormAvvio.ProgressBar1.Value = 50
        FormAvvio.Opacity = 0.75
        Application.DoEvents()

        FormAvvio.Commento.Text = "Connessioni in corso..."
        FormAvvio.ProgressBar1.Value = 60
        FormAvvio.Opacity = 0.7
        Application.DoEvents()

        FormAvvio.Commento.Text = "Caricato."
        FormAvvio.ProgressBar1.Value = 100
        Application.DoEvents()

        FormAvvio.Close()

        ' Return skips the ErrMain handler below it, which is reached only through On Error.
        Return

' Yes makes Resume run the failing statement again, so a file that was locked can be retried; No
' ends the process.
ErrMain:
        If (ErrGest("Errore, file di configurazione mancanti o non disponibili." & vbCr & _
        "L'applicazione verrà terminata")) Then
            Resume
        Else
            End
        End If
    End Sub
    ''' <summary>
    ''' Shows the message together with Err.Number and Err.Description of the error being handled,
    ''' and returns True only when the user answers Yes.
    ''' </summary>
    Function ErrGest(ByRef NomeErr As String) As Boolean
        Dim i As Integer
        i = MsgBox("Errore! (" & NomeErr & ")" & vbCr & _
                  "Numero dell'errore:" & Err.Number & vbCr & _
                  "Descrizione dell'errore:" & vbCr & Err.Description & vbCr & _
                  vbCr & "RIPROVARE?", MsgBoxStyle.YesNo)
        If i = MsgBoxResult.Yes Then
            ErrGest = True
        Else
            ErrGest = False
        End If
    End Function
    ''' <summary>
    ''' Returns True when the confidence interval for Observed/Expected contains 1 and False when it
    ''' excludes 1. The limits come from cube-root approximations on Observed for the lower limit
    ''' and Observed+1 for the upper. Example: Observed=4, Expected=2, z=1.96 gives RR=2, lower
    ''' 2·0.646³≈0.54 and upper 2·1.25·1.270³≈5.12; that range contains 1, so the result is True.
    ''' </summary>
    Public Function ControllaSIR(ByRef Observed As Integer, ByRef Expected As Single, ByRef z As Single) As Boolean
        'verifica se è significativo: se è significativo allora il SIR non cade nell'intervallo di confidenza
        'Se l'intervallo di confidenza include 1 è non significativo

        Dim RR As Single
        Dim Est As Single
        Dim Sup As Single
        ControllaSIR = True
        ' With no observed cases no interval is built and the result stays True.
        If Observed <> 0 Then
            RR = Observed / Expected
            Est = (1 - 1 / (9 * Observed) - z / (3 * Observed ^ 0.5)) ^ 3
            Sup = ((Observed + 1) / Observed) * (1 - (1 / (9 * (Observed + 1))) + z / (3 * (Observed + 1) ^ (0.5))) ^ 3
            Est = RR * Est
            Sup = RR * Sup
            If Est > 1 Or Sup < 1 Then 'l'intervallo del RR NON comprende 1, quindi è significativo
                ControllaSIR = False
            End If
        End If
    End Function
    ''' <summary>
    ''' Exact Fisher test on the 2x2 table (a b / c d), with the exposed row c, d rescaled first
    ''' according to actCorr.
    ''' </summary>
    Function FisherTest(ByVal c As Integer, ByVal d As Integer, ByVal a As Integer, ByVal b As Integer, ByVal LeftTail As Boolean, ByVal RightTail As Boolean) As Double
        'c=num. esposti malati
        'd=num. esposti non malati
        'a=num. non esposti malati
        'b=num. non esposti non malati
        Dim N1 As Integer
        Dim N0 As Integer
        Dim M1 As Integer
        Dim M0 As Integer
        Dim ProbS As Double
        Dim ProbTS As Double
        Dim ProbT As Double
        Dim ProbOM As Double
        Dim ProbOT As Double
        Dim nn As Integer
        Dim x As Double
        Dim CorrPerfetta As Double 's/c
        Dim coeffP As Double 's/c
        Dim PosiS(4) As Integer
        Dim PosiT(4) As Integer
        Dim PosiST(4) As Integer
        ProbS = 0
        ProbT = 0
        ' Before rescaling, N1 is the total of the unexposed row (a+b) and N0 the total of the
        ' exposed row (c+d); the scale factors divide by N0.
        N1 = a + b
        N0 = c + d
        'calcolo riduzione coeff prob (solo x fisher mod.)
        CorrPerfetta = 1
        ' Example for case 3 with a=10, b=90, c=5, d=995: the factor 100/1000=0.1 gives c·0.1=0.5,
        ' which is ≤4, so it moves to 0.2, where c·0.2=1, still ≤4, and so it ends at 0.3 without
        ' testing that value again.
        Select Case actCorr
            Case 1
                CorrPerfetta = (N1 * actCorrV) / N0
            Case 2
                CorrPerfetta = actCorrV / N0
            Case 3
                CorrPerfetta = (N1 * 1) / N0
                If c * CorrPerfetta <= 4 Or d * CorrPerfetta <= 4 Then
                    CorrPerfetta = (N1 * 2) / N0
                    If c * CorrPerfetta <= 4 Or d * CorrPerfetta <= 4 Then
                        CorrPerfetta = (N1 * 3) / N0
                    End If
                End If
        End Select
        'scelgo la tabella con prob. più piccola
        PosiS(1) = a
        PosiS(2) = b
        ' Assigning the Double product to an Integer cell rounds to the nearest whole number, with
        ' halves going to the even neighbour. With the factor 0.3 above, c=5 becomes 1.5→2 and
        ' d=995 becomes 298.5→298.
        PosiS(3) = c * CorrPerfetta
        PosiS(4) = d * CorrPerfetta
        ' PosiT keeps the scaled observed table for the tail comparisons, while PosiS is
        ' overwritten on every pass of the loop.
        PosiT(1) = a
        PosiT(2) = b
        PosiT(3) = c * CorrPerfetta
        PosiT(4) = d * CorrPerfetta
        'ricalcolo nuovi tot. nelle tabelle
        N1 = PosiT(1) + PosiT(2)
        N0 = PosiT(3) + PosiT(4)
        M1 = PosiT(1) + PosiT(3)
        M0 = PosiT(2) + PosiT(4)
        'facendo la tavola troviamo i numeri ammessi
        If N1 <= M1 Then
            PosiST(1) = N1
        Else
            PosiST(1) = M1
        End If
        If N1 <= M0 Then
            PosiST(2) = N1
        Else
            PosiST(2) = M0
        End If
        If M1 <= N0 Then
            PosiST(3) = M1
        Else
            PosiST(3) = N0
        End If
        If M0 <= N0 Then
            PosiST(4) = M0
        Else
            PosiST(4) = N0
        End If
        nn = PosiT(1) + PosiT(2) + PosiT(3) + PosiT(4)
        'imposto solo il valore della prima frequenza, quella che definisce le altre
        x = 1
        'cerco la prob. minima
        ProbTS = 0
        ' The shared part of the hypergeometric probability, ln(N1!·N0!·M1!·M0!/nn!). Each table's
        ' probability is then the exponential of this minus the log-factorials of its four cells.
        coeffP = LnFattSt(N1) + LnFattSt(N0) + LnFattSt(M1) + LnFattSt(M0) - LnFattSt(nn)
        ' Probability of the observed (scaled) table; it sets the cutoff for the two-tailed sum.
        ProbOM = Math.Exp(coeffP - LnFattSt(PosiS(1)) - LnFattSt(PosiS(2)) - LnFattSt(PosiS(3)) - LnFattSt(PosiS(4))) 'prob this table
        Dim I As Integer
        ' The first cell starts where the fourth (M0 - N1 + i) stops being negative.
        For i = Math.Max(0, N1 - M0) To PosiST(x)
            Select Case x
                Case 1
                    PosiS(1) = i
                    PosiS(2) = N1 - i
                    PosiS(3) = M1 - i
                    PosiS(4) = M0 - PosiS(2)
                Case 2
                    PosiS(2) = i
                    PosiS(1) = N1 - i
                    PosiS(3) = M1 - PosiS(1)
                    PosiS(4) = M0 - i
                Case 3
                    PosiS(3) = i
                    PosiS(1) = M1 - i
                    PosiS(2) = N1 - PosiS(1)
                    PosiS(4) = N0 - i
                Case 4
                    PosiS(4) = i
                    PosiS(2) = M0 - i
                    PosiS(1) = N1 - PosiS(2)
                    PosiS(3) = N0 - i
            End Select
            ProbOT = Math.Exp(coeffP - LnFattSt(PosiS(1)) - LnFattSt(PosiS(2)) - LnFattSt(PosiS(3)) - LnFattSt(PosiS(4)))
            ' The left tail collects the tables whose first cell is at most the observed one. The
            ' clamp absorbs rounding from the Single-precision log-factorials, which can push a
            ' sum slightly past 1.
            If i <= PosiT(x) Then
                ProbT = ProbT + (ProbOT)
                If ProbT > 1 Then
                    ProbT = 1
                End If
            End If

            ' The right tail collects the tables whose first cell is at least the observed one;
            ' the observed table counts in both tails.
            If i >= PosiT(x) Then
                ProbS = ProbS + (ProbOT)
                If ProbS > 1 Then
                    ProbS = 1
                End If
            End If
            ' The two-tailed sum takes every table that is no more likely than the observed one.
            ' Ties depend on exact floating-point equality of the log sums.
            If ProbOT <= ProbOM Then
                ProbTS = ProbTS + ProbOT
                If ProbTS > 1 Then ProbTS = 1
            End If
        Next
        ' Example with a=3, b=1, c=1, d=3 and no rescaling: the first cell runs from 0 to 4 with
        ' probabilities 1, 16, 36, 16, 1 over 70. The right tail is 17/70≈0.243, the left tail
        ' 69/70≈0.986 and the two-tailed sum 34/70≈0.486. Setting both tail flags, or neither,
        ' returns the two-tailed value.
        If RightTail = True And LeftTail = False Then 'test 1 sola coda
            FisherTest = ProbS
        Else
            If LeftTail = True And RightTail = False Then 'test 1 sola coda
                FisherTest = ProbT
            Else 'test 2 code
                FisherTest = ProbTS
            End If
        End If
        Exit Function
ERRORE:
        MsgBox(Err.Description)
        Resume
    End Function
    ''' <summary>
    ''' Adds ln d for d from n down to 2, so n of 0, 1 or any negative value gives 0; for example
    ''' n=4 gives ln4+ln3+ln2≈3.178. The loop runs in time proportional to n.
    ''' </summary>
    Function LnFatt(ByRef n As Integer) As Single

        Dim d As Integer
        Dim Valore As Single
        Valore = 0
        If n > 1 Then
            Valore = Math.Log(n)
            For d = n - 1 To 2 Step -1
                Valore = Valore + Math.Log(d)
            Next d
        End If
        LnFatt = Valore
        Exit Function
ERRORE:
        MsgBox(Err.Description)
        Resume
    End Function
    ''' <summary>
    ''' A lookup of ln(n!) for n up to 100, matching LnFatt's sums to Single precision, which avoids
    ''' looping inside FisherTest's inner loop.
    ''' </summary>
    Function LnFattSt(ByRef n As Integer) As Single
        Select Case n
            Case 0, 1
                LnFattSt = 0
            Case 2
                LnFattSt = 0.69314718
            Case 3
                LnFattSt = 1.79175947
            Case 4
                LnFattSt = 3.17805383
            Case 5
                LnFattSt = 4.78749174
            Case 6
                LnFattSt = 6.5792512
            Case 7
                LnFattSt = 8.52516136
            Case 8
                LnFattSt = 10.6046029
            Case 9
                LnFattSt = 12.8018275
            Case 10
                LnFattSt = 15.1044125
            Case 11
                LnFattSt = 17.5023078
            Case 12
                LnFattSt = 19.9872145
            Case 13
                LnFattSt = 22.5521639
            Case 14
                LnFattSt = 25.1912212
            Case 15
                LnFattSt = 27.8992714
            Case 16
                LnFattSt = 30.6718601
            Case 17
                LnFattSt = 33.5050735
            Case 18
                LnFattSt = 36.3954452
            Case 19
                LnFattSt = 39.3398841
            Case 20
                LnFattSt = 42.3356164
            Case 21
                LnFattSt = 45.380139
            Case 22
                LnFattSt = 48.4711814
            Case 23
                LnFattSt = 51.6066755
            Case 24
                LnFattSt = 54.7847293
            Case 25
                LnFattSt = 58.0036052
            Case 26
                LnFattSt = 61.2617026
            Case 27
                LnFattSt = 64.5575387
            Case 28
                LnFattSt = 67.8897431
            Case 29
                LnFattSt = 71.257038
            Case 30
                LnFattSt = 74.6582363
            Case 31
                LnFattSt = 78.0922235
            Case 32
                LnFattSt = 81.557959
            Case 33
                LnFattSt = 85.0544708
            Case 34
                LnFattSt = 88.5808275
            Case 35
                LnFattSt = 92.1361756
            Case 36
                LnFattSt = 95.7196945
            Case 37
                LnFattSt = 99.3306125
            Case 38
                LnFattSt = 102.968198
            Case 39
                LnFattSt = 106.631762
            Case 40
                LnFattSt = 110.32064
            Case 41
                LnFattSt = 114.034212
            Case 42
                LnFattSt = 117.771881
            Case 43
                LnFattSt = 121.533081
            Case 44
                LnFattSt = 125.317271
            Case 45
                LnFattSt = 129.123933
            Case 46
                LnFattSt = 132.952575
            Case 47
                LnFattSt = 136.802722
            Case 48
                LnFattSt = 140.673923
            Case 49
                LnFattSt = 144.565743
            Case 50
                LnFattSt = 148.477767
            Case 51
                LnFattSt = 152.409593
            Case 52
                LnFattSt = 156.360836
            Case 53
                LnFattSt = 160.331128
            Case 54
                LnFattSt = 164.320112
            Case 55
                LnFattSt = 168.327446
            Case 56
                LnFattSt = 172.3528
            Case 57
                LnFattSt = 176.395838
            Case 58
                LnFattSt = 180.4563
            Case 59
                LnFattSt = 184.533828
            Case 60
                LnFattSt = 188.628173
            Case 61
                LnFattSt = 192.739044
            Case 62
                LnFattSt = 196.866182
            Case 63
                LnFattSt = 201.009316
            Case 64
                LnFattSt = 205.1682
            Case 65
                LnFattSt = 209.342586
            Case 66
                LnFattSt = 213.532237
            Case 67
                LnFattSt = 217.736935
            Case 68
                LnFattSt = 221.956441
            Case 69
                LnFattSt = 226.190548
            Case 70
                LnFattSt = 230.439043
            Case 71
                LnFattSt = 234.701723
            Case 72
                LnFattSt = 238.97838
            Case 73
                LnFattSt = 243.268836
            Case 74
                LnFattSt = 247.572914
            Case 75
                LnFattSt = 251.8904
            Case 76
                LnFattSt = 256.221135
            Case 77
                LnFattSt = 260.564941
            Case 78
                LnFattSt = 264.921661
            Case 79
                LnFattSt = 269.291097
            Case 80
                LnFattSt = 273.673124
            Case 81
                LnFattSt = 278.067574
            Case 82
                LnFattSt = 282.4743
            Case 83
                LnFattSt = 286.893135
            Case 84
                LnFattSt = 291.323944
            Case 85
                LnFattSt = 295.766602
            Case 86
                LnFattSt = 300.220947
            Case 87
                LnFattSt = 304.686859
            Case 88
                LnFattSt = 309.164185
            Case 89
                LnFattSt = 313.652832
            Case 90
                LnFattSt = 318.152649
            Case 91
                LnFattSt = 322.6635
            Case 92
                LnFattSt = 327.185303
            Case 93
                LnFattSt = 331.717896
            Case 94
                LnFattSt = 336.261169
            Case 95
                LnFattSt = 340.815064
            Case 96
                LnFattSt = 345.3794
            Case 97
                LnFattSt = 349.954132
            Case 98
                LnFattSt = 354.5391
            Case 99
                LnFattSt = 359.134216
            Case 100
                LnFattSt = 363.73938
            Case Else
                ' Above 100 it uses Stirling's approximation of ln(n!); the constant is half of
                ' ln(2π).
                LnFattSt = (n + 0.5) * Math.Log(n) - n + 0.918938533204673
        End Select
        Exit Function

ERRORE:
        MsgBox(Err.Description)
        Resume
    End Function
    ''' <summary>
    ''' Builds a two-sided interval at level Signif for K0/N0 and for K1/N1, with half of Signif on
    ''' each side. It returns False when the two intervals overlap and True when they are apart or
    ''' when N1 is 0.
    ''' </summary>
    Function DiffProp(ByRef N0 As Integer, ByRef K0 As Integer, ByRef N1 As Integer, ByRef K1 As Integer, ByRef Signif As Single) As Boolean
        DiffProp = True
        If N1 <> 0 Then
            Dim IC00 As Single
            Dim IC11 As Single
            Dim IC01 As Single
            Dim IC10 As Single
            IC00 = BinomLow(K0, N0, Signif / 2, Signif / 2)
            IC11 = BinomLow(K1, N1, Signif / 2, Signif / 2)
            IC01 = BinomHigh(K0, N0, Signif / 2, Signif / 2)
            IC10 = BinomHigh(K1, N1, Signif / 2, Signif / 2)
            ' Both halves of the Or test the same overlap condition: each interval's lower limit
            ' is at or below the other's upper limit.
            If (IC00 <= IC10 And IC11 <= IC01) Or (IC01 >= IC11 And IC10 >= IC00) Then DiffProp = False
        End If
    End Function
    ''' <summary>
    ''' The reference is given as a percentage ValRif with standard error ESrif, so the binomial
    ''' limits for K1/N1 are multiplied by 100 to be on the same scale.
    ''' </summary>
    Function DiffPropES(ByRef ValRif As Single, ByRef ESrif As Single, ByRef N1 As Integer, ByRef K1 As Integer, ByRef Signif As Single, Optional ByRef SogliaMin As Single = 0, Optional ByRef SogliaMax As Single = 0) As Boolean
        'verifica se è significativa la diff. delle proporzioni tra il valore preso in esame e quello di riferimento
        DiffPropES = True
        If N1 <> 0 Then
            Dim Min0 As Single
            Dim Max1 As Single
            Dim IC00 As Single
            Dim IC11 As Single
            ' When a positive threshold is given and the reference lies beyond it, that side of
            ' the reference interval is opened up to 0 or to 100.
            If SogliaMin > 0 And ValRif < SogliaMin Then
                Min0 = 0
            Else
                ' The multiplier is 1.96 only when Signif equals the Single value 0.05; any other
                ' Signif uses 2.58.
                Min0 = ValRif - IIf(Signif = 0.05F, 1.96, 2.58) * ESrif
            End If
            IC00 = BinomLow(K1, N1, Signif / 2, Signif / 2) * 100
            If SogliaMax > 0 And ValRif > SogliaMax Then
                Max1 = 100
            Else
                Max1 = ValRif + IIf(Signif = 0.05F, 1.96, 2.58) * ESrif
            End If
            IC11 = BinomHigh(K1, N1, Signif / 2, Signif / 2) * 100
            ' Example: ValRif=20, ESrif=2, Signif=0.05 gives 16.08 to 23.92, and K1=30 of N1=100
            ' gives exact limits of about 21.2 to 40.2. The intervals overlap, so the result is
            ' False.
            If (Min0 <= IC11 And IC00 <= Max1) Or (Max1 >= IC00 And IC11 >= Min0) Then DiffPropES = False
        End If
    End Function

    ''' <summary>
    ''' With N0 = 0, DiffPropLow returns 0 and DiffPropHigh returns 1, the full range of a
    ''' proportion, so no call to the binomial search is made.
    ''' </summary>
    Function DiffPropLow(ByRef N0 As Integer, ByRef K0 As Integer, ByRef Signif As Single) As Single
        If N0 = 0 Then
            DiffPropLow = 0
        Else
            DiffPropLow = BinomLow(K0, N0, Signif / 2, Signif / 2)
        End If
    End Function
    Function DiffPropHigh(ByRef N0 As Integer, ByRef K0 As Integer, ByRef Signif As Single) As Single
        If N0 = 0 Then
            DiffPropHigh = 1
        Else
            DiffPropHigh = BinomHigh(K0, N0, Signif / 2, Signif / 2)
        End If
    End Function
    Function DiffPropHR(ByRef N0 As Integer, ByRef K0 As Integer, ByRef N1 As Integer, ByRef K1 As Integer) As Boolean
        DiffPropHR = True
        If N1 <> 0 Then
            Dim E0 As Single
            E0 = K0 / N0
            Dim IC00 As Single
            Dim IC11 As Single
            Dim IC01 As Single
            Dim IC10 As Single
            If E0 < -0.05 Or (E0 < -0.05 And K1 < 10) Then
                Dim Rif As Single
                Rif = E0 * N1
                If Math.Exp(Math.Log(Rif) * K1 - Rif - LnFatt(K1)) > 0.05 Then DiffPropHR = False
            Else
                ' The reference's upper limit uses a 0.005 tail while the other three limits use
                ' 0.025, so the reference interval reaches further upward; the overlap test
                ' matches DiffProp.
                IC00 = BinomLow(K0, N0, 0.025, 0.025)
                IC11 = BinomLow(K1, N1, 0.025, 0.025)
                IC01 = BinomHigh(K0, N0, 0.005, 0.005)
                IC10 = BinomHigh(K1, N1, 0.025, 0.025)
                If (IC00 <= IC10 And IC11 <= IC01) Or (IC01 >= IC11 And IC10 >= IC00) Then DiffPropHR = False
            End If
        End If
    End Function
    Function DiffPropLR(ByRef N0 As Integer, ByRef K0 As Integer, ByRef N1 As Integer, ByRef K1 As Integer) As Boolean
        DiffPropLR = True
        If N1 <> 0 Then
            Dim E0 As Single
            E0 = K0 / N0
            Dim IC00 As Single
            Dim IC11 As Single
            Dim IC01 As Single
            Dim IC10 As Single
            If E0 < -0.05 Or (E0 < -0.05 And K1 < 10) Then
                Dim Rif As Single
                Rif = E0 * N1
                If Math.Exp(Math.Log(Rif) * K1 - Rif - LnFatt(K1)) > 0.05 Then DiffPropLR = False
            Else
                ' This is the mirror of DiffPropHR: here the reference's lower limit uses the
                ' 0.005 tail.
                IC00 = BinomLow(K0, N0, 0.005, 0.005)
                IC11 = BinomLow(K1, N1, 0.025, 0.025)
                IC01 = BinomHigh(K0, N0, 0.025, 0.025)
                IC10 = BinomHigh(K1, N1, 0.025, 0.025)
                If (IC00 <= IC10 And IC11 <= IC01) Or (IC01 >= IC11 And IC10 >= IC00) Then DiffPropLR = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Tests whether K1/N1 lies above the reference proportion K0/N0. When rates are small or
    ''' counts are few it uses a Poisson term; otherwise it compares binomial intervals.
    ''' </summary>
    Function DiffProp0P(ByRef N0 As Integer, ByRef K0 As Integer, ByRef N1 As Integer, ByRef K1 As Integer, ByRef Signif As Single) As Boolean
        DiffProp0P = True
        If N1 <> 0 Then
            Dim E0 As Single
            Dim E1 As Single
            E0 = K0 / N0
            E1 = K1 / N1
            Dim IC00 As Single
            Dim IC11 As Single
            Dim IC01 As Single
            Dim IC10 As Single
            ' In the small-rate branch, a study rate below the reference counts as not significant
            ' at once, so only excesses can give True.
            If E0 < 0.05 Or (E1 < 0.05 And K1 < 10) Then
                If E1 < E0 Then 'pop. più piccola di riferimento, pop diagn con più casi attesi
                    DiffProp0P = False
                Else
                    Dim Rif As Single
                    Rif = E0 * N1
                    ' This is the Poisson probability of exactly K1 events with mean Rif, not a
                    ' tail sum. Example: E0=0.01, N1=200 gives Rif=2, and K1=6 gives
                    ' 2⁶·e⁻²/720≈0.012, which is not above 0.05, so the result stays True.
                    If Math.Exp(Math.Log(Rif) * K1 - Rif - LnFatt(K1)) > 0.05 Then DiffProp0P = False
                End If
            Else
                ' When the reference rate is below 0.2, its interval is replaced by 0 to E0. The
                ' limits are rounded to three decimals before the overlap test.
                IC00 = IIf(E0 < 0.2, 0, Math.Round(BinomLow(K0, N0, Signif / 2, Signif / 2), 3))
                IC11 = Math.Round(BinomLow(K1, N1, Signif / 2, Signif / 2), 3)
                IC01 = IIf(E0 < 0.2, E0, Math.Round(BinomHigh(K0, N0, Signif / 2, Signif / 2), 3))
                IC10 = Math.Round(BinomHigh(K1, N1, Signif / 2, Signif / 2), 3)
                If (IC00 <= IC10 And IC11 <= IC01) Or (IC01 >= IC11 And IC10 >= IC00) Then DiffProp0P = False
            End If
        End If
    End Function
    Function DiffProp1P(ByRef N0 As Integer, ByRef K0 As Integer, ByRef N1 As Integer, ByRef K1 As Integer, ByRef Signif As Single) As Boolean
        'funzione estremamente semplificata, non calcola intervallo confidenza ma solo se è signif oppure no, questo per
        'velocizzare il calcolo della v.p.
        DiffProp1P = True
        If N1 <> 0 Then
            Dim E0 As Single
            Dim E1 As Single
            E0 = K0 / N0
            E1 = K1 / N1
            Dim IC00 As Single
            Dim IC11 As Single
            Dim IC01 As Single
            Dim IC10 As Single
            If E0 < 0.05 Or (E1 < 0.05 And K1 < 10) Then
                Dim Rif As Single
                Rif = E0 * N1
                ' A zero mean would make Math.Log return negative infinity, so it is raised to
                ' 0.01.
                If Rif = 0 Then Rif = 0.01
                ' Mirror of DiffProp0P: only a study rate at or below the reference can give True,
                ' and the Poisson term is compared with Signif instead of a fixed 0.05.
                If E1 > E0 Then 'pop. più grande di riferimento, pop diagn con più casi attesi
                    DiffProp1P = False
                Else
                    If Math.Exp(Math.Log(Rif) * K1 - Rif - LnFatt(K1)) > Signif Then DiffProp1P = False
                End If
            Else
                ' When the reference rate is above 0.8, its interval is replaced by E0 to 1.
                IC00 = IIf(E0 > 0.8, E0, Math.Round(BinomLow(K0, N0, Signif / 2, Signif / 2), 3))
                IC11 = Math.Round(BinomLow(K1, N1, Signif / 2, Signif / 2), 3)
                'ATTENZIONE (più malati) PREVALENZA
                IC01 = IIf(E0 > 0.8, 1, Math.Round(BinomHigh(K0, N0, Signif / 2, Signif / 2), 3))
                IC10 = Math.Round(BinomHigh(K1, N1, Signif / 2, Signif / 2), 3)
                If (IC00 <= IC10 And IC11 <= IC01) Or (IC01 >= IC11 And IC10 >= IC00) Then DiffProp1P = False
            End If
        End If
    End Function
    ''' <summary>
    ''' Bisects for the p at which the chance of vx or more successes out of vN equals PMin, which
    ''' is the exact lower confidence limit. Example: vx=vN=1 with pL=pH=0.025 gives PMin=0.05, and
    ''' P(X≥1)=p, so the result is about 0.05.
    ''' </summary>
    Function BinomLow(ByRef vx As Integer, ByRef vN As Integer, ByRef pL As Double, ByRef pH As Double) As Double
        'restituisce limite inferiore per esatto binomiale vx=num successi, vn=totali, pL=alpha/2
        If vx = 0 Then
            BinomLow = 0
        Else
            Dim X As Integer
            Dim n As Integer
            Dim PLo As Double
            Dim PHi As Double
            Dim PMin As Double
            Dim P As Double
            n = vN
            X = vx
            'se X > N allora cambia la distr.
            Dim sc As Single 'fattore
            sc = 1
            ' A count above its total is handled by searching with x=n and multiplying the result
            ' by vx/vN.
            If vx > vN Then
                sc = vx / vN 'cambio distr. x e N tra loro 
                'inserendo fattore di rapporto 
                X = n
            End If
            ' When x equals n there is no upper limit to spend alpha on, so both tails go to this
            ' side.
            If X = n Then
                PMin = pL + pH
            Else
                PMin = pL
            End If
            PHi = X / n
            P = PHi / 2
            PLo = 0
            ' PHi is the upper bound and PLo the lower bound of the search, starting from x/n and 0.
            ' The search stops once they are within 0.0001.
            While PHi - PLo > 0.0001
                ' A tail probability above PMin means p is still too high, so the upper bound
                ' moves down; otherwise the lower bound moves up.
                If BinomP(n, P, X, vN) > PMin Then
                    PHi = P
                    P = (PLo + P) / 2
                Else
                    PLo = P
                    P = (P + PHi) / 2
                End If
            End While
            ' P is the last midpoint, which lies within the final bracket of width 0.0001 or less.
            BinomLow = sc * P
        End If
    End Function
    ''' <summary>
    ''' Returns the binomial probability of X1 to X2 successes in n trials. The terms are built
    ''' relative to (1-p)^n, so dividing the partial sum by the full sum gives the probability
    ''' without computing (1-p)^n.
    ''' </summary>
    Public Function BinomP(ByRef n As Integer, ByRef p As Double, ByRef X1 As Integer, ByRef X2 As Integer) As Double
        Dim XX As Double
        Dim NS As Double
        Dim ND As Double
        Dim Dist As Double
        Dim SDist As Double
        ' Dist is the odds p/(1-p); the first term (k=0) is 1, and each later term is the previous
        ' one times Dist·(n+1-k)/k, which gives C(n,k)·Dist^k.
        Dist = p / (1 - p)
        XX = 0
        SDist = 1
        NS = 0
        ND = 0
        While XX <= n
            ND = ND + SDist
            If XX >= X1 And XX <= X2 Then
                NS = NS + SDist
            End If
            ' When the running total passes 1e30, all three values are divided by the same amount,
            ' which keeps them from overflowing and leaves the ratio NS/ND unchanged.
            If ND > 1.0E+30 Then
                NS = NS / 1.0E+30
                ND = ND / 1.0E+30
                SDist = SDist / 1.0E+30
            End If
            XX = XX + 1
            SDist = SDist * Dist * (n + 1 - XX) / XX
        End While
        ' Example: n=2 and p=0.5 give the terms 1, 2, 1; with X1=1 and X2=2 the result is 3/4.
        BinomP = NS / ND
    End Function
    ''' <summary>
    ''' Bisects between x/n and 1 for the p at which the chance of at most vx successes equals PMin,
    ''' which is the exact upper limit. A count equal to its total gives 1 directly.
    ''' </summary>
    Function BinomHigh(ByRef vx As Integer, ByRef vN As Integer, ByRef pL As Double, ByRef pH As Double) As Double
        If vx = vN Then
            BinomHigh = 1
        Else
            Dim n As Integer
            Dim X As Integer
            Dim PLo As Double
            Dim PHi As Double
            Dim PMin As Double
            Dim P As Double
            n = vN
            X = vx
            Dim sc As Single 'fattore
            sc = 1
            ' With a count above its total, X becomes n, so BinomP covers every outcome and
            ' returns 1; the search then converges near 1 and the result is about vx/vN.
            If X > n Then
                sc = vx / vN 'cambio distr. x e N tra loro 
                'inserendo fattore di rapporto 
                X = n
            End If
            ' With zero successes there is no lower limit to spend alpha on, so both tails go to
            ' this side. Example: x=0, n=1 solves 1-p=0.05, which gives about 0.95.
            If X = 0 Then
                PMin = pL + pH
            Else
                PMin = pH
            End If
            P = X / n
            PLo = P
            PHi = 1
            P = (1 + P) / 2
            While PHi - PLo > 0.0001
                ' A lower-tail probability below PMin means p has gone past the limit, so the
                ' upper bound moves down.
                If BinomP(n, P, 0, X) < PMin Then
                    PHi = P
                    P = (PLo + P) / 2
                Else
                    PLo = P
                    P = (P + PHi) / 2
                End If
            End While
            BinomHigh = sc * P 'sc=fattore di correzione necessario nel caso la proporz sia formata dalla popolazione generale
        End If
    End Function
    Private Sub CompattaDB(ByVal nomeFile As String)
        Try


        Catch ex As Exception
            MsgBox(ex.Message & Environment.NewLine & "Routine CompattaDB")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Looks up the ICD9 value for an exact ICD10 code in cfgConvertiICD10 through dbCon, which
    ''' Main must have opened.
    ''' </summary>
    Public Function ConvertiICD10(ByVal ICD10 As String) As String
        Dim strICD9 As String = "XXX"
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader = Nothing

        Try
            cmd = New OleDbCommand("SELECT ICD9 FROM cfgConvertiICD10 WHERE ICD10=?", dbCon)
            cmd.Parameters.AddWithValue("@ICD10", ICD10)
            reader = cmd.ExecuteReader()
            If reader.Read() Then
                strICD9 = reader.GetString(0)
                reader.Close()
                Return strICD9
            Else
                reader.Close()
                ' Codes longer than three characters fall back to a prefix match; for example,
                ' C341 is searched as C34%. With no ORDER BY, the query does not fix which
                ' matching row comes first.
                If Len(ICD10) > 3 Then
                    cmd = New OleDbCommand("SELECT ICD9 FROM cfgConvertiICD10 WHERE ICD10 like ?", dbCon)
                    cmd.Parameters.AddWithValue("@ICD10", Mid(ICD10, 1, 3) & "%")
                    reader = cmd.ExecuteReader()
                    If reader.Read() Then
                        strICD9 = reader.GetString(0)
                        reader.Close()
                        Return strICD9
                    End If
                    reader.Close()
                End If
            End If
        Catch ex As Exception
            ' A failed query is not reported; the reader is closed, and the caller gets "XXX",
            ' just as when no row matches.
            If Not reader Is Nothing Then reader.Close()
        End Try
        Return strICD9
    End Function
    ''' <summary>
    ''' True when every character is a digit 0 to 9. An empty string also gives True, because the
    ''' loop never runs.
    ''' </summary>
    Public Function flgConvLng(ByRef strN As String) As Boolean
        Dim i As Integer
        flgConvLng = True
        For i = 1 To Len(strN)
            If (Mid(strN, i, 1) < "0") Or (Mid(strN, i, 1) > "9") Then
                flgConvLng = False
                Exit For
            End If
        Next
    End Function


    Public Function lngConvLng(ByRef strN As String) As Integer
        lngConvLng = CInt(strN)
    End Function


    ''' <summary>
    ''' Returns the number of completed years from strN to strD, or -1 if either string fails to
    ''' parse as a date under the current culture. Example: from 15 March 1950 to 10 March 2000, the
    ''' year difference is 50; the month is the same and the day 10 is before 15, so the result is
    ''' 49.
    ''' </summary>
    Public Function ConvDat(ByRef strN As String, ByRef strD As String) As Integer

        Dim appD1 As Date
        Dim appD2 As Date
        Dim intA1 As Integer
        Dim intA2 As Integer
        Dim intM1 As Integer
        Dim intM2 As Integer
        Dim GG1 As Integer
        Dim GG2 As Integer
        Dim eta As Integer
        On Error GoTo ErrConvDat

        If Not System.DateTime.TryParse(strN, appD1) Then
            GoTo ErrConvDat
        End If
        If Not System.DateTime.TryParse(strD, appD2) Then
            GoTo ErrConvDat
        End If
        intA1 = Year(appD1)
        intM1 = Month(appD1)
        GG1 = DateAndTime.Day(appD1)
        intA2 = Year(appD2)
        intM2 = Month(appD2)
        GG2 = DateAndTime.Day(appD2)

        eta = intA2 - intA1
        If (intM2 < intM1) Or ((intM1 = intM2) And (GG2 < GG1)) Then
            ConvDat = eta - 1
        Else
            ConvDat = eta
        End If
        Exit Function
ErrConvDat:
        ConvDat = -1
    End Function

    Public Function flgConvDat(ByRef TestoData As String) As Boolean

        Dim UnoSlash As Integer
        Dim DueSlash As Integer
        Dim appData As Date
        On Error GoTo ErrConvDat
        DueSlash = 0
        ' Only text containing at least two slashes is parsed; anything else falls through to the
        ' False at the end.
        UnoSlash = InStr(1, TestoData, "/")
        If UnoSlash > 0 Then
            DueSlash = InStr(UnoSlash + 1, TestoData, "/")
        End If
        If DueSlash <> 0 Then
            If Not System.DateTime.TryParse(TestoData, appData) Then
                flgConvDat = False
                Exit Function
            End If
            ' The parsed year must be from 1850 up to the current year, inclusive.
            If Year(appData) >= 1850 And Year(appData) <= Year(Today) Then
                flgConvDat = True
            Else
                flgConvDat = False
            End If
            Exit Function
        End If
ErrConvDat:
        flgConvDat = False
    End Function
    ''' <summary>
    ''' Copies the stored settings into the act* globals. Values stored as text are converted to the
    ''' global's type by Visual Basic's string conversion.
    ''' </summary>
    Public Sub LeggiSettaggiINI()
        'registro/ini
        actAuto = My.Settings.Automatico
        actRT = My.Settings.RT
        actRTS = My.Settings.RTS
        actCorr = My.Settings.Correzioni
        actCorrV = My.Settings.CorrezioniValore
        actPeso = My.Settings.Peso
        actEsclC = My.Settings.EsclC
        actEsclV = My.Settings.EsclV
        actEsclE = My.Settings.EsclE
        actEsclM = My.Settings.EsclM
    End Sub
    Public Sub ScriviSettaggiINI()
        'registro/ini
        My.Settings.Automatico = CInt(actAuto).ToString
        My.Settings.RT = actRT
        My.Settings.RTS = actRTS
        My.Settings.Peso = actPeso
        My.Settings.EsclC = CInt(actEsclC).ToString
        My.Settings.EsclV = CInt(actEsclV).ToString
        My.Settings.EsclE = CInt(actEsclE).ToString
        My.Settings.EsclM = CInt(actEsclM).ToString
        My.Settings.Correzioni = actCorr
        My.Settings.CorrezioniValore = actCorrV
    End Sub
    ''' <summary>
    ''' Fill opens a closed connection and closes it again, but leaves an open one open.
    ''' </summary>
    Public Function GetDataOledb(ByVal strSQL As String, ByVal dataconn As OleDbConnection) As DataTable
        Dim cmd As OleDbCommand = New OleDbCommand(strSQL, dataconn)
        Dim Adp As OleDbDataAdapter = New OleDbDataAdapter
        Adp.SelectCommand = cmd
        Dim dt As DataTable = New DataTable
        ' With the invariant locale, the table's sorting, filtering and text comparisons do not
        ' depend on the user's regional settings.
        dt.Locale = CultureInfo.InvariantCulture
        Adp.Fill(dt)
        Return dt
    End Function
    Public Sub ApriApplicazione(ByVal myApplication As String, ByVal myFile As String)
        ' myFile is passed as the argument string of the started program, not opened on its own.
        Process.Start(myApplication, myFile)
    End Sub
    ''' <summary>
    ''' Opens and at once closes a separate connection with the chosen prefix. The result is True
    ''' only if Open succeeds, and any exception gives False.
    ''' </summary>
    Public Function ProvaConnessioni(ByVal Tentativo As Byte, ByVal NFile As String) As Boolean
        'Tentativo=0 modo access 2003
        'Tentativo=1 modo access 97
        Try
            ProvaConnessioni = True
            Dim dbApp As New OleDbConnection()
            dbApp.ConnectionString = Connessione(Tentativo) & NFile & ";"
            dbApp.Open()
            dbApp.Close()
        Catch ex As Exception
            ProvaConnessioni = False
        End Try
    End Function
End Module
