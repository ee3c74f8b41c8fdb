' Handles the reception form's card buttons: removing a card from one gate of one controller or
' from all controllers, reading a card on the USB reader and finding its record, reading events,
' blocking expired cards, and opening or closing the reservations panel. The handlers share
' form-level state (Autonumer, Karta, Ktora, KtoryGS, Uprawnienia) and must set it before calling
' Wpisanie_jednej_karty_do_jednego_sterownika, which works from those values. Records come from
' the hotel table through ADODB, where column "L" plus a controller number holds the card's
' permission string for that controller and Wazna holds its expiry. Handlers that clear the
' selection set Ktora, KtoryGS and Autonumer to 999, 99 and 99999.
Imports System.IO.Ports
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Takes one gate (KtoryGS 0 to 7) away from the selected card on controller Ktora. It reads
    ''' the stored permission string, clears one bit of its last byte, saves the record, sends it to
    ''' the controller and checks the controller's reply.
    ''' </summary>
    Private Sub Klawisz_Usun_karte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Usun_karte.Click
        ' Outside the database part, errors do not stop this handler. A failing statement is skipped and the next one runs.
        On Error Resume Next
        Uprawnienia = "0"
        ' A record code, a gate index 0 to 7 and a controller index 0 to 199 are required. The 999
        ' and 99 values set by the other handlers fail this check, so a cleared selection is
        ' refused.
        If Len(txtKod.Text) > 0 And KtoryGS >= 0 And KtoryGS < 8 And Ktora >= 0 And Ktora < 200 Then
            Autonumer = txtKod.Text
        Else
            MsgBox("Proszę zaznaczyć kartę i pokój", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        Dim Polaczenie As ADODB.Connection
        Dim Bity, NoweBity, Kolumna As String
        Dim Rekordy As ADODB.Recordset
        Dim Zapytanie, StareUprawnienia As String
        Dim Odpowiedz As Integer = MsgBox("karta   " & Nazwa_karty.Text & vbCrLf & "pokój   " & Ktory_pokoj, MsgBoxStyle.YesNo, "Zalvanix")
        ' MsgBox returns 7 for No, so declining leaves the record and the controller untouched.
        If Odpowiedz = "7" Then
            Exit Sub
        End If
        Zapytanie = "SELECT * FROM hotel WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"
        ' From here until the record is saved, any error jumps to Blad and shows the failure
        ' message.
        On Error GoTo Blad
        Polaczenie = New ADODB.Connection
        Polaczenie.Open(Zmienne_publiczne.string_bazy)
        Rekordy = New ADODB.Recordset
        Rekordy.ActiveConnection = Polaczenie
        Rekordy.Open(Zapytanie, Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        Kolumna = "0"
        StareUprawnienia = ""
        ' Work continues only when exactly one record has this Lp. Otherwise the recordset and
        ' connection are closed and the card is reported as unknown.
        If Rekordy.RecordCount = "1" Then
            Karta = Rekordy.Fields("NumKarty").Value
            Kolumna = "L" & Ktora
            ' The "A" prefix makes an empty field show up as just "A". A stored eight-character
            ' value gives nine characters: "7F0024FF" becomes "A7F0024FF", and Mid(…, 2, 8) gives
            ' back "7F0024FF". Any other length falls back to "7F002400".
            Uprawnienia = "A" & Rekordy.Fields(Kolumna).Value
            StareUprawnienia = "A" & Rekordy.Fields(Kolumna).Value
            If Uprawnienia = "A" Or Not (Len(Uprawnienia) = 9) Then
                Uprawnienia = "7F002400"
            Else
                Uprawnienia = Mid(Uprawnienia, 2, 8)
            End If
        Else
            Rekordy.Close()
            Polaczenie.Close()
            MsgBox("Nieznana karta", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' Characters 7 and 8 form the last hex byte. It is turned into a string of bit characters
        ' so that a single position can be replaced.
        Bity = Przeksztalcenie_Hex_na_Bity(Mid(Uprawnienia, 7, 2))
        NoweBity = "00000000"
        ' KtoryGS picks the bit to zero, counting from the right: gate 0 clears the eighth
        ' character and gate 7 the first. Example: Bity "11111111" with KtoryGS 2 gives "11111" &
        ' "0" & "11" = "11111011". Each branch accepts both the "02" and the "2" form.
        If KtoryGS = "00" Or KtoryGS = "0" Then
            NoweBity = Mid(Bity, 1, 7) & "0"
        ElseIf KtoryGS = "01" Or KtoryGS = "1" Then
            NoweBity = Mid(Bity, 1, 6) & "0" & Mid(Bity, 8, 1)
        ElseIf KtoryGS = "02" Or KtoryGS = "2" Then
            NoweBity = Mid(Bity, 1, 5) & "0" & Mid(Bity, 7, 2)
        ElseIf KtoryGS = "03" Or KtoryGS = "3" Then
            NoweBity = Mid(Bity, 1, 4) & "0" & Mid(Bity, 6, 3)
        ElseIf KtoryGS = "04" Or KtoryGS = "4" Then
            NoweBity = Mid(Bity, 1, 3) & "0" & Mid(Bity, 5, 4)
        ElseIf KtoryGS = "05" Or KtoryGS = "5" Then
            NoweBity = Mid(Bity, 1, 2) & "0" & Mid(Bity, 4, 5)
        ElseIf KtoryGS = "06" Or KtoryGS = "6" Then
            NoweBity = Mid(Bity, 1, 1) & "0" & Mid(Bity, 3, 6)
        ElseIf KtoryGS = "07" Or KtoryGS = "7" Then
            NoweBity = "0" & Mid(Bity, 2, 7)
        End If
        ' The first six characters are always rewritten as "7F0024", so only the last byte carries
        ' over from the stored value.
        Uprawnienia = "7F0024" & Przeksztalcenie_Bity_na_Hex(NoweBity)
        Rekordy.Fields(Kolumna).Value = Uprawnienia
        ' Clearing Wazna takes the record out of the expired-card sweep, which selects only Wazna
        ' values beginning with "20".
        Rekordy.Fields("Wazna").Value = ""
        Rekordy.Update()
        Rekordy.Close()
        Polaczenie.Close()
        ' Errors are ignored again here. A failed controller write shows up through the reply
        ' comparison below rather than through Blad.
        On Error Resume Next
        Wpisanie_jednej_karty_do_jednego_sterownika()
        Me.Refresh()
        ' The write counts as done when the reply fields, joined, equal Karta and Uprawnienia in
        ' one of three layouts. The layouts differ in which Od..A fields carry the card number and
        ' the permissions.
        If Od4A & Od5A & Od6A & Od7A = Karta And Od8A & Od9A & Od10A & Od11A = Uprawnienia Then
            MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
        ElseIf Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A = Karta And Od13A & Od14A & Od15A & Od16A = Uprawnienia Then
            MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
        ElseIf Od6A & Od7A & Od8A & Od9A = Karta And Od13A & Od14A & Od15A & Od16A = Uprawnienia Then
            MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
        Else
            MsgBox("Karta nie została usunięta", MsgBoxStyle.Critical, "Zalvanix")
        End If
        Exit Sub
Blad:
        MsgBox("Karta nie została usunięta", MsgBoxStyle.Critical, "Zalvanix")
    End Sub

    ''' <summary>
    ''' Removes the card named by txtKod from every controller through
    ''' Usuniecie_jednej_karty_ze_wszystkich_sterownikow, which reads Autonumer. It then clears the
    ''' card fields and resets the selection values, so single-gate removal refuses until a new card
    ''' and room are chosen.
    ''' </summary>
    Private Sub Klawisz_Usun_ze_wszystkich_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Usun_ze_wszystkich.Click
        On Error Resume Next
        Usun_poswietlenia_pokoje()
        If Len(txtKod.Text) > 0 Then
            Autonumer = txtKod.Text
        Else
            MsgBox("Proszę wskazać lub odczytać kartę", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        Usuniecie_jednej_karty_ze_wszystkich_sterownikow()
        Nazwa_karty.Text = ""
        Nazwa_karty.BackColor = SystemColors.Control
        txtKod.Text = ""
        txtNumKarty.Text = ""
        txtNumer_pokoju.Text = ""
        Ktora = "999"
        KtoryGS = "99"
        Autonumer = "99999"
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads a card on the USB reader, finds its record by card number, rejects staff cards, fills
    ''' the card fields and highlights the matching row in the card grid.
    ''' </summary>
    Private Sub Klawisz_Czytaj_i_Szukaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Czytaj_i_Szukaj.Click
        On Error Resume Next
        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Nazwa_karty.Text = ""
        txtNumKarty.Text = ""
        Nazwa_karty.BackColor = SystemColors.Control
        ' Only reader type "3" is handled here. Any other type disables this button, so the
        ' message appears only once.
        If RodzajCzytnika <> "3" Then
            MsgBox("czytnik kart nie jest zainstalowany", MsgBoxStyle.Critical, "Zalvanix")
            Klawisz_Czytaj_i_Szukaj.Enabled = False
            Exit Sub
        End If
        Nazwa_karty.BackColor = SystemColors.Control
        KartaX = 0
        Tasma.Minimum = 0
        Tasma.Maximum = 6
        Tasma.Value = 1
        Dim Polaczenie As ADODB.Connection
        ' The reader is tried up to five times. An all-zero 8- or 14-digit result means no card
        ' was read, and after the fifth such result the handler exits without a message.
        Dim Proby As Integer = 5
        Do
            Czytnik_kart_USB_odczyt_karty()
            Tasma.Value = 0
            If KartaX = "00000000" Or KartaX = "00000000000000" Then
                KartaX = ""
                Proby = Proby - 1
                Tasma.Value = Tasma.Value + 1
                If Proby = 0 Then
                    Tasma.Value = 0
                    Exit Sub
                End If
                Sleep(10)
            Else
                Exit Do
            End If
        Loop
        Tasma.Value = 0
        ' Only 8- or 14-character card numbers go on to the lookup. Any other length, including
        ' the initial 0 left when no read succeeded, clears the number field and stops.
        If Len(KartaX) = 8 Or Len(KartaX) = 14 Then
            txtNumKarty.Text = KartaX
            txtNumKarty.Refresh()
        Else
            txtNumKarty.Text = ""
            txtNumKarty.Refresh()
            Exit Sub
        End If
        Karta = KartaX
        Dim Rekordy As ADODB.Recordset
        ' Single quotes are doubled so that the number stays inside the string literal. With no
        ' wildcard in it, LIKE matches only the exact number.
        Dim Zapytanie As String = "SELECT * FROM hotel WHERE [NumKarty] LIKE '" & Replace(KartaX, "'", "''") & "' ORDER BY Lp"
        Polaczenie = New ADODB.Connection
        Polaczenie.Open(Zmienne_publiczne.string_bazy)
        Rekordy = New ADODB.Recordset
        Rekordy.ActiveConnection = Polaczenie
        Rekordy.Open(Zapytanie, Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If Rekordy.RecordCount = "0" Then
            Rekordy.Close()
            Polaczenie.Close()
            MsgBox("Nieznana karta", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' Records of type "P" are staff cards, and this screen does not load them.
        If Rekordy.Fields("Typ").Value = "P" Then
            Rekordy.Close()
            Polaczenie.Close()
            MsgBox("Karta personelu", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        Nazwa_karty.Text = Rekordy.Fields("Nazwisko").Value
        txtKod.Text = Rekordy.Fields("Lp").Value
        txtNumKarty.Text = Rekordy.Fields("NumKarty").Value
        Rekordy.Close()
        Polaczenie.Close()
        Nazwa_karty.BackColor = Color.Yellow
        Dim Wiersz As Integer
        ' The first grid row with the same card number is selected, and the selection colour is
        ' switched to yellow. It was reset to white at the start of the handler.
        For Wiersz = 0 To Tabela_Karty.Rows.Count - 1
            If Tabela_Karty.Rows(Wiersz).Cells("NumKarty").Value = txtNumKarty.Text Then
                Tabela_Karty.Rows(Wiersz).Selected = True
                Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears the selection and the shared values, then shows the reading frame while
    ''' Czytanie_wszystkich_linii runs. The Refresh calls repaint the form before that blocking read
    ''' starts.
    ''' </summary>
    Private Sub Klawisz_Zdarzenia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zdarzenia.Click
        On Error Resume Next
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        Nazwa_karty.Text = ""
        Nazwa_karty.BackColor = SystemColors.Control
        txtKod.Text = ""
        txtNumKarty.Text = ""
        txtNumer_pokoju.Text = ""
        Ktora = "999"
        KtoryGS = "99"
        Autonumer = "99999"
        Me.Refresh()
        Ramka_czytanie.Visible = True
        Ramka_czytanie.Refresh()
        Czytanie_wszystkich_linii()
        Ramka_czytanie.Visible = False
    End Sub

    ''' <summary>
    ''' Goes through every card whose Wazna starts with "20". For each expired card, it writes
    ''' "7F002400" into the column of every controller listed in hotelgate, clears Wazna and sends
    ''' each change to its controller.
    ''' </summary>
    Private Sub Klawisz_Zablokuj_niewazne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zablokuj_niewazne.Click
        On Error Resume Next
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Nazwa_karty.Text = ""
        Nazwa_karty.BackColor = SystemColors.Control
        txtKod.Text = ""
        txtNumKarty.Text = ""
        txtNumer_pokoju.Text = ""
        Ktora = "999"
        KtoryGS = "99"
        Autonumer = "99999"
        Me.Refresh()
        Dim Polaczenie As ADODB.Connection
        Dim Doba, Dzien, Godzina As String
        Dim Teraz As DateTime = DateTime.Now
        Dim Miesiac As String
        Dim Rok As String = Teraz.Year
        ' Adding 100 and dropping the first digit pads to two digits: month 3 gives "103", then
        ' "03". The day, the hour and the hour chosen in cboDoba are padded the same way.
        Miesiac = Mid(CStr(Teraz.Month + 100), 2, 2)
        Dzien = Mid(CStr(Teraz.Day + 100), 2, 2)
        Godzina = Mid(CStr(Teraz.Hour + 100), 2, 2)
        Doba = Mid(CStr(cboDoba.Text + 100), 2, 2)
        On Error GoTo Blad
        Dim Rekordy As ADODB.Recordset
        Dim Zapytanie As String = "SELECT * FROM hotel WHERE [Wazna] LIKE '" & 20 & "%' ORDER BY Lp"
        Polaczenie = New ADODB.Connection
        Polaczenie.Open(Zmienne_publiczne.string_bazy)
        Rekordy = New ADODB.Recordset
        Rekordy.ActiveConnection = Polaczenie
        Rekordy.Open(Zapytanie, Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If Rekordy.RecordCount > 0 Then
            Do While Not Rekordy.EOF
                Dim Wazna As String = Rekordy.Fields("Wazna").Value
                ' Wazna is read as year, month and day from characters 1–4, 6–7 and 9–10. With no
                ' hour chosen, a card is kept while today is on or before its date. Otherwise it
                ' is kept while the current date and hour, as one number, is below its date
                ' followed by the chosen hour. Every other card is blocked.
                If Len(cboDoba.Text) = 0 And CInt(Rok & Miesiac & Dzien) <= CInt(Mid(Wazna, 1, 4) & Mid(Wazna, 6, 2) & Mid(Wazna, 9, 2)) Then
                ElseIf CInt(Rok & Miesiac & Dzien & Godzina) < CInt(Mid(Wazna, 1, 4) & Mid(Wazna, 6, 2) & Mid(Wazna, 9, 2) & Doba) Then
                Else
                    Autonumer = Rekordy.Fields("Lp").Value
                    Karta = Rekordy.Fields("NumKarty").Value
                    Uprawnienia = "7F002400"
                    ' Controllers are numbered from 0 in hotelgate. The walk stops at the first
                    ' number that does not match exactly one record, so any controllers after a
                    ' gap are not reached.
                    Dim Numer As Integer = "0"
                    Do
                        Tasma.Value = "0"
                        Dim Bramki As ADODB.Recordset
                        Dim ZapytanieBramki As String = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Numer & "'"
                        Bramki = New ADODB.Recordset
                        Bramki.ActiveConnection = Polaczenie
                        Bramki.Open(ZapytanieBramki, Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                        If Bramki.RecordCount = 1 Then
                            Ktora = Numer
                            ' A null device field is skipped, as before; only database errors end the sweep.
                            On Error Resume Next
                            TypBR = Bramki.Fields("Typ").Value
                            RodzajBR = Bramki.Fields("Rodzaj").Value
                            AdresBR = Bramki.Fields("Adres").Value
                            PortBR = Bramki.Fields("Port").Value
                            StatusBR = Bramki.Fields("Status").Value
                            On Error GoTo Blad
                            Dim Kolumna As String = "0"
                            Kolumna = "L" & Ktora
                            ' Each controller's column is saved before the send, so the database
                            ' holds the blocked value even if the controller write fails.
                            Rekordy.Fields(Kolumna).Value = "7F002400"
                            Rekordy.Fields("Wazna").Value = ""
                            Rekordy.Update()
                        Else
                            Ktora = "999"
                        End If
                        Bramki.Close()
                        ' Ktora 999 marks that the last controller has been passed and ends the
                        ' walk for this card.
                        If Not (Ktora = "999") Then
                            On Error Resume Next
                            Wpisanie_jednej_karty_do_jednego_sterownika()
                            On Error GoTo Blad
                            Tasma.Value = "0"
                        Else
                            Exit Do
                        End If
                        Numer = Numer + 1
                    Loop
                End If
                Rekordy.MoveNext()
            Loop
        End If
        Rekordy.Close()
        Polaczenie.Close()
        Sleep(300)
        MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
        Exit Sub
Blad:
        MsgBox("Polecenie nie zostało wykonane", MsgBoxStyle.Critical, "Zalvanix")
    End Sub

    ''' <summary>
    ''' Clears the selection, loads the reservation and general data, and shows the reservations
    ''' panel at a fixed position. While the panel is open, the room grid, the events button and the
    ''' search and free-room frames are disabled, so they cannot change the selection.
    ''' </summary>
    Private Sub Klawisz_rezerwacje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_rezerwacje.Click
        On Error Resume Next
        Usun_poswietlenia_pokoje()
        Usun_poswietlenia_karty()
        txtNumer_pokoju.Text = ""
        Nazwa_karty.Text = ""
        Nazwa_karty.BackColor = SystemColors.Control
        Ktora = "999"
        KtoryGS = "99"
        Autonumer = "99999"
        Wpisz_rezerwacje()
        Ramka_gosc.BackColor = Color.LightYellow
        Ramka_gosc.Enabled = True
        Tabela_rezerwacje.Enabled = True
        ramka_rezerwacje.Location = New Point(205, 171)
        ramka_rezerwacje.Visible = True
        Wpisz_ogolne()
        Tabela_Pokoje.Enabled = False
        Klawisz_Zdarzenia.Enabled = False
        Ramka_szukaj.Enabled = False
        Ramka_wolne.Enabled = False
    End Sub

    ''' <summary>
    ''' Reverses what the open handler did. It also enables ramka_VPN_polaczenie, which the open
    ''' handler does not change.
    ''' </summary>
    Private Sub Klawisz_rezerwacje_zamknij_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_rezerwacje_zamknij.Click
        On Error Resume Next
        Ramka_gosc.BackColor = SystemColors.Control
        Ramka_gosc.Enabled = False
        Tabela_rezerwacje.Enabled = False
        ramka_rezerwacje.Visible = False
        Tabela_Pokoje.Enabled = True
        Tabela_Pokoje.Enabled = True
        Klawisz_Zdarzenia.Enabled = True
        Ramka_szukaj.Enabled = True
        Ramka_wolne.Enabled = True
        ramka_VPN_polaczenie.Enabled = True
    End Sub
End Class
End Namespace
