' Main window that lets the user pick a case, death or population database, opens the matching
' import dialog, and lists what has been loaded. Each import path stores the chosen file in the
' shared FileCasi and DirCasi before the dialog opens. AttivaNomiFile rebuilds the list from
' shared table names and year ranges on load, on activation and after each import. The menu also
' opens the analysis, help and about windows, and a small Fisher exact test calculator.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmMain
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Field order and types follow the shell's SHELLEXECUTEINFO layout that ShellExecuteExA reads.
	''' </summary>
	Private Structure SHELLEXECUTEINFO
		Dim cbSize As Integer
		Dim fMask As Integer
		Dim hwnd As Integer
		Dim lpVerb As String
		Dim lpFile As String
		Dim lpParameters As String
		Dim lpDirectory As String
		Dim nShow As Integer
		Dim hInstApp As Integer
		Dim lpIDList As Integer
		Dim lpClass As String
		Dim hkeyClass As Integer
		Dim dwHotKey As Integer
		Dim hIcon As Integer
		Dim hProcess As Integer
	End Structure
	Private Declare Function ShellExecuteEx Lib "shell32.dll" Alias "ShellExecuteExA" (ByRef s As SHELLEXECUTEINFO) As Integer
	
	''' <summary>
	''' Activated fires whenever the window regains focus, so the list is rebuilt after any dialog
	''' closes or the user switches back.
	''' </summary>
	Private Sub frmMain_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        AttivaNomiFile()
	End Sub
	
	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'---------------------------------------------------------------------------------------------------------------------
		'-- richiama le Procedure principali
		'---------------------------------------------------------------------------------------------------------------------
		Main()
		' Runs after Main, so the list reflects the shared values as Main leaves them.
		AttivaNomiFile()
	End Sub
	
	Private Sub mApri_Click()
		'------------------------------------------------------------------------------
		'-- APERTURA DEL file dei CASI
		'------------------------------------------------------------------------------
		ConFinDiaOpen.Title = "Selezionare il file dei casi da importare"
		'Opzione sulla visualizzazione dei file analizzabili
        ConFinDiaOpen.Filter = "File dei casi|*.mdb;*.accdb"
		'visualizzo lo schermo
		' Emptied first: a cancelled dialog keeps the name chosen in an earlier import.
		ConFinDiaOpen.FileName = ""
		' The filter accepts both .mdb and .accdb files under one entry.
		ConFinDiaOpen.ShowDialog()
		
		' A cancelled dialog leaves FileName empty, so nothing is imported and only the list is
		' refreshed.
		If ConFinDiaOpen.FileName <> "" Then
			FileCasi = ConFinDiaOpen.FileName
			DirCasi = Cartella(ConFinDiaOpen.FileName)
			' ShowDialog is modal, so the refresh below runs only after the import window closes.
			frmImport.ShowDialog()
		End If
        AttivaNomiFile()
	End Sub
	
	''' <summary>
	''' End stops the whole process at once, without raising the form's closing events.
	''' </summary>
	Public Sub mEsci_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mEsci.Click
		'-------------------------------------------------------------------------------
		'-- ESCE e CHIUDE TUTTO
		'-------------------------------------------------------------------------------
		End 
	End Sub
	
	Function Cartella(ByVal nFile As String) As String
		'-------------------------------------------------------------------------------
		'-- DEFINISCE la cartella dove
		'-------------------------------------------------------------------------------
		Dim i As Integer
		Dim posizione As Integer
		
		' Scans backwards for the last backslash or slash and keeps it, so "C:\dati\casi.mdb" gives
		' "C:\dati\" and "/home/dati/casi.mdb" gives "/home/dati/". With no backslash or slash at
		' position 3 or later, posizione stays 0 and the result is an empty string.
		For i = Len(nFile) To 3 Step -1
			If Mid(nFile, i, 1) = "\" Or Mid(nFile, i, 1) = "/" Then
				posizione = i
				Exit For
			End If
		Next 
		Cartella = Mid(nFile, 1, posizione)
	End Function
	
	Private Sub mMorti_Click()
		'------------------------------------------------------------------------------
		'-- APERTURA DEL file dei DECESSI
		'------------------------------------------------------------------------------
		On Error GoTo mMort
		ConFinDiaOpen.Title = "Selezionare il file dei deceduti da importare"
		'Opzione sulla visualizzazione dei file analizzabili
        ConFinDiaOpen.Filter = "File dei decessi|*.mdb;*.accdb"
		'visualizzo lo schermo
		ConFinDiaOpen.FileName = ""
		ConFinDiaOpen.ShowDialog()
		
		If ConFinDiaOpen.FileName <> "" Then
			FileCasi = ConFinDiaOpen.FileName
			DirCasi = Cartella(ConFinDiaOpen.FileName)
			' A new instance is made on every import, so this window starts from a fresh state
			' each time. The case and population imports instead reuse the default form instance.
			Dim FormDecessi As New frmImportMort
			FormDecessi.ShowDialog()
		End If
        AttivaNomiFile()
        Exit Sub
