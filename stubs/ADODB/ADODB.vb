' Stand-in for the ADODB COM library (ActiveX Data Objects), which does not exist on Linux.
' It has only the members the program calls and hands the SQL on to SQLite through Mono.Data.Sqlite:
' a Jet connection string opens its Data Source file as an SQLite database, a recordset loads its rows
' into memory on Open and writes every change straight back on Update and Delete.

Public Enum CursorTypeEnum
    adOpenDynamic = 2
    adOpenStatic = 3
End Enum

Public Enum LockTypeEnum
    adLockOptimistic = 3
End Enum

Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum

Public Enum AffectEnum
    adAffectCurrent = 1
End Enum

' Only named in an Imports line.
Public Class Stream
End Class

Public Class Connection
    Public State As Integer
    Public CursorLocation As Integer
    Private Baza As Mono.Data.Sqlite.SqliteConnection

    ' Only the Jet provider is served. Its Data Source is used as the file name exactly as given and
    ' the password is ignored. A missing file is an error, as with Jet: nothing is created.
    Public Sub Open(ByVal ConnectionString As String)
        If State = ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
        Dim Dostawca As String = ""
        Dim Plik As String = ""
        For Each Czesc As String In ConnectionString.Split(";"c)
            Dim Znak As Integer = Czesc.IndexOf("="c)
            If Znak > 0 Then
                Dim Klucz As String = LCase(Trim(Czesc.Substring(0, Znak)))
                If Klucz = "provider" Then Dostawca = Trim(Czesc.Substring(Znak + 1))
                If Klucz = "data source" Then Plik = Trim(Czesc.Substring(Znak + 1))
            End If
        Next
        If Not LCase(Dostawca).StartsWith("microsoft.jet.oledb") Then Throw New NotSupportedException("Provider cannot be found: " & Dostawca)
        If Not IO.File.Exists(Plik) Then Throw New IO.FileNotFoundException("Could not find file '" & Plik & "'.", Plik)
        Dim Opis As New Mono.Data.Sqlite.SqliteConnectionStringBuilder
        Opis.DataSource = Plik
        Opis.FailIfMissing = True
        Baza = New Mono.Data.Sqlite.SqliteConnection(Opis.ConnectionString)
        Baza.Open()
        State = ObjectStateEnum.adStateOpen
    End Sub

    Public Sub Close()
        Otwarta()
        Baza.Close()
        Baza = Nothing
        State = ObjectStateEnum.adStateClosed
    End Sub

    ' Runs DDL. "Lp int IDENTITY" becomes SQLite's autonumber key; the rest goes through as written.
    Public Function Execute(ByVal CommandText As String) As Object
        Using Polecenie = Otwarta().CreateCommand()
            Polecenie.CommandText = Text.RegularExpressions.Regex.Replace(CommandText, "\bint\s+IDENTITY\b(\s*\(\s*\d+\s*,\s*\d+\s*\))?", "INTEGER PRIMARY KEY AUTOINCREMENT", Text.RegularExpressions.RegexOptions.IgnoreCase)
            Polecenie.ExecuteNonQuery()
        End Using
        Return Nothing
    End Function

    ' A transaction is SQLite's own, on this connection, which the recordsets opened on it share.
    Public Sub BeginTrans()
        Execute("BEGIN")
    End Sub

    Public Sub CommitTrans()
        Execute("COMMIT")
    End Sub

    Public Sub RollbackTrans()
        Execute("ROLLBACK")
    End Sub

    Friend Function Otwarta() As Mono.Data.Sqlite.SqliteConnection
        If State <> ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        Return Baza
    End Function
End Class

Public Class ConnectionClass
    Inherits Connection
End Class

Public Class Field
    Private ReadOnly Zbior As Recordset
    Private ReadOnly Kolumna As Integer

    Friend Sub New(ByVal Zbior As Recordset, ByVal Kolumna As Integer)
        Me.Zbior = Zbior
        Me.Kolumna = Kolumna
    End Sub

    Public Property Value As Object
        Get
            Return Zbior.Wartosc(Kolumna)
        End Get
        Set(ByVal Nowa As Object)
            Zbior.Ustaw(Kolumna, Nowa)
        End Set
    End Property

    ' The n of the column's declared NVarChar(n).
    Public ReadOnly Property DefinedSize As Integer
        Get
            Return Zbior.Rozmiary(Kolumna)
        End Get
    End Property
