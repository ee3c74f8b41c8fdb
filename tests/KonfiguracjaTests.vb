''' <summary>Konfiguracja (Start, Administracja, Konfiguracja with StatusPin 0), behind the licence check.</summary>
Public Class KonfiguracjaTests
    Private Shared ReadOnly Tytul As String = New ApplicationServices.AssemblyInfo(GetType(Hotel.Konfiguracja).Assembly).Title

    ''' <summary>Opens the window as Administracja does and runs the test's steps on it.</summary>
    Private Shared Sub W_oknie(ByVal Kroki As Action(Of Hotel.Konfiguracja))
        Okna.Na_UI(Sub()
                       Dim Okno As New Hotel.Konfiguracja()
                       Okno.Show()
                       Try
                           Kroki(Okno)
                       Finally
                           Okno.Dispose()
                       End Try
                   End Sub)
    End Sub

    Private Shared Function Linie() As List(Of String)
        Return Baza.Wiersze("SELECT * FROM hotelgate ORDER BY Lp", "Num", "Nazwa", "Adres", "Port")
    End Function

    <Fact>
    Public Sub Otwarcie_pokazuje_linie_i_zapisany_czytnik()
        Baza.Nowa()
        Baza.Dodaj("hotelgate", "Num", "1", "Nazwa", "Brama")
        Baza.Dodaj("hotelgate", "Num", "2", "Nazwa", "Szatnia")
        SaveSetting(Tytul, "Properties", "RodzajCzytnika", "3")
        SaveSetting(Tytul, "Properties", "PortCz", "/dev/ttyS3")
        W_oknie(Sub(Okno)
                    Assert.Equal({"1 Brama", "2 Szatnia"}, Okno.Kontrolery.Rows.Cast(Of DataGridViewRow).Where(Function(w) Not w.IsNewRow).Select(Function(w) w.Cells(0).Value & " " & w.Cells(1).Value))
                    Assert.True(Okno.CzKart_USB.Checked)
                    Assert.Equal("/dev/ttyS3", Okno.cboPortCz.Text)
                    Assert.True(Okno.KodPort.Enabled)
                End Sub)
    End Sub

    <Fact>
    Public Sub Dodaj_linie_zapisuje_wiersz_i_kolumny_kart_i_rezerwacji()
        Baza.Nowa()
        For n = 1 To 16
            Baza.Dodaj("hotelgate", "Num", CStr(n), "Nazwa", "Linia " & n)
        Next
        Baza.Dodaj("hotel", "Nazwisko", "Nowak")
        Baza.Dodaj("rezerwacje", "Data", "2024-05-17")
        W_oknie(Sub(Okno)
                    Okna.Odpowiedzi.Enqueue(DialogResult.OK)
                    Okno.Klawisz_Dodaj_linie.PerformClick()
                    Okno.Nazwa_urzadzenia.Text = "Basen"
                    Okno.KodIP.Text = "10.0.0.5"
                    Okno.Klawisz_Zapisz.PerformClick()
                    Assert.Equal("17;Basen;10.0.0.5;1007", Linie().Last())
                    Assert.Equal(17, Okno.Kontrolery.Rows.Cast(Of DataGridViewRow).Count(Function(w) Not w.IsNewRow))
                End Sub)
        Assert.Equal({";"}, Baza.Wiersze("SELECT * FROM hotel", "L17", "L15"))
        Assert.Equal({";"}, Baza.Wiersze("SELECT * FROM rezerwacje", "L11G0", "L11G7"))
    End Sub

    <Fact>
    Public Sub Dodaj_linie_bez_nazwy_lub_adresu_nic_nie_zapisuje_a_Anuluj_konczy_dodawanie()
        Baza.Nowa()
        W_oknie(Sub(Okno)
                    Okna.Odpowiedzi.Enqueue(DialogResult.OK)
                    Okno.Klawisz_Dodaj_linie.PerformClick()
                    Okno.KodIP.Text = "10.0.0.5"
                    Okno.Klawisz_Zapisz.PerformClick()
                    Assert.Equal("Proszę wpisać nazwę linii.", Okna.Pobierz_komunikaty().Split("|"c).Last().Trim())
                    Okno.Klawisz_Anuluj.PerformClick()
                    Assert.False(Okno.Informacja.Visible)
                    Okno.Nazwa_urzadzenia.Text = "Basen"
                    Okno.Klawisz_Zapisz.PerformClick()
                End Sub)
        Assert.Empty(Linie())
    End Sub

    <Fact>
    Public Sub Usun_linie_usuwa_ostatnia()
        Baza.Nowa()
        For n = 1 To 3
            Baza.Dodaj("hotelgate", "Num", CStr(n), "Nazwa", "Linia " & n)
        Next
        W_oknie(Sub(Okno)
                    Okna.Odpowiedzi.Enqueue(DialogResult.OK)
                    Okno.Klawisz_usun_linie.PerformClick()
                    Assert.Equal(2, Okno.Kontrolery.Rows.Cast(Of DataGridViewRow).Count(Function(w) Not w.IsNewRow))
                End Sub)
        Assert.Equal({"1", "2"}, Linie().Select(Function(w) w.Split(";"c)(0)))
    End Sub

    <Fact>
    Public Sub Rodzaj_przejscia_ukrywa_temperature_i_alarm()
        Baza.Nowa()
        W_oknie(Sub(Okno)
                    Okno.Frame2400H.Visible = True
                    Okno.DS2400HLn0_rodzaj.SelectedItem = "W"
                    Okno.DS2400HLn1_rodzaj.SelectedItem = "3"
                    Assert.False(Okno.DS2400HTem0.Visible Or Okno.DS2400HAla0.Visible)
                    Assert.True(Okno.DS2400HTem1.Visible And Okno.DS2400HAla1.Visible)
                    Okno.DS2400HLn1_rodzaj.SelectedItem = "P"
                    Assert.False(Okno.DS2400HTem1.Visible Or Okno.DS2400HAla1.Visible)
                End Sub)
    End Sub

    <Fact>
    Public Sub Koniec_zapisuje_wybrany_czytnik()
        Baza.Nowa()
        SaveSetting(Tytul, "Properties", "RodzajCzytnika", "0")
        W_oknie(Sub(Okno)
                    Assert.False(Okno.cboPortCz.Enabled)
                    Okno.CzKart_USB.PerformClick()
                    Assert.True(Okno.cboPortCz.Enabled)
                    Okno.cboPortCz.Text = "/dev/ttyUSB0"
                    Okno.Klawisz_Koniec.PerformClick()
                End Sub)
        Assert.Equal("3 /dev/ttyUSB0", GetSetting(Tytul, "Properties", "RodzajCzytnika") & " " & GetSetting(Tytul, "Properties", "PortCz"))
        W_oknie(Sub(Okno)
                    Okno.CzKart_BRAK.PerformClick()
                    Assert.False(Okno.cboPortCz.Enabled)
                    Okno.Klawisz_Koniec.PerformClick()
                End Sub)
        Assert.Equal("0 0", GetSetting(Tytul, "Properties", "RodzajCzytnika") & " " & GetSetting(Tytul, "Properties", "PortCz"))
    End Sub

    <Fact>
    Public Sub Usun_nazwe_serwera_czysci_ustawienia_serwera()
        Baza.Nowa()
        SaveSetting("Zalvanix", "Properties", "zalvanixSerwer", "SERWER1")
        SaveSetting("Zalvanix", "Properties", "zalvanixSQL", "SQLEXPRESS")
        W_oknie(Sub(Okno) Okno.Klawisz_usun_nazwe_serwera.PerformClick())
        Assert.Equal("", GetSetting("Zalvanix", "Properties", "zalvanixSerwer", "?") & GetSetting("Zalvanix", "Properties", "zalvanixSQL", "?"))
    End Sub

    <Fact>
    Public Sub Oczekiwanie_na_kasowanie_kart_trwa_60_sekund()
        Baza.Nowa()
        W_oknie(Sub(Okno)
                    ' The state Kasowanie_kart leaves: bar 3 of 120, timer started.
                    Okno.Tasma.Maximum = 120
                    Okno.Tasma.Value = 3
                    Okno.Timer_kasowanie_kart.Enabled = True
                    For s = 1 To 58
                        Okna.Wywolaj(Okno, "Timer_kasowanie_kart_Tick")
                    Next
                    Assert.Equal(119, Okno.Tasma.Value)
                    Okna.Wywolaj(Okno, "Timer_kasowanie_kart_Tick")
                    Assert.False(Okno.Timer_kasowanie_kart.Enabled)
                    Assert.Equal(0, Okno.Tasma.Value)
                End Sub)
    End Sub
End Class
