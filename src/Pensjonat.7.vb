' Manages the reservation grid and guest-card list of a small hotel form, backed by an ADO
' database reached through string_bazy. Wpisz_rezerwacje fills Tabela_rezerwacje with one row per
' day over a 20-day window, with a date column, a weekday column and one column per room. Clicking
' a cell in that grid runs Tabela_rezerwacje_CellClick, which decodes the cell, looks up the
' matching guest in the goscie table and fills the R_ text boxes and the list of stay dates.
' Wpisz_karty_goscia separately lists guest cards from the hotel table in Tabela_Karty.
Namespace Hotel
Partial Public Class Pensjonat
    Inherits System.Windows.Forms.Form

    Friend WithEvents Nazwisko As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tabela_rezerwacje As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Handles three cases: a click on the date column is ignored, an empty cell starts a new
    ''' reservation, and a filled cell loads an existing one. With On Error Resume Next, any failing
    ''' statement, such as reading fields when no guest row matches, is skipped, so the fields
    ''' cleared first stay empty.
    ''' </summary>
    Private Sub Tabela_rezerwacje_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Tabela_rezerwacje.CellClick

        On Error Resume Next
        R_lp_gosc.Text = ""
        R_dni.Text = ""
        R_numer.Text = ""
        R_pokoj.Text = ""

        R_nazwisko.Text = ""
        R_dokument.Text = ""
        R_firma.Text = ""
        R_kod.Text = ""
        R_miasto.Text = ""
        R_adres.Text = ""
        R_nip.Text = ""
        R_telefon.Text = ""

        Dim X, Y As Integer
        Dim nowa_pozycja As Point
        ' CurrentCellAddress holds the column index in X and the row index in Y.
        nowa_pozycja = Tabela_rezerwacje.CurrentCellAddress
        X = nowa_pozycja.X
        nowa_pozycja = Tabela_rezerwacje.CurrentCellAddress
        Y = nowa_pozycja.Y

        ' Column 0 holds the date, so a click there selects no room and the handler exits.
        If X = 0 Then
            Tabela_rezerwacje.Rows(Y).Cells(X).Selected = False

            R_pokoj.Text = ""
            R_data.Text = ""
            R_linia.Text = ""
            R_gs.Text = ""
            Exit Sub

        End If

        R_pokoj.Text = Tabela_rezerwacje.Columns(X).HeaderText
        R_data.Text = Tabela_rezerwacje.Rows(Y).Cells(0).Value
        Tabela_rezerwacje.SelectionMode = DataGridViewSelectionMode.CellSelect
        Tabela_rezerwacje.Rows(Y).Cells(X).Selected = True
        Tabela_rezerwacje.RowsDefaultCellStyle.SelectionBackColor = Color.Coral

        ' Prefixing "a" turns a null or empty cell value into just "a", so this branch runs only
        ' for free cells.
        If "a" & Tabela_rezerwacje.CurrentCell.Value = "a" Then

            Klawisz_rezerwacje_usun.Enabled = False
            Klawisz_rezerwacje_zapisz.Enabled = True
            ' A free cell gets a new random number from Losowy_PIN, and the guest query below
            ' searches on it.
            R_numer.Text = Losowy_PIN()

            Dim STR_SQL As String
            STR_SQL = "SELECT * FROM goscie WHERE [Data] >= '" & Replace(R_data.Text, "'", "''") & "' AND [Numer] like '" & Replace(R_numer.Text, "'", "''") & "' ORDER BY Lp"
            Dim AdoConnect As New ADODB.Connection

            AdoConnect.Open(string_bazy)
            Dim recosetowy2 As New ADODB.Recordset

            recosetowy2.ActiveConnection = AdoConnect
            recosetowy2.Open(STR_SQL, AdoConnect, 3, 3)
            R_lp_gosc.Text = recosetowy2.Fields("Lp").Value
            R_nazwisko.Text = recosetowy2.Fields("Nazwisko").Value
            R_dokument.Text = recosetowy2.Fields("Dokument").Value
            R_firma.Text = recosetowy2.Fields("Firma").Value
            R_kod.Text = recosetowy2.Fields("Kod").Value
            R_miasto.Text = recosetowy2.Fields("Miasto").Value
            R_adres.Text = recosetowy2.Fields("Adres").Value
            R_nip.Text = recosetowy2.Fields("Nip").Value
            R_telefon.Text = recosetowy2.Fields("Telefon").Value
            recosetowy2.Close()
            AdoConnect.Close()

            R_pokoj.Text = Tabela_rezerwacje.Columns(X).HeaderText
            R_linia.Text = "00"
            ' The room header text is converted to a number, so a header of "3" gives R_gs "2".
            R_gs.Text = R_pokoj.Text - 1
            Exit Sub
        Else
            Klawisz_rezerwacje_usun.Enabled = True
            Klawisz_rezerwacje_zapisz.Enabled = False

        End If

        ' A booked cell holds a four-character number followed by the day count. Any value shorter
        ' than five characters is not taken as the first day of a stay, so the user is asked to
        ' click that day instead.
        If Len(Tabela_rezerwacje.Rows(Y).Cells(X).Value) < 5 Then
            Tabela_rezerwacje.Rows(Y).Cells(X).Selected = False
            R_pokoj.Text = ""
            R_data.Text = ""
            R_linia.Text = ""
            R_gs.Text = ""
            MsgBox("proszę wskazać pierwszy dzień rezerwacji")

            Exit Sub
        End If
        ' For a value "123402", R_numer becomes "1234" and R_dni becomes "02".
        R_numer.Text = Mid(Tabela_rezerwacje.Rows(Y).Cells(X).Value, 1, 4)

        R_dni.Text = Mid(Tabela_rezerwacje.Rows(Y).Cells(X).Value, 5)


        R_data.Text = Tabela_rezerwacje.Rows(Y).Cells(0).Value
        R_pokoj.Text = Tabela_rezerwacje.Columns(X).HeaderText
        R_linia.Text = "00"
        R_gs.Text = R_pokoj.Text - 1


        Dim STR_SQL4 As String
        STR_SQL4 = "SELECT * FROM goscie WHERE [Data] like '" & Replace(R_data.Text, "'", "''") & "' AND [Numer] like '" & Replace(R_numer.Text, "'", "''") & "' ORDER BY Lp"

        Dim AdoConnect4 As New ADODB.Connection
        AdoConnect4.Open(string_bazy)
        Dim recosetowy4 As New ADODB.Recordset

        recosetowy4.ActiveConnection = AdoConnect4
        ' Cursor type 3 and lock type 3 are ADO's static cursor and optimistic locking. Only the
        ' first matching row, ordered by Lp, is read into the guest fields.
        recosetowy4.Open(STR_SQL4, AdoConnect4, 3, 3)
        R_lp_gosc.Text = recosetowy4.Fields("Lp").Value
        R_nazwisko.Text = recosetowy4.Fields("Nazwisko").Value
        R_dokument.Text = recosetowy4.Fields("Dokument").Value
        R_firma.Text = recosetowy4.Fields("Firma").Value
        R_kod.Text = recosetowy4.Fields("Kod").Value
        R_miasto.Text = recosetowy4.Fields("Miasto").Value
        R_adres.Text = recosetowy4.Fields("Adres").Value
        R_nip.Text = recosetowy4.Fields("Nip").Value
        R_telefon.Text = recosetowy4.Fields("Telefon").Value
        recosetowy4.Close()
        AdoConnect4.Close()
        Ramka_gosc.Enabled = True

        cboDaty_pobytu.Items.Clear()

        Dim data_rozp As DateTime
        Dim nowa_data As DateTime
        Dim n As Integer
        data_rozp = R_data.Text
        n = 0
        ' The loop runs from 0 through R_dni, giving R_dni + 1 dates. For R_dni "2" it lists the
        ' start day and the next two days.
        While n < R_dni.Text + 1

            nowa_data = R_data.Text
            data_rozp = nowa_data.AddDays(n)
            ' Adding 100 and taking two characters zero-pads the value, so month 7 becomes "107"
            ' and then "07", which gives yyyy-MM-dd text.
            cboDaty_pobytu.Items.Add(CStr(data_rozp.Year & "-" & Mid(100 + data_rozp.Month, 2, 2) & "-" & Mid(100 + data_rozp.Day, 2, 2)))

            n = n + 1
        End While

        cboDaty_pobytu.SelectedIndex = "0"
    End Sub

    ''' <summary>
    ''' Rebuilds Tabela_Karty from hotel rows whose Typ is 'G', in Lp order. The selection highlight
    ''' is set to white, so it does not show.
    ''' </summary>
    Private Sub Wpisz_karty_goscia()
        On Error Resume Next
        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White

        Tabela_Karty.Rows.Clear()
        Tabela_Karty.Refresh()

        Dim STR_SQL1 As String
        STR_SQL1 = "SELECT * FROM hotel WHERE [Typ] = 'G' ORDER BY Lp"

        Dim AdoConnect1 As New ADODB.Connection
        AdoConnect1.Open(string_bazy)

        Dim recosetowy1 As New ADODB.Recordset

        recosetowy1.ActiveConnection = AdoConnect1
        recosetowy1.Open(STR_SQL1, AdoConnect1, 3, 3)
        ' With a static cursor, RecordCount is known after opening, so an empty result adds no
        ' rows.
        If recosetowy1.State = ADODB.ObjectStateEnum.adStateOpen AndAlso recosetowy1.RecordCount > 0 Then
            While Not recosetowy1.EOF

                Dim zmienna1 As String
                ' Concatenating with "" turns a null Wazna value into an empty string before it is
                ' added to the grid.
                zmienna1 = "" & recosetowy1.Fields("Wazna").Value
                Tabela_Karty.Rows.Add(recosetowy1.Fields("Lp").Value, recosetowy1.Fields("NumKarty").Value, recosetowy1.Fields("Nazwisko").Value, recosetowy1.Fields("Typ").Value, zmienna1)
                recosetowy1.MoveNext()
            End While
        End If
        recosetowy1.Close()
        AdoConnect1.Close()

    End Sub

    ''' <summary>
    ''' Clears and reloads Tabela_rezerwacje for the 20 days starting at Rezerwacja_od_dnia. The row
    ''' layout, date first and then weekday, is what the cell-click handler reads back.
    ''' </summary>
    Private Sub Wpisz_rezerwacje()

        On Error Resume Next
        Tabela_rezerwacje.Rows.Clear()

        Dim AdoConnect3 As New ADODB.Connection
        AdoConnect3.Open(string_bazy)
        Tabela_rezerwacje.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        Dim STR_SQL As String
        Dim data_konca As DateTime
        Dim nowa_data_do As DateTime
        Dim data_start_do As String
        Dim data_start_od As String

        nowa_data_do = Rezerwacja_od_dnia.Value
        ' The end date is exclusive in the query, so exactly 20 days, start included, can appear.
        data_konca = nowa_data_do.AddDays(20).ToString

        data_start_od = CStr(nowa_data_do.Year & "-" & Mid(100 + nowa_data_do.Month, 2, 2) & "-" & Mid(100 + nowa_data_do.Day, 2, 2))
        data_start_do = CStr(data_konca.Year & "-" & Mid(100 + data_konca.Month, 2, 2) & "-" & Mid(100 + data_konca.Day, 2, 2))

        ' Dates are compared as yyyy-MM-dd text, which sorts in the same order as the dates.
        STR_SQL = "SELECT * FROM rezerwacje  WHERE [Data] >= '" & data_start_od & "' AND [Data] < '" & data_start_do & "' ORDER BY Lp"


        Dim recosetowy As New ADODB.Recordset
        recosetowy.ActiveConnection = AdoConnect3
        recosetowy.Open(STR_SQL, AdoConnect3, 3, 3)

        Dim ktory_wiersz As Integer
        ktory_wiersz = 0

        ' ktory_wiersz follows the index of the row just added, because the grid was cleared first
        ' and rows are appended in order.
        While recosetowy.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Not recosetowy.EOF

            Tabela_rezerwacje.Rows.Add(recosetowy.Fields("Data").Value, recosetowy.Fields("Dz_tyg").Value, recosetowy.Fields("L00G0").Value, recosetowy.Fields("L00G1").Value, recosetowy.Fields("L00G2").Value, recosetowy.Fields("L00G3").Value, recosetowy.Fields("L00G4").Value, recosetowy.Fields("L00G5").Value, recosetowy.Fields("L00G6").Value, recosetowy.Fields("L00G7").Value)

            ' Rows whose Dz_tyg is 6 are shaded light gray, and rows whose Dz_tyg is 0 are shaded
            ' light green.
            If recosetowy.Fields("Dz_tyg").Value = "6" Then
                Tabela_rezerwacje.Rows(ktory_wiersz).DefaultCellStyle.BackColor = Color.LightGray
            ElseIf recosetowy.Fields("Dz_tyg").Value = 0 Then
                Tabela_rezerwacje.Rows(ktory_wiersz).DefaultCellStyle.BackColor = Color.LightGreen
            End If
            ktory_wiersz = ktory_wiersz + 1
            recosetowy.MoveNext()

        End While

        recosetowy.Close()
        AdoConnect3.Close()


        ' Full-row selection is used only while loading. Cell selection is restored afterwards so
        ' that clicks pick single room cells.
        Tabela_rezerwacje.SelectionMode = DataGridViewSelectionMode.CellSelect
    End Sub
End Class
End Namespace
