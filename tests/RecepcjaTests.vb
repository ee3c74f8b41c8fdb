''' <summary>Recepcja's jobs, behind the licence check, on rows made here.</summary>
Public Class RecepcjaTests
    ''' <summary>
    ''' Polls the condition while pumping messages with DoEvents, since callers run on the UI thread
    ''' and form timers only tick when messages are processed; it gives up after Sekundy seconds and
    ''' returns the last result, which callers do not check.
    ''' </summary>
    Private Shared Function Czekaj(ByVal Warunek As Func(Of Boolean), Optional ByVal Sekundy As Integer = 5) As Boolean
        Dim Koniec = Now.AddSeconds(Sekundy)
        Do Until Warunek() OrElse Now > Koniec
            Application.DoEvents()
        Loop
        Return Warunek()
    End Function

    ''' <summary>Opens the form as the start does and lets its load timer fill the grids.</summary>
    Private Shared Function Otworz() As Hotel.Recepcja
        ' The form fills its grids from a load timer, so the test waits until that timer has
        ' switched itself off.
        Dim Okno As New Hotel.Recepcja()
        Okno.Show()
        Czekaj(Function() Not Okno.Timer_otwieranie_formy.Enabled)
        Return Okno
    End Function

    ''' <summary>
    ''' First throws if no row has the value in that column, so a wrong room or card fails the test
    ''' right away.
    ''' </summary>
    Private Shared Function Wybierz(ByVal Tabela As DataGridView, ByVal Kolumna As String, ByVal Wartosc As String) As DataGridViewRow
        Dim Wiersz = Tabela.Rows.Cast(Of DataGridViewRow).First(Function(w) CStr(w.Cells(Kolumna).Value) = Wartosc)
        ' The form's click handlers read the selection, so the current cell is set before any
        ' handler is called.
        Tabela.CurrentCell = Wiersz.Cells(Kolumna)
        Return Wiersz
    End Function

    ''' <summary>A controller with rooms from line 0 (line 2 a staff door, line 3 a common door) and the rest empty.</summary>
    Private Shared Sub Sterownik(ByVal Num As String, ByVal Typ As String, ByVal Rodzaj As String, ByVal Adres As String, ByVal Port As String, ParamArray Pokoje() As String)
        ' Builds one hotelgate row as column/value pairs, with fixed Par4 "7".
        Dim Pary As New List(Of Object) From {"Num", Num, "Typ", Typ, "Rodzaj", Rodzaj, "Adres", Adres, "Port", Port, "Par4", "7"}
        For n = 0 To 7
            Pary.AddRange({"Ln" & n, If(n < Pokoje.Length, Pokoje(n), ""), "Ln" & n & "_rodzaj", If(n = 2, "P", If(n = 3, "X", ""))})
        Next
        Baza.Dodaj("hotelgate", Pary.ToArray())
    End Sub

    <Fact>
    Public Sub Otwarcie_listuje_pokoje_i_karty_gosci_a_klik_wybiera_pokoj_i_karte()
        Baza.Nowa()
        Sterownik("0", "E1", "32", "10.0.0.2", "5001", "101", "102", "SZATNIA")
        ' One guest card with a value in L0 and one card of type P, of which only the guest card
        ' is expected in the cards grid.
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "NumKarty", "1A2B3C4D", "Typ", "G", "Wazna", "", "L0", "7F002401")
        Baza.Dodaj("hotel", "Nazwisko", "Portier", "NumKarty", "0000000C", "Typ", "P", "Wazna", "")
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz()
                       Assert.Equal({"101", "102"}, Okno.Tabela_Pokoje.Rows.Cast(Of DataGridViewRow).Select(Function(w) CStr(w.Cells("Pokoj").Value)))
                       Assert.Equal(1, Okno.Tabela_Karty.Rows.Count)
                       Wybierz(Okno.Tabela_Pokoje, "Pokoj", "102")
                       ' Called with no arguments, so the handler gets the form and
                       ' EventArgs.Empty.
                       Okna.Wywolaj(Okno, "Tabela_Pokoje_Click")
                       ' For room 102, on Ln1 of controller 0, the selection fields read 0 and 1
                       ' followed by the controller's type, address and port.
                       Assert.Equal("0/1/E1/10.0.0.2/5001", String.Join("/", {"Ktora", "KtoryGS", "TypBR", "AdresBR", "PortBR"}.Select(Function(p) CStr(Okna.Pole(Okno, p)))))
                       Wybierz(Okno.Tabela_Karty, "NumKarty", "1A2B3C4D")
                       Okna.Wywolaj(Okno, "Tabela_Karty_Click")
                       Assert.Equal("Nowak/1/1A2B3C4D", Okno.Nazwa_karty.Text & "/" & Okno.txtKod.Text & "/" & Okno.txtNumKarty.Text)
                       ' Which rooms the card opens: line 0 only; Wyczyść clears the selection.
                       Okno.Klawisz_ktore_pokoje_otwiera_karta.PerformClick()
                       ' The card has a value only in L0, so only room 101 on Ln0 is highlighted
                       ' in yellow.
                       Assert.Equal({"101"}, Okno.Tabela_Pokoje.Rows.Cast(Of DataGridViewRow).Where(Function(w) w.DefaultCellStyle.BackColor = Drawing.Color.Yellow).Select(Function(w) CStr(w.Cells("Pokoj").Value)))
                       Okno.Klawisz_wyczysc.PerformClick()
                       Assert.False(Okno.Tabela_Pokoje.Rows.Cast(Of DataGridViewRow).Any(Function(w) w.DefaultCellStyle.BackColor = Drawing.Color.Yellow))
                       ' Wyczyść also sets the chosen-room field back to 999.
                       Assert.Equal(999, CInt(Okna.Pole(Okno, "Ktora")))
                       Okno.Dispose()
                   End Sub)
    End Sub

    ''' <summary>
    ''' Date text in the yyyy-MM-dd form used by the rezerwacje rows and the SQL filters.
    ''' </summary>
    Private Shared Function Dzien(ByVal Dni As Integer) As String
        Return Today.AddDays(Dni).ToString("yyyy-MM-dd")
    End Function

    Private Shared Sub Kliknij_rezerwacje(ByVal Okno As Hotel.Recepcja, ByVal Pokoj As String, ByVal Wiersz As Integer)
        ' The column is looked up by the room's name, so the cell matches the room whatever the
        ' column order.
        Dim Kolumna = Okno.Tabela_rezerwacje.Columns(Pokoj).Index
        Okno.Tabela_rezerwacje.CurrentCell = Okno.Tabela_rezerwacje.Rows(Wiersz).Cells(Kolumna)
        ' The handler is called directly, so sender and event arguments are supplied by hand.
        Okna.Wywolaj(Okno, "Tabela_rezerwacje_CellClick", Okno.Tabela_rezerwacje, New DataGridViewCellEventArgs(Kolumna, Wiersz))
    End Sub

    <Fact>
    Public Sub Rezerwacja_zapisana_pokazana_w_kolumnie_pokoju_i_usunieta()
        Baza.Nowa()
        ' The booked controller is Num 1, behind a controller of another kind.
        Sterownik("0", "C0", "", "10.0.0.1", "1007", "11")
        Sterownik("1", "E1", "32", "10.0.0.2", "5001", "201", "202")
        ' The calendar starts a day before today, so choosing tomorrow has to skip the first rows.
        For d = -1 To 25
            Baza.Dodaj("rezerwacje", "Data", Dzien(d), "Dz_tyg", CStr(CInt(Today.AddDays(d).DayOfWeek)))
        Next
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz()
                       ' Opening the reservations frame disables the rooms grid until the frame is
                       ' closed.
                       Okno.Klawisz_rezerwacje.PerformClick()
                       Assert.True(Okno.ramka_rezerwacje.Visible)
                       Assert.False(Okno.Tabela_Pokoje.Enabled)
                       ' Changing the date starts Timer_wpisanie_rezerwacji, which refills the
                       ' grid; the test waits for it to switch itself off.
                       Okno.Rezerwacja_od_dnia.Value = Today.AddDays(1)
                       Czekaj(Function() Not Okno.Timer_wpisanie_rezerwacji.Enabled)
                       Assert.Equal(20, Okno.Tabela_rezerwacje.Rows.Count)
                       Assert.Equal(Dzien(1), CStr(Okno.Tabela_rezerwacje.Rows(0).Cells(0).Value))
                       Kliknij_rezerwacje(Okno, "201", 0)
                       ' A free cell gives a four-digit PIN, kept for comparison with the saved
                       ' rows.
                       Assert.Matches("^\d{4}$", Okno.R_numer.Text)
                       Dim Pin = Okno.R_numer.Text
                       Okno.R_dni.Text = "2"
                       Okno.R_nazwisko.Text = "Kowalski"
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Okno.Klawisz_rezerwacje_zapisz.PerformClick()
                       ' The saved guest row uses the clicked day, room 201 and the proposed PIN.
                       Assert.Equal({Dzien(1) & ";2;" & Pin & ";201;Kowalski"}, Baza.Wiersze("SELECT * FROM goscie", "Data", "Dni", "Numer", "Pokoj", "Nazwisko"))
                       ' Room 201's cells are in column L01G0: day 1 gets PIN and day count, day 2
                       ' gets "1", and day 3 stays empty because the stay is two days.
                       Assert.Equal({Pin & "2", "1", ""}, Baza.Wiersze("SELECT * FROM rezerwacje WHERE Data >= '" & Dzien(1) & "' ORDER BY Lp", "L01G0").Take(3))
                       Assert.Equal(Pin & "2", "" & Okno.Tabela_rezerwacje.Rows(0).Cells("201").Value)
                       ' After saving, the PIN frame is enabled for the new booking.
                       Assert.True(Okno.Ramka_PIN.Enabled)
                       ' Clicking the saved cell again loads the guest back, lists three stay
                       ' dates and puts room 201 first in Tabela_Ogolne.
                       Kliknij_rezerwacje(Okno, "201", 0)
                       Assert.Equal("Kowalski", Okno.R_nazwisko.Text)
                       Assert.Equal({Dzien(1), Dzien(2), Dzien(3)}, Okno.cboDaty_pobytu.Items.Cast(Of String))
                       Assert.Equal("201", CStr(Okno.Tabela_Ogolne.Rows(0).Cells("o_Pokoj").Value))
                       ' Two Yes answers for the two questions removal asks.
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes) : Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Okno.Klawisz_rezerwacje_usun.PerformClick()
                       Assert.Empty(Baza.Wiersze("SELECT * FROM goscie", "Lp"))
                       ' Removal clears the guest row, both stay cells in the database and the
                       ' grid cell.
                       Assert.Equal({"", ""}, Baza.Wiersze("SELECT * FROM rezerwacje WHERE Data >= '" & Dzien(1) & "' ORDER BY Lp", "L01G0").Take(2))
                       Assert.Equal("", "" & Okno.Tabela_rezerwacje.Rows(0).Cells("201").Value)
                       ' Klawisz_nastepna_rezerwacja enables the guest frame again for a new
                       ' booking.
                       Okno.Klawisz_nastepna_rezerwacja.PerformClick()
                       Assert.True(Okno.Ramka_gosc.Enabled)
                       ' Closing the frame hides it and enables the rooms grid again.
                       Okno.Klawisz_rezerwacje_zamknij.PerformClick()
                       Assert.False(Okno.ramka_rezerwacje.Visible)
                       Assert.True(Okno.Tabela_Pokoje.Enabled)
                       Okno.Dispose()
                   End Sub)
        ' The removal question names the first day, room and day count, and is read after Na_UI
        ' returns.
        Assert.Contains("czy usunąć rezerwację od dnia " & Dzien(1) & " pokoju 201 na 2 dni", Okna.Pobierz_komunikaty())
    End Sub

    ''' <summary>A stay running past the last calendar row is not saved in part: the guest and cells are rolled back and the guest frame stays open.</summary>
    <Fact>
    Public Sub Rezerwacja_dluzsza_niz_kalendarz_nie_zapisuje_sie_w_czesci()
        Baza.Nowa()
        Sterownik("0", "E1", "32", "10.0.0.2", "5001", "201")
        ' Only 22 calendar days, offsets 0 to 21, exist in the database.
        For d = 0 To 21
            Baza.Dodaj("rezerwacje", "Data", Dzien(d), "Dz_tyg", CStr(CInt(Today.AddDays(d).DayOfWeek)))
        Next
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz()
                       Okno.Klawisz_rezerwacje.PerformClick()
                       Okno.Rezerwacja_od_dnia.Value = Today
                       Czekaj(Function() Not Okno.Timer_wpisanie_rezerwacji.Enabled)
                       ' Row 19 is day 19; five days from there go past day 21, the last calendar
                       ' row.
                       Kliknij_rezerwacje(Okno, "201", 19)
                       Okno.R_dni.Text = "5"
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Okno.Klawisz_rezerwacje_zapisz.PerformClick()
                       Assert.Empty(Baza.Wiersze("SELECT * FROM goscie", "Lp"))
                       ' No L00G0 cell keeps any value, so the cells written before the overrun
                       ' were undone.
                       Assert.All(Baza.Wiersze("SELECT * FROM rezerwacje", "L00G0"), Sub(w) Assert.Equal("", w))
                       ' The guest frame stays enabled so the booking can be corrected.
                       Assert.True(Okno.Ramka_gosc.Enabled)
                       Okno.Dispose()
                   End Sub)
    End Sub

    ''' <summary>Edition 56 lists the rooms of an E1 of kind 30 and of a C0, both on the stand-ins.</summary>
    Private Shared Sub Sterowniki_E_i_C()
        Baza.Nowa()
        ' A shared program setting is changed here, so it holds for the rest of the test run until
        ' something sets it again.
        Hotel.Zmienne_publiczne.RodzajProgramu_KOD = "56"
        ' Kind "30" is passed to the E1 here, and the Urzadzenia spec "E1/30" in the tests below
        ' uses the same kind.
        Sterownik("0", "E1", "30", "10.77.0.2", "1008", "101", "102")
        Sterownik("1", "C0", "", "10.77.0.3", "1007", "11", "12")
        ' The card starts with empty L0 and L1, opening no room on either controller.
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "NumKarty", "1A2B3C4D", "Typ", "G", "Wazna", "", "L0", "", "L1", "")
    End Sub

    <Fact>
    Public Sub Karta_wpisana_sprawdzona_usunieta_na_E_i_C_i_zablokowana_wszedzie()
        Sterowniki_E_i_C()
        Using New Urzadzenia("E1/30:10.77.0.2:1008", "C0:10.77.0.3:1007")
            Okna.Na_UI(Sub()
                           Dim Okno = Otworz()
                           Wybierz(Okno.Tabela_Karty, "NumKarty", "1A2B3C4D")
                           Okna.Wywolaj(Okno, "Tabela_Karty_Click")
                           ' Checked so that writing the card asks for no end date.
                           Okno.Bezterminowa.Checked = True
                           ' The same write, check, remove and check round is run on one room of
                           ' each controller.
                           For Each Pokoj In {"102", "11"}
                               ' Clears texts left from the previous round, so each round's
                               ' assertion sees only its own boxes.
                               Okna.Pobierz_komunikaty()
                               Wybierz(Okno.Tabela_Pokoje, "Pokoj", Pokoj)
                               Okna.Wywolaj(Okno, "Tabela_Pokoje_Click")
                               ' Writing and removing each ask a question naming the card and
                               ' room, each answered from the queue with Yes.
                               Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                               Okno.Klawisz_Wpisz_karte.PerformClick()
                               Okno.Klawisz_Sprawdz_karte.PerformClick()
                               Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                               Okno.Klawisz_Usun_karte.PerformClick()
                               Okno.Klawisz_Sprawdz_karte.PerformClick()
                               Assert.Equal("karta   Nowak" & vbCrLf & "pokój   " & Pokoj & " | Polecenie wykonane | Karta otwiera ten pokój | karta   Nowak" & vbCrLf & "pokój   " & Pokoj & " | Polecenie wykonane | Karta nie otwiera tego pokoju", Okna.Pobierz_komunikaty())
                           Next
                           ' Room 11 is still selected, so this write sets the card's L1 while L0
                           ' keeps the value left when it was removed from room 102.
                           Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                           Okno.Klawisz_Wpisz_karte.PerformClick()
                           Assert.Equal({"7F002400;7F002401"}, Baza.Wiersze("SELECT * FROM hotel", "L0", "L1"))
                           ' Blocking everywhere sets L0 and L1 to one common value and empties
                           ' Wazna.
                           Okno.Klawisz_Usun_ze_wszystkich.PerformClick()
                           Assert.Equal({"7F002400;7F002400;"}, Baza.Wiersze("SELECT * FROM hotel", "L0", "L1", "Wazna"))
                           ' Blocking the card clears the selection: pick the card and the C room again and check.
                           Wybierz(Okno.Tabela_Karty, "NumKarty", "1A2B3C4D")
                           Okna.Wywolaj(Okno, "Tabela_Karty_Click")
                           Wybierz(Okno.Tabela_Pokoje, "Pokoj", "11")
                           Okna.Wywolaj(Okno, "Tabela_Pokoje_Click")
                           Okno.Klawisz_Sprawdz_karte.PerformClick()
                           Assert.EndsWith("Karta została usunięta ze wszystkich urządzeń | Karta nie otwiera tego pokoju", Okna.Pobierz_komunikaty())
                           Okno.Dispose()
                       End Sub)
        End Using
    End Sub

    ''' <summary>An E1 that does not answer: checking the card and blocking it everywhere report the failure.</summary>
    <Fact>
    Public Sub Gdy_sterownik_E_milczy_sprawdzenie_i_blokada_karty_zglaszaja_blad()
        Sterowniki_E_i_C()
        Using New Urzadzenia("C0:10.77.0.3:1007")
            Okna.Na_UI(Sub()
                           Dim Okno = Otworz()
                           Wybierz(Okno.Tabela_Karty, "NumKarty", "1A2B3C4D")
                           Okna.Wywolaj(Okno, "Tabela_Karty_Click")
                           Wybierz(Okno.Tabela_Pokoje, "Pokoj", "102")
                           Okna.Wywolaj(Okno, "Tabela_Pokoje_Click")
                           ' Drops earlier boxes so the next assertion sees only the check's
                           ' result.
                           Okna.Pobierz_komunikaty()
                           Okno.Klawisz_Sprawdz_karte.PerformClick()
                           Assert.Equal("błąd odczytu danych", Okna.Pobierz_komunikaty())
                           Okno.Klawisz_Usun_ze_wszystkich.PerformClick()
                           ' The C0 answers but the E1 does not, and the final box reports that
                           ' blocking everywhere failed.
                           Assert.EndsWith("Nie udało się usunąć karty ze wszystkich urządzeń", Okna.Pobierz_komunikaty())
                           Okno.Dispose()
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Zdarzenia_wszystkich_sterownikow_i_blokada_niewaznych_kart()
        Sterowniki_E_i_C()
        ' This card's Wazna lies in the past and it has values in L0 and L1, making it the one
        ' Klawisz_Zablokuj_niewazne is expected to block.
        Baza.Dodaj("hotel", "Nazwisko", "Stary", "NumKarty", "55667788", "Typ", "G", "Wazna", "2020-01-01", "L0", "7F002401", "L1", "7F002401")
        ' Each event file is named in its controller's Urzadzenia spec after the port.
        File.WriteAllText("e.txt", "00 01 1A2B3C4D 261214 0930 10")
        File.WriteAllText("c.txt", "01 00 55667788 261213 2200 20")
        Using New Urzadzenia("E1/30:10.77.0.2:1008:e.txt", "C0:10.77.0.3:1007:c.txt")
            Okna.Na_UI(Sub()
                           Dim Okno = Otworz()
                           Okno.Klawisz_Zdarzenia.PerformClick()
                           ' Each event line becomes a hotelraport row: line number and card
                           ' number as written, the six-digit date with "20" in front, the time,
                           ' GS "1" or "0" and the event code, e.g. "261214" is stored as
                           ' "20261214".
                           Assert.Equal({"00;1A2B3C4D;20261214;0930;1;10", "01;55667788;20261213;2200;0;20"}, Baza.Wiersze("SELECT * FROM hotelraport ORDER BY Lp", "Linia", "NrKarty", "Data", "Godzina", "GS", "Zdarz"))
                           ' The same two events are also written as two lines to a text file
                           ' named after today's date.
                           Assert.Equal(2, File.ReadAllLines("C:\Zalvanix\Rptxt\" & Today.ToString("yyyyMMdd") & ".txt").Length)
                           Okno.Klawisz_Zablokuj_niewazne.PerformClick()
                           ' Lp 2 is the expired card, and it gets the same L0, L1 and Wazna
                           ' values a card blocked everywhere gets.
                           Assert.Equal({"7F002400;7F002400;"}, Baza.Wiersze("SELECT * FROM hotel WHERE Lp = 2", "L0", "L1", "Wazna"))
                           Okno.Dispose()
                       End Sub)
            ' Read after the form is closed: the only box raised in the whole block is the one
            ' result message.
            Assert.Equal("Polecenie wykonane", Okna.Pobierz_komunikaty())
            ' Both controllers log frames of their own kind, checked only by their first bytes.
            For Each Ramka In {"EB-BB-54-00", "EB-BB-51-00"}
                Assert.Contains(Ramka, Urzadzenia.Dziennik("E1", "10.77.0.2", "1008"))
            Next
            For Each Ramka In {"EB-BB-A1-01", "EB-BB-AA-01"}
                Assert.Contains(Ramka, Urzadzenia.Dziennik("C0", "10.77.0.3", "1007"))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Wolny_temperatura_i_PIN_rezerwacji_na_sterowniku_E()
        Baza.Nowa()
        Sterownik("0", "E1", "32", "10.77.0.2", "1008", "201", "202", "", "WEJSCIE")
        ' Enough calendar days that a two-day stay from today fits.
        For d = 0 To 22
            Baza.Dodaj("rezerwacje", "Data", Dzien(d), "Dz_tyg", CStr(CInt(Today.AddDays(d).DayOfWeek)))
        Next
        Using New Urzadzenia("E1:10.77.0.2:1008")
            Okna.Na_UI(Sub()
                           Dim Okno = Otworz()
                           Wybierz(Okno.Tabela_Pokoje, "Pokoj", "201")
                           Okna.Wywolaj(Okno, "Tabela_Pokoje_Click")
                           ' The box texts from these five clicks are read together in the next
                           ' assertion, in click order.
                           Okno.Klawisz_temperatura.PerformClick()
                           Okno.Wolny_Do.Value = New Date(2027, 1, 5)
                           Okno.Klawisz_wpisz_wolny.PerformClick()
                           Okno.Klawisz_sprawdz_wolny.PerformClick()
                           Okno.Klawisz_usun_wolny.PerformClick()
                           Okno.Klawisz_sprawdz_wolny.PerformClick()
                           Assert.Equal("funkcja regulacji temperatury w tym pokoju jest wyłączona | polecenie wykonane | pokój wolny do:  2027-01-05 | polecenie wykonane | funkcja  >>> pokój wolny <<< jest wyłączona", Okna.Pobierz_komunikaty())
                           Okno.Klawisz_rezerwacje.PerformClick()
                           Okno.Rezerwacja_od_dnia.Value = Today
                           Czekaj(Function() Not Okno.Timer_wpisanie_rezerwacji.Enabled)
                           Kliknij_rezerwacje(Okno, "201", 0)
                           Okno.R_dni.Text = "2"
                           Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                           Okno.Klawisz_rezerwacje_zapisz.PerformClick()
                           ' With no passage chosen in Tabela_Ogolne, writing the PIN asks for one
                           ' and then reports an error.
                           Okno.Klawisz_wpisz_PIN.PerformClick()
                           Assert.EndsWith("proszę wskazać przejście | Error - proszę powórzyć", Okna.Pobierz_komunikaty())
                           Assert.Equal({"201", "WEJSCIE"}, Okno.Tabela_Ogolne.Rows.Cast(Of DataGridViewRow).Select(Function(w) CStr(w.Cells("o_Pokoj").Value)))
                           ' Choosing room 201 in Tabela_Ogolne gives the PIN a passage, so
                           ' writing and checking now succeed.
                           Wybierz(Okno.Tabela_Ogolne, "o_Pokoj", "201")
                           Okna.Wywolaj(Okno, "Tabela_Ogolne_Click")
                           Okno.Klawisz_wpisz_PIN.PerformClick()
                           Okno.Klawisz_sprawdz_PIN.PerformClick()
                           ' The second day, after the first has the PIN.
                           Okno.cboDaty_pobytu.SelectedIndex = 1
                           Okno.Klawisz_wpisz_PIN.PerformClick()
                           Okno.Klawisz_sprawdz_PIN.PerformClick()
                           ' Removing the second day's PIN makes its next check report that no PIN
                           ' is entered.
                           Okno.Klawisz_usun_PIN.PerformClick()
                           Okno.Klawisz_sprawdz_PIN.PerformClick()
                           Assert.Equal("PIN został wpisany | PIN otwiera przejście | PIN został wpisany | PIN otwiera przejście | polecenie wykonane | PIN nie jest wpisany", Okna.Pobierz_komunikaty())
                           Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                           ' The question lists the passage the PIN will open for every day of the
                           ' stay, and the queued Yes confirms it.
                           Okno.Klawisz_PIN_wszystkie_dni.PerformClick()
                           Assert.Equal("kod PIN będzie otwierał przejście:  201 | pin został wpisany", Okna.Pobierz_komunikaty())
                           Okno.Dispose()
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Odczyt_karty_na_czytniku_znajduje_karte_goscia_a_odmawia_nieznanej_i_personelu()
        ' The assembly title is the application name under which the form reads its registry
        ' settings.
        Dim Tytul = New ApplicationServices.AssemblyInfo(GetType(Hotel.Recepcja).Assembly).Title
        Baza.Nowa()
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "NumKarty", "1A2B3C4D", "Typ", "G", "Wazna", "")
        Baza.Dodaj("hotel", "Nazwisko", "Portier", "NumKarty", "0000000C", "Typ", "P", "Wazna", "")
        ' Reader type 3 on the port that Urzadzenia exposes makes the form read cards from there.
        SaveSetting(Tytul, "Properties", "RodzajCzytnika", "3")
        SaveSetting(Tytul, "Properties", "PortCz", Urzadzenia.Czytnik)
        Try
            Using New Urzadzenia()
                Okna.Na_UI(Sub()
                               Dim Okno = Otworz()
                               ' With this reader setting the cards grid stays hidden and cards
                               ' are found by reading them.
                               Assert.False(Okno.Tabela_Karty.Visible)
                               ' Puts the card number on the reader before the button reads it.
                               Urzadzenia.Karta("1A2B3C4D")
                               Okno.Klawisz_Czytaj_i_Szukaj.PerformClick()
                               Assert.Equal("Nowak/1/1A2B3C4D", Okno.Nazwa_karty.Text & "/" & Okno.txtKod.Text & "/" & Okno.txtNumKarty.Text)
                               ' An unknown number and the staff card are each refused with their
                               ' own box.
                               For Each Karta In {"99887766", "0000000C"}
                                   Urzadzenia.Karta(Karta)
                                   Okno.Klawisz_Czytaj_i_Szukaj.PerformClick()
                               Next
                               Assert.Equal("Nieznana karta | Karta personelu", Okna.Pobierz_komunikaty())
                               Okno.Dispose()
                           End Sub)
            End Using
        Finally
            ' Only the reader type is reset afterwards, so later tests open the form without a
            ' reader.
            SaveSetting(Tytul, "Properties", "RodzajCzytnika", "")
        End Try
    End Sub

    <Fact>
    Public Sub Bezterminowa_wylacza_date_a_Koniec_zamyka()
        Baza.Nowa()
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz()
                       ' Unticking Bezterminowa enables the end date, and ticking it disables the
                       ' date again.
                       Okno.Bezterminowa.Checked = False
                       Assert.True(Okno.Do_dnia.Enabled)
                       Okno.Bezterminowa.Checked = True
                       Assert.False(Okno.Do_dnia.Enabled)
                       ' Koniec disposes the form rather than leaving it open.
                       Okno.Klawisz_Koniec.PerformClick()
                       Assert.True(Okno.IsDisposed)
                   End Sub)
    End Sub
End Class
