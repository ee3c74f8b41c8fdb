' Form routines that walk the hotelgate controller table by consecutive Num values from 0,
' stopping at the first number that does not return exactly one row. For each controller they
' either write a card's value or read and process the controller's stored events. The routines
' pass data to each other only through shared form fields. A lookup fills TypBR, AdresBR and
' PortBR, the card code goes in Karta and its value in Uprawnienia, and the card's record number
' Autonumer is split into AdrLO and AdrHI before the write routine is called. A Typ beginning with
' "E" selects the _X variants of the controller routines, and in the hotel table a column named
' "L" plus the controller number holds the value last written to that controller.
Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' For each controller in Num order, this resets that controller's L column in the current
    ''' card's row and blanks Wazna in both the database and the grid. It then rewrites the card to
    ''' the controller with the value in Uprawnienia. The first controller of type B5 ends the whole
    ''' walk after its column is reset, so later controllers are left untouched.
    ''' </summary>
    Private Sub Usuniecie_jednej_karty_ze_wszystkich_sterownikow()
        ' Errors do not stop the loop; a failed database step or controller write turns the
        ' closing message into a failure report.
        On Error Resume Next
        ' This is set again on every pass, so each controller write starts from this value
        ' whatever an earlier pass left in the shared field.
        Uprawnienia = "7F002400"
        Dim i As Integer = "0"
        Dim po1 As ADODB.Connection
        Dim BladUsuwania As Boolean = False
        Do
            Tasma.Value = "0"

            ' The pattern has no wildcard, so LIKE acts as an equality test and selects controller
            ' i alone.
            Dim Zapytanie = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & i & "'"
            ' A new connection is opened on each pass and closed before the controller write, so
            ' no database connection stays open during device I/O.
            po1 = New ADODB.Connection
            po1.Open(string_bazy)
            Dim rs As ADODB.Recordset
            rs = New ADODB.Recordset
            rs.ActiveConnection = po1
            ' Cursor type 3 and lock type 3 give a static, optimistic recordset, which has a real
            ' RecordCount and accepts the Update calls.
            rs.Open(Zapytanie, po1, 3, 3)

            If rs.State = ADODB.ObjectStateEnum.adStateOpen AndAlso rs.RecordCount = 1 Then
                Ktora = i
                TypBR = rs.Fields("Typ").Value
                AdresBR = rs.Fields("Adres").Value
                PortBR = rs.Fields("Port").Value
                StatusBR = rs.Fields("Status").Value
            Else
                ' A recordset that failed to open counts as a failure. A normal miss with zero
                ' rows only marks the end of the controller list.
                If rs.State <> ADODB.ObjectStateEnum.adStateOpen Then BladUsuwania = True
                ' "999" is the sentinel for "no such controller" that the checks below test for.
                Ktora = "999"
            End If
            rs.Close()
            Uprawnienia = "7F002400"
            If Ktora <> "999" Then

                ' Autonumer must already hold the card's Lp, as loaded by
                ' Wypelnianie_rubryk_szukanie_numer_karty.
                Dim Zapytanie1 = "SELECT * FROM hotel WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"
                ' Only errors of the card record from here on count as a failed withdrawal.
                Err.Clear()
                Dim rs1 As ADODB.Recordset
                rs1 = New ADODB.Recordset
                rs1.ActiveConnection = po1
                rs1.Open(Zapytanie1, po1, 3, 3)
                ' This is read before the count check. When no row matches, the read fails,
                ' Karta keeps its previous value and the withdrawal is reported as failed.
                Karta = rs1.Fields("NumKarty").Value
                Dim Fie As String
                Fie = "0"
                If rs1.RecordCount = "1" Then
                    ' For example, controller 2 gives column "L2".
                    Fie = "L" & Ktora
                    rs1.Fields(Fie).Value = "7F002400"
                    rs1.Fields("Wazna").Value = ""
                    ' This assumes the grid's current row shows the same card as Autonumer.
                    Tabela_Karty.CurrentRow.Cells("Ważna").Value = ""
                End If
                rs1.Update()
                If Err.Number <> 0 Then BladUsuwania = True
                rs1.Close()
            End If
            po1.Close()
            ' Reaching the end of the list or a B5 controller leaves the loop here, before i is
            ' increased.
            If Ktora <> "999" And TypBR <> "B5" Then
                Wpisanie_jednej_karty_do_jednego_sterownika()
                ' If Blad_Odczytu_Danych holds "tak" after the write, this controller counts as
                ' failed. The loop still goes on to the next one.
                If Blad_Odczytu_Danych = "tak" Then BladUsuwania = True
                Tasma.Value = "0"
            Else
                Exit Do
            End If
            i = i + 1
        Loop

        Tabela_Karty.Refresh()
        If BladUsuwania Then
            MsgBox("Nie udało się usunąć karty ze wszystkich urządzeń", MsgBoxStyle.Critical, "Zalvanix")
        Else
            MsgBox("Karta została usunięta ze wszystkich urządzeń", MsgBoxStyle.Information, "Zalvanix")
        End If
        Tasma.Value = "0"

    End Sub
    ''' <summary>
    ''' Writes Karta with Uprawnienia to the controller described by TypBR, AdresBR and PortBR.
    ''' Out-of-shape values are replaced first: a card code whose length is neither 8 nor 14 becomes
    ''' "FFFFFFFF", and a value not 8 characters long becomes "7F0024FF".
    ''' </summary>
    Private Sub Wpisanie_jednej_karty_do_jednego_sterownika()
        On Error Resume Next
        If Len(Karta) = 8 Or Len(Karta) = 14 Then

        Else
            Karta = "FFFFFFFF"
        End If
        If Len(Uprawnienia) <> 8 Then
            Uprawnienia = "7F0024FF"
        End If
        ' The zero-based record index is split into low and high bytes. For example, Autonumer 300
        ' gives index 299, so AdrLO is 43 and AdrHI is 1.
        AdrLO = (Autonumer - 1) Mod 256
        AdrHI = (Autonumer - 1) \ 256

        If Mid(TypBR, 1, 1) = "E" Then
            Wpisz_na_adresie_LAN_X()
        Else
            Wpisz_na_adresie_LAN()
        End If
        Tasma.Value = 0
    End Sub
    ''' <summary>
    ''' Looks up the card typed in txtNumKarty and writes "7F0024FF" to every controller in Num
    ''' order. For each one it updates that controller's L column, sends the write, and waits 500 ms
    ''' before the next controller. Unlike the removal routine, it has no B5 stop and shows no
    ''' summary message.
    ''' </summary>
    Private Sub Wpisanie_karty_master()
        On Error Resume Next
        Dim Zapytanie As String
        Dim Zapytanie1 As String
        Dim po1 As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim rs2 As ADODB.Recordset
        ' Quotes are doubled so the card number stays inside the SQL literal; O'Neil becomes
        ' O''Neil.
        Zapytanie1 = "SELECT * FROM hotel WHERE [NumKarty] LIKE '" & Replace(txtNumKarty.Text, "'", "''") & "' ORDER BY Lp"
        po1 = New ADODB.Connection
        po1.Open(string_bazy)
        rs2 = New ADODB.Recordset
        rs2.ActiveConnection = po1
        rs2.Open(Zapytanie1, po1, 3, 3)

        Zapytanie = "SELECT * FROM hotelgate"
        rs = New ADODB.Recordset
        rs.ActiveConnection = po1
        rs.Open(Zapytanie, po1, 3, 3)
        ' The bar's maximum is the table's total row count, but the loop stops at the first gap in
        ' Num. With a gap, the bar does not reach its maximum.
        Tasma.Maximum = rs.RecordCount
        Tasma.Value = 0
        rs.Close()
        Ktora = "0"
        Do
            Zapytanie = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktora & "'"
            rs = New ADODB.Recordset
            rs.ActiveConnection = po1
            rs.Open(Zapytanie, po1, 3, 3)
            If rs.State = ADODB.ObjectStateEnum.adStateOpen AndAlso rs.RecordCount = 1 Then

                TypBR = rs.Fields("Typ").Value
                AdresBR = rs.Fields("Adres").Value
                PortBR = rs.Fields("Port").Value
                StatusBR = rs.Fields("Status").Value
                rs.Close()
            Else
                Ktora = "999"
                rs.Close()
                Exit Do
            End If

            ' The same card row supplies the record number on every pass, so every controller gets
            ' the same AdrLO and AdrHI.
            Autonumer = rs2.Fields("Lp").Value
            Karta = txtNumKarty.Text
            Uprawnienia = "7F0024FF"
            Dim Fie As String = ""
            Fie = "L" & Ktora
            rs2.Fields(Fie).Value = Uprawnienia
            rs2.Update()

            If Ktora <> "999" Then
                Tasma.Value = Tasma.Value + 1
                AdrLO = (Autonumer - 1) Mod 256
                AdrHI = (Autonumer - 1) \ 256

                If Mid(TypBR, 1, 1) = "E" Then
                    Wpisz_na_adresie_LAN_X()
                Else
                    Wpisz_na_adresie_LAN()
                End If
                ' A pause of 500 ms separates the writes to consecutive controllers.
                Sleep(500)
                Ktora = Ktora + 1
            Else
                Exit Do
            End If
        Loop

        Tasma.Value = "0"
        rs2.Close()
        po1.Close()
    End Sub
    ''' <summary>
    ''' Loads the hotel row whose NumKarty matches Karta into the edit fields and shared fields. It
    ''' sets the card-type checkboxes from the first letter of Typ. For a staff card it also unpacks
    ''' KodDni into a bit string in Odpow.
    ''' </summary>
    Private Sub Wypelnianie_rubryk_szukanie_numer_karty()
        On Error Resume Next
        ' The fields are cleared first, so a card number that matches no row leaves them empty.
        Czyszczenie_ramki_edycja()
        Dim Zapytanie1 As String
        Dim po1 As ADODB.Connection
        Dim rs2 As ADODB.Recordset
        Zapytanie1 = "SELECT * FROM hotel WHERE [NumKarty] LIKE '" & Replace(Karta, "'", "''") & "' ORDER BY Lp"
        po1 = New ADODB.Connection

        po1.Open(string_bazy)
        rs2 = New ADODB.Recordset
        rs2.ActiveConnection = po1
        rs2.Open(Zapytanie1, po1, 3, 3)

        ' With several matches, the lowest Lp wins because of the ORDER BY.
        If rs2.RecordCount > 0 Then
            Autonumer = rs2.Fields("Lp").Value
            txtKod.Text = rs2.Fields("Lp").Value
            txtKod.Refresh()
            edycjaNazwisko.Text = rs2.Fields("Nazwisko").Value
            edycjaNazwisko.Refresh()
            txtNumKarty.Text = rs2.Fields("NumKarty").Value
            txtNumKarty.Refresh()
            KartaNumer = rs2.Fields("NumKarty").Value
            Jakie_nazwisko = rs2.Fields("Nazwisko").Value
            ' An empty Typ leaves both card types unchecked. "P" means a staff card; any other type
            ' means a guest card.
            If Len(rs2.Fields("Typ").Value) = 0 Then
                Karta_goscia.Checked = False
                Karta_personelu.Checked = False
                Ramka_Karta.Visible = True
            Else
                Dim Odgodz As String = rs2.Fields("Typ").Value
                Odgodz = Mid(Odgodz, 1, 1)
                If Odgodz = "P" Then
                    Karta_goscia.Checked = False
                    Karta_personelu.Checked = True
                    Ramka_Karta.Visible = True
                    ' KodDni reaches Rozszyfruj through the shared field Pytanie.
                    Pytanie = rs2.Fields("KodDni").Value
                    Rozszyfruj()
                Else
                    Karta_goscia.Checked = True
                    Karta_personelu.Checked = False
                    Ramka_Karta.Visible = True
                End If

            End If

        End If

        rs2.Close()
        rs2 = Nothing
        po1.Close()
        po1 = Nothing

    End Sub
    ''' <summary>
    ''' Turns the number in Pytanie into an 8-character bit string in Odpow. It takes the hex form
    ''' padded to two digits and expands each digit through HexNaBajt. For example, 165 gives "A5",
    ''' which becomes "1010" &amp; "0101" = "10100101", and 5 gives "05", which becomes "00000101".
    ''' For values above 255 only the first two hex digits are used, so 300 ("12C") gives
    ''' "00010010".
    ''' </summary>
    Private Sub Rozszyfruj()
        On Error Resume Next
        Dim w36 As String = 0
        Dim T1 As String
        Dim T2 As String

        Dana = 0
        T1 = 0
        T2 = 0
        Odpow = "0000"

        w36 = Hex(Pytanie)
        If Len(w36) < 2 Then
            w36 = "0" & w36
        End If

        T1 = Mid(w36, 1, 1)
        Dana = T1
        HexNaBajt()
        T1 = Odpow
        ' Odpow is reset before the second call, so an unrecognised digit yields "0000" instead of
        ' repeating the first nibble.
        Odpow = "0000"
        Dana = 0
        T2 = 0
        T2 = Mid(w36, 2, 1)
        Dana = T2
        HexNaBajt()
        T2 = Odpow
        Odpow = T1 & T2

    End Sub
    ''' <summary>
    ''' Maps the single hex digit in Dana to four binary characters in Odpow. The tests match only
    ''' the uppercase letters A–F, which is what Hex returns. For any other input Odpow keeps its
    ''' previous value.
    ''' </summary>
    Private Sub HexNaBajt()
        On Error Resume Next
        If Dana = "0" Then
            Odpow = "0000"
        Else
            If Dana = "1" Then
                Odpow = "0001"
            Else
                If Dana = "2" Then
                    Odpow = "0010"
                Else
                    If Dana = "3" Then
                        Odpow = "0011"
                    Else
                        If Dana = "4" Then
                            Odpow = "0100"
                        Else
                            If Dana = "5" Then
                                Odpow = "0101"
                            Else
                                If Dana = "6" Then
                                    Odpow = "0110"
                                Else
                                    If Dana = "7" Then
                                        Odpow = "0111"
                                    Else
                                        If Dana = "8" Then
                                            Odpow = "1000"
                                        Else
                                            If Dana = "9" Then
                                                Odpow = "1001"
                                            Else
                                                If Dana = "A" Then
                                                    Odpow = "1010"
                                                Else
                                                    If Dana = "B" Then
                                                        Odpow = "1011"
                                                    Else
                                                        If Dana = "C" Then
                                                            Odpow = "1100"
                                                        Else
                                                            If Dana = "D" Then
                                                                Odpow = "1101"
                                                            Else
                                                                If Dana = "E" Then
                                                                    Odpow = "1110"
                                                                Else
                                                                    If Dana = "F" Then
                                                                        Odpow = "1111"
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub Czyszczenie_ramki_edycja()
        On Error Resume Next
        edycjaNazwisko.Text = ""
        edycjaNazwisko.Refresh()
        txtKod.Text = ""
        txtKod.Refresh()
        txtNumKarty.Text = ""
        txtNumKarty.Refresh()
    End Sub
    ''' <summary>
    ''' For each controller in Num order, this loads its address and parameters, tests the line, and
    ''' works out how many events are waiting. When there are events it reads them, runs
    ''' Analiza_HOTEL, deletes the events and sets the controller clock. Any failure jumps to Nast,
    ''' skipping the rest of that controller's steps, and the walk goes on until a Num lookup fails.
    ''' </summary>
    Private Sub Czytanie_wszystkich_linii()
        On Error Resume Next
        Blad_Odczytu_Danych = "nie"
        ' Kill raises an error if the file is absent, and On Error Resume Next ignores it. The
        ' only check that counts is the FileExists test below, which aborts before any controller
        ' is contacted.
        Kill(FolderPlikow & "\tmp.txt")
        Sleep(500)
        If My.Computer.FileSystem.FileExists(FolderPlikow & "\tmp.txt") Then
            MsgBox("Nie został usunięty plik tymczasowy", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' The date is built as yyyymmdd by adding 100 to the month and day. Month 7 becomes 107,
        ' and Mid keeps its last two characters, "07".
        DataDzisiejsza = Dzis.Year & Mid(Dzis.Month + 100, 2, 2) & Mid(Dzis.Day + 100, 2, 2)
        Ktora = 0
        Dim po1 As ADODB.Connection
        Dim Koniec As String
        Koniec = "NIE"
Pocz:

        Blad_Odczytu_Danych = "nie"
        Sleep(500)
        AdresBR = ""
        PortBR = ""
        DoOdczytania.Text = ""
        DoOdczytania.Refresh()
        Odczytanych.Text = ""
        Odczytanych.Refresh()
        txtRekord.Text = ""
        txtRekord.Refresh()

        Dim Zapytanie As String
        Zapytanie = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktora & "' "
        po1 = New ADODB.Connection
        po1.Open(string_bazy)
        Dim rs As ADODB.Recordset
        rs = New ADODB.Recordset

        rs.ActiveConnection = po1
        rs.Open(Zapytanie, po1, 3, 3)

        If rs.State = ADODB.ObjectStateEnum.adStateOpen AndAlso rs.RecordCount = 1 Then
            AdresBR = rs.Fields("Adres").Value
            PortBR = rs.Fields("Port").Value
            TypBR = rs.Fields("Typ").Value
            Par_Prz = rs.Fields("Par1").Value
            Par_Max = rs.Fields("Par2").Value
            Par_Rez = rs.Fields("Par3").Value
            Par_Prg = rs.Fields("Par4").Value
            Par_Blo = rs.Fields("Par5").Value
            Par_Baj = rs.Fields("Par6").Value

        Else
            Koniec = "TAK"
        End If
        rs.Close()
        po1.Close()
        ' An empty or failed lookup ends the walk here, so no device work is done for that number.
        If Koniec = "TAK" Then GoTo Koniec_odczytu

        Sleep(500)
        Kill(FolderPlikow & "\tmp.txt")
        Blad_Odczytu_Danych = "nie"
        txtRekord.Text = "test urządzenia"
        Me.Refresh()
        If Mid(TypBR, 1, 1) = "E" Then
            Test_linii_LAN_X()
            If Blad_Odczytu_Danych = "tak" Then GoTo Nast
            ' Od12, Od13 and Od14 are combined as one 24-bit number and divided by 16. For
            ' example, 0, 1, 0 gives 256 / 16 = 16.
            DoOdczytania.Text = ((Od12 * 256 * 256 + Od13 * 256 + Od14) / 16)
            DoOdczytania.Refresh()
            If DoOdczytania.Text = "0" Then GoTo Nast
            txtRekord.Text = "czytanie zdarzeń"
            Me.Refresh()
            If DoOdczytania.Text = "" Or DoOdczytania.Text = "0" Then
            Else
                Czytanie_linii_LAN_X()
                If Blad_Odczytu_Danych = "tak" Then GoTo Nast
                Kasowanie_Zdarzen_LAN_X()
            End If
            Odczytanych.Text = ""
            Odczytanych.Refresh()
            DoOdczytania.Text = ""
            DoOdczytania.Refresh()
            ' The analysis only runs when the count was not "0" and the read succeeded; otherwise
            ' the code jumped to Nast earlier.
            Analiza_HOTEL()
            txtRekord.Text = "kasowanie zdarzeń"
            Me.Refresh()
            Kasowanie_Zdarzen_LAN_X()
            txtRekord.Text = "synchronizacja zegara"
            Me.Refresh()
            Ustaw_Czas_LAN_X()
        Else
            ' Controllers whose Typ neither starts with "E" nor equals "C0" or "CD" are skipped
            ' without any device I/O.
            If TypBR = "C0" Or TypBR = "CD" Then

                Test_linii_LAN()
                If Blad_Odczytu_Danych = "tak" Then GoTo Nast
                ' Od5 is the high byte and Od4 the low byte, divided by 8. For example, Od5 = 1
                ' and Od4 = 0 give 256 / 8 = 32.
                DoOdczytania.Text = ((Od5 * 256 + Od4) / 8)
                DoOdczytania.Refresh()
                If DoOdczytania.Text = "0" Then GoTo Nast
                Sleep(1500)
                Czytanie_linii_LAN()
                ' A failed read skips analysis, deletion and the clock step, so the events stay on
                ' the controller for a later run.
                If Blad_Odczytu_Danych = "tak" Then
                Else
                    Analiza_HOTEL()
                    ' The same applies to a failed analysis: the events are not deleted.
                    If Blad_Odczytu_Danych = "tak" Then GoTo Nast

                    Kasowanie_Zdarzen_LAN()
                    Sleep(1500)
                    Ustaw_Czas_LAN()
                    Sleep(1500)
                End If

            End If
        End If
' Every controller, whether it succeeded or failed, continues from here with the next Num.
Nast:
        Ktora = Ktora + 1

        GoTo Pocz

Koniec_odczytu:
        DoOdczytania.Text = ""
        DoOdczytania.Refresh()
        Odczytanych.Text = ""
        Odczytanych.Refresh()
        txtRekord.Text = ""
        txtRekord.Refresh()
    End Sub
End Class
End Namespace
