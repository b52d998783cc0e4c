Imports System.IO

' Start (Generale.Main from frmMain's Load) and File > Esci: the program runs in its own process, with a
' temp HOME holding the databases, on the tests' display; xdotool clicks as a user would.
Public Class AvvioTests

    Private Shared Function Avvia(ByVal ParamArray database() As String) As Process
        Dim home = NuovaCartella()
        Directory.CreateDirectory(home & "CheckSOLVOLIN")
        CreaDatabase(home & "CheckSOLVOLIN/", database)
        Dim psi As New ProcessStartInfo("mono", """" & CartellaScript() & "../bin/Debug/net48/CheckSOLVOLIN.exe""") With {.UseShellExecute = False}
        psi.EnvironmentVariables("HOME") = home
        Return Process.Start(psi)
    End Function

    Private Shared Function Xdotool(ByVal argomenti As String) As String
        Using p = Process.Start(New ProcessStartInfo("xdotool", argomenti) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim uscita = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return uscita
        End Using
    End Function

    ''' <summary>The visible window titled CheckSOLVOLIN, at least as high as given: {id, width, height}.</summary>
    Private Shared Function Finestra(ByVal altezzaMin As Integer, ByVal altezzaMax As Integer) As Integer()
        Dim limite = Now.AddSeconds(60)
        Do While Now < limite
            For Each id In Xdotool("search --onlyvisible --name ^CheckSOLVOLIN$").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim g = Xdotool("getwindowgeometry --shell " & id).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries) _
                    .Where(Function(r) r.Contains("=")).ToDictionary(Function(r) r.Split("="c)(0), Function(r) CInt(r.Split("="c)(1)))
                If g.ContainsKey("HEIGHT") AndAlso g("HEIGHT") >= altezzaMin AndAlso g("HEIGHT") <= altezzaMax Then Return {CInt(id), g("WIDTH"), g("HEIGHT")}
            Next
            Threading.Thread.Sleep(300)
        Loop
        Throw New TimeoutException("nessuna finestra CheckSOLVOLIN")
    End Function

    Private Shared Sub Clicca(ByVal finestra() As Integer, ByVal x As Integer, ByVal y As Integer)
        Xdotool("mousemove --window " & finestra(0) & " " & x & " " & y & " click 1")
        Threading.Thread.Sleep(700)
    End Sub

    ''' <summary>
    ''' Finds the window and clicks its points in turn, again while the program runs: a window may miss
    ''' the first click.
    ''' </summary>
    Private Shared Function CliccaFinoAllUscita(ByVal p As Process, ByVal altezzaMin As Integer, ByVal altezzaMax As Integer,
                                                ByVal punti As Func(Of Integer(), Integer())) As Boolean
        For tentativo = 1 To 10
            Dim trovata = Finestra(altezzaMin, altezzaMax)
            Dim xy = punti(trovata)
            For i = 0 To xy.Length - 1 Step 2
                Clicca(trovata, xy(i), xy(i + 1))
            Next
            If p.WaitForExit(2000) Then Return True
        Next
        Return False
    End Function

    <Fact>
    Public Sub Avvio_apre_i_due_database_o_termina()
        Using p = Avvia("crdata01", "CRconfig01")
            Try
                Finestra(200, 2000)
                Assert.False(p.HasExited)
            Finally
                p.Kill()
            End Try
        End Using
        ' Without crdata01.mdb: "Impossibile connettersi al file ...", and OK ends the program.
        Using p = Avvia("CRconfig01")
            Try
                ' The message box is lower than the splash (150).
                Finestra(60, 120)
                Assert.False(p.HasExited)
                Assert.True(CliccaFinoAllUscita(p, 60, 120, Function(f) {f(1) \ 2, f(2) - 22}))
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>In this process: the main window lists the tables that the settings name, with no dialog opened.</summary>
    <Fact>
    Public Sub Avvio_elenca_le_tabelle_importate()
        Dim documenti = Environment.GetEnvironmentVariable("HOME") & "/CheckSOLVOLIN/"
        If Directory.Exists(documenti) Then Directory.Delete(documenti, True)
        Directory.CreateDirectory(documenti)
        CreaDatabase(documenti, "crdata01", "CRconfig01")
        Dim impostazioni = Global.CheckSOLVOLIN.My.MySettings.Default
        impostazioni.Casi_Tabella = "CASI"
        impostazioni.Casi_AnnoMin = "2018"
        impostazioni.Casi_AnnoMax = "2022"
        impostazioni.Decessi_Tabella = "MORTI"
        impostazioni.Decessi_AnnoMin = "2020"
        impostazioni.Decessi_AnnoMax = "2020"
        impostazioni.Popolazione_Tabella = ""
        Try
            Using f As New frmMain
                f.Show()
                Assert.Equal({"(CASI): CASI (2018 - 2022)", "(DECESSI): MORTI (2020)"}, f.lstFile.Items.Cast(Of String))
            End Using
        Finally
            impostazioni.Reload()
            db.Close()
            dbCon.Close()
        End Try
    End Sub

    ''' <summary>A setting still on its default keeps its value through a save, so the next start reads it.</summary>
    <Fact>
    Public Sub Le_impostazioni_predefinite_restano_dopo_il_salvataggio()
        Dim impostazioni = Global.CheckSOLVOLIN.My.MySettings.Default
        Dim cartella = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim cancella = Sub()
                           Directory.CreateDirectory(cartella)
                           For Each f In Directory.GetFiles(cartella, "user.config", SearchOption.AllDirectories)
                               If f.Contains("/CheckSOLVOLIN.Tests_") Then File.Delete(f)
                           Next
                           impostazioni.Reload()
                       End Sub
        cancella()
        Try
            Assert.Equal("0", impostazioni.Automatico)
            impostazioni.Save()
            impostazioni.Reload()
            Assert.Equal("0", impostazioni.Automatico)
        Finally
            cancella()
        End Try
    End Sub

    <Fact>
    Public Sub File_Esci_termina_il_programma()
        Using p = Avvia("crdata01", "CRconfig01")
            Try
                Finestra(200, 2000)
                Assert.True(CliccaFinoAllUscita(p, 200, 2000, Function(f) {30, 14, 62, 61}))
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub
End Class
