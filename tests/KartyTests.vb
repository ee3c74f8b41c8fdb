Imports System.Diagnostics

''' <summary>
''' Each test rebuilds the database with Baza, seeds rows, then drives Hotel.Karty on the UI thread
''' through Okna.Na_UI. Dialog answers are queued in Okna.Odpowiedzi before the click that asks.
''' Okna.Pobierz_komunikaty returns the messages shown since its last call: after one read, the next
''' read in the same test expects "" until new messages appear.
''' </summary>
Public Class KartyTests
    ''' <summary>Opens Karty as Administracja does and lets its one-shot timer fill both grids.</summary>
    Private Shared Function Otworz() As Hotel.Karty
        Dim Okno As New Hotel.Karty()
        Okno.Show()
        ' The form fills its grids from a timer, so Show alone leaves them empty. Messages are
        ' pumped until the timer switches itself off or five seconds pass. After the deadline the
        ' window is returned anyway, and the asserts then see what had been loaded so far.
        Dim Koniec = Date.Now.AddSeconds(5)
        While Okno.Timer_otwieranie_formy.Enabled AndAlso Date.Now < Koniec
            Application.DoEvents()
        End While
        Return Okno
    End Function

    Private Shared Function Wiersze(ByVal Tabela As DataGridView, ByVal Kolumna As String) As String
        ' Cell values of one column, in grid order, skipping the empty row kept for new entries;
        ' an empty cell gives "". Two rows Nowak and Kowal give "Nowak,Kowal".
        Return String.Join(",", Tabela.Rows.Cast(Of DataGridViewRow).Where(Function(w) Not w.IsNewRow).Select(Function(w) "" & w.Cells(Kolumna).Value))
    End Function

    ''' <summary>Clicks the grid row whose column holds the value, as the user does.</summary>
    Private Shared Sub Wskaz(ByVal Okno As Hotel.Karty, ByVal Tabela As DataGridView, ByVal Kolumna As String, ByVal Wartosc As String)
        ' First throws if no row holds the value, which fails the test at once. Setting
        ' CurrentCell does not raise Click, so the handler is called by a name built from the
        ' grid's Name, for example "Tabela_Karty_Click"; renaming a grid or its handler breaks
        ' this.
        Tabela.CurrentCell = Tabela.Rows.Cast(Of DataGridViewRow).First(Function(w) "" & w.Cells(Kolumna).Value = Wartosc).Cells(0)
        Okna.Wywolaj(Okno, Tabela.Name & "_Click")
    End Sub

    Private Shared Sub Klawisz(ByVal Okno As Hotel.Karty, ByVal Klawisz As Keys)
        ' The form's KeyDown handler is called directly, with the form as sender, as if the key
        ' reached the form.
        Okna.Wywolaj(Okno, "Karty_KeyDown", Okno, New KeyEventArgs(Klawisz))
    End Sub

    <Fact>
    Public Sub Otwarcie_wypelnia_pokoje_i_karty_a_F1_F2_F3_wybieraja_rodzaj()
        Baza.Nowa()
        ' Ln0 and Ln2 hold rooms and Ln1 is empty, so only two rooms are expected. Their GS values
        ' "00" and "02" match the two-digit index of the Ln column each came from.
        Baza.Dodaj("hotelgate", "Num", "0", "Typ", "E1", "Adres", "10.0.0.2", "Port", "1001", "Ln0", "101", "Ln2", "103")
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "NumKarty", "1A2B3C4D", "Typ", "G")
        Baza.Dodaj("hotel", "Nazwisko", "Kowal", "NumKarty", "0000000C", "Typ", "P")
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz()
                       Assert.Equal("101,103", Wiersze(Okno.Tabela_Pokoje, "Pokój"))
                       Assert.Equal("00,02", Wiersze(Okno.Tabela_Pokoje, "GS"))
                       Assert.Equal("Nowak,Kowal", Wiersze(Okno.Tabela_Karty, "Nazwisko"))
                       ' F2 is expected to keep only the Typ G card (Nowak), F3 only the Typ P
                       ' card (Kowal), and F1 to list both again in their original order.
                       Klawisz(Okno, Keys.F2)
                       Assert.Equal("Nowak", Wiersze(Okno.Tabela_Karty, "Nazwisko"))
                       Klawisz(Okno, Keys.F3)
                       Assert.Equal("Kowal", Wiersze(Okno.Tabela_Karty, "Nazwisko"))
                       Klawisz(Okno, Keys.F1)
                       Assert.Equal("1A2B3C4D,0000000C", Wiersze(Okno.Tabela_Karty, "NumKarty"))
                       Okno.Dispose()
                   End Sub)
    End Sub

    <Fact>
    Public Sub Nowa_karta_zapisana_wielkimi_literami_zla_i_powtorzona_odrzucone()
        Baza.Nowa()
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "NumKarty", "1A2B3C4D", "Typ", "G")
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz()
                       ' Each attempt starts a fresh entry and checks Karta_personelu, so a card
                       ' that is accepted is stored with Typ P.
                       Dim Nowa = Sub(Numer As String)
                                      Okno.Klawisz_Nowa_pozycja.PerformClick()
                                      Okno.edycjaNazwisko.Text = "Lis"
                                      Okno.txtNumKarty.Text = Numer
                                      Okno.Karta_personelu.Checked = True
                                      Okno.Klawisz_Zapisz.PerformClick()
                                  End Sub
                       ' Three refusals in order: five characters, a number already stored, and
                       ' the letter G. The three messages come back joined by " | " in that order.
                       Nowa("12345")
                       Nowa("1A2B3C4D")
                       Nowa("1G2B3C4D")
                       Assert.Equal("Numer karty musi się składać z 8 lub 14 znaków | W wykazie jest już karta o takim numerze | Dopuszczalne znaki 0,1,2,3,4,5,6,7,8,9,A,B,C,D,E,F", Okna.Pobierz_komunikaty())
                       ' Zrezygnuj ends the refused entry before the lower-case number is tried.
                       ' That number is shown and stored in capitals as ABCDEF12, and it is the
                       ' only row added (Lp 2).
                       Okno.Klawisz_Zrezygnuj.PerformClick()
                       Nowa("abcdef12")
                       Assert.Equal("", Okna.Pobierz_komunikaty())
                       Assert.Equal("1A2B3C4D,ABCDEF12", Wiersze(Okno.Tabela_Karty, "NumKarty"))
                       Okno.Dispose()
                   End Sub)
        Assert.Equal({"1;Nowak;1A2B3C4D;G", "2;Lis;ABCDEF12;P"}, Baza.Wiersze("SELECT * FROM hotel ORDER BY Lp", "Lp", "Nazwisko", "NumKarty", "Typ"))
    End Sub

    <Fact>
    Public Sub Zmiana_karty_zapisuje_nazwisko_numer_i_rodzaj()
        Baza.Nowa()
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "NumKarty", "1A2B3C4D", "Typ", "G")
        Baza.Dodaj("hotel", "Nazwisko", "Kowal", "NumKarty", "0000000C", "Typ", "P")
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz()
                       Okno.Klawisz_Edycja.PerformClick()
                       ' Edycja with no card selected only asks for a person.
                       Assert.Equal("Proszę wskazać osobę", Okna.Pobierz_komunikaty())
                       Wskaz(Okno, Okno.Tabela_Karty, "Nazwisko", "Nowak")
                       Okno.Klawisz_Edycja.PerformClick()
                       Okno.edycjaNazwisko.Text = "Nowakowa"
                       Okno.txtNumKarty.Text = "1A2B3C4E"
                       Okno.Karta_personelu.Checked = True
                       Okno.Klawisz_Zapisz.PerformClick()
                       Assert.Equal("", Okna.Pobierz_komunikaty())
                       ' Kowal's number is changed to the one Nowak now holds, so the save is
                       ' refused as a duplicate and Kowal's row keeps 0000000C.
                       Wskaz(Okno, Okno.Tabela_Karty, "Nazwisko", "Kowal")
                       Okno.Klawisz_Edycja.PerformClick()
                       Okno.txtNumKarty.Text = "1A2B3C4E"
                       Okno.Klawisz_Zapisz.PerformClick()
                       Assert.Equal("W wykazie jest już karta o takim numerze", Okna.Pobierz_komunikaty())
                       Okno.Dispose()
                   End Sub)
        Assert.Equal({"1;Nowakowa;1A2B3C4E;P", "2;Kowal;0000000C;P"}, Baza.Wiersze("SELECT * FROM hotel ORDER BY Lp", "Lp", "Nazwisko", "NumKarty", "Typ"))
    End Sub

    <Fact>
    Public Sub Wyczysc_zdejmuje_wybor_a_Koniec_zamyka()
        Baza.Nowa()
        Baza.Dodaj("hotelgate", "Num", "0", "Typ", "E1", "Adres", "10.0.0.2", "Port", "1001", "Ln0", "101")
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "NumKarty", "1A2B3C4D", "Typ", "G")
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz()
                       ' A card and a room are selected first, so the later message shows that
                       ' Wyczysc dropped both selections and not just the number field.
                       Wskaz(Okno, Okno.Tabela_Karty, "Nazwisko", "Nowak")
                       Wskaz(Okno, Okno.Tabela_Pokoje, "Pokój", "101")
                       Okno.Klawisz_Wyczysc.PerformClick()
                       Assert.Equal("", Okno.txtNumKarty.Text)
                       Okno.Klawisz_Sprawdz_karte.PerformClick()
                       Assert.Equal("Proszę wskazać kartę i pokój", Okna.Pobierz_komunikaty())
                       Okno.Klawisz_Koniec.PerformClick()
                       Assert.True(Okno.IsDisposed)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Zdarzenia_nie_czytaja_gdy_pliku_tymczasowego_nie_da_sie_usunac()
        Baza.Nowa()
        ' chattr +i makes tmp.txt immutable, so the form cannot delete it before reading events
        ' and must stop with the message below.
        File.WriteAllText("C:\Zalvanix\tmp.txt", "stare")
        Process.Start(New ProcessStartInfo("chattr", "+i 'C:\Zalvanix\tmp.txt'") With {.UseShellExecute = False}).WaitForExit()
        Try
            Okna.Na_UI(Sub()
                           Dim Okno = Otworz()
                           Okno.Klawisz_Zdarzenia.PerformClick()
                           Assert.Equal("Nie został usunięty plik tymczasowy", Okna.Pobierz_komunikaty())
                           Okno.Dispose()
                       End Sub)
        Finally
            ' The flag is removed in Finally, even when an assert fails, so later tests can
            ' overwrite or delete the shared file.
            Process.Start(New ProcessStartInfo("chattr", "-i 'C:\Zalvanix\tmp.txt'") With {.UseShellExecute = False}).WaitForExit()
        End Try
    End Sub

    ''' <summary>The reader as Konfiguracja sets it: USB (3) on the stand-in's port.</summary>
    Private Shared Sub Czytnik_USB()
        ' Reader type "3" and the port are saved under the application name "Hotel", where the
        ' form reads its reader settings. The port comes from Urzadzenia.Czytnik.
        SaveSetting("Hotel", "Properties", "RodzajCzytnika", "3")
        SaveSetting("Hotel", "Properties", "PortCz", Urzadzenia.Czytnik)
    End Sub

    <Fact>
    Public Sub Czytaj_i_szukaj_pokazuje_przeczytana_karte_jej_rodzaj_waznosc_i_nazwisko()
        Baza.Nowa()
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "NumKarty", "1A2B3C4D", "Typ", "G", "Wazna", "2030-05-01")
        Baza.Dodaj("hotel", "Nazwisko", "Kowal", "NumKarty", "0000000C", "Typ", "P")
        Czytnik_USB()
        Using New Urzadzenia()
            ' Urzadzenia.Karta sets the number the reader returns on the next read. This
            ' 14-character number becomes Lis's card through Klawisz_Czytaj.
            Urzadzenia.Karta("11223344556677")
            Okna.Na_UI(Sub()
                           Dim Okno = Otworz()
                           Okno.Klawisz_Nowa_pozycja.PerformClick()
                           Okno.Klawisz_Czytaj.PerformClick()
                           Okno.edycjaNazwisko.Text = "Lis"
                           Okno.Karta_goscia.Checked = True
                           Okno.Klawisz_Zapisz.PerformClick()
                           ' The next read returns Nowak's number. Kowal is selected first, so a
                           ' pass needs Czytaj_i_Szukaj to move the list to the card it read.
                           Urzadzenia.Karta("1A2B3C4D")
                           Wskaz(Okno, Okno.Tabela_Karty, "Nazwisko", "Kowal")
                           Okno.Klawisz_Czytaj_i_Szukaj.PerformClick()
                           ' The state is taken before Usun_ze_wszystkich, whose question is then
                           ' answered No. The question text is appended as the seventh expected
                           ' value.
                           Dim Stan = {Wiersze(Okno.Tabela_Karty, "Nazwisko"), Wiersze(Okno.Tabela_Karty, "Ważna"), Okno.txtKod.Text, Okno.txtNumKarty.Text, Okno.Karta_goscia.Checked, Okno.Karta_personelu.Checked}
                           Okna.Odpowiedzi.Enqueue(DialogResult.No)
                           Okno.Klawisz_Usun_ze_wszystkich.PerformClick()
                           Assert.Equal({"Nowak", "2030-05-01", "1", "1A2B3C4D", True, False, "czy zablokować otwieranie przejść przez kartę" & vbCrLf & "Nowak"}, Stan.Append(Okna.Pobierz_komunikaty()))
                           Okno.Dispose()
                       End Sub)
        End Using
        ' Two rows were seeded, so the card saved above is expected as Lp 3.
        Assert.Equal("3;Lis;11223344556677;G", Baza.Wiersze("SELECT * FROM hotel ORDER BY Lp", "Lp", "Nazwisko", "NumKarty", "Typ").Last())
    End Sub

    ''' <summary>An E1 controller (Num 0: rooms 101, 102) and a C0 controller (Num 1: room 201), the stand-ins' defaults.</summary>
    Private Shared Sub Sterowniki()
        Baza.Dodaj("hotelgate", "Num", "0", "Typ", "E1", "Adres", "10.77.0.2", "Port", "1008", "Ln0", "101", "Ln1", "102")
        Baza.Dodaj("hotelgate", "Num", "1", "Typ", "C0", "Adres", "10.77.0.3", "Port", "1007", "Ln0", "201")
    End Sub

    ''' <summary>
    ''' The card is selected before the room, and all answers are queued before the click, because
    ''' each question the form asks takes the next answer from the queue. The return value holds
    ''' only the messages from this action and clears them.
    ''' </summary>
    Private Shared Function Komunikat(ByVal Okno As Hotel.Karty, ByVal Klawisz As Button, ByVal Karta As String, ByVal Pokoj As String, ParamArray Odpowiedzi() As DialogResult) As String
        Wskaz(Okno, Okno.Tabela_Karty, "Nazwisko", Karta)
        Wskaz(Okno, Okno.Tabela_Pokoje, "Pokój", Pokoj)
        For Each Odpowiedz In Odpowiedzi
            Okna.Odpowiedzi.Enqueue(Odpowiedz)
        Next
        Klawisz.PerformClick()
        Return Okna.Pobierz_komunikaty()
    End Function

    <Fact>
    Public Sub Wpisanie_karty_do_pokoju_E_i_C_sprawdzenie_i_usuniecie_z_jednego_pokoju()
        Baza.Nowa()
        Sterowniki()
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "NumKarty", "1A2B3C4D", "Typ", "G")
        Using New Urzadzenia()
            Okna.Na_UI(Sub()
                           Dim Okno = Otworz()
                           ' Unchecking Bezterminowa must enable Do_dnia before a date can be set.
                           Okno.Bezterminowa.Checked = False
                           Assert.True(Okno.Do_dnia.Enabled)
                           Okno.Do_dnia.Value = New Date(2030, 5, 1)
                           Assert.EndsWith("Polecenie wykonane", Komunikat(Okno, Okno.Klawisz_Wpisz_karte, "Nowak", "102", DialogResult.Yes))
                           Okno.Bezterminowa.Checked = True
                           ' The second entry is made with Bezterminowa checked again. The final
                           ' row is expected with an empty Wazna, even though the first entry set
                           ' a date.
                           Assert.EndsWith("Polecenie wykonane", Komunikat(Okno, Okno.Klawisz_Wpisz_karte, "Nowak", "201", DialogResult.Yes))
                           Assert.Equal("Karta otwiera ten pokój", Komunikat(Okno, Okno.Klawisz_Sprawdz_karte, "Nowak", "102"))
                           Assert.Equal("Karta nie otwiera tego pokoju", Komunikat(Okno, Okno.Klawisz_Sprawdz_karte, "Nowak", "101"))
                           Assert.Equal("Karta otwiera ten pokój", Komunikat(Okno, Okno.Klawisz_Sprawdz_karte, "Nowak", "201"))
                           ' After the removal from room 102, the check on the same room must
                           ' fail, while 201 keeps its entry.
                           Komunikat(Okno, Okno.Klawisz_Usun_karte, "Nowak", "102", DialogResult.Yes)
                           Assert.Equal("Karta nie otwiera tego pokoju", Komunikat(Okno, Okno.Klawisz_Sprawdz_karte, "Nowak", "102"))
                           Okno.Dispose()
                       End Sub)
        End Using
        ' Only the stored values are compared, after all the writes and the removal above.
        Assert.Equal({"7F002400;7F002401;"}, Baza.Wiersze("SELECT * FROM hotel", "L0", "L1", "Wazna"))
    End Sub

    <Fact>
    Public Sub Karta_personelu_otwiera_wszystko_a_usuniecie_ze_wszystkich_zamyka_wszystko()
        Baza.Nowa()
        Sterowniki()
        Baza.Dodaj("hotel", "Nazwisko", "Kowal", "NumKarty", "0000000C", "Typ", "P")
        Using New Urzadzenia()
            Okna.Na_UI(Sub()
                           Dim Okno = Otworz()
                           ' One entry for a Typ P card on room 101 is expected to change both L0
                           ' and L1 to the same value. That is why 102 and 201 also open below.
                           Komunikat(Okno, Okno.Klawisz_Wpisz_karte, "Kowal", "101", DialogResult.Yes)
                           Assert.Equal({"7F0024FF;7F0024FF"}, Baza.Wiersze("SELECT * FROM hotel", "L0", "L1"))
                           Assert.Equal("Karta otwiera ten pokój", Komunikat(Okno, Okno.Klawisz_Sprawdz_karte, "Kowal", "102"))
                           Assert.Equal("Karta otwiera ten pokój", Komunikat(Okno, Okno.Klawisz_Sprawdz_karte, "Kowal", "201"))
                           ' Room 201 is selected, but the removal covers both lines: rooms on L0
                           ' and L1 stop opening, and both values are expected to change again.
                           Assert.EndsWith("Karta została usunięta ze wszystkich urządzeń", Komunikat(Okno, Okno.Klawisz_Usun_ze_wszystkich, "Kowal", "201", DialogResult.Yes))
                           Assert.Equal("Karta nie otwiera tego pokoju", Komunikat(Okno, Okno.Klawisz_Sprawdz_karte, "Kowal", "101"))
                           Assert.Equal("Karta nie otwiera tego pokoju", Komunikat(Okno, Okno.Klawisz_Sprawdz_karte, "Kowal", "201"))
                           Okno.Dispose()
                       End Sub)
        End Using
        Assert.Equal({"7F002400;7F002400"}, Baza.Wiersze("SELECT * FROM hotel", "L0", "L1"))
    End Sub

    <Fact>
    Public Sub Pokoje_karty_i_karty_pokoju_z_urzadzen()
        Baza.Nowa()
        Sterowniki()
        ' Line Num 2 has no address or port, so the reading over all lines gives the "linia 2"
        ' error below without stopping the other lines.
        Baza.Dodaj("hotelgate", "Num", "2", "Typ", "C0", "Ln0", "301")
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "NumKarty", "1A2B3C4D", "Typ", "G")
        Baza.Dodaj("hotel", "Nazwisko", "Lis", "NumKarty", "55667788", "Typ", "G")
        Using New Urzadzenia()
            Okna.Na_UI(Sub()
                           Dim Okno = Otworz()
                           Komunikat(Okno, Okno.Klawisz_Wpisz_karte, "Nowak", "102", DialogResult.Yes)
                           Komunikat(Okno, Okno.Klawisz_Wpisz_karte, "Nowak", "201", DialogResult.Yes)
                           Komunikat(Okno, Okno.Klawisz_Wpisz_karte, "Lis", "102", DialogResult.Yes)
                           Okno.Dispose()
                           ' The window is closed and opened again, so the following checks cannot
                           ' rely on selections or state left by the entries above.
                           Okno = Otworz()
                           Wskaz(Okno, Okno.Tabela_Karty, "Nazwisko", "Nowak")
                           ' SprawdzenieKarty is expected to select the card's rooms in
                           ' Tabela_Pokoje; they are sorted before comparing, so their grid order
                           ' does not matter.
                           Okno.Klawisz_SprawdzenieKarty.PerformClick()
                           Assert.Equal({"102", "201"}, Okno.Tabela_Pokoje.SelectedRows.Cast(Of DataGridViewRow).Select(Function(w) CStr(w.Cells("Pokój").Value)).OrderBy(Function(x) x))
                           Assert.Equal("błąd odczytu danych - linia 2", Okna.Pobierz_komunikaty())
                           Assert.Equal("Karta otwiera ten pokój", Komunikat(Okno, Okno.Klawisz_Sprawdz_karte, "Nowak", "201"))
                           Assert.Equal("Karta nie otwiera tego pokoju", Komunikat(Okno, Okno.Klawisz_Sprawdz_karte, "Nowak", "301"))
                           Wskaz(Okno, Okno.Tabela_Pokoje, "Pokój", "102")
                           ' SprawdzeniePrzejscia marks the cards of the selected room with a
                           ' yellow row background, and only that colour is checked.
                           Okno.Klawisz_SprawdzeniePrzejscia.PerformClick()
                           Assert.Equal({"Lis", "Nowak"}, Okno.Tabela_Karty.Rows.Cast(Of DataGridViewRow).Where(Function(w) w.DefaultCellStyle.BackColor = System.Drawing.Color.Yellow).Select(Function(w) CStr(w.Cells("Nazwisko").Value)).OrderBy(Function(x) x))
                           Okno.Dispose()
                       End Sub)
        End Using
    End Sub

    ''' <summary>After a card is deleted the Lp numbers have a gap; the room's cards are still matched by Lp, not by grid row.</summary>
    <Fact>
    Public Sub Karty_pokoju_wskazuja_wlasciwa_karte_gdy_w_Lp_jest_luka()
        Baza.Nowa()
        Sterowniki()
        ' Lp is given explicitly as 1, 3 and 4, so Nowak is the second grid row but has Lp 3. A
        ' lookup by row index would mark Kowal instead.
        Baza.Dodaj("hotel", "Lp", 1, "Nazwisko", "Lis", "NumKarty", "55667788", "Typ", "G")
        Baza.Dodaj("hotel", "Lp", 3, "Nazwisko", "Nowak", "NumKarty", "1A2B3C4D", "Typ", "G")
        Baza.Dodaj("hotel", "Lp", 4, "Nazwisko", "Kowal", "NumKarty", "0000000C", "Typ", "G")
        Using New Urzadzenia()
            Okna.Na_UI(Sub()
                           Dim Okno = Otworz()
                           Komunikat(Okno, Okno.Klawisz_Wpisz_karte, "Nowak", "102", DialogResult.Yes)
                           Wskaz(Okno, Okno.Tabela_Pokoje, "Pokój", "102")
                           Okno.Klawisz_SprawdzeniePrzejscia.PerformClick()
                           Assert.Equal({"Nowak"}, Okno.Tabela_Karty.Rows.Cast(Of DataGridViewRow).Where(Function(w) w.DefaultCellStyle.BackColor = System.Drawing.Color.Yellow).Select(Function(w) CStr(w.Cells("Nazwisko").Value)))
                           Okno.Dispose()
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Zdarzenia_z_obu_sterownikow_trafiaja_do_raportu_i_sa_kasowane_a_zegary_ustawione()
        Baza.Nowa()
        Sterowniki()
        ' Each file holds one event line for its controller, read by Urzadzenia and returned when
        ' the form asks that controller for events.
        File.WriteAllText(Path.Combine(Baza.Folder, "e1.txt"), "00 2 1A2B3C4D 240105 0930 01" & vbLf)
        File.WriteAllText(Path.Combine(Baza.Folder, "c0.txt"), "01 3 55667788 240106 1015 20" & vbLf)
        ' Each argument is type:address:port:file. The Urzadzenia started here answer only for
        ' these two controllers.
        Using New Urzadzenia("E1:10.77.0.2:1008:" & Path.Combine(Baza.Folder, "e1.txt"), "C0:10.77.0.3:1007:" & Path.Combine(Baza.Folder, "c0.txt"))
            Okna.Na_UI(Sub()
                           Dim Okno = Otworz()
                           Okno.Klawisz_Zdarzenia.PerformClick()
                           Okno.Dispose()
                       End Sub)
            ' The (.|\n)* part lets other log lines, including line breaks, lie between the two
            ' frames, so only their order is checked.
            Assert.Matches("EB-BB-54-00(.|\n)*EB-BB-51-00", Urzadzenia.Dziennik("E1", "10.77.0.2", "1008"))
            Assert.Matches("EB-BB-A1-01(.|\n)*EB-BB-AA-01", Urzadzenia.Dziennik("C0", "10.77.0.3", "1007"))
        End Using
        ' The file's six-digit date 240105 is expected as 20240105, and the type comes from the
        ' controller the line was read from. Rows are compared in Lp order, so the E1 events must
        ' be stored before the C0 events.
        Assert.Equal({"E1;00;1A2B3C4D;20240105;0930;2;01", "C0;01;55667788;20240106;1015;3;23"}, Baza.Wiersze("SELECT * FROM hotelraport ORDER BY Lp", "Typ", "Linia", "NrKarty", "Data", "Godzina", "GS", "Zdarz"))
        ' The form also writes a text report named after today's date in yyyyMMdd form. It must
        ' hold one line for each of the two events.
        Assert.Equal(2, File.ReadAllLines("C:\Zalvanix\Rptxt\" & Date.Today.ToString("yyyyMMdd") & ".txt").Length)
    End Sub

    <Fact>
    Public Sub Blokowanie_niewaznych_kart_z_godzina_doby_zostawia_wazne()
        Baza.Nowa()
        Sterowniki()
        ' Nowak's card expired yesterday and Lis's card is valid until tomorrow. Both hold card
        ' values on L0, so only the date decides which card is blocked.
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "NumKarty", "1A2B3C4D", "Typ", "G", "Wazna", Date.Today.AddDays(-1).ToString("yyyy-MM-dd"), "L0", "7F002402", "L1", "7F002401")
        Baza.Dodaj("hotel", "Nazwisko", "Lis", "NumKarty", "55667788", "Typ", "G", "Wazna", Date.Today.AddDays(1).ToString("yyyy-MM-dd"), "L0", "7F002402")
        Using New Urzadzenia()
            Okna.Na_UI(Sub()
                           Dim Okno = Otworz()
                           Okno.cboDoba.Text = "12:00"
                           Okno.Klawisz_Zablokuj_niewazne.PerformClick()
                           Assert.Equal("Polecenie wykonane", Okna.Pobierz_komunikaty())
                           ' Blocking changes the stored data only, so both cards are expected to
                           ' stay listed.
                           Assert.Equal("Nowak,Lis", Wiersze(Okno.Tabela_Karty, "Nazwisko"))
                           Okno.Dispose()
                       End Sub)
        End Using
        ' Nowak is expected with both lines changed and Wazna emptied, and Lis unchanged with L1
        ' still NULL (read as "").
        Assert.Equal({"Nowak;7F002400;7F002400;", "Lis;7F002402;;" & Date.Today.AddDays(1).ToString("yyyy-MM-dd")}, Baza.Wiersze("SELECT * FROM hotel ORDER BY Lp", "Nazwisko", "L0", "L1", "Wazna"))
    End Sub
End Class
