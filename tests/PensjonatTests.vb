Imports System.Threading

''' <summary>Pensjonat, opened as Start opens it in edition 54, behind the licence check.</summary>
Public Class PensjonatTests
    ''' <summary>
    ''' Taken once for the whole class, so every day offset in these tests counts from the same date
    ''' even if a test runs across midnight.
    ''' </summary>
    Private Shared ReadOnly Dzis As Date = Date.Today

    ''' <summary>
    ''' Returns the date n days from Dzis in the yyyy-MM-dd text the calendar rows and queries use,
    ''' e.g. Dzien(0) is today's date in that form.
    ''' </summary>
    Private Shared Function Dzien(ByVal n As Integer) As String
        Return Dzis.AddDays(n).ToString("yyyy-MM-dd")
    End Function

    ''' <summary>A database with 25 calendar days from today (as the start makes them), and the form shown and loaded.</summary>
    Private Shared Function Otworz(ParamArray Rezerwacje() As Object) As Hotel.Pensjonat
        ' Each test starts from a fresh database, so rows from earlier tests cannot show up in the
        ' grids.
        Baza.Nowa()
        For n = 0 To 24
            ' Dz_tyg holds the .NET DayOfWeek number, Sunday 0 to Saturday 6, so a Wednesday row
            ' stores "3".
            Dim Wiersz As New List(Of Object) From {"Data", Dzien(n), "Dz_tyg", CStr(CInt(Dzis.AddDays(n).DayOfWeek))}
            ' Rezerwacje is read in triples of (day offset, column, value), e.g. Otworz(1,
            ' "L00G2", "12342") sets L00G2 to "12342" on tomorrow's row and leaves every other row
            ' empty.
            For i = 0 To Rezerwacje.Length - 1 Step 3
                If CInt(Rezerwacje(i)) = n Then Wiersz.AddRange({Rezerwacje(i + 1), Rezerwacje(i + 2)})
            Next
            Baza.Dodaj("rezerwacje", Wiersz.ToArray())
        Next
        ' The 25 rows exist before the form loads, since the form reads the calendar when it is
        ' shown.
        Return Pokaz()
    End Function

    Private Shared Function Pokaz() As Hotel.Pensjonat
        ' The form is created and shown inside Na_UI so that its handle and events belong to the
        ' single UI thread that answers message boxes.
        Dim Okno As Hotel.Pensjonat = Nothing
        Okna.Na_UI(Sub()
                       Okno = New Hotel.Pensjonat()
                       Okno.Show()
                   End Sub)
        ' The Okna timer closes message boxes every 100 ms; this pause lets any boxes the load
        ' raises be answered before the test goes on.
        Thread.Sleep(500)
        ' Throws away the texts of boxes raised during loading, so later assertions see only what
        ' the test itself caused.
        Okna.Pobierz_komunikaty()
        Return Okno
    End Function

    ''' <summary>Clicks a cell of a grid as the user does: the cell becomes current, then Click and CellClick are raised.</summary>
    Private Shared Sub Kliknij(ByVal Siatka As DataGridView, ByVal Kolumna As Integer, ByVal Wiersz As Integer)
        ' CurrentCell is set first because the form's click handlers read the selection rather
        ' than the event's cell.
        Siatka.CurrentCell = Siatka.Rows(Wiersz).Cells(Kolumna)
        ' Arguments are passed explicitly, so Wywolaj does not swap in (sender, EventArgs) and the
        ' protected OnClick raises the grid's Click event.
        Okna.Wywolaj(Siatka, "OnClick", EventArgs.Empty)
        Okna.Wywolaj(Siatka, "OnCellClick", New DataGridViewCellEventArgs(Kolumna, Wiersz))
    End Sub

    Private Shared Function Rezerwacja(ByVal n As Integer, ByVal Kolumna As String) As String
        ' Looks up the calendar row by its date text and returns the first value of the asked
        ' column.
        Return Baza.Wiersze("SELECT * FROM rezerwacje WHERE [Data] = '" & Dzien(n) & "'", Kolumna)(0)
    End Function

    <Fact>
    Public Sub Kalendarz_pokazany_po_otwarciu_i_przesuwany_data()
        ' Twenty of the 25 database days are expected in the grid, and the value put on day 1 in
        ' L00G2 appears in grid column 4 of row 1.
        Dim Okno = Otworz(1, "L00G2", "12342")
        Okna.Na_UI(Sub()
                       Assert.Equal(20, Okno.Tabela_rezerwacje.Rows.Count)
                       Assert.Equal(Dzien(0), CStr(Okno.Tabela_rezerwacje.Rows(0).Cells(0).Value))
                       Assert.Equal("12342", CStr(Okno.Tabela_rezerwacje.Rows(1).Cells(4).Value))
                       ' Changing the start date alone refills the grid from that day, still 20
                       ' rows long.
                       Okno.Rezerwacja_od_dnia.Value = Dzis.AddDays(3)
                       Assert.Equal(Dzien(3), CStr(Okno.Tabela_rezerwacje.Rows(0).Cells(0).Value))
                       Assert.Equal(20, Okno.Tabela_rezerwacje.Rows.Count)
                       Okno.Dispose()
                   End Sub)
    End Sub

    <Fact>
    Public Sub Wybor_wolnego_i_zajetego_pola()
        ' Day 1 holds "12342" and day 2 holds "1" in the same column, and the guests row below
        ' holds number 1234 for 2 days, so "12342" is the number with the day count appended.
        Dim Okno = Otworz(1, "L00G2", "12342", 2, "L00G2", "1")
        Baza.Dodaj("goscie", "Data", Dzien(1), "Dni", "2", "Numer", "1234", "Pokoj", "3", "Nazwisko", "Kowalski")
        Okna.Na_UI(Sub()
                       ' Column 2 of today's row is free, so the form offers room 1, R_gs "0" and
                       ' a fresh four-digit number.
                       Kliknij(Okno.Tabela_rezerwacje, 2, 0)
                       Assert.Equal("1", Okno.R_pokoj.Text)
                       Assert.Equal("0", Okno.R_gs.Text)
                       Assert.Matches("^[0-9]{4}$", Okno.R_numer.Text)
                       ' The number is the guest's PIN, so the clock must not give it: clicks within
                       ' the same second get different ones.
                       Dim Numery As New HashSet(Of String)
                       ' Three more clicks on the same free cell within about a second must give
                       ' at least two different numbers.
                       For i = 1 To 3
                           Kliknij(Okno.Tabela_rezerwacje, 2, 0)
                           Numery.Add(Okno.R_numer.Text)
                       Next
                       Assert.True(Numery.Count > 1)
                       Assert.True(Okno.Klawisz_rezerwacje_zapisz.Enabled)
                       ' The booked cell fills the fields from the guests row; its stay list holds
                       ' the start day and the next two days, three dates for a two-day stay.
                       Kliknij(Okno.Tabela_rezerwacje, 4, 1)
                       Assert.Equal("1234|2|3|Kowalski", String.Join("|", Okno.R_numer.Text, Okno.R_dni.Text, Okno.R_pokoj.Text, Okno.R_nazwisko.Text))
                       Assert.Equal({Dzien(1), Dzien(2), Dzien(3)}, Okno.cboDaty_pobytu.Items.Cast(Of String)().ToArray())
                       Assert.True(Okno.Klawisz_rezerwacje_usun.Enabled)
                       ' Day 2's cell holds only "1", which is not a stay's first day; the
                       ' assertion after the block shows this click raises the only message of the
                       ' test.
                       Kliknij(Okno.Tabela_rezerwacje, 4, 2)
                       Okno.Dispose()
                   End Sub)
        Assert.Equal("proszę wskazać pierwszy dzień rezerwacji", Okna.Pobierz_komunikaty())
    End Sub

    <Fact>
    Public Sub Zapis_rezerwacji_z_gosciem()
        Dim Okno = Otworz()
        Dim Numer As String = Nothing
        Okna.Na_UI(Sub()
                       ' No reservations were seeded, so today's cell in column 4 is free and the
                       ' form proposes a number that the test then reads back.
                       Kliknij(Okno.Tabela_rezerwacje, 4, 0)
                       Numer = Okno.R_numer.Text
                       Okno.R_dni.Text = "2"
                       Okno.R_nazwisko.Text = "Nowak"
                       ' Queued before the click because the confirmation box blocks the UI thread
                       ' until the timer closes it with this answer.
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Okno.Klawisz_rezerwacje_zapisz.PerformClick()
                       Assert.Equal(Numer & "2", CStr(Okno.Tabela_rezerwacje.Rows(0).Cells(4).Value))
                       Okno.Dispose()
                   End Sub)
        ' The saved guest row gives room 3 for column 4, with the number the form proposed.
        Assert.Equal({Dzien(0) & ";2;" & Numer & ";3;Nowak"}, Baza.Wiersze("SELECT * FROM goscie", "Data", "Dni", "Numer", "Pokoj", "Nazwisko"))
        ' Today's cell becomes the number with the two days appended, and tomorrow's cell becomes
        ' "1".
        Assert.Equal(Numer & "2", Rezerwacja(0, "L00G2"))
        Assert.Equal("1", Rezerwacja(1, "L00G2"))
    End Sub

    <Fact>
    Public Sub Usuniecie_rezerwacji_czysci_jej_pokoj()
        ' A second booking sits on day 1 in column L00G0, so the test can show that removal clears
        ' only the chosen column.
        Dim Okno = Otworz(1, "L00G2", "12342", 2, "L00G2", "1", 1, "L00G0", "55551")
        Baza.Dodaj("goscie", "Data", Dzien(1), "Dni", "2", "Numer", "1234", "Pokoj", "3", "Nazwisko", "Kowalski")
        Okna.Na_UI(Sub()
                       Kliknij(Okno.Tabela_rezerwacje, 4, 1)
                       ' Two answers are queued because removal asks two questions, and both must
                       ' be Yes for the removal to go ahead.
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Okno.Klawisz_rezerwacje_usun.PerformClick()
                       Okno.Dispose()
                   End Sub)
        ' The guest row is gone and both days of its stay are empty, while the other column on day
        ' 1 keeps its value.
        Assert.Empty(Baza.Wiersze("SELECT * FROM goscie", "Lp"))
        Assert.Equal("", Rezerwacja(1, "L00G2") & Rezerwacja(2, "L00G2"))
        Assert.Equal("55551", Rezerwacja(1, "L00G0"))
    End Sub

    <Fact>
    Public Sub Koniec_zamyka_okno()
        Dim Okno = Otworz()
        Okna.Na_UI(Sub()
                       Okno.Klawisz_Koniec.PerformClick()
                       Assert.True(Okno.IsDisposed)
                   End Sub)
    End Sub
    ' The locker controller (E2) stand-in, line 5, with locker 3's PIN 1111 for 2030-06-15 stored in piny
    ' and a guest card whose rights on line 5 open locker 3; the form is open and the controller chosen.
    Private Shared Function Depozytor(ByVal Karta As String) As Hotel.Pensjonat
        ' Each depositor test starts from a fresh database holding only the controller, PIN and
        ' card rows below.
        Baza.Nowa()
        Baza.Dodaj("hotelgate", "Num", "5", "Nazwa", "Szafki", "Typ", "E2", "Adres", "10.77.0.4", "Port", "1009")
        Baza.Dodaj("piny", "Data", "2030-06-15", "Skr_numer", "3", "Pin", "1111", "Dep_linia", "5", "Dep_AdresBR", "10.77.0.4", "Dep_PortBR", "1009")
        ' The card has rights only in L5, the same line number as the controller row and the PIN
        ' row's Dep_linia.
        Baza.Dodaj("hotel", "Typ", "G", "NumKarty", Karta, "Nazwisko", "Gość", "L5", "7F002430")
        Dim Okno = Pokaz()
        Okna.Na_UI(Sub()
                                      ' Selecting the first row of each grid in turn sets the
                                      ' depositor, the seeded PIN and the card that the handlers
                                      ' act on.
                                      Kliknij(Okno.Tabela_Depozytory, 0, 0)
                                      Kliknij(Okno.Tabela_Piny, 1, 0)
                       Kliknij(Okno.Tabela_Karty, 1, 0)
                   End Sub)
        Return Okno
    End Function

    ''' <summary>
    ''' Type, address and port here match the hotelgate row, and the same three values are used
    ''' later to read Urzadzenia.Dziennik.
    ''' </summary>
    Private Const E2 As String = "E2:10.77.0.4:1009"

    ''' <summary>Runs a handler of the form on the UI thread, answering its boxes in turn; returns what they said.</summary>
    Private Shared Function Wykonaj(ByVal Okno As Hotel.Pensjonat, ByVal Nazwa As String, ParamArray Odpowiedzi() As DialogResult) As String
        ' Answers are queued first, since each box the handler raises blocks until the timer
        ' closes it with the next answer.
        For Each Odp In Odpowiedzi
            Okna.Odpowiedzi.Enqueue(Odp)
        Next
        ' With no arguments, Wywolaj gives a two-parameter handler (the form, EventArgs.Empty), as
        ' a button click would.
        Okna.Na_UI(Sub() Okna.Wywolaj(Okno, Nazwa))
        ' Returns every box text since the last read, joined with " | ", and clears them for the
        ' next call.
        Return Okna.Pobierz_komunikaty()
    End Function

    <Fact>
    Public Sub Nowy_PIN_programuje_skrytke_i_zapisuje_pin()
        Using New Urzadzenia(E2)
            Dim Okno = Depozytor("1A2B3C4D")
            ' EndsWith is used because the handler may raise other boxes before the final one,
            ' which gets the queued OK.
            Assert.EndsWith("PIN został wpisany", Wykonaj(Okno, "Klawisz_wpisz_PIN_Click", DialogResult.OK))
            Dim Piny = Baza.Wiersze("SELECT * FROM piny ORDER BY Lp", "Data", "Skr_numer", "Pin", "Dep_linia")
            Assert.Equal(2, Piny.Count)
            ' The new row keeps day, locker and line from the seeded PIN and only the PIN itself
            ' changes.
            Assert.Matches("^2030-06-15;3;[0-9]{4};5$", Piny(1))
            Okna.Na_UI(Sub() Assert.Equal(2, Okno.Tabela_Piny.Rows.Count))
            ' The PIN starts at character 14 of "2030-06-15;3;NNNN;5", so Mid(…,14,2) and
            ' Mid(…,16,2) take its two digit pairs, which the expected frame ends with.
            Assert.Contains("EB-BB-68-05-30-06-15-03-" & Mid(Piny(1), 14, 2) & "-" & Mid(Piny(1), 16, 2), Urzadzenia.Dziennik("E2", "10.77.0.4", "1009"))
        End Using
    End Sub

    <Fact>
    Public Sub Sprawdzenie_PIN_pokazuje_skrytke_i_dzien()
        Using New Urzadzenia(E2)
            Dim Okno = Depozytor("1A2B3C4D")
            ' The same check button reports "error" for the seeded PIN row, then after a new PIN
            ' is written and its row (row 1) selected, reports the PIN with its locker and day.
            Assert.Equal("error", Wykonaj(Okno, "Klawisz_sprawdz_PIN_Click"))
            Wykonaj(Okno, "Klawisz_wpisz_PIN_Click", DialogResult.OK)
            Okna.Na_UI(Sub() Kliknij(Okno.Tabela_Piny, 1, 1))
            Assert.Matches("^PIN : [0-9]{4}" & vbCrLf & "otworzy skrytkę : 3" & vbCrLf & "w dniu : 2030-06-15$", Wykonaj(Okno, "Klawisz_sprawdz_PIN_Click"))
        End Using
    End Sub

    <Fact>
    Public Sub Usuniecie_PIN_z_depozytora_i_z_bazy()
        Using New Urzadzenia(E2)
            Dim Okno = Depozytor("1A2B3C4D")
            Wykonaj(Okno, "Klawisz_wpisz_PIN_Click", DialogResult.OK)
            Okna.Na_UI(Sub() Kliknij(Okno.Tabela_Piny, 1, 1))
            ' The new PIN is removed from the controller and from the database, leaving only the
            ' seeded row, and checking it afterwards reports "error".
            Assert.Equal("polecenie wykonane", Wykonaj(Okno, "Klawisz_usun_PIN_Click"))
            Assert.Equal(1, Baza.Wiersze("SELECT * FROM piny", "Lp").Count)
            Assert.Equal("error", Wykonaj(Okno, "Klawisz_sprawdz_PIN_Click"))
        End Using
    End Sub

    ''' <summary>With the database gone once the locker has answered, no PIN is reported as saved or removed.</summary>
    <Fact>
    Public Sub Gdy_bazy_brak_PIN_nie_jest_zglaszany_jako_wpisany_ani_usuniety()
        Using New Urzadzenia(E2)
            Dim Okno = Depozytor("1A2B3C4D")
            ' The database file is moved away after the form has loaded, then moved back at the
            ' end of the test.
            File.Move("C:\Zalvanix\zalvanix.mdb", "zalvanix.bak")
            ' Writing still reaches the controller, but the final box is the error text instead of
            ' the success text.
            Assert.EndsWith("Error - proszę powórzyć", Wykonaj(Okno, "Klawisz_wpisz_PIN_Click", DialogResult.OK))
            ' Removal ends with an error text that names the missing database file.
            Assert.EndsWith("zalvanix.mdb'.", Wykonaj(Okno, "Klawisz_usun_PIN_Click"))
            Assert.EndsWith("zalvanix.mdb'.", Wykonaj(Okno, "Klawisz_usun_PIN_wszystkie_Click", DialogResult.OK))
            File.Move("zalvanix.bak", "C:\Zalvanix\zalvanix.mdb")
        End Using
    End Sub

    <Fact>
    Public Sub Usuniecie_wszystkich_PIN_depozytora()
        Using New Urzadzenia(E2)
            Dim Okno = Depozytor("1A2B3C4D")
            Baza.Dodaj("piny", "Data", "2030-06-15", "Skr_numer", "4", "Pin", "2222", "Dep_linia", "6")
            Wykonaj(Okno, "Klawisz_wpisz_PIN_Click", DialogResult.OK)
            ' The confirmation box gets the queued OK and is followed by the result box.
            Assert.Equal("Czy chcesz usunąć wszystkie piny z pamięci depozytora Szafki ? | Polecenie wykonane", Wykonaj(Okno, "Klawisz_usun_PIN_wszystkie_Click", DialogResult.OK))
            Assert.Equal({"6"}, Baza.Wiersze("SELECT * FROM piny", "Dep_linia"))
            Okna.Na_UI(Sub() Assert.Equal(0, Okno.Tabela_Piny.Rows.Count))
        End Using
    End Sub

    <Fact>
    Public Sub Wpisanie_karty_do_depozytora()
        Using New Urzadzenia(E2)
            Dim Okno = Depozytor("1A2B3C4D")
            Assert.Equal("polecenie wykonane", Wykonaj(Okno, "Klawisz_wpisz_karte_Click"))
            ' The card number and the card's L5 value both appear in the logged frame as byte
            ' pairs.
            Assert.Contains("EB-BB-56-05-00-00-1A-2B-3C-4D-00-00-00-00-7F-00-24-30", Urzadzenia.Dziennik("E2", "10.77.0.4", "1009"))
        End Using
    End Sub

    ''' <summary>
    ''' The check is run for an 8-character and a 14-character card number.
    ''' </summary>
    <Theory>
    <InlineData("1A2B3C4D")>
    <InlineData("04A1B2C3D4E5F6")>
    Public Sub Sprawdzenie_karty_w_depozytorze(ByVal Karta As String)
        Using New Urzadzenia(E2)
            Dim Okno = Depozytor(Karta)
            ' Before the card is written, the check reports that it opens no locker, and after
            ' writing it reports that it does.
            Assert.Equal("Karta nie otwiera skrytki", Wykonaj(Okno, "Klawisz_sprawdz_karte_Click"))
            Wykonaj(Okno, "Klawisz_wpisz_karte_Click")
            Assert.Equal("Karta otwiera skrytkę", Wykonaj(Okno, "Klawisz_sprawdz_karte_Click"))
        End Using
    End Sub

    <Fact>
    Public Sub Usuniecie_karty_z_depozytora()
        Using New Urzadzenia(E2)
            Dim Okno = Depozytor("1A2B3C4D")
            Wykonaj(Okno, "Klawisz_wpisz_karte_Click")
            ' After removal the card's L5 is "00000000" and the check again reports that the card
            ' opens no locker.
            Assert.Equal("Czy chcesz usunąć kartę z urządzenia | polecenie wykonane", Wykonaj(Okno, "Klawisz_usun_karte_Click", DialogResult.OK))
            Assert.Equal({"00000000"}, Baza.Wiersze("SELECT * FROM hotel", "L5"))
            Assert.Equal("Karta nie otwiera skrytki", Wykonaj(Okno, "Klawisz_sprawdz_karte_Click"))
        End Using
    End Sub
End Class