mMort: 
		' A result of 0 makes Resume run the failing statement again, so a lasting error repeats
		' until ErrGest returns 1. Any other value falls through to the end of the sub.
		Select Case ErrGest("mMort")
			Case 0 'RIPRENDI
				Resume 
			Case 1 'FINE
				Exit Sub
		End Select
	End Sub
	
	Private Sub Label2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label2.Click
		' Opens the site's page with the system's default handler for web addresses.
		Call ShellExecute(Me.Handle.ToInt32, "Open", "http://www.registry-site.example/cms", 0, 0, 0)
	End Sub
	
	Public Sub mGuida_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mGuida.Click
		' The help file is looked for in the program's folder, whatever the working directory.
		System.Diagnostics.Process.Start(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "CheckSOLVOLIN.chm"))
	End Sub
	
	Public Sub mInfCheckRT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mInfCheckRT.Click
		'-----------------------------------------------------------------------------------------------
		'-- richiama la finestra con le informazioni sul programma
		'-----------------------------------------------------------------------------------------------
		frmAbout.ShowDialog()
	End Sub
	
	Private Sub Picture1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture1.Click
		Call ShellExecute(Me.Handle.ToInt32, "Open", "http://www.registry-site.example/", 0, 0, 0)
	End Sub
	
	''' <summary>
	''' The toolbar buttons reuse the menu handlers, so both routes follow the same import flow.
	''' </summary>
	Private Sub bImpC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bImpC.Click
		mApri_Click()
	End Sub
	
	Private Sub bImpM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bImpM.Click
		mMorti_Click()
	End Sub
	
	''' <summary>
	''' Same flow as the case import, but it opens frmImportPop and has no error handler.
	''' </summary>
	Private Sub bImpP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bImpP.Click
		ConFinDiaOpen.Title = "Selezionare il file della popolazione da importare"
		'Opzione sulla visualizzazione dei file analizzabili
        ConFinDiaOpen.Filter = "File della popolazione|*.mdb;*.accdb"
		'visualizzo lo schermo
		ConFinDiaOpen.FileName = ""
		ConFinDiaOpen.ShowDialog()
		
		If ConFinDiaOpen.FileName <> "" Then
			FileCasi = ConFinDiaOpen.FileName
			DirCasi = Cartella(ConFinDiaOpen.FileName)
			frmImportPop.ShowDialog()
		End If
        AttivaNomiFile()
	End Sub
	
	Private Sub bEsegui_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bEsegui.Click
		frmAnalisi.ShowDialog()
	End Sub
	
	Private Sub AttivaNomiFile()
		'-- COMPILA la lista dei file
        lstFile.Items.Clear()
		' An entry appears only when the table name is set and the top year is not "0". For
		' example, years 2001 to 2005 show as "(2001 - 2005)". When the first and last years
		' match, such as 2003, it shows as "(2003)".
		If strTabCasi <> "" And AnnoMax <> "0" Then lstFile.Items.Add("(CASI): " & strTabCasi & " (" & AnnoMin & IIf(AnnoMax <> AnnoMin, " - " & AnnoMax, "") & ")")
		If strTabMorti <> "" And AnnoMaxM <> "0" Then lstFile.Items.Add("(DECESSI): " & strTabMorti & " (" & AnnoMinM & IIf(AnnoMaxM <> AnnoMinM, " - " & AnnoMaxM, "") & ")")
		If strTabPopolazione <> "" And AnnoMaxP <> "0" Then lstFile.Items.Add("(POPOLAZIONE): " & strTabPopolazione & " (" & AnnoMinP & IIf(AnnoMaxP <> AnnoMinP, " - " & AnnoMaxP, "") & ")")
    End Sub

    Private Sub FisherExactTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FisherExactTestToolStripMenuItem.Click
        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim d As Integer
        Dim tmp As Integer

        ' actCorr is saved here and restored at the end, so the test runs with actCorr at 0
        ' without changing the value the other analyses use.
        tmp = actCorr

        ' With Option Strict Off, each reply is converted to Integer. A non-numeric reply, or
        ' Cancel (an empty string), raises a conversion error.
        a = InputBox("Valore a")
        b = InputBox("Valore b")
        c = InputBox("Valore c")
        d = InputBox("Valore d")

        actCorr = 0

        ' The counts are passed in the order c, d, a, b. The flag pairs (True, False), (False,
        ' True) and (True, True) give the results labelled L, R and 2-S.
        MsgBox("L: " & FisherTest(c, d, a, b, True, False) & vbCrLf & _
               "R: " & FisherTest(c, d, a, b, False, True) & vbCrLf & _
               "2-S: " & FisherTest(c, d, a, b, True, True))

        actCorr = tmp
    End Sub

    Private Sub mInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mInfo.Click

    End Sub
End Class
