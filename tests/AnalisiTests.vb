' The analysis window (frmAnalisi) and its advanced options (frmAvanzate), as the toolbar joins them.
Public Class AnalisiTests

    <Fact>
    Public Sub Opzioni_avanzate_arrivano_alla_analisi_e_sopravvivono_al_riavvio()
        actAuto = False : actRT = "1" : actRTS = "" : actEsclV = False : actCorr = 0 : actChiaviL = False
        Using f As New frmAnalisi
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
            Assert.Equal(" WHERE  Extra<>'V' AND  Extra='2'", f.SistemaExtraSQL())
            Assert.True(actChiaviL)
            Assert.Equal("2015", actFoll)
        End Using
        ' A restart starts from the saved settings.
        actRTS = "" : actEsclV = False : actCorr = 0 : actCorrV = 0 : actAuto = True
        LeggiSettaggiINI()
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
