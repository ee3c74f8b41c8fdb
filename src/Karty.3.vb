' Loads staff card rows from the hotel table into Tabela_Karty and switches the edit frame between
' new, edit and cancelled states by toggling which controls accept input. It also removes one room
' permission from a selected card and fills the card number box from the USB card reader. The
' selection held in Autonumer, KtoryGS and Ktora is shared by the delete and check handlers, and
' each handler checks its ranges first. After a deletion these values are reset to out-of-range
' numbers, so a fresh selection is needed. Jaka_czynnosc is set to "nowa" or "edycja" when editing
' starts, and every handler runs under On Error Resume Next, so a failing statement is passed over
' and the next line runs.
Imports ADODB

Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form


    '___________________________________________________________________________________
    '
    ' Załadowanie karty personelu
    '___________________________________________________________________________________
    '
    Private Sub Wpisz_karty_personelu()

        ' Rebuilds the staff card list: clears the grid and edit frame, then reads the rows whose
        ' Typ is 'P' in Lp order and adds one grid row per record while stepping the progress bar.
        On Error Resume Next

        ' Both buttons are enabled on each reload, whatever state they were in before.
        Klawisz_Sprawdz_karte.Enabled = True
        Klawisz_Nowa_pozycja.Enabled = True
        '
        ' Usunięcie podświetlenie wybranej komórki
        '
        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Call Czyszczenie_ramki_edycja()
        '
        ' Ładowanie danych do widoku z danych głównych z bazy - tabela  poprzez rekordset
        '
        Tabela_Karty.Rows.Clear()
        Tabela_Karty.Refresh()
        '
        Dim Polaczenie_z_baza As ADODB.Connection
        Dim Polecenie_do_bazy As String
        Dim Zestaw_rekordow As ADODB.Recordset
        Dim Warunek As String

        ' Only rows with Typ 'P' are listed, so the third grid column shows P on every row.
        Polecenie_do_bazy = "SELECT * FROM hotel WHERE [Typ] = 'P' ORDER BY Lp"
        Polaczenie_z_baza = New ADODB.Connection
        Polaczenie_z_baza.Open(string_bazy)
        Zestaw_rekordow = New ADODB.Recordset
        Zestaw_rekordow.ActiveConnection = Polaczenie_z_baza
        ' A static cursor is opened so that RecordCount returns the real row count, which sizes
        ' the progress bar below.
        Zestaw_rekordow.Open(Polecenie_do_bazy, Polaczenie_z_baza, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        ' Setting Maximum to 0 first pulls Value down to 0, so raising Maximum to the record count
        ' cannot clash with a Value left from an earlier run.
        Tasma.Maximum = 0
        Tasma.Maximum = Zestaw_rekordow.RecordCount
        Tasma.Value = 0
        '
        ' Zabezpieczenie błędu z powodu braku rekordów w wybranym pliku
        '
        If Zestaw_rekordow.State = ObjectStateEnum.adStateOpen AndAlso Zestaw_rekordow.RecordCount > 0 Then

            ' Each pass adds one row and moves one record ahead; with no rows the test above skips
            ' the loop and the grid stays empty.
            While Not Zestaw_rekordow.EOF

                ' A null Wazna becomes an empty string so the cell shows blank; the other fields
                ' are passed as read.
                Warunek = If(IsDBNull(Zestaw_rekordow.Fields("Wazna").Value), "", Zestaw_rekordow.Fields("Wazna").Value)
                ' Values go in the order Lp, Nazwisko, Typ, Wazna, NumKarty, so the grid's first
                ' five columns must follow that order.
                Tabela_Karty.Rows.Add(Zestaw_rekordow.Fields("Lp").Value, Zestaw_rekordow.Fields("Nazwisko").Value, Zestaw_rekordow.Fields("Typ").Value, Warunek, Zestaw_rekordow.Fields("NumKarty").Value)
                Tasma.Value = Tasma.Value + 1

                Zestaw_rekordow.MoveNext()
            End While
        End If

        Tasma.Value = 0

        ' The recordset and connection are opened and closed within this one call; nothing is kept
        ' open between reloads.
        Zestaw_rekordow.Close()
        Polaczenie_z_baza.Close()
    End Sub


    '___________________________________________________________________________________
    '
    ' Rozpoczęcie wypełniania nowej karty 
    '___________________________________________________________________________________
    '
    Private Sub Klawisz_Nowa_pozycja_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Klawisz_Nowa_pozycja.Click

        ' Prepares entry of a new card: it empties the edit frame, unticks both card type options
        ' and opens the name and card number fields. It also disables the grids, search frame and
        ' button frame, so the user must save or cancel before doing anything else.
        On Error Resume Next
        '
        ' od tego momentu mogę przystąpić do zapisu nowego rekordu wybierając pole nazwisko
        '
        Jaka_czynnosc = "nowa"
        Call Czyszczenie_ramki_edycja()
        Karta_personelu.Checked = False
        Karta_goscia.Checked = False

        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Ramka_Karta.Visible = True
        Ramka_Karta.Enabled = True
        Klawisz_Czytaj_i_Szukaj.Enabled = False
        Ramka_edycja.BackColor = Color.LightGreen
        edycjaNazwisko.Enabled = True
        edycjaNazwisko.ReadOnly = False
        txtNumKarty.Enabled = True
        txtNumKarty.ReadOnly = False
        Klawisz_Czytaj.Enabled = True
        Klawisz_Zrezygnuj.Enabled = True
        Klawisz_Zapisz.Enabled = True
        ' Disabling both grids stops a row click from changing the selection while the new entry
        ' is open.
        Tabela_Karty.Enabled = False
        Ramka_szukaj.Enabled = False
        Fr_klawisze.Enabled = False
        Tabela_Pokoje.Enabled = False
        cboDoba.Enabled = True

    End Sub
    '___________________________________________________________________________________
    '
    ' Rozpoczęcie edycji danych - zezwolenie na zmiany nazwiska wyboru karty
    '___________________________________________________________________________________
    '
    Private Sub Klawisz_Edycja_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Klawisz_Edycja.Click

        ' Starts editing the selected record. It needs txtKod to hold at least one character;
        ' otherwise it shows the message and changes no control.
        On Error Resume Next

        If Len(txtKod.Text) < 1 Then
            MsgBox("Proszę wskazać osobę", 16, "Zalvanix")
            Exit Sub
        End If
        '
        ' Edycja danych dla istniejącego rekordu
        '
        Jaka_czynnosc = "edycja"
        ' Unlike the new-entry handler, this one neither clears the edit frame nor unticks the
        ' card type options, so whatever the frame shows stays in place for changing.
        Klawisz_Czytaj_i_Szukaj.Enabled = False
        Ramka_edycja.BackColor = Color.LightGreen
        edycjaNazwisko.Enabled = True
        edycjaNazwisko.ReadOnly = False
        txtNumKarty.Enabled = True
        txtNumKarty.ReadOnly = False
        Klawisz_Czytaj.Enabled = True
        Klawisz_Zrezygnuj.Enabled = True
        Klawisz_Zapisz.Enabled = True
        Ramka_Karta.Visible = True
        Ramka_Karta.Enabled = True
        Tabela_Karty.Enabled = False
        Ramka_szukaj.Enabled = False
        Fr_klawisze.Enabled = False
        Tabela_Pokoje.Enabled = False
        cboDoba.Enabled = True

    End Sub
    '
    Private Sub Klawisz_Koniec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Klawisz_Koniec.Click

        ' Koniec holds "tak" before Me.Close is called, so the value is already set while the
        ' form's closing events run.
        On Error Resume Next
        Koniec = "tak"
        Me.Close()

    End Sub
    '___________________________________________________________________________________
    '
    ' Usunięcie jednego pokoju wskazanej karty
    '___________________________________________________________________________________
    '
    Private Sub Klawisz_Usun_karte_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Klawisz_Usun_karte.Click

        On Error Resume Next

        ' Uprawnienia starts as "0" and is replaced only when the query below returns exactly one
        ' record.
        Uprawnienia = "0"
        '
        If Autonumer > 0 And Autonumer < 4000 And KtoryGS >= 0 And KtoryGS < 8 And Ktora >= 0 And Ktora < 200 Then
        Else
            ' The selection must satisfy 0 < Autonumer < 4000, 0 <= KtoryGS < 8 and 0 <= Ktora <
            ' 200; any other value, including the values set after a deletion, stops here.
            MsgBox("Proszę wskazać kartę i pokój", 16, "Zalvanix")
            Exit Sub
        End If
        '
        Dim Odpowiedz As Integer
        ' The confirmation shows Ktory_pokoj and Jakie_nazwisko, so these must already hold the
        ' selected room and name.
        Odpowiedz = MsgBox("pokój   " & Ktory_pokoj & vbNewLine & "karta   " & Jakie_nazwisko, vbYesNo, "Zalvanix")
        ' MsgBox returns 7 (vbNo) for a No answer; the string "7" is converted for the comparison,
        ' and No leaves the database untouched.
        If Odpowiedz = "7" Then Exit Sub
        '
        Dim Polaczenie_z_baza As ADODB.Connection
        Dim Ktore_uprawnienia As String
        Dim Uprawnienia_nowe As String
        Dim Polecenie_do_bazy As String
        Dim Zestaw_rekordow As ADODB.Recordset
        Dim Ktory_uprawniony As String

        ' LIKE without wildcards matches the Lp text exactly, so only rows whose Lp equals
        ' Autonumer are returned.
        Polecenie_do_bazy = "SELECT * FROM hotel WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"
        Polaczenie_z_baza = New ADODB.Connection
        Polaczenie_z_baza.Open(string_bazy)
        Zestaw_rekordow = New ADODB.Recordset
        Zestaw_rekordow.ActiveConnection = Polaczenie_z_baza
        Zestaw_rekordow.Open(Polecenie_do_bazy, Polaczenie_z_baza, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        '
        ' Ponieważ mogą być dwie karty o tym samym nazwisku, musimy spraedzic, kóra karta należy go w danem pokoju
        Ktory_uprawniony = "0"
        ' The permission column is read only when exactly one row matched; otherwise
        ' Ktory_uprawniony stays "0" and Uprawnienia keeps the "0" set above.
        If Zestaw_rekordow.RecordCount = "1" Then
            Karta = Zestaw_rekordow.Fields("NumKarty").Value
            ' The column name comes from the room index; for example, Ktora = 15 selects column
            ' L15.
            Ktory_uprawniony = "L" & Ktora
            '
            ' Załadowanie ciągu uprawnień które indywidualnie badamy w każdym pokoju
            ' Zabezpieczenie przed sytuacją gdyby długość nie była co najmniej ósemkowa
            '
            Uprawnienia = Zestaw_rekordow.Fields(Ktory_uprawniony).Value
            ' A stored value of any length other than 8 characters, an empty one included, is
            ' replaced by the default "7F002400" before its last two characters are used.
            If Len(Uprawnienia) = 8 Then
            Else
                Uprawnienia = "7F002400"
            End If
        End If
        '
        ' Tłumaczenie na ciąg binarny jednego z czotrech bajtów uprawnień
        '
        Ktore_uprawnienia = Przeksztalcenie_Hex_na_Bity(Mid(Uprawnienia, 7, 2))
        ' The branch for KtoryGS n sets character 8 − n of the bit string to "0" and keeps the
        ' other seven, so 0 is the rightmost character and 7 the leftmost. For example, bits
        ' "11111111" with KtoryGS = 2 become Mid(1,5) & "0" & Mid(7,2) = "11111011". If no branch
        ' matches, the result stays "00000000".
        Uprawnienia_nowe = "00000000"
        '
        ' Dwucyfrowy numer GS przerobić na cyfrę
        '
        If KtoryGS = "00" Or KtoryGS = "0" Then
            '
            ' Male cyfry po prawej stronie - cos takiego jak z drutami
            '
            Uprawnienia_nowe = Mid(Ktore_uprawnienia, 1, 7) & "0"
        Else

            ' Each branch accepts KtoryGS both as a single digit and padded to two digits, so "01"
            ' and "1" both reach this line.
            If KtoryGS = "01" Or KtoryGS = "1" Then

                Uprawnienia_nowe = Mid(Ktore_uprawnienia, 1, 6) & "0" & Mid(Ktore_uprawnienia, 8, 1)
            Else
                If KtoryGS = "02" Or KtoryGS = "2" Then
                    Uprawnienia_nowe = Mid(Ktore_uprawnienia, 1, 5) & "0" & Mid(Ktore_uprawnienia, 7, 2)
                Else
                    If KtoryGS = "03" Or KtoryGS = "3" Then
                        Uprawnienia_nowe = Mid(Ktore_uprawnienia, 1, 4) & "0" & Mid(Ktore_uprawnienia, 6, 3)
                    Else
                        If KtoryGS = "04" Or KtoryGS = "4" Then
                            Uprawnienia_nowe = Mid(Ktore_uprawnienia, 1, 3) & "0" & Mid(Ktore_uprawnienia, 5, 4)
                        Else
                            If KtoryGS = "05" Or KtoryGS = "5" Then
                                Uprawnienia_nowe = Mid(Ktore_uprawnienia, 1, 2) & "0" & Mid(Ktore_uprawnienia, 4, 5)
                            Else
                                If KtoryGS = "06" Or KtoryGS = "6" Then
                                    Uprawnienia_nowe = Mid(Ktore_uprawnienia, 1, 1) & "0" & Mid(Ktore_uprawnienia, 3, 6)
                                Else
                                    If KtoryGS = "07" Or KtoryGS = "7" Then
                                        Uprawnienia_nowe = "0" & Mid(Ktore_uprawnienia, 2, 7)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        '
        ' przemyalnie uprawnień 
        '
        Uprawnienia = "7F0024" & Przeksztalcenie_Bity_na_Hex(Uprawnienia_nowe)
        '
        ' edycja odpowiedniego pola w bazie
        '
        Zestaw_rekordow.Fields(Ktory_uprawniony).Value = Uprawnienia
        ' The value written here is the fixed prefix "7F0024" followed by the hex form of the new
        ' bits, so whatever the first six positions held before is overwritten.
        Zestaw_rekordow.Update()

        Zestaw_rekordow.Close()
        ' Karta was set from NumKarty above, and the selection values still hold when
        ' Wpisanie_jednej_karty_do_jednego_sterownika runs, because they are reset only
        ' afterwards.
        Polaczenie_z_baza.Close()
        '
        '
        Call Wpisanie_jednej_karty_do_jednego_sterownika()

        ' 999, 99 and 99999 lie outside the ranges checked by this handler and by the check
        ' handler, so both refuse to act until a new card and room are chosen.
        Ktora = "999"
        KtoryGS = "99"
        Autonumer = "99999"
        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White

        Me.Refresh()
        '
    End Sub
    '___________________________________________________________________________________
    '
    ' Usunięcie wszystkich uprawnień z jednej karty
    '___________________________________________________________________________________
    '
    Private Sub Klawisz_Usun_ze_wszystkich_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Klawisz_Usun_ze_wszystkich.Click

        ' Blocks a card everywhere after a Yes answer. Only Autonumer is range-checked, and the
        ' work is done by Usuniecie_jednej_karty_ze_wszystkich_sterownikow.
        On Error Resume Next


        If Autonumer > 0 And Autonumer < 4000 Then
        Else
            MsgBox("Proszę wskazać kartę", 16, "Zalvanix")
            Exit Sub
        End If

        '
        ' ciąg uprawnień jest umieszczony w pliku z danymi personalnymi i powinno być tam umieszczone, 
        ' ciąg uprawnień jest rozbity na pojedyncze sterowniki, 
        ' pokój w każdym sterowniku może być odblokowany na dwa sposóby, zależnie od czasu, tzn.
        ' każdy sterownik pracuje w systemie kafeterii, w systemie możliwe są dwa różne czasy na każdy pokój
        ' Po zapisaniu uprawnień w ciągu uprawnień - program zapisuje uprawnienia we wszystkich czterech sterownikach
        '
        Dim Odpowiedz As Integer
        Odpowiedz = MsgBox("czy zablokować otwieranie przejść przez kartę" & vbNewLine & Jakie_nazwisko, vbYesNo, "Zalvanix")
        If Odpowiedz = "7" Then Exit Sub

        Call Usuniecie_jednej_karty_ze_wszystkich_sterownikow()

    End Sub
    '___________________________________________________________________________________
    '
    ' Sprawdzenie uprwanień indywidualnychdo jednego pokoju 
    '___________________________________________________________________________________
    '
    Private Sub Klawisz_Sprawdz_karte_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Klawisz_Sprawdz_karte.Click

        On Error Resume Next

        ' Uses the same selection ranges as the single-room delete, then hands the check to
        ' Sprawdzenie_jednej_karty_w_sterowniku_hotelowym and clears the highlight in both grids.
        If Autonumer > 0 And Autonumer < 4000 And KtoryGS >= 0 And KtoryGS < 8 And Ktora >= 0 And Ktora < 200 Then
        Else
            MsgBox("Proszę wskazać kartę i pokój", 16, "Zalvanix")
            Exit Sub
        End If


        Call Sprawdzenie_jednej_karty_w_sterowniku_hotelowym()

        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White

        Me.Refresh()

    End Sub
    '
    '___________________________________________________________________________________
    '
    ' Edojczyt karty 
    '___________________________________________________________________________________
    '
    Private Sub Klawisz_Czytaj_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Klawisz_Czytaj.Click

        ' Reads a card number from the USB reader into txtNumKarty, retrying while the reader
        ' reports an all-zero number.
        On Error Resume Next

        ' KartaX is reset before reading, so a number from an earlier read is not written to the
        ' box if the reader call sets nothing; a one-character value fails the length test below.
        KartaX = 0
        Tasma.Minimum = 0
        Tasma.Maximum = 3
        Tasma.Value = 1

        Dim Liczba_powtorzen As Integer
        ' Five attempts in total: the counter drops by one after each all-zero read and the
        ' handler exits at zero, so a fifth failed read leaves txtNumKarty unchanged.
        Liczba_powtorzen = 5

CzytanieKeszty:
        Call Czytnik_kart_USB_odczyt_karty()
        Tasma.Value = 0

        ' An all-zero number of 8 or 14 characters is treated as no card and triggers another read
        ' after a 10 ms pause.
        If KartaX = "00000000" Or KartaX = "00000000000000" Then
            KartaX = ""

            Liczba_powtorzen = Liczba_powtorzen - 1
            ' Tasma.Value was set to 0 just before, so during retries the bar only ever shows 1
            ' out of its maximum of 3.
            Tasma.Value = Tasma.Value + 1
            If Liczba_powtorzen = 0 Then
                Tasma.Value = 0
                Exit Sub
            End If
            Sleep(10)
            GoTo CzytanieKeszty
        End If
        '
        Tasma.Value = 0

        If KartaX = "00000000" Or KartaX = "00000000000000" Then
            KartaX = ""
        End If
        '
        If (Len(KartaX) = 8 Or Len(KartaX) = 14) And KartaX <> "00000000" And KartaX <> "00000000000000" Then
            ' Only 8- or 14-character numbers are accepted; any other length, for example a
            ' 10-character result, empties the box instead.
            txtNumKarty.Text = KartaX
            txtNumKarty.Refresh()
        Else
            txtNumKarty.Text = ""
            txtNumKarty.Refresh()
        End If

    End Sub
    '___________________________________________________________________________________
    '
    ' Rezygnacja z dopisywania karty
    '___________________________________________________________________________________
    '
    Private Sub Klawisz_Zrezygnuj_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Klawisz_Zrezygnuj.Click

        On Error Resume Next

        ' Undoes the state set by the new-entry and edit handlers. The name and card fields become
        ' read-only, reading and saving are disabled, and the grids, search frame and button frame
        ' accept input again.
        Klawisz_Czytaj_i_Szukaj.Enabled = True
        Ramka_edycja.BackColor = SystemColors.Control
        edycjaNazwisko.ReadOnly = True
        Klawisz_Czytaj.Enabled = False
        Klawisz_Zrezygnuj.Enabled = False
        Klawisz_Zapisz.Enabled = False
        Ramka_Karta.Enabled = False
        txtNumKarty.Enabled = False
        txtNumKarty.ReadOnly = True
        Tabela_Karty.Enabled = True
        Ramka_szukaj.Enabled = True
        Fr_klawisze.Enabled = True
        Tabela_Pokoje.Enabled = True
        ' The edit frame is emptied after the controls return to their idle state; Jaka_czynnosc
        ' keeps whatever value it was given.
        Call Czyszczenie_ramki_edycja()
        cboDoba.Enabled = False

    End Sub
End Class
End Namespace
