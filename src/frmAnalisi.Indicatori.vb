' Computes weighted per-check statistics for one test from the cfgEsitiTest rows, skipping rows
' whose codrt equals actRT, and handles a few form buttons and a database filter. SistemaNumDen,
' SistemaTassi and SistemaTassiEta each read the rows and build a weight per row from Pesi. They
' then accumulate into form-level arrays indexed by the check number (ncheck). Every call resets
' indices 0 to 300 of those shared arrays, so a caller must read Numeratori, TassiStd or ErroriStd
' before calling another of these routines. SistemaTassi and SistemaTassiEta need two passes in
' order: the weighted mean first, then the squared deviations from that mean.
Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

    ' disposizione dei dati per numero check 
    Private Sub SistemaNumDen(ByVal NumeroTest As String, ByVal AggiungiPeso As Boolean, ByVal AggiungiAuto As Boolean)
        ' If ErrGest returns True, execution resumes at the statement after the one that failed,
        ' so a bad row can leave partial sums; otherwise the sub ends with whatever the arrays
        ' hold.
        On Error GoTo errSistemaNumDen

        Dim I As Int64
        Dim cmdQuery As OleDb.OleDbCommand
        Dim rsQuery As OleDb.OleDbDataReader
        ' Only indices 0 to 300 are reset, so the code relies on every ncheck value falling in
        ' that range; results from any earlier call are wiped here.
        For I = 0 To 300
            Valori(I) = 0
            Numeratori(I) = 0
            Denominatori(I) = 0
            PesiTot(I) = 0
        Next

        'i campioni che hanno sbagliato tutti i check
        'ricevono punteggio 0 (zero)
        Dim MaxCheck As Int64
        Dim PesoRiga As Int64
        MaxCheck = 0

        ' OleDb parameters are positional, so the AddWithValue calls must stay in the same order
        ' as the question marks: NTest first, then CODRT.
        cmdQuery = New OleDb.OleDbCommand("SELECT codrt,ncheck,numeratore,denominatore,pesi FROM cfgEsitiTest WHERE NTest=?  AND CODRT<>?", dbCon)
        cmdQuery.Parameters.AddWithValue("@NTest", If(NumeroTest, ""))
        cmdQuery.Parameters.AddWithValue("@CODRT", If(actRT, ""))
        rsQuery = cmdQuery.ExecuteReader()
        MaxCheck = 0

        Do While rsQuery.Read()
            ' Base weight: Pesi is indexed by actPeso, or by 0 when AggiungiPeso is False, and by
            ' the row's codrt. PesoRiga is Int64, so each product below is stored as a whole
            ' number.
            PesoRiga = Pesi(IIf(AggiungiPeso, actPeso, 0), rsQuery.GetValue(0))

            ' The pesi column picks one extra multiplier: V uses index 5, E index 6, M index 7 and
            ' C index 8. A null or any other letter leaves the base weight unchanged.
            If Not IsDBNull(rsQuery.GetValue(4)) Then
                If UCase(rsQuery.GetValue(4)) = "V" Then
                    PesoRiga = PesoRiga * Pesi(5, rsQuery.GetValue(0))
                End If
                If UCase(rsQuery.GetValue(4)) = "E" Then
                    PesoRiga = PesoRiga * Pesi(6, rsQuery.GetValue(0))
                End If
                If UCase(rsQuery.GetValue(4)) = "M" Then
                    PesoRiga = PesoRiga * Pesi(7, rsQuery.GetValue(0))
                End If
                If UCase(rsQuery.GetValue(4)) = "C" Then
                    PesoRiga = PesoRiga * Pesi(8, rsQuery.GetValue(0))
                End If
            End If
            ' Pesi(4) is the share for automatic rows and 10 minus it is the manual share. For
            ' example, with Pesi(4)=7 an automatic row is multiplied by 7 and a manual one by 3.
            If AggiungiAuto Then
                ' applico peso manuale o no
                If actAuto Then
                    ' Auto
                    PesoRiga = PesoRiga * Pesi(4, rsQuery.GetValue(0))
                Else
                    ' Manuale
                    PesoRiga = PesoRiga * (10 - Pesi(4, rsQuery.GetValue(0)))
                End If
            End If
            ' The / operator divides in floating point, so 2/4 adds 0.5 times the weight rather
            ' than 0. Each row adds its weighted ratio numeratore/denominatore to its check's sum.
            Valori(rsQuery.GetInt32(1)) = Valori(rsQuery.GetInt32(1)) + (rsQuery.GetInt32(2) / rsQuery.GetInt32(3)) * PesoRiga

            Denominatori(rsQuery.GetInt32(1)) = Denominatori(rsQuery.GetInt32(1)) + rsQuery.GetInt32(3)
            ' PesiTot holds the sum of weights per check, and it is the divisor that turns Valori
            ' into a weighted mean.
            PesiTot(rsQuery.GetValue(1)) = PesiTot(rsQuery.GetInt32(1)) + PesoRiga
            ' MaxCheck bounds the final loop, so checks above the highest ncheck actually read are
            ' not recomputed.
            If rsQuery.GetInt32(1) > MaxCheck Then
                MaxCheck = rsQuery.GetInt32(1)
            End If
        Loop
        rsQuery.Close()

        ' Weighted mean ratio scaled back by the summed denominators. Example: rows 2/4 with
        ' weight 1 and 3/6 with weight 3 give Valori 2, PesiTot 4 and Denominatori 10, so
        ' Numeratori = 2/4*10 = 5. Checks with no weight keep 0.
        For I = 0 To MaxCheck
            If PesiTot(I) <> 0 Then
                'Attenzione articolando i calcoli senza le parentesi non funziona!
                Numeratori(I) = Valori(I) / PesiTot(I) * Denominatori(I)
            End If
        Next
        Exit Sub
