''' <summary>
''' A settings dialog that copies shared option variables (actAuto, actRTS, actEsclM/C/V/E, actCorr,
''' actCorrV, actChiaviL, actFoll) into its controls on load. Most check handlers then write their
''' variable back at once, while actCorrV and actFoll are copied only when bEsci is clicked. The
''' manual, automatic and radio-button choices each clear actRTS. Only RadioButton1 together with
''' cmbRTS sets actRTS to "1" or "2".
''' </summary>
Public Class frmAvanzate

    Private Sub chkManuale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkManuale.CheckedChanged

        If chkManuale.Checked Then

            ' Manual mode turns automatic mode off and drops any RTS code.
            actAuto = False
            actRTS = ""

        End If

    End Sub

    Private Sub chkAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAuto.CheckedChanged

        If chkAuto.Checked Then

            actAuto = True
            actRTS = ""

        End If

    End Sub

    Private Sub bEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bEsci.Click

        ' With actCorr 0, zero is stored; with 1, the combo text is stored; with 3 or any other
        ' value, actCorrV keeps its previous value.
        Select Case actCorr

            Case 0

                actCorrV = 0

            Case 1

                actCorrV = cmbCorrV1.Text

        End Select

        ' ScriviSettaggiINI runs before actFoll is taken from txtAnnoF, so actFoll is assigned
        ' only after that call.
        Call ScriviSettaggiINI()

        actFoll = txtAnnoF.Text

        Me.Close()

    End Sub

    Private Sub frmAvanzate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' If this changes the box's state, chkAuto_CheckedChanged runs, and for True it clears
        ' actRTS before the test below.
        chkAuto.Checked = actAuto
        chkEsclM.Checked = actEsclM
        chkEsclC.Checked = actEsclC
        chkEsclV.Checked = actEsclV
        chkEsclE.Checked = actEsclE
        chkInterpreta.Checked = actChiaviL

        txtAnnoF.Text = actFoll

        ' Code "1" shows Mammella and "2" shows Colon-retto. Any other non-empty code leaves the
        ' combo text as it is but still selects RadioButton1, whose handler then re-derives actRTS
        ' from that text.
        If actRTS <> "" Then

            Select Case actRTS

                Case "1"

                    cmbRTS.Text = "Mammella"

                Case "2"

                    cmbRTS.Text = "Colon-retto"

            End Select

            RadioButton1.Checked = True

        Else

            If Not actAuto Then

                chkManuale.Checked = True

            End If

        End If

        ' With actCorr 0, neither box is checked and cmbCorrV1 keeps its designer state.
        Select Case actCorr

            Case 1

                chkCorr1.Checked = True
                cmbCorrV1.Enabled = True
                cmbCorrV1.Text = actCorrV

            Case 3

                chkOttPred.Checked = True
                cmbCorrV1.Enabled = False

        End Select

    End Sub

    Private Sub chkEsclC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEsclC.CheckedChanged

        actEsclC = chkEsclC.Checked

    End Sub

    Private Sub chkEsclV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEsclV.CheckedChanged

        actEsclV = chkEsclV.Checked

    End Sub

    Private Sub chkEsclE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEsclE.CheckedChanged

        actEsclE = chkEsclE.Checked

    End Sub

    Private Sub chkEsclM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEsclM.CheckedChanged

        actEsclM = chkEsclM.Checked

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

        If RadioButton1.Checked Then

            actAuto = False
            actRTS = ""

        End If

        ' The combo is usable only while the radio button is selected. actRTS is rebuilt from its
        ' text case-insensitively, for example "mammella" gives "1". Deselecting leaves actRTS
        ' empty.
        cmbRTS.Enabled = RadioButton1.Checked

        actRTS = ""

        If cmbRTS.Enabled Then

            Select Case UCase(cmbRTS.Text)

                Case "MAMMELLA"

                    actRTS = "1"

                Case "COLON-RETTO"

                    actRTS = "2"

                Case Else

                    actRTS = ""

            End Select

        End If

    End Sub

    Private Sub cmbRTS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRTS.SelectedIndexChanged

        ' Changes made while the combo is disabled leave actRTS untouched.
        If cmbRTS.Enabled Then

            Select Case UCase(cmbRTS.Text)

                Case "MAMMELLA"

                    actRTS = "1"

                Case "COLON-RETTO"

                    actRTS = "2"

                Case Else

                    actRTS = ""


            End Select

        End If

    End Sub

    Private Sub chkCorr1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCorr1.CheckedChanged

        ' Unchecking does not reset actCorr. Only checking the other box moves it between 1 and 3,
        ' and only 1 enables cmbCorrV1.
        If chkCorr1.Checked Then

            actCorr = 1

        End If

        Select Case actCorr

            Case 1

                cmbCorrV1.Enabled = True

            Case 3

                cmbCorrV1.Enabled = False

        End Select

    End Sub

    Private Sub chkOttPred_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOttPred.CheckedChanged

        If chkOttPred.Checked Then

            actCorr = 3

        End If

        Select Case actCorr

            Case 1

                cmbCorrV1.Enabled = True

            Case 3

                cmbCorrV1.Enabled = False

        End Select

    End Sub

    Private Sub chkInterpreta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInterpreta.CheckedChanged

        ' actChiaviL ends equal to the box's checked state.
        actChiaviL = False

        If chkInterpreta.Checked Then

            actChiaviL = True

        End If

    End Sub

End Class
