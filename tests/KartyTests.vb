Imports System.Diagnostics

Public Class KartyTests
    ''' <summary>Opens Karty as Administracja does and lets its one-shot timer fill both grids.</summary>
    Private Shared Function Otworz() As Hotel.Karty
        Dim Okno As New Hotel.Karty()
        Okno.Show()
        Dim Koniec = Date.Now.AddSeconds(5)
        While Okno.Timer_otwieranie_formy.Enabled AndAlso Date.Now < Koniec
            Application.DoEvents()
        End While
        Return Okno
    End Function

    Private Shared Function Wiersze(ByVal Tabela As DataGridView, ByVal Kolumna As String) As String
        Return String.Join(",", Tabela.Rows.Cast(Of DataGridViewRow).Where(Function(w) Not w.IsNewRow).Select(Function(w) "" & w.Cells(Kolumna).Value))
    End Function

    ''' <summary>Clicks the grid row whose column holds the value, as the user does.</summary>
    Private Shared Sub Wskaz(ByVal Okno As Hotel.Karty, ByVal Tabela As DataGridView, ByVal Kolumna As String, ByVal Wartosc As String)
        Tabela.CurrentCell = Tabela.Rows.Cast(Of DataGridViewRow).First(Function(w) "" & w.Cells(Kolumna).Value = Wartosc).Cells(0)
        Okna.Wywolaj(Okno, Tabela.Name & "_Click")
    End Sub

    Private Shared Sub Klawisz(ByVal Okno As Hotel.Karty, ByVal Klawisz As Keys)
        Okna.Wywolaj(Okno, "Karty_KeyDown", Okno, New KeyEventArgs(Klawisz))
    End Sub

    <Fact>
    Public Sub Otwarcie_wypelnia_pokoje_i_karty_a_F1_F2_F3_wybieraja_rodzaj()
        Baza.Nowa()
        Baza.Dodaj("hotelgate", "Num", "0", "Typ", "E1", "Adres", "10.0.0.2", "Port", "1001", "Ln0", "101", "Ln2", "103")
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "NumKarty", "1A2B3C4D", "Typ", "G")
        Baza.Dodaj("hotel", "Nazwisko", "Kowal", "NumKarty", "0000000C", "Typ", "P")
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz()
                       Assert.Equal("101,103", Wiersze(Okno.Tabela_Pokoje, "Pokój"))
                       Assert.Equal("00,02", Wiersze(Okno.Tabela_Pokoje, "GS"))
                       Assert.Equal("Nowak,Kowal", Wiersze(Okno.Tabela_Karty, "Nazwisko"))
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
                       Dim Nowa = Sub(Numer As String)
                                      Okno.Klawisz_Nowa_pozycja.PerformClick()
                                      Okno.edycjaNazwisko.Text = "Lis"
                                      Okno.txtNumKarty.Text = Numer
                                      Okno.Karta_personelu.Checked = True
                                      Okno.Klawisz_Zapisz.PerformClick()
                                  End Sub
                       Nowa("12345")
                       Nowa("1A2B3C4D")
                       Nowa("1G2B3C4D")
                       Assert.Equal("Numer karty musi się składać z 8 lub 14 znaków | W wykazie jest już karta o takim numerze | Dopuszczalne znaki 0,1,2,3,4,5,6,7,8,9,A,B,C,D,E,F", Okna.Pobierz_komunikaty())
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
                       Assert.Equal("Proszę wskazać osobę", Okna.Pobierz_komunikaty())
                       Wskaz(Okno, Okno.Tabela_Karty, "Nazwisko", "Nowak")
                       Okno.Klawisz_Edycja.PerformClick()
                       Okno.edycjaNazwisko.Text = "Nowakowa"
                       Okno.txtNumKarty.Text = "1A2B3C4E"
                       Okno.Karta_personelu.Checked = True
                       Okno.Klawisz_Zapisz.PerformClick()
                       Assert.Equal("", Okna.Pobierz_komunikaty())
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
            Process.Start(New ProcessStartInfo("chattr", "-i 'C:\Zalvanix\tmp.txt'") With {.UseShellExecute = False}).WaitForExit()
        End Try
    End Sub
End Class
