' Handles clicks on the reception form's reservation, card and general grids, and reloads the
' guest-card grid from the database. A click on the reservation grid takes the room from the
' column header and the date from column 0. It then either prepares a new booking with a fresh PIN
' or unpacks an existing one, loading guest details from the goscie table over a short-lived ADODB
' connection opened with string_bazy. Both paths find the room in Tabela_Pokoje to fill R_linia
' and R_gs, then call Wpisz_ogolne. Clicking Tabela_Ogolne copies the chosen row into form-level
' ogolne_ fields.
Imports ADODB
Imports System.Drawing.Color

Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

    Private Sub Tabela_rezerwacje_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Tabela_rezerwacje.CellClick

        ' Under On Error Resume Next a failing statement is skipped and the next one runs. For
        ' example, reading Fields when a query returns no row leaves those boxes as cleared below.
        On Error Resume Next

        ' Cleared first so that values from an earlier click never remain when the lookup below
        ' finds no guest.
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

        Dim kolumna As Integer = Tabela_rezerwacje.CurrentCellAddress.X
        Dim wiersz As Integer = Tabela_rezerwacje.CurrentCellAddress.Y

        ' Column 0 holds the dates, so a click there picks no room; it only clears the room, date,
        ' line and GS boxes.
        If kolumna = 0 Then
            Tabela_rezerwacje.Rows(wiersz).Cells(kolumna).Selected = False
            R_pokoj.Text = ""
            R_data.Text = ""
            R_linia.Text = ""
            R_gs.Text = ""
            Exit Sub
        End If

        R_pokoj.Text = Tabela_rezerwacje.Columns(kolumna).HeaderText
        R_data.Text = Tabela_rezerwacje.Rows(wiersz).Cells(0).Value

        Tabela_rezerwacje.SelectionMode = DataGridViewSelectionMode.CellSelect
        Tabela_rezerwacje.Rows(wiersz).Cells(kolumna).Selected = True
        Tabela_rezerwacje.RowsDefaultCellStyle.SelectionBackColor = Coral

        ' Prefixing "a" turns Nothing, DBNull and an empty string alike into "a", so any empty
        ' cell, a free slot, takes the new-booking branch.
        If "a" & Tabela_rezerwacje.CurrentCell.Value = "a" Then
            Klawisz_rezerwacje_usun.Enabled = False
            Klawisz_rezerwacje_zapisz.Enabled = True

            ' Four random digits, the guest's PIN on the room doors.
            R_numer.Text = Losowy_PIN()

            Dim Baza_connection As New Connection
            Baza_connection.Open(string_bazy)

            ' Matches guests dated from the chosen date onward who hold the new PIN. The boxes
            ' below take the first such row by Lp, and stay blank if there is none.
            Dim SQL_string_pokoje As String = _
            "SELECT * FROM goscie WHERE [Data] >= '" & Replace(R_data.Text, "'", "''") & "' AND [Numer] like '" & Replace(R_numer.Text, "'", "''") & "' ORDER BY Lp"
            Dim Baza_recordset_pokoje As New Recordset
            Baza_recordset_pokoje.ActiveConnection = Baza_connection
            Baza_recordset_pokoje.Open(SQL_string_pokoje, Baza_connection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            R_lp_gosc.Text = Baza_recordset_pokoje.Fields("Lp").Value
            R_nazwisko.Text = Baza_recordset_pokoje.Fields("Nazwisko").Value
            R_dokument.Text = Baza_recordset_pokoje.Fields("Dokument").Value
            R_firma.Text = Baza_recordset_pokoje.Fields("Firma").Value
            R_kod.Text = Baza_recordset_pokoje.Fields("Kod").Value
            R_miasto.Text = Baza_recordset_pokoje.Fields("Miasto").Value
            R_adres.Text = Baza_recordset_pokoje.Fields("Adres").Value
            R_nip.Text = Baza_recordset_pokoje.Fields("Nip").Value
            R_telefon.Text = Baza_recordset_pokoje.Fields("Telefon").Value
            Baza_recordset_pokoje.Close()
            Baza_connection.Close()

            R_pokoj.Text = Tabela_rezerwacje.Columns(kolumna).HeaderText
            ' Takes the first Tabela_Pokoje row whose Pokoj equals the column header, highlights
            ' it, and fills the line through Dec_Hex and GS from it.
            For i = 0 To Tabela_Pokoje.Rows.Count() - 1
                If Tabela_Pokoje.Rows(i).Cells("Pokoj").Value = R_pokoj.Text Then
                    Tabela_Pokoje.Rows(i).Selected = True
                    Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.Yellow
                    Tabela_Pokoje.Refresh()
                    R_linia.Text = Dec_Hex(Tabela_Pokoje.Rows(i).Cells("Linia").Value)
                    R_gs.Text = CDec(Tabela_Pokoje.Rows(i).Cells("GS").Value)
                    Exit For
                End If
            Next

            ' Kept disabled for a new booking, while the existing-booking branch enables it
            ' together with Ramka_gosc.
            Ramka_PIN.Enabled = False

            Wpisz_ogolne()

            Tabela_Ogolne.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.White

        Else
            Klawisz_rezerwacje_usun.Enabled = True
            Klawisz_rezerwacje_zapisz.Enabled = False

            ' A booked cell with five or more characters marks the first day of a stay. Shorter
            ' values are treated as later days, so the selection is undone and the user is asked
            ' to pick the first day.
            If Len(Tabela_rezerwacje.Rows(wiersz).Cells(kolumna).Value) < 5 Then
                Tabela_rezerwacje.Rows(wiersz).Cells(kolumna).Selected = False
                R_pokoj.Text = ""
                R_data.Text = ""
                R_linia.Text = ""
                R_gs.Text = ""
                MsgBox("proszę wskazać pierwszy dzień rezerwacji", vbOKOnly)
                Exit Sub
            End If

            ' The first four characters are the PIN and the rest the number of days; "12343" gives
            ' PIN "1234" and 3 days.
            R_numer.Text = Mid(Tabela_rezerwacje.Rows(wiersz).Cells(kolumna).Value, 1, 4)
            R_dni.Text = Mid(Tabela_rezerwacje.Rows(wiersz).Cells(kolumna).Value, 5)
            R_data.Text = Tabela_rezerwacje.Rows(wiersz).Cells(0).Value
            R_pokoj.Text = Tabela_rezerwacje.Columns(kolumna).HeaderText

            For i = 0 To Tabela_Pokoje.Rows.Count() - 1
                If Tabela_Pokoje.Rows(i).Cells("Pokoj").Value = R_pokoj.Text Then
                    Tabela_Pokoje.Rows(i).Selected = True
                    Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.Yellow
                    Tabela_Pokoje.Refresh()
                    R_linia.Text = Dec_Hex(Tabela_Pokoje.Rows(i).Cells("Linia").Value)
                    R_gs.Text = CDec(Tabela_Pokoje.Rows(i).Cells("GS").Value)

                    Exit For
                End If
            Next

            Dim Baza_connection As New Connection
            Baza_connection.Open(string_bazy)

            ' Unlike the new-booking query, this one needs the stored date to match the start
            ' date, together with the PIN.
            Dim SQL_string_pokoje As String = _
            "SELECT * FROM goscie WHERE [Data] like '" & Replace(R_data.Text, "'", "''") & "' AND [Numer] like '" & Replace(R_numer.Text, "'", "''") & "' ORDER BY Lp"
            Dim Baza_recordset_pokoje As New Recordset
            Baza_recordset_pokoje.ActiveConnection = Baza_connection
            Baza_recordset_pokoje.Open(SQL_string_pokoje, Baza_connection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            R_lp_gosc.Text = Baza_recordset_pokoje.Fields("Lp").Value
            R_nazwisko.Text = Baza_recordset_pokoje.Fields("Nazwisko").Value
            R_dokument.Text = Baza_recordset_pokoje.Fields("Dokument").Value
            R_firma.Text = Baza_recordset_pokoje.Fields("Firma").Value
            R_kod.Text = Baza_recordset_pokoje.Fields("Kod").Value
            R_miasto.Text = Baza_recordset_pokoje.Fields("Miasto").Value
            R_adres.Text = Baza_recordset_pokoje.Fields("Adres").Value
            R_nip.Text = Baza_recordset_pokoje.Fields("Nip").Value
            R_telefon.Text = Baza_recordset_pokoje.Fields("Telefon").Value
            Baza_recordset_pokoje.Close()
            Baza_connection.Close()

            Ramka_PIN.Enabled = True
            Ramka_gosc.Enabled = True

            Wpisz_ogolne()

            ' Lists every date of the stay, from the start date through start plus R_dni
            ' inclusive. The loop bound adds 1 to the numeric days, so a value of 3 yields four
            ' entries, day 0 to day 3.
            cboDaty_pobytu.Items.Clear()
            Dim Nowa_data As Date = R_data.Text
            Dim dzien As Integer = 0
            Do While dzien < R_dni.Text + 1
                Nowa_data = CDate(R_data.Text).AddDays(dzien)
                ' Adding 100 and taking characters 2 and 3 zero-pads the part: month 7 becomes
                ' 107, then "07", giving yyyy-MM-dd text.
                cboDaty_pobytu.Items.Add(Nowa_data.Year & "-" & Mid(Nowa_data.Month + 100, 2, 2) & "-" & Mid(Nowa_data.Day + 100, 2, 2))
                dzien = dzien + 1
            Loop
            ' The string "0" is converted to the integer 0, which selects the start date.
            cboDaty_pobytu.SelectedIndex = "0"

        End If

    End Sub

    ''' <summary>
    ''' Copies the clicked card row's name, Lp and card number into the edit boxes, then marks the
    ''' selection and the name box yellow.
    ''' </summary>
    Private Sub Tabela_Karty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabela_Karty.Click

        On Error Resume Next

        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Nazwa_karty.Text = Tabela_Karty.CurrentRow.Cells("Nazwisko").Value
        txtKod.Text = Tabela_Karty.CurrentRow.Cells("Lp").Value
        txtNumKarty.Text = Tabela_Karty.CurrentRow.Cells("NumKarty").Value

        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.Yellow
        Nazwa_karty.BackColor = System.Drawing.Color.Yellow

    End Sub
    Private Sub Tabela_Ogolne_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabela_Ogolne.Click

        On Error Resume Next

        Tabela_Ogolne.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.Yellow
        Tabela_Ogolne.RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black

        ' Each click overwrites these form-level ogolne_ values with the chosen row's line, GS,
        ' type, transmission, address, room and port.
        ogolne_Ktora = Tabela_Ogolne.CurrentRow.Cells("o_Linia").Value
        ogolne_KtoryGS = Tabela_Ogolne.CurrentRow.Cells("o_GS").Value
        ogolne_TypBR = Tabela_Ogolne.CurrentRow.Cells("o_Typ_BR").Value
        ogolne_TransmBR = Tabela_Ogolne.CurrentRow.Cells("o_Transm_BR").Value
        ogolne_AdresBR = Tabela_Ogolne.CurrentRow.Cells("o_Adres_BR").Value
        ogolne_Ktory_pokoj = Tabela_Ogolne.CurrentRow.Cells("o_Pokoj").Value
        ogolne_PortBR = Tabela_Ogolne.CurrentRow.Cells("o_Port_BR").Value
    End Sub

    ''' <summary>
    ''' Rebuilds Tabela_Karty from scratch with every row of the hotel table whose Typ is 'G',
    ''' ordered by Lp.
    ''' </summary>
    Private Sub Wpisz_karty_goscia()

        On Error Resume Next

        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.White

        Tabela_Karty.Rows.Clear()
        Tabela_Karty.Refresh()

        Dim SQL_string_karta As String = "SELECT * FROM hotel WHERE [Typ] = 'G' ORDER BY Lp"
        Dim Baza_karta_connection As New Connection
        Baza_karta_connection.Open(string_bazy)
        Dim Baza_karta_recordset As New Recordset
        Baza_karta_recordset.ActiveConnection = Baza_karta_connection
        Baza_karta_recordset.Open(SQL_string_karta, Baza_karta_connection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        ' The Tasma progress bar gains one step per loaded row against a fixed maximum of 4000,
        ' and is reset to 0 when loading ends.
        Tasma.Maximum = 0
        Tasma.Maximum = 4000
        Tasma.Value = 0

        ' A static cursor reports a real RecordCount, so a result that is empty or not open skips
        ' the loop and leaves the grid empty.
        If Baza_karta_recordset.State = ObjectStateEnum.adStateOpen AndAlso Baza_karta_recordset.RecordCount > 0 Then
            Do While Baza_karta_recordset.EOF = False
                ' Prefixing an empty string turns a Null Wazna into empty text before it goes into
                ' the grid.
                Dim Wazna As String = "" & Baza_karta_recordset.Fields("Wazna").Value
                Tabela_Karty.Rows.Add(Baza_karta_recordset.Fields("Lp").Value, Baza_karta_recordset.Fields("NumKarty").Value, Baza_karta_recordset.Fields("Nazwisko").Value, Baza_karta_recordset.Fields("Typ").Value, Wazna)
                Tasma.Value = Tasma.Value + 1
                Baza_karta_recordset.MoveNext()
            Loop
        End If

        Tasma.Value = 0

        Baza_karta_recordset.Close()
        Baza_karta_connection.Close()

    End Sub
End Class
End Namespace
