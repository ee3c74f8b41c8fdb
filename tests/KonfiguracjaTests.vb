''' <summary>Konfiguracja (Start, Administracja, Konfiguracja with StatusPin 0), behind the licence check.</summary>
Public Class KonfiguracjaTests
    ''' <summary>
    ''' The title of the assembly holding Konfiguracja. The reader and factory address settings are
    ''' saved and read under this name.
    ''' </summary>
    Private Shared ReadOnly Tytul As String = New ApplicationServices.AssemblyInfo(GetType(Hotel.Konfiguracja).Assembly).Title

    ''' <summary>Opens the window as Administracja does and runs the test's steps on it.</summary>
    Private Shared Sub W_oknie(ByVal Kroki As Action(Of Hotel.Konfiguracja))
        ' Messages left by earlier tests are read and dropped, so every message a test checks
        ' comes from its own window.
        Okna.Pobierz_komunikaty()
        Okna.Na_UI(Sub()
                       Dim Okno As New Hotel.Konfiguracja()
                       Okno.Show()
                       Try
                           Kroki(Okno)
                       Finally
                           ' Dispose runs in Finally, so a failed assert cannot leave the window
                           ' open on the UI thread for the next test.
                           Okno.Dispose()
                       End Try
                   End Sub)
    End Sub

    ''' <summary>
    ''' Lines as "Num;Nazwa;Adres;Port" in Lp order; an empty or NULL value gives an empty field.
    ''' </summary>
    Private Shared Function Linie() As List(Of String)
        Return Baza.Wiersze("SELECT * FROM hotelgate ORDER BY Lp", "Num", "Nazwa", "Adres", "Port")
    End Function

    <Fact>
    Public Sub Otwarcie_pokazuje_linie_i_zapisany_czytnik()
        Baza.Nowa()
        Baza.Dodaj("hotelgate", "Num", "1", "Nazwa", "Brama")
        Baza.Dodaj("hotelgate", "Num", "2", "Nazwa", "Szatnia")
        ' Reader type "3" is expected to check CzKart_USB and to enable the port controls with the
        ' saved port shown.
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
        ' Sixteen lines already exist, so the new one becomes Num 17.
        For n = 1 To 16
            Baza.Dodaj("hotelgate", "Num", CStr(n), "Nazwa", "Linia " & n)
        Next
        Baza.Dodaj("hotel", "Nazwisko", "Nowak")
        Baza.Dodaj("rezerwacje", "Data", "2024-05-17")
        W_oknie(Sub(Okno)
                    ' OK answers the question Klawisz_Dodaj_linie asks before it starts a new
                    ' line.
                    Okna.Odpowiedzi.Enqueue(DialogResult.OK)
                    Okno.Klawisz_Dodaj_linie.PerformClick()
                    Okno.Nazwa_urzadzenia.Text = "Basen"
                    Okno.KodIP.Text = "10.0.0.5"
                    Okno.Klawisz_Zapisz.PerformClick()
                    ' No port was typed, so the new line is expected to be stored with port 1007.
                    Assert.Equal("17;Basen;10.0.0.5;1007", Linie().Last())
                    Assert.Equal(17, Okno.Kontrolery.Rows.Cast(Of DataGridViewRow).Count(Function(w) Not w.IsNewRow))
                End Sub)
        ' Baza.Nowa creates hotel columns only up to L15 and rezerwacje columns only up to L03G7.
        ' These queries succeed only if the save added new columns; the seeded rows read them as
        ' NULL, so each result is ";".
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
                    ' Messages are joined by " | ", so the last part holds the most recent one.
                    Assert.Equal("Proszę wpisać nazwę linii.", Okna.Pobierz_komunikaty().Split("|"c).Last().Trim())
                    ' Anuluj must hide Informacja and end adding. The later save with a name then
                    ' writes nothing, and the table stays empty.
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
                    ' The confirmation is answered OK, and the line with the highest Num (3) is
                    ' expected to be deleted.
                    Okno.Klawisz_usun_linie.PerformClick()
                    Assert.Equal(2, Okno.Kontrolery.Rows.Cast(Of DataGridViewRow).Count(Function(w) Not w.IsNewRow))
                End Sub)
        Assert.Equal({"1", "2"}, Linie().Select(Function(w) w.Split(";"c)(0)))
    End Sub

    <Fact>
    Public Sub Rodzaj_przejscia_ukrywa_temperature_i_alarm()
        Baza.Nowa()
        W_oknie(Sub(Okno)
                    ' A control's Visible reads False while its container is hidden, so the panel
                    ' is shown first for the checks below to mean anything.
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
        ' Reader type "0" must open with the port list disabled.
        SaveSetting(Tytul, "Properties", "RodzajCzytnika", "0")
        W_oknie(Sub(Okno)
                    Assert.False(Okno.cboPortCz.Enabled)
                    Okno.CzKart_USB.PerformClick()
                    Assert.True(Okno.cboPortCz.Enabled)
                    Okno.cboPortCz.Text = "/dev/ttyUSB0"
                    Okno.Klawisz_Koniec.PerformClick()
                End Sub)
        ' Koniec saves the chosen type and the port text under Tytul.
        Assert.Equal("3 /dev/ttyUSB0", GetSetting(Tytul, "Properties", "RodzajCzytnika") & " " & GetSetting(Tytul, "Properties", "PortCz"))
        W_oknie(Sub(Okno)
                    Okno.CzKart_BRAK.PerformClick()
                    Assert.False(Okno.cboPortCz.Enabled)
                    Okno.Klawisz_Koniec.PerformClick()
                End Sub)
        ' With no reader, Koniec saves "0" for the type and "0" for the port.
        Assert.Equal("0 0", GetSetting(Tytul, "Properties", "RodzajCzytnika") & " " & GetSetting(Tytul, "Properties", "PortCz"))
    End Sub

    <Fact>
    Public Sub Usun_nazwe_serwera_czysci_ustawienia_serwera()
        Baza.Nowa()
        SaveSetting("Zalvanix", "Properties", "zalvanixSerwer", "SERWER1")
        SaveSetting("Zalvanix", "Properties", "zalvanixSQL", "SQLEXPRESS")
        W_oknie(Sub(Okno) Okno.Klawisz_usun_nazwe_serwera.PerformClick())
        ' GetSetting returns "?" for a missing key, so "" means both keys still exist and were set
        ' to empty strings.
        Assert.Equal("", GetSetting("Zalvanix", "Properties", "zalvanixSerwer", "?") & GetSetting("Zalvanix", "Properties", "zalvanixSQL", "?"))
    End Sub

    ''' <summary>
    ''' The timer and bar are set by hand to what the card erasing leaves behind, and ticks are
    ''' called directly instead of waited for.
    ''' </summary>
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
                    ' 119 equals 3 + 58 × 2, two steps per tick. The 59th tick must stop the timer
                    ' and reset the bar to 0 instead of going past the maximum of 120.
                    Assert.Equal(119, Okno.Tasma.Value)
                    Okna.Wywolaj(Okno, "Timer_kasowanie_kart_Tick")
                    Assert.False(Okno.Timer_kasowanie_kart.Enabled)
                    Assert.Equal(0, Okno.Tasma.Value)
                End Sub)
    End Sub

    ' Device jobs: the controller stand-ins answer on this project's test host.
    Private Shared Stanowisko As Urzadzenia

    ''' <summary>Starts the given stand-ins, adds one hotelgate line per stand-in and runs the steps on the open window.</summary>
    Private Shared Sub Ze_sterownikami(ByVal Sterowniki As String, ByVal Kroki As Action(Of Hotel.Konfiguracja))
        ' Each space-separated item is type:address:port. Lines get Num 1, 2, … with the address
        ' and port from the second and third fields; the type field goes only to Urzadzenia.
        ' Baza.Nowa runs here, so tests seed extra rows inside their steps.
        Baza.Nowa()
        Dim n = 0
        For Each s In Sterowniki.Split(" "c)
            n += 1
            Baza.Dodaj("hotelgate", "Num", CStr(n), "Nazwa", "Linia " & n, "Adres", s.Split(":"c)(1), "Port", s.Split(":"c)(2))
        Next
        ' The Urzadzenia object is kept in the shared field, so a test can dispose it mid-run to
        ' make the controllers stop answering.
        Stanowisko = New Urzadzenia(Sterowniki.Split(" "c))
        Using Stanowisko
            W_oknie(Kroki)
        End Using
    End Sub

    ''' <summary>A click on a line of the grid, as the user makes it.</summary>
    Private Shared Sub Wybierz(ByVal Okno As Hotel.Konfiguracja, ByVal Wiersz As Integer)
        ' As in KartyTests.Wskaz: setting CurrentCell does not raise Click, so the handler is
        ' called by name.
        Okno.Kontrolery.CurrentCell = Okno.Kontrolery.Rows(Wiersz).Cells(0)
        Okna.Wywolaj(Okno, "Kontrolery_Click")
    End Sub

    ''' <summary>What the stand-in at this address and port received and sent.</summary>
    Private Shared Function Dziennik(ByVal Sterownik As String) As String
        Dim Czesci = Sterownik.Split(":"c)
        Return Urzadzenia.Dziennik(Czesci(0), Czesci(1), Czesci(2))
    End Function

    <Fact>
    Public Sub Wybor_sterownika_testuje_go_i_pokazuje_jego_panel()
        Ze_sterownikami("E1:10.77.0.2:1008 E2:10.77.0.4:1009 E3:10.77.0.5:1007 C0:10.77.0.3:1007 CD:10.77.0.6:1007",
                        Sub(Okno)
                            ' C0 and CD share Frame2400, so the last two selections check the same
                            ' panel.
                            Dim Panele = {Okno.Frame2400H, Okno.Frame2400S, Okno.Frame2430, Okno.Frame2400, Okno.Frame2400}
                            For i = 0 To 4
                                Wybierz(Okno, i)
                                Assert.True(Panele(i).Visible)
                                ' Selecting a line tests the controller: Status is expected to
                                ' read OK and Data to hold today's date in yyyy-MM-dd form.
                                Assert.Equal("OK " & Today.ToString("yyyy-MM-dd"), Okno.Kontrolery.Rows(i).Cells("Status").Value & " " & Okno.Kontrolery.Rows(i).Cells("Data").Value)
                            Next
                            Assert.Equal({"DS-2400H", "DS-2400S", "DS-2430", "DS-2400", "DS-2400A"}, Okno.Kontrolery.Rows.Cast(Of DataGridViewRow).Take(5).Select(Function(w) CStr(w.Cells("Urzadzenie").Value)))
                        End Sub)
        ' Ze_sterownikami stores no type, so these values must have been written when each line
        ' was selected.
        Assert.Equal({"E1", "E2", "E3", "C0", "CD"}, Baza.Wiersze("SELECT * FROM hotelgate ORDER BY Lp", "Typ"))
    End Sub

    ''' <summary>A line with no address is refused with a message, and the grid stays usable for the next line.</summary>
    <Fact>
    Public Sub Linia_bez_adresu_nie_blokuje_listy()
        Baza.Nowa()
        ' The line is stored with an empty address, so selecting it must give the address message.
        Baza.Dodaj("hotelgate", "Num", "1", "Nazwa", "Brama", "Adres", "")
        W_oknie(Sub(Okno)
                    Wybierz(Okno, 0)
                    Assert.Equal("Proszę wpisać adres IP", Okna.Pobierz_komunikaty().Split("|"c).Last().Trim())
                    ' The grid must still be enabled after the refusal, so the user can pick
                    ' another line.
                    Assert.True(Okno.Kontrolery.Enabled)
                End Sub)
    End Sub

    <Fact>
    Public Sub Zapisz_zapisuje_ustawienia_w_bazie_i_parametry_w_sterowniku()
        Ze_sterownikami("E1:10.77.0.2:1008",
                        Sub(Okno)
                            Wybierz(Okno, 0)
                            Okno.Nazwa_urzadzenia.Text = "Brama"
                            Okno.DS2400H_czas_zwarcia.Text = "3"
                            Okno.temp_min.Text = "5"
                            Okno.DS2400HLn0.Text = "Wejście"
                            Okno.DS2400HLn0_rodzaj.Text = "W"
                            Okno.DS2400HLn1.Text = "Pokój 1"
                            Okno.DS2400HLn1_rodzaj.Text = "1"
                            Okno.DS2400HTem1.Checked = True
                            Okno.Klawisz_Zapisz.PerformClick()
                            ' The frame sent to the controller is compared byte for byte with what
                            ' Urzadzenia logged.
                            Assert.Contains("EB-BB-52-05-03-02-00-55-00", Dziennik("E1:10.77.0.2:1008"))
                            Assert.Equal({"Brama;1;E1;32;Wejście;W;Pokój 1;1"}, Baza.Wiersze("SELECT * FROM hotelgate", "Nazwa", "Status", "Typ", "Rodzaj", "Ln0", "Ln0_rodzaj", "Ln1", "Ln1_rodzaj"))
                            ' Selecting the line again reloads the panel from the stored data, so
                            ' the values typed before the save must come back.
                            Wybierz(Okno, 0)
                            Assert.Equal("3 5 True W", Okno.DS2400H_czas_zwarcia.Text & " " & Okno.temp_min.Text & " " & Okno.DS2400HTem1.Checked & " " & Okno.DS2400HLn0_rodzaj.Text)
                        End Sub)
    End Sub

    <Fact>
    Public Sub Ustaw_czas_wysyla_czas_i_pokazuje_zegar_sterownika()
        Ze_sterownikami("E1:10.77.0.2:1008 C0:10.77.0.3:1007",
                        Sub(Okno)
                            For i = 0 To 1
                                Wybierz(Okno, i)
                                ' Status is cleared first, so the OK checked below can only come
                                ' from Ustaw_czas.
                                Okno.Kontrolery.Rows(i).Cells("Status").Value = ""
                                Okno.Klawisz_Ustaw_czas.PerformClick()
                                Assert.Equal("OK", Okno.Kontrolery.Rows(i).Cells("Status").Value)
                            Next
                        End Sub)
        Assert.Contains("<- 10.77.0.1:1008 EB-BB-51-01", Dziennik("E1:10.77.0.2:1008"))
        Assert.Contains("<- 10.77.0.1:1007 EB-BB-AA-02", Dziennik("C0:10.77.0.3:1007"))
    End Sub

    <Fact>
    Public Sub Zmien_IP_wysyla_na_adres_fabryczny_z_ustawien_i_zapisuje_adres_wybranej_linii()
        ' The command for the new address goes to the address in AdresFabryczny, not to the
        ' selected line's address. It carries the selected line's port (1008).
        SaveSetting(Tytul, "Properties", "AdresFabryczny", "10.77.0.100")
        Ze_sterownikami("E1:10.77.0.2:1008 E1:10.77.0.100:1007 C0:10.77.0.101:1007",
                        Sub(Okno)
                            Wybierz(Okno, 0)
                            Okno.KodIP.Text = "10.77.0.9"
                            Okna.Odpowiedzi.Enqueue(DialogResult.OK)
                            Okno.Klawisz_Zmien_IP.PerformClick()
                            Assert.EndsWith("Polecenie zostało wykonane", Okna.Pobierz_komunikaty())
                            Assert.Contains("new address 10.77.0.9:1008", Dziennik("E1:10.77.0.100:1007"))
                            ' Saving the line stores the address typed in KodIP, which Linie()
                            ' checks at the end.
                            Okno.Nazwa_urzadzenia.Text = "Brama"
                            Okno.Klawisz_Zapisz.PerformClick()
                            ' A C0 answers the older frame, which is then enough.
                            SaveSetting(Tytul, "Properties", "AdresFabryczny", "10.77.0.101")
                            Wybierz(Okno, 2)
                            Okno.KodIP.Text = "10.77.0.8"
                            Okna.Odpowiedzi.Enqueue(DialogResult.OK)
                            Okno.Klawisz_Zmien_IP.PerformClick()
                            Assert.EndsWith("Polecenie zostało wykonane", Okna.Pobierz_komunikaty())
                            Assert.Contains("new address 10.77.0.8", Dziennik("C0:10.77.0.101:1007"))
                        End Sub)
        Assert.Equal("1;Brama;10.77.0.9;1008", Linie()(0))
    End Sub

    <Fact>
    Public Sub Kasowanie_zdarzen_w_sterowniku()
        Ze_sterownikami("E1:10.77.0.2:1008 C0:10.77.0.3:1007",
                        Sub(Okno)
                            Wybierz(Okno, 0)
                            Okna.Odpowiedzi.Enqueue(DialogResult.OK)
                            Okno.DS2400H_kasowanie_zdarzen.PerformClick()
                            Wybierz(Okno, 1)
                            Okna.Odpowiedzi.Enqueue(DialogResult.OK)
                            Okno.DS2400_kasowanie_zdarzen.PerformClick()
                            ' Each controller type has its own button, and each must report the
                            ' erasing once.
                            Assert.Equal(2, Okna.Pobierz_komunikaty().Split("|"c).Count(Function(k) k.Trim() = "Pamięć zdarzeń została skasowana"))
                        End Sub)
        Assert.Contains("EB-BB-54-01", Dziennik("E1:10.77.0.2:1008"))
        Assert.Contains("EB-BB-A1-02", Dziennik("C0:10.77.0.3:1007"))
    End Sub

    <Fact>
    Public Sub Kasowanie_kart_czysci_sterownik_i_karty_linii_w_bazie()
        Ze_sterownikami("E1:10.77.0.2:1008 C0:10.77.0.3:1007",
                        Sub(Okno)
                            ' Rows are seeded here because Ze_sterownikami rebuilds the database
                            ' before the steps run. L3 belongs to no line, so it must survive.
                            Baza.Dodaj("hotel", "Nazwisko", "Nowak", "L1", "11111111", "L2", "00000011", "L3", "00000001")
                            Wybierz(Okno, 0)
                            Okna.Odpowiedzi.Enqueue(DialogResult.OK)
                            Okno.DS2400H_kasowanie_kart.PerformClick()
                            Assert.EndsWith("Pamięć kart została skasowana", Okna.Pobierz_komunikaty())
                            Wybierz(Okno, 1)
                            Okna.Odpowiedzi.Enqueue(DialogResult.OK)
                            ' The C0 erasing asks two questions, OK and then Yes, and is expected
                            ' to start Timer_kasowanie_kart.
                            Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                            Okno.DS2400_kasowanie_kart.PerformClick()
                            Assert.True(Okno.Timer_kasowanie_kart.Enabled)
                        End Sub)
        ' L1 and L2, the columns of lines Num 1 and 2, are expected to be cleared, while L3 keeps
        ' its value.
        Assert.Equal({"00000000;00000000;00000001"}, Baza.Wiersze("SELECT * FROM hotel", "L1", "L2", "L3"))
        Assert.Contains("EB-BB-55-01", Dziennik("E1:10.77.0.2:1008"))
        Assert.Contains("EB-BB-BC-02", Dziennik("C0:10.77.0.3:1007"))
    End Sub

    <Fact>
    Public Sub Kasowanie_kart_bez_odpowiedzi_sterownika_nie_czysci_bazy()
        Ze_sterownikami("E1:10.77.0.2:1008",
                        Sub(Okno)
                            Baza.Dodaj("hotel", "Nazwisko", "Nowak", "L1", "11111111")
                            Wybierz(Okno, 0)
                            ' Disposing here makes the controller stop answering after it was
                            ' selected. The failed erasing must then leave the database unchanged.
                            Stanowisko.Dispose()
                            Okna.Odpowiedzi.Enqueue(DialogResult.OK)
                            Okno.DS2400H_kasowanie_kart.PerformClick()
                            Assert.EndsWith("błąd odczytu danych", Okna.Pobierz_komunikaty())
                        End Sub)
        Assert.Equal({"11111111"}, Baza.Wiersze("SELECT * FROM hotel", "L1"))
    End Sub

    <Fact>
    Public Sub Kasowanie_PIN_w_sterowniku()
        Ze_sterownikami("E1:10.77.0.2:1008",
                        Sub(Okno)
                            Wybierz(Okno, 0)
                            Okna.Odpowiedzi.Enqueue(DialogResult.OK)
                            Okno.DS2400H_kasowanie_PIN.PerformClick()
                            ' The success message for the command comes first, then the PIN memory
                            ' message, joined by " | ".
                            Assert.EndsWith("Polecenie wykonane | Pamięć PIN została skasowana", Okna.Pobierz_komunikaty())
                        End Sub)
        Assert.Contains("EB-BB-6B-01", Dziennik("E1:10.77.0.2:1008"))
    End Sub
End Class
