Imports System.Threading

''' <summary>Pensjonat, opened as Start opens it in edition 54, behind the licence check.</summary>
Public Class PensjonatTests
    Private Shared ReadOnly Dzis As Date = Date.Today

    Private Shared Function Dzien(ByVal n As Integer) As String
        Return Dzis.AddDays(n).ToString("yyyy-MM-dd")
    End Function

    ''' <summary>A database with 25 calendar days from today (as the start makes them), and the form shown and loaded.</summary>
    Private Shared Function Otworz(ParamArray Rezerwacje() As Object) As Hotel.Pensjonat
        Baza.Nowa()
        For n = 0 To 24
            Dim Wiersz As New List(Of Object) From {"Data", Dzien(n), "Dz_tyg", CStr(CInt(Dzis.AddDays(n).DayOfWeek))}
            For i = 0 To Rezerwacje.Length - 1 Step 3
                If CInt(Rezerwacje(i)) = n Then Wiersz.AddRange({Rezerwacje(i + 1), Rezerwacje(i + 2)})
            Next
            Baza.Dodaj("rezerwacje", Wiersz.ToArray())
        Next
        Dim Okno As Hotel.Pensjonat = Nothing
        Okna.Na_UI(Sub()
                       Okno = New Hotel.Pensjonat()
                       Okno.Show()
                   End Sub)
        Thread.Sleep(500)
        Okna.Pobierz_komunikaty()
        Return Okno
    End Function

    ''' <summary>Clicks a cell of a grid as the user does: the cell becomes current, then Click and CellClick are raised.</summary>
    Private Shared Sub Kliknij(ByVal Siatka As DataGridView, ByVal Kolumna As Integer, ByVal Wiersz As Integer)
        Siatka.CurrentCell = Siatka.Rows(Wiersz).Cells(Kolumna)
        Okna.Wywolaj(Siatka, "OnClick", EventArgs.Empty)
        Okna.Wywolaj(Siatka, "OnCellClick", New DataGridViewCellEventArgs(Kolumna, Wiersz))
    End Sub

    Private Shared Function Rezerwacja(ByVal n As Integer, ByVal Kolumna As String) As String
        Return Baza.Wiersze("SELECT * FROM rezerwacje WHERE [Data] = '" & Dzien(n) & "'", Kolumna)(0)
    End Function

    <Fact>
    Public Sub Kalendarz_pokazany_po_otwarciu_i_przesuwany_data()
        Dim Okno = Otworz(1, "L00G2", "12342")
        Okna.Na_UI(Sub()
                       Assert.Equal(20, Okno.Tabela_rezerwacje.Rows.Count)
                       Assert.Equal(Dzien(0), CStr(Okno.Tabela_rezerwacje.Rows(0).Cells(0).Value))
                       Assert.Equal("12342", CStr(Okno.Tabela_rezerwacje.Rows(1).Cells(4).Value))
                       Okno.Rezerwacja_od_dnia.Value = Dzis.AddDays(3)
                       Assert.Equal(Dzien(3), CStr(Okno.Tabela_rezerwacje.Rows(0).Cells(0).Value))
                       Assert.Equal(20, Okno.Tabela_rezerwacje.Rows.Count)
                       Okno.Dispose()
                   End Sub)
    End Sub

    <Fact>
    Public Sub Wybor_wolnego_i_zajetego_pola()
        Dim Okno = Otworz(1, "L00G2", "12342", 2, "L00G2", "1")
        Baza.Dodaj("goscie", "Data", Dzien(1), "Dni", "2", "Numer", "1234", "Pokoj", "3", "Nazwisko", "Kowalski")
        Okna.Na_UI(Sub()
                       Kliknij(Okno.Tabela_rezerwacje, 2, 0)
                       Assert.Equal("1", Okno.R_pokoj.Text)
                       Assert.Equal("0", Okno.R_gs.Text)
                       Assert.Matches("^[0-9]{4}$", Okno.R_numer.Text)
                       Assert.True(Okno.Klawisz_rezerwacje_zapisz.Enabled)
                       Kliknij(Okno.Tabela_rezerwacje, 4, 1)
                       Assert.Equal("1234|2|3|Kowalski", String.Join("|", Okno.R_numer.Text, Okno.R_dni.Text, Okno.R_pokoj.Text, Okno.R_nazwisko.Text))
                       Assert.Equal({Dzien(1), Dzien(2), Dzien(3)}, Okno.cboDaty_pobytu.Items.Cast(Of String)().ToArray())
                       Assert.True(Okno.Klawisz_rezerwacje_usun.Enabled)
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
                       Kliknij(Okno.Tabela_rezerwacje, 4, 0)
                       Numer = Okno.R_numer.Text
                       Okno.R_dni.Text = "2"
                       Okno.R_nazwisko.Text = "Nowak"
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Okno.Klawisz_rezerwacje_zapisz.PerformClick()
                       Assert.Equal(Numer & "2", CStr(Okno.Tabela_rezerwacje.Rows(0).Cells(4).Value))
                       Okno.Dispose()
                   End Sub)
        Assert.Equal({Dzien(0) & ";2;" & Numer & ";3;Nowak"}, Baza.Wiersze("SELECT * FROM goscie", "Data", "Dni", "Numer", "Pokoj", "Nazwisko"))
        Assert.Equal(Numer & "2", Rezerwacja(0, "L00G2"))
        Assert.Equal("1", Rezerwacja(1, "L00G2"))
    End Sub

    <Fact>
    Public Sub Usuniecie_rezerwacji_czysci_jej_pokoj()
        Dim Okno = Otworz(1, "L00G2", "12342", 2, "L00G2", "1", 1, "L00G0", "55551")
        Baza.Dodaj("goscie", "Data", Dzien(1), "Dni", "2", "Numer", "1234", "Pokoj", "3", "Nazwisko", "Kowalski")
        Okna.Na_UI(Sub()
                       Kliknij(Okno.Tabela_rezerwacje, 4, 1)
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Okna.Odpowiedzi.Enqueue(DialogResult.Yes)
                       Okno.Klawisz_rezerwacje_usun.PerformClick()
                       Okno.Dispose()
                   End Sub)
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
End Class
