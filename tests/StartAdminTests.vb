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
        ' Disabled immediately after Show, so the form's start-up tick never runs during a test
        ' and every later step comes only from the buttons the tests press.
        Okno.Timer_otwieranie_formy.Enabled = False
        Return Okno
    End Function

    ''' <summary>
    ''' Logs in the way a user does: the PIN goes into the text box and the read button's own
    ''' handler does the lookup. In the first test, an empty PIN with a reader attached logs in the
    ''' card holder instead.
    ''' </summary>
    Private Shared Sub Zaloguj(ByVal Okno As Hotel.Start, ByVal Pin As String)
        Okno.TextPin.Text = Pin
        Okno.Klawisz_Czytaj_Pin.PerformClick()
    End Sub

    ''' <summary>
    ''' Three staff rows are set up: one with no PIN status, one with PIN 4321 and status 1, and one
    ''' with status 2 and a card. A wrong PIN must give exactly one message. The right PIN logs in
    ''' Kowalski and hides the PIN panel. A second Start form with the simulated reader logs in
    ''' Wisniewski from the card alone.
    ''' </summary>
    <Fact>
    Public Sub Start_logowanie_pinem_i_karta_sprawdza_kazdy_znaleziony_wiersz_i_odrzuca_zly_pin()
        Baza.Nowa()
        ' Stored PINs pass through Hotel.SzyfrowaniePin, so the rows hold the same form the
        ' program itself writes and compares against.
        Baza.Dodaj("hotel", "Nazwisko", "Nowak", "Typ", "P", "PinStatus", "", "PinKod", "", "PinKarta", "")
        Baza.Dodaj("hotel", "Nazwisko", "Kowalski", "Typ", "P", "PinStatus", "1", "PinKod", Hotel.SzyfrowaniePin("4321"), "PinKarta", "")
        Baza.Dodaj("hotel", "Nazwisko", "Wisniewski", "Typ", "P", "PinStatus", "2", "PinKod", Hotel.SzyfrowaniePin("8765"), "PinKarta", "1A2B3C4D")
        ' Called only to empty the collected message boxes, so the later equality sees just the
        ' wrong-PIN message.
        Okna.Pobierz_komunikaty()
        Using New Urzadzenia()
            Urzadzenia.Karta("1A2B3C4D")
            ' The forms are created, shown, clicked and disposed inside Na_UI, so they all live on
            ' the one UI thread.
            Okna.Na_UI(Sub()
                           Dim Okno = Otworz_Start()
                           Zaloguj(Okno, "9999")
                           Assert.Equal("Niewłaściwy kod PIN", Okna.Pobierz_komunikaty())
                           Zaloguj(Okno, "4321")
                           Assert.Equal("zalogowany: Kowalski", Okno.NapisZalogowany.Text)
                           Assert.Equal("1", Hotel.Zmienne_publiczne.StatusPin)
                           Assert.False(Okno.RamkaPIN.Visible)
                           Okno.Dispose()
                           Okno = Otworz_Start()
                           ' The private PortCz field is set by reflection so this second form
                           ' reads the simulated reader. The first form was never given it, so its
                           ' logins came from the PIN alone.
                           GetType(Hotel.Start).GetField("PortCz", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Okno, Urzadzenia.Czytnik)
                           ' With an empty PIN, the login must come from the card, which matches
                           ' Wisniewski's PinKarta, and it brings his status 2.
                           Zaloguj(Okno, "")
                           Assert.Equal("zalogowany: Wisniewski", Okno.NapisZalogowany.Text)
                           Assert.Equal("2", Hotel.Zmienne_publiczne.StatusPin)
                           Okno.Dispose()
                       End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' A guest row (Typ G) and a staff row (Typ P) are set up. PinKod lists only the staff row, and
    ''' saving status 1, card login and a generated PIN writes "1;hash;card". Start then demands a
    ''' new PIN, which replaces the temporary one. Choosing "Brak dostępu" finally clears all three
    ''' columns.
    ''' </summary>
    <Fact>
    Public Sub PinKod_nadaje_status_i_pin_tymczasowy_ktory_Start_kaze_zmienic()
        Baza.Nowa()
        Baza.Dodaj("hotel", "Nazwisko", "Gosc", "Typ", "G", "NumKarty", "11111111")
        Dim Lp = Baza.Dodaj("hotel", "Nazwisko", "Kowalski", "Typ", "P", "NumKarty", "1A2B3C4D")
        Dim Pin As String = ""
        Okna.Na_UI(Sub()
                       Dim Okno As New Hotel.PinKod()
                       Okno.Show()
                       ' The guest row is left out of the table, which is why the count is one.
                       Assert.Equal(1, Okno.TabelaZA.Rows.Cast(Of DataGridViewRow).Count(Function(w) Not w.IsNewRow))
                       ' The current cell is set before the private click handler is invoked
                       ' through Okna.Wywolaj, because the handler works on the row under the
                       ' current cell.
                       Okno.TabelaZA.CurrentCell = Okno.TabelaZA.Rows(0).Cells(1)
                       Okna.Wywolaj(Okno, "TabelaZA_Click")
                       Okno.Klawisz_Zmiany.PerformClick()
                       Okno.StatusPin1.Checked = True
                       Okno.Logowanie_karta.Checked = True
                       Okno.Klawisz_Tymczasowy.PerformClick()
                       ' The test does not choose the temporary PIN, so it reads it back from the
                       ' text box before saving.
                       Pin = Okno.txtPin.Text
                       Okno.Klawisz_Zapisz.PerformClick()
                       Okno.Dispose()
                   End Sub)
        ' Wiersze joins the named columns of each row with ';'. This expects status 1, the hash of
        ' the temporary PIN, and the card number taken over from NumKarty into PinKarta.
        Assert.Equal({"1;" & Hotel.SzyfrowaniePin(Pin) & ";1A2B3C4D"}, Baza.Wiersze("SELECT * FROM hotel WHERE [Lp] = " & Lp, "PinStatus", "PinKod", "PinKarta"))
        Okna.Na_UI(Sub()
                       Dim Okno = Otworz_Start()
                       Zaloguj(Okno, Pin)
                       ' A temporary PIN does not finish the login: it opens the new-PIN panel
                       ' while the status is already set.
                       Assert.True(Okno.RamkaNowyPin.Visible)
                       Assert.Equal("1", Hotel.Zmienne_publiczne.StatusPin)
                       Okno.TextNowyPin.Text = "5678"
                       Okno.TextPowtorzPin.Text = "5678"
                       Okno.Klawisz_Zapisz_Pin.PerformClick()
                       Assert.False(Okno.RamkaNowyPin.Visible)
                       Okno.Dispose()
                   End Sub)
        ' The new PIN is stored hashed in place of the temporary one.
        Assert.Equal({Hotel.SzyfrowaniePin("5678")}, Baza.Wiersze("SELECT * FROM hotel WHERE [Lp] = " & Lp, "PinKod"))
        ' "Brak dostępu" takes away card login too, although the row click ticks it again.
        Okna.Na_UI(Sub()
                       Dim Okno As New Hotel.PinKod()
                       Okno.Show()
                       Okno.TabelaZA.CurrentCell = Okno.TabelaZA.Rows(0).Cells(1)
                       Okna.Wywolaj(Okno, "TabelaZA_Click")
                       Okno.Klawisz_Zmiany.PerformClick()
                       Okno.StatusPinBrakDostepu.Checked = True
                       Okno.Klawisz_Zapisz.PerformClick()
                       Okno.Dispose()
                   End Sub)
        ' Empty status, empty PIN and empty card column, joined as ";;".
        Assert.Equal({";;"}, Baza.Wiersze("SELECT * FROM hotel WHERE [Lp] = " & Lp, "PinStatus", "PinKod", "PinKarta"))
    End Sub
    ''' <summary>
    ''' Trace: under the status given to Baza.Nowa, Recepcja opens but Administracja is refused with
    ''' a message. Status 1 then opens Administracja. Program code "54" makes the same Recepcja
    ''' button open Pensjonat.
    ''' </summary>
    <Fact>
    Public Sub Start_otwiera_Recepcje_lub_Pensjonat_i_Administracje_tylko_dla_statusu_0_i_1()
        Baza.Nowa("2")
        ' Otwarte is a shared module list, so each test clears it before counting its own dialogs.
        Dialogi.Otwarte.Clear()
        Okna.Pobierz_komunikaty()
        Okna.Na_UI(Sub()
                       ' Started on the UI thread, because the form timer ticks on the message
                       ' loop of the thread that created it. That includes the nested loop of
                       ' ShowDialog, which lets PerformClick return.
                       Dialogi.Uruchom()
                       Dim Okno = Otworz_Start()
                       Okno.Klawisz_Recepcja.PerformClick()
                       Okno.Klawisz_Administracja.PerformClick()
                       Assert.Equal("Nie masz uprawnień do uruchomienia tej funkcji", Okna.Pobierz_komunikaty())
                       Hotel.Zmienne_publiczne.StatusPin = "1"
                       Okno.Klawisz_Administracja.PerformClick()
                       Hotel.Zmienne_publiczne.RodzajProgramu_KOD = "54"
                       Okno.Klawisz_Recepcja.PerformClick()
                       Okno.Dispose()
                   End Sub)
        Assert.Equal({"Recepcja", "Administracja", "Pensjonat"}, Dialogi.Otwarte)
    End Sub

    ''' <summary>
    ''' With status 1, only Karty and Archiwum open, and Pin and Konfiguracja each give the
    ''' permission message, two in all. With status 0, all four open, which makes six dialogs.
    ''' </summary>
    <Fact>
    Public Sub Administracja_otwiera_okna_wedlug_statusu()
        Baza.Nowa("1")
        Dialogi.Otwarte.Clear()
        Okna.Pobierz_komunikaty()
        Okna.Na_UI(Sub()
                       Dialogi.Uruchom()
                       Dim Okno As New Hotel.Administracja()
                       Okno.Show()
                       For Each Status In {"1", "0"}
                           Hotel.Zmienne_publiczne.StatusPin = Status
                           For Each Klawisz In {Okno.Klawisz_Karty, Okno.Klawisz_Archiwum, Okno.Klawisz_Pin, Okno.Klawisz_Konfiguracja}
                               Klawisz.PerformClick()
                           Next
                       Next
                       Okno.Dispose()
                   End Sub)
        Assert.Equal({"Karty", "Archiwum", "Karty", "Archiwum", "PinKod", "Konfiguracja"}, Dialogi.Otwarte)
        Assert.Equal("Nie masz uprawnień do uruchomienia tej funkcji | Nie masz uprawnień do uruchomienia tej funkcji", Okna.Pobierz_komunikaty())
    End Sub

    <Fact>
    Public Sub Administracja_kopia_i_odzyskiwanie_bazy_MDB_przez_okna_plikow()
        Baza.Nowa()
        ' Set so that backup and restore take the path for an MDB file database.
        Hotel.Zmienne_publiczne.RodzajBaz = "MDB"
        Baza.Dodaj("hotel", "Nazwisko", "Kowalski")
        Dim Kopia = Path.Combine(Baza.Folder, "kopia.mdb")
        Okna.Pobierz_komunikaty()
        Okna.Na_UI(Sub()
                       Dialogi.Uruchom()
                       Dim Okno As New Hotel.Administracja()
                       Okno.Show()
                       ' The Yes answers the confirmation box, and the queued path is typed into
                       ' the file dialog that follows.
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Dialogi.Pliki.Enqueue(Kopia)
                       Okno.Klawisz_kopia_bazy.PerformClick()
                       ' The backup must be a byte-for-byte copy of the live database file.
                       Assert.Equal(File.ReadAllBytes("C:\Zalvanix\zalvanix.mdb"), File.ReadAllBytes(Kopia))
                       ' Nowak is added only after the backup, so a successful restore must drop
                       ' it again.
                       Baza.Dodaj("hotel", "Nazwisko", "Nowak")
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Dialogi.Pliki.Enqueue(Kopia)
                       Okno.Klawisz_odzyskiwanie_bazy.PerformClick()
                       Okno.Dispose()
                   End Sub)
        Assert.Equal({"Kowalski"}, Baza.Wiersze("SELECT * FROM hotel", "Nazwisko"))
        Assert.EndsWith("dane zostały skopowane", Okna.Pobierz_komunikaty())
        ' A supervisor (status 1) may open Administracja but not restore over the live database.
        Hotel.Zmienne_publiczne.StatusPin = "1"
        Baza.Dodaj("hotel", "Nazwisko", "Nowak")
        Okna.Na_UI(Sub()
                       Dim Okno As New Hotel.Administracja()
                       Okno.Show()
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Dialogi.Pliki.Enqueue(Kopia)
                       Okno.Klawisz_odzyskiwanie_bazy.PerformClick()
                       ' The refused restore never opens a file dialog, so the unused path is
                       ' removed rather than left for a later dialog.
                       Dialogi.Pliki.Clear()
                       Okno.Dispose()
                   End Sub)
        Assert.Equal({"Kowalski", "Nowak"}, Baza.Wiersze("SELECT * FROM hotel ORDER BY Lp", "Nazwisko"))
        Assert.Equal("Nie masz uprawnień do uruchomienia tej funkcji", Okna.Pobierz_komunikaty())
    End Sub

    ''' <summary>
    ''' hotelgate maps room 101 to a line for the room search. Of the two January events, only the
    ''' 1A2B3C4D one is listed, and today's event is outside the date range. Closing with Yes
    ''' deletes the two January rows as older than 30 days and keeps today's.
    ''' </summary>
    <Fact>
    Public Sub Archiwum_szuka_po_pokoju_przy_pustej_linii_i_usuwa_stare_zapisy_przy_zamknieciu()
        Baza.Nowa()
        Baza.Dodaj("hotelgate", "Num", "1", "Ln1", "101")
        Baza.Dodaj("hotelraport", "NrKarty", "1A2B3C4D", "Data", "20240105", "Godzina", "0930", "Linia", "01", "GS", "1")
        Baza.Dodaj("hotelraport", "NrKarty", "11111111", "Data", "20240105", "Godzina", "0945", "Linia", "01", "GS", "0")
        Baza.Dodaj("hotelraport", "NrKarty", "22222222", "Data", Date.Today.ToString("yyyyMMdd"), "Godzina", "1200", "Linia", "01", "GS", "1")
        Okna.Pobierz_komunikaty()
        Okna.Na_UI(Sub()
                       Dim Okno As New Hotel.Archiwum()
                       Okno.Show()
                       ' The range spans January, so the row dated today is not matched.
                       Okno.Od_dnia.Value = New Date(2024, 1, 1)
                       Okno.Do_dnia.Value = New Date(2024, 1, 31)
                       Okno.txtNumer_pokoju.Text = "101"
                       Okno.Klawisz_Szukaj.PerformClick()
                       Assert.Equal(1, Okno.TabelaRp.Rows.Cast(Of DataGridViewRow).Count(Function(w) Not w.IsNewRow))
                       Assert.Equal("1A2B3C4D", CStr(Okno.TabelaRp.Rows(0).Cells(1).Value))
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Okno.Klawisz_Koniec.PerformClick()
                   End Sub)
        ' Only today's row survives the clean-up on closing.
        Assert.Equal({"22222222"}, Baza.Wiersze("SELECT * FROM hotelraport", "NrKarty"))
        Assert.Equal("W archiwum znajdują się zapisy starsze niż 30 dni. Czy chcesz je usunąć? | Stare zapisy zostały usunięte", Okna.Pobierz_komunikaty())
    End Sub

    ''' <summary>Runs the command-file job as the start does when wykonaj.txt is there; returns "ok" or error.txt.</summary>
    Private Shared Function Wykonaj(ByVal Okno As Hotel.Start, ByVal Rozkaz As String) As String
        ' The command goes into wykonaj.txt before the private job method runs, because that
        ' method reads the file.
        File.WriteAllText("C:\Zalvanix\Hotel\Wykonaj\wykonaj.txt", Rozkaz)
        Okna.Wywolaj(Okno, "Wspolpraca_z_innymi_programami")
        ' ok.txt means success; otherwise the trimmed error.txt text is returned, or an empty
        ' string when neither file exists.
        If File.Exists("C:\Zalvanix\Hotel\Wykonaj\ok.txt") Then Return "ok"
        Return If(File.Exists("C:\Zalvanix\Hotel\Wykonaj\error.txt"), File.ReadAllText("C:\Zalvanix\Hotel\Wykonaj\error.txt").Trim(), "")
    End Function

    ''' <summary>
    ''' Three gates are set up, but simulated devices exist only at the first two addresses, and the
    ''' third gate's port 1010 has none. The nine commands are run in order against one form with
    ''' the reader injected. The first six succeed, and the last three report error codes with their
    ''' messages.
    ''' </summary>
    <Fact>
    Public Sub Start_plik_wykonaj_wpisuje_sprawdza_i_usuwa_karte_na_sterownikach_E_i_C()
        Baza.Nowa()
        Baza.Dodaj("hotelgate", "Num", "1", "Typ", "E1", "Adres", "10.77.0.2", "Port", "1008", "Ln2", "101")
        Baza.Dodaj("hotelgate", "Num", "2", "Typ", "C0", "Adres", "10.77.0.3", "Port", "1007", "Ln1", "102")
        Baza.Dodaj("hotelgate", "Num", "3", "Typ", "E1", "Adres", "10.77.0.2", "Port", "1010", "Ln0", "103")
        Dim Lp = Baza.Dodaj("hotel", "Nazwisko", "Gosc", "Typ", "G", "NumKarty", "1A2B3C4D")
        Dim Wyniki As New List(Of String)
        Using New Urzadzenia("E1:10.77.0.2:1008", "C0:10.77.0.3:1007")
            Urzadzenia.Karta("1A2B3C4D")
            Okna.Na_UI(Sub()
                           Dim Okno = Otworz_Start()
                           GetType(Hotel.Start).GetField("PortCz", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Okno, Urzadzenia.Czytnik)
                           For Each Rozkaz In {"W010120301231", "S0101", "W010220301231", "S0102", "U0102", "U0101", "S0101", "W010320301231", "X0101"}
                               Wyniki.Add(Rozkaz & ": " & Wykonaj(Okno, Rozkaz))
                           Next
                           Okno.Dispose()
                       End Sub)
        End Using
        Assert.Equal({"W010120301231: ok", "S0101: ok", "W010220301231: ok", "S0102: ok", "U0102: ok", "U0101: ok", "S0101: ERR_8 karta nie otwiera tego pokoju", "W010320301231: ERR_6 karta nie została wpisana", "X0101: ERR_3  nieznana czynność do wykonania"}, Wyniki)
        ' After all the writes and removals, the guest row's L1 and L2 columns hold the same
        ' value.
        Assert.Equal({"7F002400;7F002400"}, Baza.Wiersze("SELECT * FROM hotel WHERE [Lp] = " & Lp, "L1", "L2"))
    End Sub
