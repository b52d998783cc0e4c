' Stands in for the Access OLE DB provider (Jet/ACE), which cannot be had here: it hands the SQL to
' SQLite through Mono.Data.Sqlite, so a .mdb/.accdb file is an SQLite database file.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbDataReader
        Private ReadOnly Lettore As SqliteDataReader
        Private ReadOnly Comando As SqliteCommand

        Friend Sub New(ByVal reader As SqliteDataReader, ByVal command As SqliteCommand)
            Lettore = reader
            Comando = command
        End Sub

        Public Function Read() As Boolean
            Return Lettore.Read()
        End Function

        Public ReadOnly Property HasRows As Boolean
            Get
                Return Lettore.HasRows
            End Get
        End Property

        ''' <summary>
        ''' As Jet gives them: a REAL as Double, and text of the form yyyy-mm-dd (max() of a date
        ''' column, or a date kept as text) as Date.
        ''' </summary>
        Public Function GetValue(ByVal ordinal As Integer) As Object
            If Lettore.IsDBNull(ordinal) Then Return DBNull.Value
            If Lettore.GetFieldType(ordinal) Is GetType(Single) Then Return Lettore.GetDouble(ordinal)
            Dim valore As Object = Lettore.GetValue(ordinal)
            Dim data As Date
            If TypeOf valore Is String AndAlso Regex.IsMatch(CStr(valore), "^\d{4}-\d\d-\d\d( \d\d:\d\d:\d\d)?$") _
                AndAlso Date.TryParse(CStr(valore), CultureInfo.InvariantCulture, DateTimeStyles.None, data) Then
                Return data
            End If
            Return valore
        End Function

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(Lettore.GetOrdinal(name))
            End Get
        End Property

        Public Function GetString(ByVal ordinal As Integer) As String
            Return Lettore.GetString(ordinal)
        End Function

        Public Function GetInt32(ByVal ordinal As Integer) As Integer
            Return Lettore.GetInt32(ordinal)
        End Function

        Public Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return Lettore.IsDBNull(ordinal)
        End Function

        Public Sub Close()
            Lettore.Close()
            Comando.Dispose()
        End Sub
    End Class

End Namespace
