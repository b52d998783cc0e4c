Imports System.Data.SqlClient
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private PuntiPoss As Integer  'punti possibili
    Private NTestSup As Integer   'numero test superati
    Private NomeFileOut As String
	'Dichiarazione per mantenere risultati 'Tassi non filtrati' e 'Tassi filtrati'
	Private Numeratori(300) As Long
	''' <summary>
	''' Bound 20 gives slots 0 to 20, which is enough for the test controls numbered 1 to 19 on this
	''' form.
	''' </summary>
	Private TestNome(20) As String
	Private TestGap(20) As Long
	Private Denominatori(300) As Long
    Private Valori(300) As Single
	Private TassiStd(300) As Single
	Private ErroriStd(300) As Single
	''' <summary>
	''' Both bounds are upper bounds, so this is 6 rows (0 to 5) by 301 columns (0 to 300).
	''' ErroriStdEta must keep the same shape, because the two arrays are paired by index.
	''' </summary>
	Private TassiEta(5, 300) As Single  'indici partono da 0
	Private ErroriStdEta(5, 300) As Single
	Private PesiTot(300) As Long
    'variabile usate nel test di popolazione
	Private Pesi(10, 100) As Long
	Private SistemaExtra As String
    ''' <summary>
    ''' Sized like TestNome and TestGap, so a test number indexes the same slot in all of these
    ''' arrays.
    ''' </summary>
    Private chkObj(20) As CheckBox
	''' <summary>
	''' The first dimension has two rows, 0 and 1, sized for the two text boxes each test has on the
	''' form.
	''' </summary>
	Private txtObj(1, 20) As TextBox

    ''' <summary>
    ''' The Ansi declaration goes with the "A" entry point, so the strings in SHELLEXECUTEINFO are
    ''' marshalled as ANSI. The structure is passed ByRef because the call writes results back into
    ''' it. A nonzero return means success.
    ''' </summary>
    Private Declare Ansi Function ShellExecuteEx Lib "shell32.dll" Alias "ShellExecuteExA" (ByRef s As SHELLEXECUTEINFO) As Integer

    ''' <summary>
    ''' InitializeComponent creates every control declared above. Nothing may touch those controls
    ''' before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is False when the call comes from the finalizer. In that case other
            ' managed objects must not be touched, so only the explicit Dispose path releases
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form still frees its handle even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
