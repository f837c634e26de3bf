' Stand-in for the Microsoft JET 4.0 OLE DB provider, which is a Windows DLL. It keeps the names
' of System.Data.OleDb and only the members the program calls, and hands the work to SQLite
' through Mono.Data.Sqlite: here an evaluation file (db1.mdb, *.euf) is an SQLite database.
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.OleDb

    ''' <summary>"Provider=Microsoft.JET.OLEDB.4.0;Data Source=file": only Data Source is used.</summary>
    Public Class OleDbConnection
        Private ReadOnly file As String = ""
        Friend Sqlite As SqliteConnection
        ' Counts the Opens, so that a reader knows its connection was closed since it was made.
        Friend Aperture As Integer
        ' The last reader made on this connection: as with JET, no other command runs while it is open.
        Friend Lettore As OleDbDataReader

        Public Sub New(ByVal connectionString As String)
            For Each parte As String In connectionString.Split(";"c)
                Dim coppia() As String = parte.Split(New Char() {"="c}, 2)
                If coppia.Length = 2 AndAlso String.Equals(coppia(0).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase) Then file = coppia(1).Trim()
            Next
        End Sub

        Public Sub Open()
            If Sqlite IsNot Nothing Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            Dim c As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = file, .FailIfMissing = True}.ToString())
            c.Open()
            Sqlite = c
            Aperture += 1
        End Sub

        Public Sub Close()
            If Sqlite Is Nothing Then Return
            Sqlite.Close()
            Sqlite = Nothing
        End Sub
    End Class

    ''' <summary>Values bind to the "?" marks in the order they are added; names play no part.</summary>
    Public Class OleDbParameterCollection
        Friend ReadOnly Valori As New List(Of Object)

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As Object
            Valori.Add(value)
            Return value
        End Function
    End Class

    Public Class OleDbCommand
        Public ReadOnly Parameters As New OleDbParameterCollection
        Private ReadOnly sql As String
        Private ReadOnly connessione As OleDbConnection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            Me.sql = sql
            connessione = connection
        End Sub

        ''' <summary>
        ''' JET takes tables named by number ("FROM 5", "update 5 SET", "Insert into 1(1,2)");
        ''' SQLite wants such names quoted, so they are quoted before it sees the statement.
        ''' </summary>
        Friend Shared Function Traduci(ByVal sql As String) As String
            sql = Regex.Replace(sql, "\b(from|into|update|join)(\s+)(\d+)\b", "$1$2""$3""", RegexOptions.IgnoreCase)
            Return Regex.Replace(sql, "(\binto\s+(""\d+""|\w+)\s*)\(([^)]*)\)",
                Function(m) m.Groups(1).Value & "(" & Regex.Replace(m.Groups(3).Value, "(?<=^|,)(\s*)(\d+)(\s*)(?=,|$)", "$1""$2""$3") & ")",
                RegexOptions.IgnoreCase)
        End Function

        ''' <summary>JET's integers (Long, and COUNT) are 32-bit: SQLite's 64-bit ones read as such.</summary>
        Private Shared Function Jet(ByVal valore As Object) As Object
            If TypeOf valore Is Long AndAlso CLng(valore) >= Integer.MinValue AndAlso CLng(valore) <= Integer.MaxValue Then Return CInt(valore)
            Return valore
        End Function

        Private Function Comando() As SqliteCommand
            If connessione Is Nothing OrElse connessione.Sqlite Is Nothing Then Throw New InvalidOperationException("The command requires an open connection.")
            If connessione.Lettore IsNot Nothing AndAlso connessione.Lettore.Vivo() Then Throw New InvalidOperationException("There is already an open DataReader associated with this Connection which must be closed first.")
            Dim c As New SqliteCommand(Traduci(sql), connessione.Sqlite)
            For Each valore As Object In Parameters.Valori
                c.Parameters.Add(New SqliteParameter With {.Value = valore})
            Next
            Return c
        End Function

        ''' <summary>
        ''' Reads every row at once, so the reader holds no lock on the file while other
        ''' connections write to it.
        ''' </summary>
        Public Function ExecuteReader() As OleDbDataReader
            Using c As SqliteCommand = Comando(), r As SqliteDataReader = c.ExecuteReader()
                Dim nomi(r.FieldCount - 1) As String
                For i As Integer = 0 To nomi.Length - 1
                    nomi(i) = r.GetName(i)
                Next
                Dim righe As New List(Of Object())
                While r.Read()
                    Dim riga(nomi.Length - 1) As Object
                    r.GetValues(riga)
                    For i As Integer = 0 To riga.Length - 1
                        riga(i) = Jet(riga(i))
                    Next
                    righe.Add(riga)
                End While
                connessione.Lettore = New OleDbDataReader(connessione, nomi, righe)
                Return connessione.Lettore
            End Using
        End Function

        ''' <summary>The first column of the first row, Nothing when there is no row.</summary>
        Public Function ExecuteScalar() As Object
            Using c As SqliteCommand = Comando()
                Return Jet(c.ExecuteScalar())
            End Using
        End Function

        ''' <summary>The number of rows changed.</summary>
        Public Function ExecuteNonQuery() As Integer
            Using c As SqliteCommand = Comando()
                Return c.ExecuteNonQuery()
            End Using
        End Function
    End Class

    ''' <summary>
    ''' Rows read by ExecuteReader. It ends when it or its connection closes. A column read with no
    ''' current row, or of an unknown name, throws; NULL reads as DBNull.Value.
    ''' </summary>
    Public Class OleDbDataReader
        Private ReadOnly connessione As OleDbConnection
        Private ReadOnly apertura As Integer
        Private ReadOnly nomi() As String
        Private ReadOnly righe As List(Of Object())
        Private posizione As Integer = -1
        Private chiuso As Boolean

        Friend Sub New(ByVal connessione As OleDbConnection, ByVal nomi() As String, ByVal righe As List(Of Object()))
            Me.connessione = connessione
            apertura = connessione.Aperture
            Me.nomi = nomi
            Me.righe = righe
        End Sub

        Friend Function Vivo() As Boolean
            Return Not chiuso AndAlso connessione.Sqlite IsNot Nothing AndAlso connessione.Aperture = apertura
        End Function

        Private Sub Aperto()
            If Not Vivo() Then Throw New InvalidOperationException("Invalid attempt to read when the reader is closed.")
        End Sub

        Public Sub Close()
            chiuso = True
        End Sub

        Public Function Read() As Boolean
            Aperto()
            If posizione < righe.Count Then posizione += 1
            Return posizione < righe.Count
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Dim i As Integer = Array.FindIndex(nomi, Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
                If i < 0 Then Throw New IndexOutOfRangeException(name)
                Return Item(i)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Aperto()
                If posizione < 0 OrElse posizione >= righe.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
                Return righe(posizione)(ordinal)
            End Get
        End Property
    End Class
End Namespace
