' Handles button, date and timer events on the reception form. One button reads the card number
' from txtKod, loads the matching hotel record over ADODB and paints yellow each room row whose
' flag for its GS value is set in that record. Another button clears markings, text and shared
' state. The shared fields Ktora, KtoryGS and Autonumer end with the same values after both.
' Changing the reservation start date writes it to R_data as text and arms a timer whose tick
' switches itself off and reloads reservations.
Option Explicit On
Imports ADODB
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

    Private Sub Klawisz_ktore_pokoje_otwiera_karta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_ktore_pokoje_otwiera_karta.Click
        On Error Resume Next

        Usun_poswietlenia_pokoje()
        ' Uprawnienia is reset before the card check, so it is "0" even when the handler leaves
        ' early.
        Uprawnienia = "0"
        ' An empty card field shows the message and exits before any database work is done.
        If Len(txtKod.Text) > 0 Then
            Autonumer = CInt(txtKod.Text)
        Else
            MsgBox("Proszę zaznaczyć lub odczytać kartę", vbCritical, "Zalvanix")
            Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Exit Sub
        End If
        ' White selection color keeps the brief selection of a marked row from showing.
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Tabela_Pokoje.MultiSelect = True
        ' The record whose Lp equals the card number is looked up; with no wildcards, LIKE matches
        ' the whole value.
        Dim Polecenie As String = "SELECT * FROM hotel WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"

        Dim Polaczenie = New ADODB.Connection
        Polaczenie.Open(Zmienne_publiczne.string_bazy)

        Dim Rekord = New ADODB.Recordset
        Rekord.ActiveConnection = Polaczenie
        ' A static cursor gives a real RecordCount, and rows are marked only when exactly one
        ' record matches.
        Rekord.Open(Polecenie, Polaczenie, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If Rekord.RecordCount = 1 Then
            Dim Numer_customer As String
            Dim Linijka As String
            Dim G_S As String
            Dim j As Integer = 0

            For j = 0 To Tabela_Pokoje.RowCount - 1

                Linijka = Tabela_Pokoje.Rows(j).Cells("Linia").Value
                Numer_customer = Tabela_Pokoje.Rows(j).Cells("GS").Value
                ' Each room row's Linia value picks the record column, e.g. Linia "3" reads field
                ' L3.
                G_S = Rekord.Fields("L" & CInt((Linijka))).Value

                ' Characters 7 and 8 of the field are converted, and the result is then read one
                ' character at a time.
                Dim k As String = Przeksztalcenie_Hex_na_Bity(Mid(G_S, 7, 2))

                ' GS values "0" to "7", with or without a leading zero, check characters 8 down to
                ' 1; e.g. GS "02" checks character 6. Any other GS leaves the row unmarked.
                If Numer_customer = "00" Or Numer_customer = "0" Then

                    If Mid(k, 8, 1) = "1" Then
                        ' Selecting and then deselecting leaves the yellow background as the only
                        ' mark on the row.
                        Tabela_Pokoje.Rows(j).Selected = True
                        Tabela_Pokoje.Rows(j).DefaultCellStyle.BackColor = Color.Yellow
                        Tabela_Pokoje.Rows(j).Selected = False
                    End If

                ElseIf Numer_customer = "01" Or Numer_customer = "1" Then
                    If Mid(k, 7, 1) = "1" Then
                        Tabela_Pokoje.Rows(j).Selected = True
                        Tabela_Pokoje.Rows(j).DefaultCellStyle.BackColor = Color.Yellow
                        Tabela_Pokoje.Rows(j).Selected = False
                    End If

                ElseIf Numer_customer = "02" Or Numer_customer = "2" Then
                    If Mid(k, 6, 1) = "1" Then
                        Tabela_Pokoje.Rows(j).Selected = True
                        Tabela_Pokoje.Rows(j).DefaultCellStyle.BackColor = Color.Yellow
                        Tabela_Pokoje.Rows(j).Selected = False
                    End If

                ElseIf Numer_customer = "03" Or Numer_customer = "3" Then
                    If Mid(k, 5, 1) = "1" Then
                        Tabela_Pokoje.Rows(j).Selected = True
                        Tabela_Pokoje.Rows(j).DefaultCellStyle.BackColor = Color.Yellow
                        Tabela_Pokoje.Rows(j).Selected = False
                    End If

                ElseIf Numer_customer = "04" Or Numer_customer = "4" Then
                    If Mid(k, 4, 1) = "1" Then
                        Tabela_Pokoje.Rows(j).Selected = True
                        Tabela_Pokoje.Rows(j).DefaultCellStyle.BackColor = Color.Yellow
                        Tabela_Pokoje.Rows(j).Selected = False
                    End If

                ElseIf Numer_customer = "05" Or Numer_customer = "5" Then
                    If Mid(k, 3, 1) = "1" Then
                        Tabela_Pokoje.Rows(j).Selected = True
                        Tabela_Pokoje.Rows(j).DefaultCellStyle.BackColor = Color.Yellow
                        Tabela_Pokoje.Rows(j).Selected = False
                    End If

                ElseIf Numer_customer = "06" Or Numer_customer = "6" Then
                    If Mid(k, 2, 1) = "1" Then
                        Tabela_Pokoje.Rows(j).Selected = True
                        Tabela_Pokoje.Rows(j).DefaultCellStyle.BackColor = Color.Yellow
                        Tabela_Pokoje.Rows(j).Selected = False
                    End If

                ElseIf Numer_customer = "07" Or Numer_customer = "7" Then
                    If Mid(k, 1, 1) = "1" Then
                        Tabela_Pokoje.Rows(j).Selected = True
                        Tabela_Pokoje.Rows(j).DefaultCellStyle.BackColor = Color.Yellow
                        Tabela_Pokoje.Rows(j).Selected = False
                    End If
                End If
            Next
        End If
        Rekord.Update()
        Rekord.Close()
        Polaczenie.Close()
        ' Single selection is restored, and the shared fields are set to the same values that
        ' Klawisz_wyczysc uses.
        Tabela_Pokoje.MultiSelect = False
        Ktora = "999"
        KtoryGS = "99"
        Autonumer = "99999"
    End Sub

    Private Sub Klawisz_wyczysc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_wyczysc.Click
        On Error Resume Next

        ' Room and card markings are cleared, along with the room number and card name, before the
        ' shared fields are reset.
        Usun_poswietlenia_pokoje()
        Usun_poswietlenia_karty()
        txtNumer_pokoju.Text = ""
        Nazwa_karty.Text = ""
        Nazwa_karty.BackColor = SystemColors.Control
        Ktora = "999"
        KtoryGS = "99"
        Autonumer = "99999"

    End Sub

    Private Sub Klawisz_nastepna_rezerwacja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_nastepna_rezerwacja.Click
        On Error Resume Next

        ' Reservations are reloaded before the frame is shown. The room table, events button,
        ' search frame and free-rooms frame are then disabled, so only guest and reservation input
        ' stays active.
        Wpisz_rezerwacje()
        Ramka_gosc.BackColor = Color.LightYellow
        Ramka_gosc.Enabled = True
        Tabela_rezerwacje.Enabled = True
        ' The reservations frame is moved to fixed form coordinates each time it is opened.
        ramka_rezerwacje.Location = New Point(205, 171)
        ramka_rezerwacje.Visible = True
        Wpisz_ogolne()
        Tabela_Pokoje.Enabled = False
        Klawisz_Zdarzenia.Enabled = False
        Ramka_szukaj.Enabled = False
        Ramka_wolne.Enabled = False

    End Sub

    Private Sub Od_dnia_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rezerwacja_od_dnia.ValueChanged
        On Error Resume Next

        ' The reload is left to the timer rather than run inside the value-change event.
        Timer_wpisanie_rezerwacji.Enabled = True

        Dim dArg As Date = Me.Rezerwacja_od_dnia.Value
        ' Month and day are padded by adding 100 and keeping the last two digits: month 3 gives
        ' "103" and then "03", so the text has the form year-MM-dd.
        R_data.Text = dArg.Year & "-" & Mid((dArg.Month + 100), 2, 2) & "-" & Mid((dArg.Day + 100), 2, 2)

    End Sub

    Private Sub Timer_wpisanie_rezerwacji_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_wpisanie_rezerwacji.Tick
        On Error Resume Next

        ' The timer switches itself off first, so each arming from the date picker leads to one
        ' reload.
        Timer_wpisanie_rezerwacji.Enabled = False
        Wpisz_rezerwacje()

    End Sub

End Class
End Namespace