End Class

Public Class Fields
    Private ReadOnly Zbior As Recordset

    Friend Sub New(ByVal Zbior As Recordset)
        Me.Zbior = Zbior
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return Zbior.Nazwy.Count
        End Get
    End Property

    ' By column name (any case) or by ordinal; anything else is an error.
    Default Public ReadOnly Property Item(ByVal Index As Object) As Field
        Get
            Dim Kolumna As Integer = -1
            If TypeOf Index Is String Then
                Kolumna = Zbior.Nazwy.FindIndex(Function(n) String.Equals(n, Index, StringComparison.OrdinalIgnoreCase))
            ElseIf IsNumeric(Index) Then
                Kolumna = CInt(Index)
            End If
            If Kolumna < 0 OrElse Kolumna >= Zbior.Nazwy.Count Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
            Return New Field(Zbior, Kolumna)
        End Get
    End Property
End Class

Public Class Recordset
    Public ActiveConnection As Object
    Public State As Integer
    Friend Nazwy As New List(Of String)
    Friend Rozmiary As New List(Of Integer)
    Private ReadOnly Pola As Fields
    Private Polaczenie As Connection
    Private Tabela As String
    Private Tekstowe As New List(Of Boolean)
    ' A deleted row is Nothing in Wiersze; a row from AddNew not yet written has the key Nothing.
    Private Wiersze As New List(Of Object())
    Private Klucze As New List(Of Object)
    Private Pozycja As Integer
    ' Columns set on the current row since the last Update; Nothing when there are none.
    Private Zmienione As Boolean()

    Public Sub New()
        Pola = New Fields(Me)
    End Sub

    Public ReadOnly Property Fields As Fields
        Get
            Return Pola
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Object) As Field
        Get
            Return Pola(Index)
        End Get
    End Property

    ' Source is a SELECT or a bare table name. All rows are read at once, each with its rowid, so
    ' RecordCount is exact for any cursor type. On an error (such as a missing table) State stays 0.
    Public Sub Open(Optional ByVal Source As Object = Nothing, Optional ByVal ActiveConnection As Object = Nothing, Optional ByVal CursorType As CursorTypeEnum = -1, Optional ByVal LockType As LockTypeEnum = -1)
        If State = ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
        If ActiveConnection IsNot Nothing Then Me.ActiveConnection = ActiveConnection
        Dim Baza As Connection = Me.ActiveConnection
        Dim Sql As String = Trim(Source)
        If Not Sql.Contains(" ") Then Sql = "SELECT * FROM [" & Sql & "]"
        Sql = Text.RegularExpressions.Regex.Replace(Sql, "^SELECT\s+\*", "SELECT rowid AS rowid__, *", Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim Nazwa As String = Text.RegularExpressions.Regex.Match(Sql, "\bFROM\s+\[?(\w+)", Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value

        Dim Typy As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Using Polecenie = Baza.Otwarta().CreateCommand()
            Polecenie.CommandText = "PRAGMA table_info([" & Nazwa & "])"
            Using Czytnik = Polecenie.ExecuteReader()
                While Czytnik.Read()
                    Typy(Czytnik("name")) = UCase(Czytnik("type").ToString())
                End While
            End Using
        End Using

        Dim NoweNazwy As New List(Of String), NoweWiersze As New List(Of Object()), NoweKlucze As New List(Of Object)
        Using Polecenie = Baza.Otwarta().CreateCommand()
            Polecenie.CommandText = Sql
            Using Czytnik = Polecenie.ExecuteReader()
                Dim Od As Integer = If(Czytnik.GetName(0) = "rowid__", 1, 0)
                For i = Od To Czytnik.FieldCount - 1
                    NoweNazwy.Add(Czytnik.GetName(i))
                Next
                While Czytnik.Read()
                    Dim Wiersz(NoweNazwy.Count - 1) As Object
                    For i = 0 To NoweNazwy.Count - 1
                        Wiersz(i) = Odczyt(Czytnik.GetValue(i + Od))
                    Next
                    NoweWiersze.Add(Wiersz)
                    NoweKlucze.Add(If(Od = 1, Czytnik.GetValue(0), DBNull.Value))
                End While
            End Using
        End Using

        Nazwy = NoweNazwy
        Wiersze = NoweWiersze
        Klucze = NoweKlucze
        Rozmiary.Clear()
        Tekstowe.Clear()
        For Each n In Nazwy
            Dim Typ As String = ""
            Typy.TryGetValue(n, Typ)
            Dim Rozmiar = Text.RegularExpressions.Regex.Match(Typ & "", "\((\d+)\)")
            Rozmiary.Add(If(Rozmiar.Success, CInt(Rozmiar.Groups(1).Value), 0))
            Tekstowe.Add(InStr(Typ, "CHAR") > 0 OrElse InStr(Typ, "TEXT") > 0)
        Next
        Tabela = Nazwa
        Polaczenie = Baza
        Pozycja = 0
        Zmienione = Nothing
        State = ObjectStateEnum.adStateOpen
    End Sub

    ' Pending changes of a row not yet written are dropped.
    Public Sub Close()
        Otwarty()
        Nazwy = New List(Of String)
        Wiersze = New List(Of Object())
        Klucze = New List(Of Object)
        Zmienione = Nothing
        State = ObjectStateEnum.adStateClosed
    End Sub

    Public ReadOnly Property RecordCount As Integer
        Get
            Otwarty()
            Return Wiersze.FindAll(Function(w) w IsNot Nothing).Count
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean
        Get
            Otwarty()
            Return Pozycja >= Wiersze.Count
        End Get
    End Property

    Public ReadOnly Property BOF As Boolean
        Get
            Otwarty()
            Return Pozycja < 0 OrElse (Pozycja >= Wiersze.Count AndAlso RecordCount = 0)
        End Get
    End Property

    ' Moving first writes a pending change, as ADO does.
    Public Sub MoveNext()
        Zapisz()
        If EOF Then Throw New InvalidOperationException(BrakRekordu)
        Do
            Pozycja += 1
        Loop While Pozycja < Wiersze.Count AndAlso Wiersze(Pozycja) Is Nothing
    End Sub

    Public Sub MoveFirst()
        Zapisz()
        If RecordCount = 0 Then Throw New InvalidOperationException(BrakRekordu)
        Pozycja = Wiersze.FindIndex(Function(w) w IsNot Nothing)
    End Sub

    Public Sub MoveLast()
        Zapisz()
        If RecordCount = 0 Then Throw New InvalidOperationException(BrakRekordu)
        Pozycja = Wiersze.FindLastIndex(Function(w) w IsNot Nothing)
    End Sub

    ' Appends an empty row (all NULL) and makes it current; Update inserts it.
    Public Sub AddNew()
        Zapisz()
        Otwarty()
        Dim Wiersz(Nazwy.Count - 1) As Object
        For i = 0 To Nazwy.Count - 1
            Wiersz(i) = DBNull.Value
        Next
        Wiersze.Add(Wiersz)
        Klucze.Add(Nothing)
        Pozycja = Wiersze.Count - 1
        Zmienione = Nothing
    End Sub

    Public Sub Update()
        Otwarty()
        Zapisz()
    End Sub

    Public Sub Delete(Optional ByVal AffectRecords As AffectEnum = AffectEnum.adAffectCurrent)
        Biezacy()
        If Klucze(Pozycja) IsNot Nothing Then
            Using Polecenie = Polaczenie.Otwarta().CreateCommand()
                Polecenie.CommandText = "DELETE FROM [" & Tabela & "] WHERE rowid = @rowid"
                Polecenie.Parameters.AddWithValue("@rowid", Klucze(Pozycja))
                Polecenie.ExecuteNonQuery()
            End Using
        End If
        Wiersze(Pozycja) = Nothing
        Zmienione = Nothing
    End Sub

    Friend Function Wartosc(ByVal Kolumna As Integer) As Object
        Biezacy()
        Return Wiersze(Pozycja)(Kolumna)
    End Function

    ' A text column keeps what is written as text, as Jet does (an Integer 4 is stored as "4").
    Friend Sub Ustaw(ByVal Kolumna As Integer, ByVal Nowa As Object)
        Biezacy()
        If Nowa Is Nothing Then Nowa = DBNull.Value
        If Tekstowe(Kolumna) AndAlso Not IsDBNull(Nowa) Then Nowa = CStr(Nowa)
        Wiersze(Pozycja)(Kolumna) = Nowa
        If Zmienione Is Nothing Then Zmienione = New Boolean(Nazwy.Count - 1) {}
        Zmienione(Kolumna) = True
    End Sub

    ' Writes the current row if it is new (INSERT, then reads it back for Lp) or has changed columns (UPDATE).
    Private Sub Zapisz()
        If State <> ObjectStateEnum.adStateOpen OrElse Pozycja < 0 OrElse Pozycja >= Wiersze.Count OrElse Wiersze(Pozycja) Is Nothing Then Exit Sub
        Dim Nowy As Boolean = Klucze(Pozycja) Is Nothing
        If Zmienione Is Nothing AndAlso Not Nowy Then Exit Sub
        Dim Baza = Polaczenie.Otwarta()
        Using Polecenie = Baza.CreateCommand()
            Dim Kolumny As String = ""
            Dim Wartosci As String = ""
            For i = 0 To Nazwy.Count - 1
                If Zmienione IsNot Nothing AndAlso Zmienione(i) Then
                    Polecenie.Parameters.AddWithValue("@p" & i, Wiersze(Pozycja)(i))
                    Kolumny &= ",[" & Nazwy(i) & "]" & If(Nowy, "", " = @p" & i)
                    Wartosci &= ",@p" & i
                End If
            Next
            If Not Nowy Then
                Polecenie.CommandText = "UPDATE [" & Tabela & "] SET " & Mid(Kolumny, 2) & " WHERE rowid = @rowid"
                Polecenie.Parameters.AddWithValue("@rowid", Klucze(Pozycja))
            ElseIf Kolumny = "" Then
                Polecenie.CommandText = "INSERT INTO [" & Tabela & "] DEFAULT VALUES"
            Else
                Polecenie.CommandText = "INSERT INTO [" & Tabela & "] (" & Mid(Kolumny, 2) & ") VALUES (" & Mid(Wartosci, 2) & ")"
            End If
            Polecenie.ExecuteNonQuery()
        End Using
        If Nowy Then
            Using Polecenie = Baza.CreateCommand()
                Polecenie.CommandText = "SELECT rowid AS rowid__, * FROM [" & Tabela & "] WHERE rowid = last_insert_rowid()"
                Using Czytnik = Polecenie.ExecuteReader()
                    Czytnik.Read()
                    Klucze(Pozycja) = Czytnik.GetValue(0)
                    For i = 1 To Czytnik.FieldCount - 1
                        Dim Kolumna As Integer = Nazwy.IndexOf(Czytnik.GetName(i))
                        If Kolumna >= 0 Then Wiersze(Pozycja)(Kolumna) = Odczyt(Czytnik.GetValue(i))
                    Next
                End Using
            End Using
        End If
        Zmienione = Nothing
    End Sub

    ' SQLite gives whole numbers as Long; Jet's int is an Integer.
    Private Shared Function Odczyt(ByVal Dane As Object) As Object
        If TypeOf Dane Is Long AndAlso CLng(Dane) >= Integer.MinValue AndAlso CLng(Dane) <= Integer.MaxValue Then Return CInt(Dane)
        Return Dane
    End Function

    Private Sub Otwarty()
        If State <> ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
    End Sub

    Private Const BrakRekordu As String = "Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record."

    Private Sub Biezacy()
        Otwarty()
        If Pozycja < 0 OrElse Pozycja >= Wiersze.Count OrElse Wiersze(Pozycja) Is Nothing Then Throw New InvalidOperationException(BrakRekordu)
    End Sub
End Class
