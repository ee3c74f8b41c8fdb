''' <summary>Recepcja's jobs, behind the licence check, on rows made here.</summary>
Public Class RecepcjaTests
    Private Shared Function Czekaj(ByVal Warunek As Func(Of Boolean), Optional ByVal Sekundy As Integer = 5) As Boolean
        Dim Koniec = Now.AddSeconds(Sekundy)
        Do Until Warunek() OrElse Now > Koniec
            Application.DoEvents()
        Loop
        Return Warunek()
    End Function

    ''' <summary>Opens the form as the start does and lets its load timer fill the grids.</summary>
    Private Shared Function Otworz() As Hotel.Recepcja
        Dim Okno As New Hotel.Recepcja()
        Okno.Show()
        Czekaj(Function() Not Okno.Timer_otwieranie_formy.Enabled)
        Return Okno
    End Function

    Private Shared Function Wybierz(ByVal Tabela As DataGridView, ByVal Kolumna As String, ByVal Wartosc As String) As DataGridViewRow
        Dim Wiersz = Tabela.Rows.Cast(Of DataGridViewRow).First(Function(w) CStr(w.Cells(Kolumna).Value) = Wartosc)
        Tabela.CurrentCell = Wiersz.Cells(Kolumna)
        Return Wiersz
    End Function

    ''' <summary>A controller with rooms on lines 0 to 2 (line 2 a staff door) and the rest empty.</summary>
    Private Shared Sub Sterownik(ByVal Num As String, ByVal Typ As String, ByVal Rodzaj As String, ByVal Adres As String, ByVal Port As String, ParamArray Pokoje() As String)
        Dim Pary As New List(Of Object) From {"Num", Num, "Typ", Typ, "Rodzaj", Rodzaj, "Adres", Adres, "Port", Port, "Par4", "7"}
        For n = 0 To 7
            Pary.AddRange({"Ln" & n, If(n < Pokoje.Length, Pokoje(n), ""), "Ln" & n & "_rodzaj", If(n = 2, "P", "")})
        Next
        Baza.Dodaj("hotelgate", Pary.ToArray())
    End Sub

    <Fact>
    Public Sub Otwarcie_listuje_pokoje_i_karty_gosci_a_klik_wybiera_pokoj_i_karte()
        Baza.Nowa()
        Sterownik("0", "E1", "32", "10.0.0.2", "5001", "101", "102", "SZATNIA")
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "NumKarty", "1A2B3C4D", "Typ", "G", "Wazna", "", "L0", "7F002401")
        Baza.Dodaj("hotel", "Nazwisko", "Portier", "NumKarty", "0000000C", "Typ", "P", "Wazna", "")
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz()
                       Assert.Equal({"101", "102"}, Okno.Tabela_Pokoje.Rows.Cast(Of DataGridViewRow).Select(Function(w) CStr(w.Cells("Pokoj").Value)))
                       Assert.Equal(1, Okno.Tabela_Karty.Rows.Count)
                       Wybierz(Okno.Tabela_Pokoje, "Pokoj", "102")
                       Okna.Wywolaj(Okno, "Tabela_Pokoje_Click")
                       Assert.Equal("0/1/E1/10.0.0.2/5001", String.Join("/", {"Ktora", "KtoryGS", "TypBR", "AdresBR", "PortBR"}.Select(Function(p) CStr(Okna.Pole(Okno, p)))))
                       Wybierz(Okno.Tabela_Karty, "NumKarty", "1A2B3C4D")
                       Okna.Wywolaj(Okno, "Tabela_Karty_Click")
                       Assert.Equal("Nowak/1/1A2B3C4D", Okno.Nazwa_karty.Text & "/" & Okno.txtKod.Text & "/" & Okno.txtNumKarty.Text)
                       ' J10: the card opens line 0 only; J11 clears the selection.
                       Okno.Klawisz_ktore_pokoje_otwiera_karta.PerformClick()
                       Assert.Equal({"101"}, Okno.Tabela_Pokoje.Rows.Cast(Of DataGridViewRow).Where(Function(w) w.DefaultCellStyle.BackColor = Drawing.Color.Yellow).Select(Function(w) CStr(w.Cells("Pokoj").Value)))
                       Okno.Klawisz_wyczysc.PerformClick()
                       Assert.False(Okno.Tabela_Pokoje.Rows.Cast(Of DataGridViewRow).Any(Function(w) w.DefaultCellStyle.BackColor = Drawing.Color.Yellow))
                       Assert.Equal(999, CInt(Okna.Pole(Okno, "Ktora")))
                       Okno.Dispose()
                   End Sub)
    End Sub

    Private Shared Function Dzien(ByVal Dni As Integer) As String
        Return Today.AddDays(Dni).ToString("yyyy-MM-dd")
    End Function

    Private Shared Sub Kliknij_rezerwacje(ByVal Okno As Hotel.Recepcja, ByVal Pokoj As String, ByVal Wiersz As Integer)
        Dim Kolumna = Okno.Tabela_rezerwacje.Columns(Pokoj).Index
        Okno.Tabela_rezerwacje.CurrentCell = Okno.Tabela_rezerwacje.Rows(Wiersz).Cells(Kolumna)
        Okna.Wywolaj(Okno, "Tabela_rezerwacje_CellClick", Okno.Tabela_rezerwacje, New DataGridViewCellEventArgs(Kolumna, Wiersz))
    End Sub

    <Fact>
    Public Sub Rezerwacja_zapisana_pokazana_w_kolumnie_pokoju_i_usunieta()
        Baza.Nowa()
        ' The booked controller is Num 1, behind a controller of another kind.
        Sterownik("0", "C0", "", "10.0.0.1", "1007", "11")
        Sterownik("1", "E1", "32", "10.0.0.2", "5001", "201", "202")
        For d = -1 To 25
            Baza.Dodaj("rezerwacje", "Data", Dzien(d), "Dz_tyg", CStr(CInt(Today.AddDays(d).DayOfWeek)))
        Next
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz()
                       Okno.Klawisz_rezerwacje.PerformClick()
                       Assert.True(Okno.ramka_rezerwacje.Visible)
                       Assert.False(Okno.Tabela_Pokoje.Enabled)
                       Okno.Rezerwacja_od_dnia.Value = Today.AddDays(1)
                       Czekaj(Function() Not Okno.Timer_wpisanie_rezerwacji.Enabled)
                       Assert.Equal(20, Okno.Tabela_rezerwacje.Rows.Count)
                       Assert.Equal(Dzien(1), CStr(Okno.Tabela_rezerwacje.Rows(0).Cells(0).Value))
                       Kliknij_rezerwacje(Okno, "201", 0)
                       Assert.Matches("^\d{4}$", Okno.R_numer.Text)
                       Dim Pin = Okno.R_numer.Text
                       Okno.R_dni.Text = "2"
                       Okno.R_nazwisko.Text = "Kowalski"
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Okno.Klawisz_rezerwacje_zapisz.PerformClick()
                       Assert.Equal({Dzien(1) & ";2;" & Pin & ";201;Kowalski"}, Baza.Wiersze("SELECT * FROM goscie", "Data", "Dni", "Numer", "Pokoj", "Nazwisko"))
                       Assert.Equal({Pin & "2", "1", ""}, Baza.Wiersze("SELECT * FROM rezerwacje WHERE Data >= '" & Dzien(1) & "' ORDER BY Lp", "L01G0").Take(3))
                       Assert.Equal(Pin & "2", "" & Okno.Tabela_rezerwacje.Rows(0).Cells("201").Value)
                       Assert.True(Okno.Ramka_PIN.Enabled)
                       Kliknij_rezerwacje(Okno, "201", 0)
                       Assert.Equal("Kowalski", Okno.R_nazwisko.Text)
                       Assert.Equal({Dzien(1), Dzien(2), Dzien(3)}, Okno.cboDaty_pobytu.Items.Cast(Of String))
                       Assert.Equal("201", CStr(Okno.Tabela_Ogolne.Rows(0).Cells("o_Pokoj").Value))
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes) : Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Okno.Klawisz_rezerwacje_usun.PerformClick()
                       Assert.Empty(Baza.Wiersze("SELECT * FROM goscie", "Lp"))
                       Assert.Equal({"", ""}, Baza.Wiersze("SELECT * FROM rezerwacje WHERE Data >= '" & Dzien(1) & "' ORDER BY Lp", "L01G0").Take(2))
                       Assert.Equal("", "" & Okno.Tabela_rezerwacje.Rows(0).Cells("201").Value)
                       Okno.Klawisz_nastepna_rezerwacja.PerformClick()
                       Assert.True(Okno.Ramka_gosc.Enabled)
                       Okno.Klawisz_rezerwacje_zamknij.PerformClick()
                       Assert.False(Okno.ramka_rezerwacje.Visible)
                       Assert.True(Okno.Tabela_Pokoje.Enabled)
                       Okno.Dispose()
                   End Sub)
        Assert.Contains("czy usunąć rezerwację od dnia " & Dzien(1) & " pokoju 201 na 2 dni", Okna.Pobierz_komunikaty())
    End Sub

    ''' <summary>Edition 56 lists the rooms of an E1 of kind 30 and of a C0, both on the stand-ins.</summary>
    Private Shared Sub Sterowniki_E_i_C()
        Baza.Nowa()
        Hotel.Zmienne_publiczne.RodzajProgramu_KOD = "56"
        Sterownik("0", "E1", "30", "10.77.0.2", "1008", "101", "102")
        Sterownik("1", "C0", "", "10.77.0.3", "1007", "11", "12")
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
                           Okno.Bezterminowa.Checked = True
                           For Each Pokoj In {"102", "11"}
                               Okna.Pobierz_komunikaty()
                               Wybierz(Okno.Tabela_Pokoje, "Pokoj", Pokoj)
                               Okna.Wywolaj(Okno, "Tabela_Pokoje_Click")
                               Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                               Okno.Klawisz_Wpisz_karte.PerformClick()
                               Okno.Klawisz_Sprawdz_karte.PerformClick()
                               Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                               Okno.Klawisz_Usun_karte.PerformClick()
                               Okno.Klawisz_Sprawdz_karte.PerformClick()
                               Assert.Equal("karta   Nowak" & vbCrLf & "pokój   " & Pokoj & " | Polecenie wykonane | Karta otwiera ten pokój | karta   Nowak" & vbCrLf & "pokój   " & Pokoj & " | Polecenie wykonane | Karta nie otwiera tego pokoju", Okna.Pobierz_komunikaty())
                           Next
                           Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                           Okno.Klawisz_Wpisz_karte.PerformClick()
                           Assert.Equal({"7F002400;7F002401"}, Baza.Wiersze("SELECT * FROM hotel", "L0", "L1"))
                           Okno.Klawisz_Usun_ze_wszystkich.PerformClick()
                           Assert.Equal({"7F002400;7F002400;"}, Baza.Wiersze("SELECT * FROM hotel", "L0", "L1", "Wazna"))
                           ' J8 clears the selection: pick the card and the C room again and check.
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

    <Fact>
    Public Sub Bezterminowa_wylacza_date_a_Koniec_zamyka()
        Baza.Nowa()
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz()
                       Okno.Bezterminowa.Checked = False
                       Assert.True(Okno.Do_dnia.Enabled)
                       Okno.Bezterminowa.Checked = True
                       Assert.False(Okno.Do_dnia.Enabled)
                       Okno.Klawisz_Koniec.PerformClick()
                       Assert.True(Okno.IsDisposed)
                   End Sub)
    End Sub
End Class
