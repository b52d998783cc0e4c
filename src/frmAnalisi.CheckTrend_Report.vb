' Checks the trend year range typed on the analysis form and opens the output file in Notepad.
' CheckTrend reads txtTrend1 and txtTrend2 as the first and last year, and compares them with the
' class's AnnoMin/AnnoMax and AnnoMinM/AnnoMaxM bounds only when _chkTest_7 is checked.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO

Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

    Private Function CheckTrend() As Boolean
        On Error GoTo ErrorHandler

        ' Every check runs even after one fails, so each failure shows its own message, and any
        ' failure leaves the result False. Years that are not numbers end the checks at once.
        CheckTrend = True

        If Not flgConvLng(txtTrend1.Text) Or Not flgConvLng(txtTrend2.Text) Then
            MsgBox("Impossibile calcolare il trend: formato non valido", MsgBoxStyle.Critical)
            CheckTrend = False
            Exit Function
        End If
        ' A difference of 2 to 4 means 3 to 5 years inclusive: 2010 to 2014 gives 4, which is
        ' accepted, while 2010 to 2011 gives 1, which is rejected.
        If CInt(txtTrend2.Text) - CInt(txtTrend1.Text) < 2 Or CInt(txtTrend2.Text) - CInt(txtTrend1.Text) > 4 Then
            MsgBox("Impossibile calcolare il trend: richiesto periodo di 3-5 anni", MsgBoxStyle.Critical)
            CheckTrend = False
        End If
        If _chkTest_7.CheckState = System.Windows.Forms.CheckState.Checked Then
            If txtTrend1.Text < AnnoMin Or txtTrend2.Text > AnnoMax Then
                MsgBox("Impossibile calcolare il trend: alcuni anni non sono presenti nel file dei casi importato", MsgBoxStyle.Critical)
                CheckTrend = False
            End If
            If txtTrend1.Text < AnnoMinM Or txtTrend2.Text > AnnoMaxM Then
                MsgBox("Impossibile calcolare il trend: alcuni anni non sono presenti nel file della mortalità importato", MsgBoxStyle.Critical)
                CheckTrend = False
            End If
        End If
        Exit Function
' Runtime errors, such as CInt overflowing on a very large year, land here and make the result
' False.
ErrorHandler:
        MsgBox("Impossibile calcolare il trend: " & Err.Description, MsgBoxStyle.Critical)
        Err.Clear()
        CheckTrend = False
        Exit Function
        Resume
    End Function

    Private Sub btsVisualizzaReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btsVisualizzaReport.Click
        ' An empty output name leaves nothing to open.
        If NomeFileOut = "" Then Exit Sub

        ApriApplicazione("notepad.exe", NomeFileOut)
    End Sub

End Class
