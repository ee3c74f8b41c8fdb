Namespace Hotel
Partial Class Pensjonat
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents R_kod As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents R_gs As System.Windows.Forms.TextBox
    Friend WithEvents R_linia As System.Windows.Forms.TextBox
    Friend WithEvents R_adres_LO As System.Windows.Forms.TextBox
    Friend WithEvents R_dni As System.Windows.Forms.TextBox
    Friend WithEvents R_adres_HI As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents R_adres_HHI As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents R_data As System.Windows.Forms.TextBox
    Friend WithEvents R_lp_gosc As System.Windows.Forms.TextBox
    Friend WithEvents cboDaty_pobytu As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents R_dokument As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Klawisz_nastepna_rezerwacja As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Ramka_gosc As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Napis_od_dnia As System.Windows.Forms.Label
    Friend WithEvents R_pokoj As System.Windows.Forms.TextBox
    Friend WithEvents R_numer As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents R_telefon As System.Windows.Forms.TextBox
    Friend WithEvents R_nip As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents R_firma As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents R_adres As System.Windows.Forms.TextBox
    Friend WithEvents R_miasto As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents R_nazwisko As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Klawisz_rezerwacje_usun As System.Windows.Forms.Button
    Friend WithEvents Klawisz_wpisz_PIN As System.Windows.Forms.Button
    Friend WithEvents Rezerwacja_od_dnia As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Klawisz_sprawdz_IP As System.Windows.Forms.Button
    Friend WithEvents Klawisz_rezerwacje_zapisz As System.Windows.Forms.Button
    Friend WithEvents IPport As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ukryta_Ramka As System.Windows.Forms.GroupBox
    Friend WithEvents Tabela_Depozytory As System.Windows.Forms.DataGridView
    Friend WithEvents Nazwa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Linia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IPadres As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Klawisz_usun_PIN As System.Windows.Forms.Button
    Friend WithEvents ramka_piny As System.Windows.Forms.GroupBox
    Friend WithEvents Klawisz_usun_PIN_wszystkie As System.Windows.Forms.Button
    Friend WithEvents Klawisz_sprawdz_PIN As System.Windows.Forms.Button
    Friend WithEvents Tabela_Piny As System.Windows.Forms.DataGridView
    Friend WithEvents Pin_lp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Pin_data As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Pin_skrytka As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Pin_pin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Pin_ktora As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Pin_AdresBR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Pin_PortBR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ramka_karty As System.Windows.Forms.GroupBox
    Friend WithEvents Klawisz_sprawdz_karte As System.Windows.Forms.Button
    Friend WithEvents Klawisz_wpisz_karte As System.Windows.Forms.Button
    Friend WithEvents Klawisz_usun_karte As System.Windows.Forms.Button
    Friend WithEvents Tabela_Karty As System.Windows.Forms.DataGridView
    Friend WithEvents Lp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumKarty As System.Windows.Forms.DataGridViewTextBoxColumn
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Skrytka_numer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Wolne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ramka_rezerwacje As System.Windows.Forms.GroupBox
    Friend WithEvents cboDoba As System.Windows.Forms.ComboBox
    Friend WithEvents txtKod As System.Windows.Forms.TextBox
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Czas_tasmy As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Timer_otwieranie_formy As System.Windows.Forms.Timer
    Friend WithEvents txtNumKarty As System.Windows.Forms.TextBox
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    Friend WithEvents Timer_wpisanie_rezerwacji As System.Windows.Forms.Timer
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents col_Data As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_D_tyg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Mieszkanie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents xx As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
End Namespace