End Class

''' <summary>
''' Answers the modal windows the program opens: records and closes each shown form of the program (Otwarte),
''' and gives a file dialog the path queued in Pliki, as if typed and accepted.
''' </summary>
Public Module Dialogi
    ''' <summary>
    ''' Type names of the program's modal forms, in the order the timer closed them.
    ''' </summary>
    Public Otwarte As New List(Of String)
    ''' <summary>
    ''' Paths handed out one per file dialog, in queue order.
    ''' </summary>
    Public Pliki As New Queue(Of String)
    Private Zegar As System.Windows.Forms.Timer

    ''' <summary>
    ''' Safe to call from every test: the timer is created only once and then keeps running for the
    ''' rest of the process.
    ''' </summary>
    Public Sub Uruchom()
        If Zegar IsNot Nothing Then Return
        Zegar = New System.Windows.Forms.Timer With {.Interval = 150}
        AddHandler Zegar.Tick, AddressOf Odpowiadaj
        Zegar.Start()
    End Sub

    Private Sub Odpowiadaj(ByVal sender As Object, ByVal e As EventArgs)
        ' The open forms are copied to a list first, because closing a form changes
        ' Application.OpenForms during the loop.
        For Each Okno As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' Forms a test opens itself with Show are not modal, so they are left alone.
            If Not Okno.Visible OrElse Not Okno.Modal Then Continue For
            If Okno.GetType().Namespace = "Hotel" Then
                Otwarte.Add(Okno.GetType().Name)
                Okno.Close()
            ElseIf Okno.GetType().Name = "DialogForm" AndAlso Pliki.Count > 0 Then
                Dim Dialog = Okno.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Okno)
                Dim Pole = Function(Nazwa As String) GetType(FileDialog).GetField(Nazwa, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog)
                CType(Pole("fileNameComboBox"), ComboBox).Text = Pliki.Dequeue()
                CType(Pole("openSaveButton"), Button).PerformClick()
            End If
        Next
    End Sub
End Module
