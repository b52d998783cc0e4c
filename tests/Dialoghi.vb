Imports System.Reflection

' Answers the program's modal dialogs (MsgBox, InputBox, forms shown with ShowDialog) as a user would:
' a timer started before the click hands each newly opened form to the next answer, in order.
Public Module Dialoghi

    ''' <summary>Texts of the message boxes met while the answers ran.</summary>
    Public Messaggi As New List(Of String)

    ''' <summary>Starts answering; every answer gets the next form that opens after the previous one.</summary>
    Public Function Rispondi(ParamArray risposte() As Action(Of Form)) As Timer
        Dim visti As New HashSet(Of Form)
        For Each f As Form In Application.OpenForms
            visti.Add(f)
        Next
        Dim prossima As Integer = 0
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If prossima < risposte.Length AndAlso Not visti.Contains(f) AndAlso f.Visible Then
                                       visti.Add(f)
                                       Dim testo = TestoMessaggio(f)
                                       If testo IsNot Nothing Then Messaggi.Add(testo)
                                       prossima += 1
                                       risposte(prossima - 1)(f)
                                       Exit For
                                   End If
                               Next
                               If prossima >= risposte.Length Then t.Stop()
                           End Sub
        Messaggi.Clear()
        t.Start()
        Return t
    End Function

    ''' <summary>Fills the first text box of an InputBox and confirms it.</summary>
    Public Function Scrivi(testo As String) As Action(Of Form)
        Return Sub(f)
                   Trova(Of TextBox)(f).Text = testo
                   Premi("OK")(f)
               End Sub
    End Function

    ''' <summary>Presses the button whose text starts with the given text (ignoring the "&amp;" mark).</summary>
    Public Function Premi(testo As String) As Action(Of Form)
        Return Sub(f)
                   For Each b As Button In Tutti(Of Button)(f)
                       If b.Text.Replace("&", "").StartsWith(testo, StringComparison.OrdinalIgnoreCase) Then
                           b.PerformClick()
                           Return
                       End If
                   Next
                   f.Close()
               End Sub
    End Function

    ''' <summary>Closes the form as the window's close box does.</summary>
    Public ReadOnly Chiudi As Action(Of Form) = Sub(f) f.Close()

    Public Function Trova(Of T As Control)(radice As Control) As T
        Return Tutti(Of T)(radice).FirstOrDefault()
    End Function

    Public Function Tutti(Of T As Control)(radice As Control) As List(Of T)
        Dim trovati As New List(Of T)
        For Each c As Control In radice.Controls
            If TypeOf c Is T Then trovati.Add(CType(c, T))
            trovati.AddRange(Tutti(Of T)(c))
        Next
        Return trovati
    End Function

    ' Mono's message box keeps its text in a private field and paints it itself.
    Private Function TestoMessaggio(f As Form) As String
        Dim campo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If campo Is Nothing Then Return Nothing
        Return CStr(campo.GetValue(f))
    End Function
End Module
