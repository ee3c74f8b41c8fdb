Namespace Hotel
Partial Class Karty
    Inherits System.Windows.Forms.Form

    Friend WithEvents NumKarty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Lp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nazwisko As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Typ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ważna As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tabela_Karty As System.Windows.Forms.DataGridView
    Friend WithEvents Tasma As System.Windows.Forms.ProgressBar
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents Ramka_szukaj As System.Windows.Forms.GroupBox
    Friend WithEvents Klawisz_Wyczysc As System.Windows.Forms.Button
    Friend WithEvents Klawisz_SprawdzeniePrzejscia As System.Windows.Forms.Button
    Friend WithEvents Klawisz_SprawdzenieKarty As System.Windows.Forms.Button
    Friend WithEvents Bezterminowa As System.Windows.Forms.CheckBox
    Friend WithEvents Klawisz_Usun_ze_wszystkich As System.Windows.Forms.Button
    Friend WithEvents Do_dnia As System.Windows.Forms.DateTimePicker
    Friend WithEvents Numer_pokoju As System.Windows.Forms.TextBox
    Friend WithEvents Nazwisko_goscia As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Wpisz_karte As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Klawisz_Czytaj_i_Szukaj As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Usun_karte As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Sprawdz_karte As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Fr_klawisze As System.Windows.Forms.GroupBox
    Friend WithEvents Klawisz_Edycja As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Nowa_pozycja As System.Windows.Forms.Button
    Friend WithEvents Ramka_czytanie As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DoOdczytania As System.Windows.Forms.TextBox
    Friend WithEvents Odczytanych As System.Windows.Forms.TextBox
    Friend WithEvents txtRekord As System.Windows.Forms.TextBox
    Friend WithEvents Timer_otwieranie_formy As System.Windows.Forms.Timer
    Friend WithEvents Klawisz_Zdarzenia As System.Windows.Forms.Button
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtKod As System.Windows.Forms.TextBox
    Friend WithEvents txtNumKarty As System.Windows.Forms.TextBox
    Friend WithEvents Ramka_Karta As System.Windows.Forms.GroupBox
    Friend WithEvents Karta_personelu As System.Windows.Forms.RadioButton
    Friend WithEvents Karta_goscia As System.Windows.Forms.RadioButton
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents edycjaNazwisko As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Klawisz_Zapisz As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Zrezygnuj As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Czytaj As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Zablokuj_niewazne As System.Windows.Forms.Button
    Friend WithEvents Ramka_edycja As System.Windows.Forms.GroupBox
    Friend WithEvents cboDoba As System.Windows.Forms.ComboBox
    Friend WithEvents Czas_tasmy As System.Windows.Forms.Timer
    Friend WithEvents Tabela_Pokoje As System.Windows.Forms.DataGridView
    Friend WithEvents Pokój As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rodzaj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Linia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Typ_BR As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
