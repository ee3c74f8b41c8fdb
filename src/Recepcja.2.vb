' Sets up the reception form: on load it reads saved settings, shows or hides controls by reader
' kind and program code, then starts a timer that fills the room and card tables. Clicking a room
' row copies its cells into class fields.
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

    Private Sub Recepcja_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Any failing statement is skipped and the next one runs.
        On Error Resume Next

        cboDoba.Text = GetSetting(My.Application.Info.Title, "Properties", "DobaHotelowa", "")

        Tabela_Pokoje.Rows.Clear()
        ' White selection keeps rows looking unselected until the first click turns it yellow.
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White

        RodzajCzytnika = GetSetting(My.Application.Info.Title, "Properties", "RodzajCzytnika", "")
        Port = GetSetting(My.Application.Info.Title, "Properties", "Port", "")


        ' Only reader kind "3" uses its own reader port and the read-and-search button, so the
        ' card table is hidden.
        If RodzajCzytnika = "3" Then
            PortCz = GetSetting(My.Application.Info.Title, "Properties", "PortCz", "")
            Klawisz_Czytaj_i_Szukaj.Enabled = True
            Tabela_Karty.Visible = False
        Else
            PortCz = ""
            Klawisz_Czytaj_i_Szukaj.Enabled = False
            Tabela_Karty.Visible = True
        End If

        ' 56/59 hide the free-room frame and reservations button, 57/60 only the button, 58/61
        ' nothing; any other code closes the form.
        If RodzajProgramu_KOD = "56" Or RodzajProgramu_KOD = "59" Then
            Ramka_wolne.Visible = False
            Klawisz_rezerwacje.Visible = False

        ElseIf RodzajProgramu_KOD = "57" Or RodzajProgramu_KOD = "60" Then
            Klawisz_rezerwacje.Visible = False

        ElseIf RodzajProgramu_KOD = "58" Or RodzajProgramu_KOD = "61" Then
            'Nie trzeba ukrywać kontrolek

        Else
            Me.Close()

        End If

        ' Filling the tables waits for the timer so loading finishes first.
        Timer_otwieranie_formy.Enabled = True

    End Sub

    Private Sub Timer_otwieranie_formy_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_otwieranie_formy.Tick

        On Error Resume Next

        ' Disabled first so each enable fills the tables once.
        Timer_otwieranie_formy.Enabled = False

        Call Wpisz_pokoje_wszystkie()
        Call Wpisz_karty_goscia()

    End Sub


    Private Sub Tabela_Pokoje_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabela_Pokoje.Click

        On Error Resume Next

        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        ' Cells are read by column name, so the grid needs every named column.
        txtNumer_pokoju.Text = Tabela_Pokoje.CurrentRow.Cells.Item("Pokoj").Value
        Ktora = Tabela_Pokoje.CurrentRow.Cells.Item("Linia").Value
        KtoryGS = Tabela_Pokoje.CurrentRow.Cells.Item("GS").Value
        TypBR = Tabela_Pokoje.CurrentRow.Cells.Item("Typ_BR").Value
        RodzajBR = Tabela_Pokoje.CurrentRow.Cells.Item("Rodzaj_BR").Value
        AdresBR = Tabela_Pokoje.CurrentRow.Cells.Item("Adres_BR").Value
        Ktory_pokoj = Tabela_Pokoje.CurrentRow.Cells.Item("Pokoj").Value
        PortBR = Tabela_Pokoje.CurrentRow.Cells.Item("Port_BR").Value

    End Sub

End Class
End Namespace