errSistemaNumDen:
        ' ErrGest receives the label name and decides whether execution continues.
        If ErrGest("errSistemaNumDen") Then Resume Next
    End Sub

    ' DEFINIZIONE DELLE PERCENTUALI DI ERRORE PER CHECK
    ' E DEI FATTORI DI RISCHIO
    Private Sub SistemaTassi(ByVal NumeroTest As String, ByVal AggiungiPeso As Boolean)
        On Error GoTo errSistemaTassi

        Dim I As Int64
        Dim MaxCheck As Int64
        Dim PesoRiga As Int64
        Dim cmdQuery As OleDb.OleDbCommand
        Dim rsQuery As OleDb.OleDbDataReader

        ' COLLECT VARIABLES
        For I = 0 To 300
            Valori(I) = 0
            Numeratori(I) = 0
            TassiStd(I) = 0
            ErroriStd(I) = 0
            PesiTot(I) = 0
        Next

        MaxCheck = 0

        'i campioni che hanno sbagliato tutti i check
        'ricevono punteggio 0 (zero)

        'determina i valori per attribuire la percentuale di errore
        cmdQuery = New OleDb.OleDbCommand("SELECT codrt,ncheck,valore,pesi FROM cfgEsitiTest WHERE NTest=?  AND CODRT<>?", dbCon)
        cmdQuery.Parameters.AddWithValue("@NTest", If(NumeroTest, ""))
        cmdQuery.Parameters.AddWithValue("@CODRT", If(actRT, ""))
        rsQuery = cmdQuery.ExecuteReader()

        MaxCheck = 0

        Do While rsQuery.Read()
            PesoRiga = Pesi(IIf(AggiungiPeso, actPeso, 0), rsQuery.GetValue(0))
            If Not IsDBNull(rsQuery.GetValue(3)) Then
                If UCase(rsQuery.GetValue(3)) = "V" Then
                    PesoRiga = PesoRiga * Pesi(5, rsQuery.GetValue(0))
                End If
                If UCase(rsQuery.GetValue(3)) = "E" Then
                    PesoRiga = PesoRiga * Pesi(6, rsQuery.GetValue(0))
                End If
                If UCase(rsQuery.GetValue(3)) = "M" Then
                    PesoRiga = PesoRiga * Pesi(7, rsQuery.GetValue(0))
                End If
                If UCase(rsQuery.GetValue(3)) = "C" Then
                    PesoRiga = PesoRiga * Pesi(8, rsQuery.GetValue(0))
                End If
            End If
            ' applico peso manuale o no
            If actAuto Then
                ' Auto
                PesoRiga = PesoRiga * Pesi(4, rsQuery.GetValue(0))
            End If

            ' valore is taken through GetValue, so it is late-bound and converted when multiplied
            ' by the weight.
            Valori(rsQuery.GetInt32(1)) = Valori(rsQuery.GetInt32(1)) + rsQuery.GetValue(2) * PesoRiga

            ' Rows with zero or negative weight add to the sums but are not counted. The count is
            ' the extra divisor in the standard error below.
            If PesoRiga > 0 Then
                Numeratori(rsQuery.GetInt32(1)) = Numeratori(rsQuery.GetInt32(1)) + 1
            End If

            PesiTot(rsQuery.GetValue(1)) = PesiTot(rsQuery.GetInt32(1)) + PesoRiga
            If rsQuery.GetInt32(1) > MaxCheck Then
                MaxCheck = rsQuery.GetInt32(1)
            End If
        Loop
        rsQuery.Close()

        ' Example: values 0 and 1 with weight 1 each give Valori 1 and PesiTot 2, so TassiStd =
        ' 0.5.
        For I = 0 To MaxCheck
            If PesiTot(I) <> 0 Then
                'Attenzione articolando i calcoli senza le parentesi non funziona!
                TassiStd(I) = Valori(I) / PesiTot(I)
            End If
        Next

        ' Valori is reused for the second pass. TassiStd must already be filled, because each
        ' row's deviation is measured from it.
        For I = 0 To 300
            Valori(I) = 0
        Next
        ' The same query is run again because a data reader is forward-only and the first one is
        ' closed.
        cmdQuery = New OleDb.OleDbCommand("SELECT codrt,ncheck,valore,pesi FROM cfgEsitiTest WHERE NTest=?  AND CODRT<>?", dbCon)
        cmdQuery.Parameters.AddWithValue("@NTest", If(NumeroTest, ""))
        cmdQuery.Parameters.AddWithValue("@CODRT", If(actRT, ""))
        rsQuery = cmdQuery.ExecuteReader()
        Do While rsQuery.Read()
            PesoRiga = Pesi(IIf(AggiungiPeso, actPeso, 0), rsQuery.GetValue(0))
            If Not IsDBNull(rsQuery.GetValue(3)) Then
                If UCase(rsQuery.GetValue(3)) = "V" Then
                    PesoRiga = PesoRiga * Pesi(5, rsQuery.GetValue(0))
                End If
                If UCase(rsQuery.GetValue(3)) = "E" Then
                    PesoRiga = PesoRiga * Pesi(6, rsQuery.GetValue(0))
                End If
                If UCase(rsQuery.GetValue(3)) = "M" Then
                    PesoRiga = PesoRiga * Pesi(7, rsQuery.GetValue(0))
                End If
                If UCase(rsQuery.GetValue(3)) = "C" Then
                    PesoRiga = PesoRiga * Pesi(8, rsQuery.GetValue(0))
                End If
            End If
            ' applico peso manuale o no
            If actAuto Then
                ' Auto
                PesoRiga = PesoRiga * Pesi(4, rsQuery.GetValue(0))
            End If
            ' Adds the weighted squared deviation of the row's valore from its check's weighted
            ' mean.
            Valori(rsQuery.GetInt32(1)) = Valori(rsQuery.GetInt32(1)) + ((rsQuery.GetValue(2) - Me.TassiStd(rsQuery.GetInt32(1))) ^ 2) * PesoRiga
        Loop
        rsQuery.Close()

        For I = 0 To MaxCheck
            If PesiTot(I) <> 0 Then
                ' Standard error of the weighted mean. Continuing the example, the squares are
                ' 0.25 each, so Valori = 0.5, PesiTot-1 = 1 and Numeratori = 2, giving
                ' sqrt(0.5/1/2) = 0.5. A check whose PesiTot is exactly 1 divides by zero here.
                ErroriStd(I) = Math.Sqrt(Valori(I) / (PesiTot(I) - 1) / Numeratori(I))
            End If
        Next
        Exit Sub
