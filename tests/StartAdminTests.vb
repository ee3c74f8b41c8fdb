Imports System.Reflection

''' <summary>
''' Start (login, temporary PIN, Recepcja, Administracja), Administracja, Archiwum and PinKod, each begun
''' behind the licence check. Dialogi answers the modal windows the program opens from its own buttons.
''' </summary>
Public Class StartAdminTests
    ''' <summary>The Start form as the start leaves it: shown, its start-up timer (licence check) stopped.</summary>
    Private Shared Function Otworz_Start() As Hotel.Start
        Dim Okno As New Hotel.Start()
        Okno.Show()
        Okno.Timer_otwieranie_formy.Enabled = False
        Return Okno
    End Function

    Private Shared Sub Zaloguj(ByVal Okno As Hotel.Start, ByVal Pin As String)
        Okno.TextPin.Text = Pin
        Okno.Klawisz_Czytaj_Pin.PerformClick()
    End Sub

    <Fact>
    Public Sub Start_logowanie_pinem_sprawdza_kazdy_znaleziony_wiersz_i_odrzuca_zly_pin()
        Baza.Nowa()
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "Typ", "P", "PinStatus", "", "PinKod", "", "PinKarta", "")
        Baza.Dodaj("hotel", "Nazwisko", "Kowalski", "Typ", "P", "PinStatus", "1", "PinKod", Hotel.SzyfrowaniePin("4321"), "PinKarta", "")
        Okna.Pobierz_komunikaty()
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz_Start()
                       Zaloguj(Okno, "9999")
                       Assert.Equal("Niewłaściwy kod PIN", Okna.Pobierz_komunikaty())
                       Zaloguj(Okno, "4321")
                       Assert.Equal("zalogowany: Kowalski", Okno.NapisZalogowany.Text)
                       Assert.Equal("1", Hotel.Zmienne_publiczne.StatusPin)
                       Assert.False(Okno.RamkaPIN.Visible)
                       Okno.Dispose()
                   End Sub)
    End Sub

    <Fact>
    Public Sub PinKod_nadaje_status_i_pin_tymczasowy_ktory_Start_kaze_zmienic()
        Baza.Nowa()
        Baza.Dodaj("hotel", "Nazwisko", "Gosc", "Typ", "G", "NumKarty", "11111111")
        Dim Lp = Baza.Dodaj("hotel", "Nazwisko", "Kowalski", "Typ", "P", "NumKarty", "1A2B3C4D")
        Dim Pin As String = ""
        Okna.Na_UI(Sub()
                       Dim Okno As New Hotel.PinKod()
                       Okno.Show()
                       Assert.Equal(1, Okno.TabelaZA.Rows.Cast(Of DataGridViewRow).Count(Function(w) Not w.IsNewRow))
                       Okno.TabelaZA.CurrentCell = Okno.TabelaZA.Rows(0).Cells(1)
                       Okna.Wywolaj(Okno, "TabelaZA_Click")
                       Okno.Klawisz_Zmiany.PerformClick()
                       Okno.StatusPin1.Checked = True
                       Okno.Logowanie_karta.Checked = True
                       Okno.Klawisz_Tymczasowy.PerformClick()
                       Pin = Okno.txtPin.Text
                       Okno.Klawisz_Zapisz.PerformClick()
                       Okno.Dispose()
                   End Sub)
        Assert.Equal({"1;" & Hotel.SzyfrowaniePin(Pin) & ";1A2B3C4D"}, Baza.Wiersze("SELECT * FROM hotel WHERE [Lp] = " & Lp, "PinStatus", "PinKod", "PinKarta"))
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz_Start()
                       Zaloguj(Okno, Pin)
                       Assert.True(Okno.RamkaNowyPin.Visible)
                       Assert.Equal("1", Hotel.Zmienne_publiczne.StatusPin)
                       Okno.TextNowyPin.Text = "5678"
                       Okno.TextPowtorzPin.Text = "5678"
                       Okno.Klawisz_Zapisz_Pin.PerformClick()
                       Assert.False(Okno.RamkaNowyPin.Visible)
                       Okno.Dispose()
                   End Sub)
        Assert.Equal({Hotel.SzyfrowaniePin("5678")}, Baza.Wiersze("SELECT * FROM hotel WHERE [Lp] = " & Lp, "PinKod"))
    End Sub
End Class
