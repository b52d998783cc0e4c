' The jobs of the main window that need no database: the Fisher calculator, the about box and a cancelled file dialog.
Public Class MainWindowTests

    <Fact>
    Public Sub FisherExactTest_chiede_quattro_valori_e_mostra_le_code()
        Using f As New frmMain
            Dim salvato = actCorr
            actCorr = 3
            Dim t = Rispondi(Scrivi("8"), Scrivi("2"), Scrivi("1"), Scrivi("5"), Premi("OK"))
            f.FisherExactTestToolStripMenuItem.PerformClick()
            t.Dispose()
            Dim righe = Messaggi.Single().Split({vbCrLf}, StringSplitOptions.None)
            Assert.Equal(3, righe.Length)
            Assert.StartsWith("L: 0.99", righe(0).Replace(",", "."))
            Assert.StartsWith("R: 0.024", righe(1).Replace(",", "."))
            Assert.StartsWith("2-S: 0.034", righe(2).Replace(",", "."))
            Assert.Equal(3, actCorr)
            ' A cancelled entry is an empty text, which does not convert: the click stops there.
            t = Rispondi(Premi("Cancel"))
            Assert.Throws(Of InvalidCastException)(Sub() f.FisherExactTestToolStripMenuItem.PerformClick())
            t.Dispose()
            Assert.Equal(3, actCorr)
            actCorr = salvato
        End Using
    End Sub

    <Fact>
    Public Sub Informazioni_mostra_la_finestra_about()
        Using f As New frmMain
            Dim aperta As String = Nothing
            Dim t = Rispondi(Sub(about)
                                 aperta = about.Text & "|" & Trova(Of TextBox)(about).Text
                                 Premi("OK")(about)
                             End Sub)
            f.mInfCheckRT.PerformClick()
            t.Dispose()
            Assert.Equal("Informazioni su CheckSOLVOLIN|Controllo della qualità dei dati di un registro tumori", aperta)
        End Using
    End Sub

    <Fact>
    Public Sub Un_file_annullato_non_apre_alcuna_importazione()
        Dim cartella = ApriDatabase()
        Try
            Using f As New frmMain
                For Each bottone In {f.bImpC, f.bImpM, f.bImpP}
                    ' The name an earlier import chose stays in the dialog: a cancel must not import it again.
                    f.ConFinDiaOpen.FileName = cartella & "crdata01.mdb"
                    Dim aperte As New List(Of String)
                    Dim t = Rispondi(Premi("Cancel"), Sub(frm)
                                                          aperte.Add(frm.Text)
                                                          frm.Close()
                                                      End Sub)
                    bottone.PerformClick()
                    t.Dispose()
                    Assert.Empty(aperte)
                Next
            End Using
        Finally
            db.Close()
            dbCon.Close()
            IO.Directory.Delete(cartella, True)
        End Try
    End Sub
End Class