errSistemaTassi:
        If ErrGest("errSistemaTassi") Then Resume Next
    End Sub

    ''' <summary>
    ''' Repeats the two-pass SistemaTassi calculation once for each group J from 1 to 5. It selects
    ''' only the rows whose Numeratore column equals J and copies each group's results into row J of
    ''' TassiEta and ErroriStdEta.
    ''' </summary>
    Private Sub SistemaTassiEta(ByVal NumeroTest As String, ByVal AggiungiPeso As Boolean)
        On Error GoTo errSistemaTassiEta

        Dim J, I As Int64
        Dim MaxCheck As Int64
        Dim PesoRiga As Int64
        Dim cmdQuery As OleDb.OleDbCommand
        Dim rsQuery As OleDb.OleDbDataReader

        'i campioni che hanno sbagliato tutti i check
        'ricevono punteggio 0 (zero)
        For J = 1 To 5
            ' COLLECT VARIABLES
            For I = 0 To 300
                Valori(I) = 0
                Numeratori(I) = 0
                TassiStd(I) = 0
                ErroriStd(I) = 0
                PesiTot(I) = 0
            Next

            ' J is an integer, so it is concatenated into the SQL, while NTest and CODRT stay
            ' positional parameters in that order.
            MaxCheck = 0
            ' determina i valori per attribuire la percentuale di errore
            cmdQuery = New OleDb.OleDbCommand("SELECT codrt,ncheck,valore,pesi FROM cfgEsitiTest WHERE NTest=?  AND CODRT<>? AND Numeratore=" & CStr(J), dbCon)
            cmdQuery.Parameters.AddWithValue("@NTest", If(NumeroTest, ""))
            cmdQuery.Parameters.AddWithValue("@CODRT", If(actRT, ""))
            rsQuery = cmdQuery.ExecuteReader()

            MaxCheck = 0

            Do While rsQuery.Read()
                PesoRiga = Pesi(IIf(AggiungiPeso, actPeso, 0), rsQuery.GetValue(0))
                If Not IsDBNull(rsQuery.GetValue(3)) Then
                    If UCase(rsQuery.GetValue(3)) = "V" Then
                        PesoRiga = PesoRiga * Pesi(5, rsQuery.GetValue(0))
                    End If
                    If UCase(rsQuery.GetValue(3)) = "E" Then
                        PesoRiga = PesoRiga * Pesi(6, rsQuery.GetValue(0))
                    End If
                    If UCase(rsQuery.GetValue(3)) = "M" Then
                        PesoRiga = PesoRiga * Pesi(7, rsQuery.GetValue(0))
                    End If
                    If UCase(rsQuery.GetValue(3)) = "C" Then
                        PesoRiga = PesoRiga * Pesi(8, rsQuery.GetValue(0))
                    End If
                End If

                ' applico peso manuale o no
                If actAuto Then
                    ' Auto
                    PesoRiga = PesoRiga * Pesi(4, rsQuery.GetValue(0))
                End If

                Valori(rsQuery.GetInt32(1)) = Valori(rsQuery.GetInt32(1)) + rsQuery.GetValue(2) * PesoRiga

                ' Here any non-zero weight is counted, including negative ones, whereas
                ' SistemaTassi counts only weights above zero.
                If PesoRiga <> 0 Then
                    Numeratori(rsQuery.GetInt32(1)) = Numeratori(rsQuery.GetInt32(1)) + 1
                End If

                PesiTot(rsQuery.GetValue(1)) = PesiTot(rsQuery.GetInt32(1)) + PesoRiga

                If rsQuery.GetInt32(1) > MaxCheck Then
                    MaxCheck = rsQuery.GetInt32(1)
                End If
            Loop
            rsQuery.Close()

            For I = 0 To MaxCheck
                If PesiTot(I) <> 0 Then
                    'Attenzione articolando i calcoli senza le parentesi non funziona!
                    TassiStd(I) = Valori(I) / PesiTot(I)
                End If
            Next

            ' The second pass for group J needs TassiStd from the first pass of the same J, since
            ' the arrays were reset at the top of this iteration.
            For I = 0 To 300
                Valori(I) = 0
            Next

            cmdQuery = New OleDb.OleDbCommand("SELECT codrt,ncheck,valore,pesi FROM cfgEsitiTest WHERE NTest=?  AND CODRT<>? AND Numeratore=" & CStr(J), dbCon)
            cmdQuery.Parameters.AddWithValue("@NTest", If(NumeroTest, ""))
            cmdQuery.Parameters.AddWithValue("@CODRT", If(actRT, ""))
            rsQuery = cmdQuery.ExecuteReader()
            Do While rsQuery.Read()
                PesoRiga = Pesi(IIf(AggiungiPeso, actPeso, 0), rsQuery.GetValue(0))
                If Not IsDBNull(rsQuery.GetValue(3)) Then
                    If UCase(rsQuery.GetValue(3)) = "V" Then
                        PesoRiga = PesoRiga * Pesi(5, rsQuery.GetValue(0))
                    End If
                    If UCase(rsQuery.GetValue(3)) = "E" Then
                        PesoRiga = PesoRiga * Pesi(6, rsQuery.GetValue(0))
                    End If
                    If UCase(rsQuery.GetValue(3)) = "M" Then
                        PesoRiga = PesoRiga * Pesi(7, rsQuery.GetValue(0))
                    End If
                    If UCase(rsQuery.GetValue(3)) = "C" Then
                        PesoRiga = PesoRiga * Pesi(8, rsQuery.GetValue(0))
                    End If
                End If
                ' applico peso manuale o no
                If actAuto Then
                    ' Auto
                    PesoRiga = PesoRiga * Pesi(4, rsQuery.GetValue(0))
                End If
                Valori(rsQuery.GetInt32(1)) = Valori(rsQuery.GetInt32(1)) + ((rsQuery.GetValue(2) - Me.TassiStd(rsQuery.GetInt32(1))) ^ 2) * PesoRiga
            Loop
            rsQuery.Close()

            For I = 0 To MaxCheck
                If PesiTot(I) <> 0 Then
                    ErroriStd(I) = Math.Sqrt(Valori(I) / (PesiTot(I) - 1) / Numeratori(I))
                    ' Entries are written only for checks with non-zero total weight. Other cells
                    ' of TassiEta and ErroriStdEta keep whatever value they held before this call,
                    ' and after the loop the shared arrays hold group 5's results.
                    TassiEta(J, I) = TassiStd(I)
                    ErroriStdEta(J, I) = ErroriStd(I)

                End If
            Next
        Next
        Exit Sub
errSistemaTassiEta:
        If ErrGest("errSistemaTassiEta") Then Resume Next
    End Sub

    'PULSANTE AVANZATE
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Shows the frmAvanzate form modally, so this form waits until it is closed.
        frmAvanzate.ShowDialog()
    End Sub

    Private Sub bEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bEsci.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds an optional WHERE clause for the caller to append to a query. The first active
    ''' condition starts it with WHERE and each later one is joined with AND; when no option is set
    ''' it returns an empty string.
    ''' </summary>
    Public Function SistemaExtraSQL() As String
        Dim ExtraSQL As String
        ExtraSQL = ""

        ' Example: with actEsclC and actEsclV set, the result is " WHERE  Extra<>'C' AND
        ' Extra<>'V'".
        If actEsclC Then
            If ExtraSQL = "" Then
                ExtraSQL = " WHERE "
            Else
                ExtraSQL = ExtraSQL & " AND "
            End If
            ExtraSQL = ExtraSQL & " Extra<>'C'"
        End If

        If actEsclE Then
            If ExtraSQL = "" Then
                ExtraSQL = " WHERE "
            Else
                ExtraSQL = ExtraSQL & " AND "
            End If
            ExtraSQL = ExtraSQL & " Extra<>'E'"
        End If

        If actEsclV Then
            If ExtraSQL = "" Then
                ExtraSQL = " WHERE "
            Else
                ExtraSQL = ExtraSQL & " AND "
            End If
            ExtraSQL = ExtraSQL & " Extra<>'V'"
        End If

        If actEsclM Then
            If ExtraSQL = "" Then
                ExtraSQL = " WHERE "
            Else
                ExtraSQL = ExtraSQL & " AND "
            End If
            ExtraSQL = ExtraSQL & " Extra<>'M'"
        End If

        ' In Visual Basic, a Nothing string compares equal to "", so an unset actRTS adds no
        ' condition.
        If actRTS <> "" Then
            If ExtraSQL = "" Then
                ExtraSQL = " WHERE "
            Else
                ExtraSQL = ExtraSQL & " AND "
            End If
            ' Single quotes are doubled so the value stays one SQL literal; O'X becomes
            ' Extra='O''X'.
            ExtraSQL = ExtraSQL & " Extra='" & Replace(actRTS, "'", "''") & "'"
        End If
        Return ExtraSQL
    End Function


    ''' <summary>
    ''' Writes the observed and expected values for one check and type of a test, with Gap equal to
    ''' expected minus observed (expected 7 and observed 4 give Gap 3). It uses the db connection,
    ''' not the dbCon connection the statistics routines read from.
    ''' </summary>
    Private Sub ScriviChiaviL(ByVal lngCheck As Int64, ByVal strTest As String, ByVal strTipo As String, ByVal intOsservato As Integer, ByVal intAtteso As Integer)
        Dim cmdQuery As OleDb.OleDbCommand
        ' The numbers are concatenated with CStr, and the two strings are positional parameters
        ' that must be added in question-mark order: NTest, then Tipo.
        cmdQuery = New OleDb.OleDbCommand("UPDATE cfgTestInterpretazioni SET Atteso=" & CStr(intAtteso) & ", Osservato=" & CStr(intOsservato) & ", Gap=" & CStr(intAtteso - intOsservato) & " WHERE NTest=? and NCheck=" & CStr(lngCheck) & " and Tipo=?", db)
        cmdQuery.Parameters.AddWithValue("@NTest", If(strTest, ""))
        cmdQuery.Parameters.AddWithValue("@Tipo", If(strTipo, ""))
        cmdQuery.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Neither UPDATE has a WHERE, so every row of both tables is cleared to null before new values
    ''' are written.
    ''' </summary>
    Private Sub InizializzaChiaviL()
        Dim cmdQuery As OleDb.OleDbCommand
        cmdQuery = New OleDb.OleDbCommand("UPDATE cfgTestInterpretazioni SET Atteso=null, Osservato=null, Gap=null", db)
        cmdQuery.ExecuteNonQuery()
        cmdQuery = New OleDb.OleDbCommand("UPDATE cfgInterpretazioni SET ValorePuntuale=null, ValoreRelativo=null", db)
        cmdQuery.ExecuteNonQuery()
    End Sub

    Private Sub bSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSelAll.Click
        Dim Y As Int64
        ' Only checkboxes 1 to 19 of chkObj are changed; any index 0 is left as it is.
        For Y = 1 To 19
            Me.chkObj(Y).CheckState = CheckState.Checked
        Next
    End Sub

    Private Sub bDeselAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDeselAll.Click
        Dim Y As Int64
        For Y = 1 To 19
            Me.chkObj(Y).CheckState = CheckState.Unchecked
        Next
    End Sub

    ''' <summary>
    ''' The field order follows the Win32 SHELLEXECUTEINFO structure. Structures in Visual Basic are
    ''' laid out sequentially when passed to native code, so reordering fields would change the
    ''' layout.
    ''' </summary>
    Private Structure SHELLEXECUTEINFO
        Public cbSize As Integer
        Public fMask As Integer
        Public hwnd As Integer
        Public lpVerb As String
        Public lpFile As String
        Public lpParameters As String
        Public lpDirectory As String
        Public nShow As Integer
        Public hInstApp As Integer
        Public lpIDList As Integer
        Public lpClass As String
        Public hkeyClass As Integer
        Public dwHotKey As Integer
        Public hIcon As Integer
        Public hProcess As Integer
    End Structure

End Class
