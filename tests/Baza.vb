Imports System.Globalization
Imports System.Threading

''' <summary>
''' What the start would have made before the program opens its forms: a working folder of its own,
''' the database with the tables the start creates, and the globals the start sets.
''' </summary>
Public Module Baza
    ''' <summary>
    ''' Path of the temporary folder made by the latest call to Nowa, which is also the current
    ''' directory afterwards. Tests write their own input files into it, such as the event lists
    ''' handed to Urzadzenia.
    ''' </summary>
    Public Folder As String

    ''' <summary>
    ''' Okna.Sprzatnij runs first, so nothing from the previous test touches the new folder,
    ''' database or globals. The GUID in "N" format is 32 hex digits with no hyphens, which gives
    ''' each call a folder name not used before.
    ''' </summary>
    Public Sub Nowa(Optional ByVal StatusPin As String = "0")
        Okna.Sprzatnij()
        Folder = Path.Combine(Path.GetTempPath(), "hotel-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Directory.SetCurrentDirectory(Folder)
        ' The C:\Zalvanix tree is fixed and shared by every test, unlike Folder. CreateDirectory
        ' does nothing for a directory that already exists, so repeated calls are harmless.
        For Each Katalog In {"C:\Zalvanix", "C:\Zalvanix\Hotel", "C:\Zalvanix\Rptxt"}
            Directory.CreateDirectory(Katalog)
        Next
        ' Replaces any database file an earlier test left, so the CREATE TABLE statements below do
        ' not meet tables that already exist.
        File.WriteAllBytes("C:\Zalvanix\zalvanix.mdb", New Byte() {})
        ' These globals are read by the Hotel forms in place of what the start would set.
        ' StatusPin is the only one a caller can change, and its default is "0".
        Hotel.Zmienne_publiczne.FolderPlikow = "C:\Zalvanix"
        Hotel.Zmienne_publiczne.string_bazy = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\Zalvanix\zalvanix.mdb;Jet OLEDB:Database Password=test"
        Hotel.Zmienne_publiczne.StatusPin = StatusPin
        Hotel.Zmienne_publiczne.Osoba = "Test"
        Hotel.Zmienne_publiczne.Autonumer = "99999"
        Hotel.Zmienne_publiczne.RodzajProgramu_KOD = "58"
        Hotel.Zmienne_publiczne.Jaki_Rodzaj_programu = "MDB"
        ' L builds Do_ - Od + 1 nullable text columns named prefix plus number. L("Par", 1, 6, 3)
        ' gives Par1 to Par6, each NVarChar(3). L("L", 0, 15, 8) gives the sixteen card columns L0
        ' to L15 of the hotel table.
        Dim L = Function(Przedrostek As String, Od As Integer, Do_ As Integer, Rozmiar As Integer) _
            String.Join(",", Enumerable.Range(Od, Do_ - Od + 1).Select(Function(n) Przedrostek & n & " NVarChar(" & Rozmiar & ") NULL"))
        ' The rezerwacje columns are L0{n \ 8}G{n Mod 8} for n = 0..31. For example, n = 0 gives
        ' L00G0, n = 9 gives L01G1 and n = 31 gives L03G7. Columns for further lines, such as L17
        ' or L11G0, do not exist until a form adds them.
        Dim Tabele = {
            "hotelgate (Lp int IDENTITY,Num NVarChar(3) NULL,Nazwa NVarChar(20) NULL,Status NVarChar(3) NULL,Typ NVarChar(8) NULL,Rodzaj NVarChar(5) NULL," &
                L("Par", 1, 6, 3) & ",Transmisja NVarChar(20) NULL,Adres NVarChar(20) NULL,Port NVarChar(5) NULL," & L("Ln", 0, 7, 20) &
                ",Ln00 NVarChar(20) NULL,Ln11 NVarChar(20) NULL,Ln22 NVarChar(20) NULL,Ln33 NVarChar(20) NULL,Ln44 NVarChar(20) NULL,Ln55 NVarChar(20) NULL,Ln66 NVarChar(20) NULL,Ln77 NVarChar(20) NULL," &
                String.Join(",", Enumerable.Range(0, 8).Select(Function(n) "Ln" & n & "_rodzaj NVarChar(10) NULL")) & ")",
            "hotel (Lp int IDENTITY,Nazwisko NVarChar(50) NULL,NumKarty NVarChar(14) NULL,Typ NVarChar(2) NULL,Wazna NVarChar(10) NULL,PinStatus NVarChar(2) NULL,PinKod NVarChar(30) NULL,PinKarta NVarChar(10) NULL," & L("L", 0, 15, 8) & ")",
            "hotelraport (Lp int IDENTITY,NrKarty NVarChar(14) NULL,Data NVarChar(8) NULL,Godzina NVarChar(4) NULL,Linia NVarChar(3) NULL,GS NVarChar(2) NULL,Zdarz NVarChar(2) NULL,Typ NVarChar(2) NULL,Uwagi NVarChar(5) NULL)",
            "rezerwacje (Lp int IDENTITY,Data NVarChar(20) NULL,Dz_tyg NVarChar(2) NULL," & String.Join(",", Enumerable.Range(0, 32).Select(Function(n) "L0" & (n \ 8) & "G" & (n Mod 8) & " NVarChar(8) NULL")) & ")",
            "goscie (Lp int IDENTITY,Data NVarChar(10) NULL,Dni NVarChar(3) NULL,Numer NVarChar(10) NULL,Pokoj NVarChar(5) NULL,Nazwisko NVarChar(40) NULL,Dokument NVarChar(20) NULL,Firma NVarChar(40) NULL,Kod NVarChar(8) NULL,Miasto NVarChar(40) NULL,Adres NVarChar(40) NULL,Nip NVarChar(15) NULL,Telefon NVarChar(20) NULL,Mail NVarChar(40) NULL)",
            "pokoje (Lp int IDENTITY,Numer NVarChar(5) NULL,Osob NVarChar(5) NULL,Opis NVarChar(20) NULL,Status NVarChar(3) NULL,Typ NVarChar(2) NULL,IP NVarChar(20) NULL,GS NVarChar(2) NULL,Temp NVarChar(2) NULL)",
            "piny (Lp int IDENTITY,Data NVarChar(10) NULL,Skr_numer NVarChar(2) NULL,Pin NVarChar(4) NULL,Dep_linia NVarChar(2) NULL,Dep_AdresBR NVarChar(15) NULL,Dep_PortBR NVarChar(6) NULL)"}
        ' One connection creates all seven tables in order. Any failing statement raises and
        ' leaves the connection open.
        Dim Polaczenie As New ADODB.Connection
        Polaczenie.Open(Hotel.Zmienne_publiczne.string_bazy)
        For Each Tabela In Tabele
            Polaczenie.Execute("CREATE TABLE " & Tabela)
        Next
        Polaczenie.Close()
    End Sub

    ''' <summary>Adds one row to a table: names and values in turn, e.g. Dodaj("hotel", "NumKarty", "1A2B3C4D").</summary>
    Public Function Dodaj(ByVal Tabela As String, ParamArray Pary() As Object) As Integer
        Dim Polaczenie As New ADODB.Connection
        Polaczenie.Open(Hotel.Zmienne_publiczne.string_bazy)
        Dim Rekord As New ADODB.Recordset
        ' Cursor type 3 and lock type 3 are ADO's static cursor and optimistic locking, which
        ' allow AddNew on the opened table.
        Rekord.Open("SELECT * FROM " & Tabela, Polaczenie, 3, 3)
        Rekord.AddNew()
        ' Pary alternates column name and value, so it needs an even length; an odd count makes
        ' Pary(i + 1) fall outside the array. Tests may also give Lp itself, to leave gaps in the
        ' numbering.
        For i = 0 To Pary.Length - 1 Step 2
            Rekord.Fields(CStr(Pary(i))).Value = Pary(i + 1)
        Next
        Rekord.Update()
        ' Lp is read after Update, so the value returned is the one the database holds for the new
        ' row, whether it was given or generated.
        Dodaj = CInt(Rekord.Fields("Lp").Value)
        Rekord.Close()
        Polaczenie.Close()
    End Function

    ''' <summary>The rows of a query as texts "a;b;c", NULL as "".</summary>
    Public Function Wiersze(ByVal Zapytanie As String, ParamArray Kolumny() As String) As List(Of String)
        Dim Wynik As New List(Of String)
        Dim Polaczenie As New ADODB.Connection
        Polaczenie.Open(Hotel.Zmienne_publiczne.string_bazy)
        Dim Rekord As New ADODB.Recordset
        ' The query is read with the same cursor and lock types as in Dodaj. Only the columns
        ' named in Kolumny are read, in that order.
        Rekord.Open(Zapytanie, Polaczenie, 3, 3)
        While Not Rekord.EOF
            ' Concatenating with "" turns each field into text. A row (1, Nowak) read with Kolumny
            ' "Lp", "Nazwisko" gives "1;Nowak".
            Wynik.Add(String.Join(";", Kolumny.Select(Function(k) "" & Rekord.Fields(k).Value)))
            Rekord.MoveNext()
        End While
        Rekord.Close()
        Polaczenie.Close()
        Return Wynik
    End Function

    ''' <summary>The culture the start sets: the host's, with the short dates of a Polish Windows.</summary>
    Public Sub Ustaw_kulture()
        ' Clone gives a writable copy, so the date pattern can be changed without touching the
        ' shared pl-PL object.
        Dim Kultura = CType(New CultureInfo("pl-PL").Clone(), CultureInfo)
        Kultura.DateTimeFormat.ShortDatePattern = "yyyy-MM-dd"
        ' Only the calling thread's formatting culture changes, so this must run on the thread
        ' whose code formats dates. The UI culture is left as it was.
        Thread.CurrentThread.CurrentCulture = Kultura
    End Sub
End Module
