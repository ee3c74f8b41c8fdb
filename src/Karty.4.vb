Option Explicit On
Imports ADODB
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic

Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the raw number from the card reader for Klawisz_Czytaj_i_Szukaj_Click. Because it is
    ''' an Object, it is compared with strings and measured with Len through late binding. It is set
    ''' to 0 before each read and to "" when a read is rejected.
    ''' </summary>
    Private KartaX As Object

    ''' <summary>
    ''' Saves the card in the edit frame. It checks the card type and the number format, and rejects
    ''' a number already held by another record. It then inserts a blank row for a new card, or
    ''' targets the row Autonumer points to, and writes the name, number, type and a cleared Wazna.
    ''' Finally it locks the edit controls, shows the saved row alone in Tabela_Karty, stores the
    ''' cboDoba choice and calls Wpisz_wszystkie_karty.
    ''' </summary>
    Private Sub Klawisz_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zapisz.Click
        ' Any runtime error, such as a failed connection, makes execution carry on at the next
        ' statement instead of leaving the handler.
        On Error Resume Next
        ' One of the two type options must be ticked, because the Typ column later gets "G" or "P"
        ' from whichever one is checked.
        If Karta_goscia.Checked = False And Karta_personelu.Checked = False Then
            MsgBox("Proszę zaznaczyć rodzaj karty", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' Karta starts as the typed text, and the checks below only change it by replacing a
        ' single letter. The value written to the table comes from UCase(txtNumKarty.Text), not
        ' from Karta.
        Karta = txtNumKarty.Text

        'zamiana na kapitalikii
        Dim obrobka As String
        Dim licznik1 As Integer

        obrobka = Karta
        ' Only lengths 8 and 14 are accepted; any other length ends at the message below with
        ' nothing saved. An 8-character number is scanned from position 1 to 8, because VB.Mid is
        ' 1-based.
        If Microsoft.VisualBasic.Len(obrobka) = 8 Then
            licznik1 = 1
            While licznik1 < 9
                Dim mystring As String
                mystring = VB.Mid(obrobka, licznik1, 1)

                ' Digits and uppercase A to F pass unchanged, so the empty Then branch is the
                ' accept path.
                If mystring = "0" Or mystring = "1" Or mystring = "2" Or mystring = "3" Or mystring = "4" Or mystring = "5" Or _
                       mystring = "6" Or mystring = "7" Or mystring = "8" Or mystring = "9" Or mystring = "A" Or mystring = "B" Or _
                        mystring = "C" Or mystring = "D" Or mystring = "E" Or mystring = "F" Then

                Else

                    If mystring = "a" Then
                        If licznik1 > 1 Then
                            ' Rebuilds Karta from obrobka as the part before the position, then
                            ' the uppercase letter, then the rest. Example: "12a45678" at position
                            ' 3 gives "12" & "A" & Mid(obrobka, 4, 5) = "12A45678".
                            Karta = VB.Mid(obrobka, 1, licznik1 - 1) & "A" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                        Else
                            ' At position 1 there is no prefix, so the letter is joined directly
                            ' to the remaining seven characters.
                            Karta = "A" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                        End If
                    Else
                        If mystring = "b" Then
                            If licznik1 > 1 Then
                                Karta = VB.Mid(obrobka, 1, licznik1 - 1) & "B" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                            Else
                                Karta = "B" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                            End If
                        Else
                            If mystring = "c" Then
                                If licznik1 > 1 Then
                                    Karta = VB.Mid(obrobka, 1, licznik1 - 1) & "C" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                Else
                                    Karta = "C" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                End If
                            Else
                                If mystring = "d" Then
                                    If licznik1 > 1 Then
                                        Karta = VB.Mid(obrobka, 1, licznik1 - 1) & "D" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                    Else
                                        Karta = "D" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                    End If
                                Else
                                    If mystring = "e" Then
                                        If licznik1 > 1 Then
                                            Karta = VB.Mid(obrobka, 1, licznik1 - 1) & "E" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                        Else
                                            Karta = "E" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                        End If
                                    Else
                                        If mystring = "f" Then
                                            If licznik1 > 1 Then
                                                Karta = VB.Mid(obrobka, 1, licznik1 - 1) & "F" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                            Else
                                                Karta = "F" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                            End If
                                        Else
                                            ' Any character outside 0 to 9, A to F and a to f
                                            ' stops the save with this message.
                                            MsgBox("Dopuszczalne znaki 0,1,2,3,4,5,6,7,8,9,A,B,C,D,E,F", MsgBoxStyle.Critical, "Zalvanix")
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                licznik1 = licznik1 + 1
            End While
        Else
            ' A 14-character number goes through the same accept, replace or reject checks over
            ' positions 1 to 14.
            If Microsoft.VisualBasic.Len(obrobka) = 14 Then
                licznik1 = 1
                While licznik1 < 15
                    Dim mystring As String
                    mystring = VB.Mid(obrobka, licznik1, 1)

                    If mystring = "0" Or mystring = "1" Or mystring = "2" Or mystring = "3" Or mystring = "4" Or mystring = "5" Or _
                           mystring = "6" Or mystring = "7" Or mystring = "8" Or mystring = "9" Or mystring = "A" Or mystring = "B" Or _
                            mystring = "C" Or mystring = "D" Or mystring = "E" Or mystring = "F" Then

                    Else

                        If mystring = "a" Then
                            If licznik1 > 1 Then
                                Karta = VB.Mid(obrobka, 1, licznik1 - 1) & "A" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                            Else
                                Karta = "A" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                            End If
                        Else
                            If mystring = "b" Then
                                If licznik1 > 1 Then
                                    Karta = VB.Mid(obrobka, 1, licznik1 - 1) & "B" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                Else
                                    Karta = "B" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                End If
                            Else
                                If mystring = "c" Then
                                    If licznik1 > 1 Then
                                        Karta = VB.Mid(obrobka, 1, licznik1 - 1) & "C" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                    Else
                                        Karta = "C" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                    End If
                                Else
                                    If mystring = "d" Then
                                        If licznik1 > 1 Then
                                            Karta = VB.Mid(obrobka, 1, licznik1 - 1) & "D" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                        Else
                                            Karta = "D" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                        End If
                                    Else
                                        If mystring = "e" Then
                                            If licznik1 > 1 Then
                                                Karta = VB.Mid(obrobka, 1, licznik1 - 1) & "E" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                            Else
                                                Karta = "E" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                            End If
                                        Else
                                            If mystring = "f" Then
                                                If licznik1 > 1 Then
                                                    Karta = VB.Mid(obrobka, 1, licznik1 - 1) & "F" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                                Else
                                                    Karta = "F" & VB.Mid(obrobka, licznik1 + 1, 8 - licznik1)
                                                End If
                                            Else
                                                MsgBox("Dopuszczalne znaki 0,1,2,3,4,5,6,7,8,9,A,B,C,D,E,F", MsgBoxStyle.Critical, "Zalvanix")
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    licznik1 = licznik1 + 1
                End While
            Else
                MsgBox("Numer karty musi się składać z 8 lub 14 znaków", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
        End If

        ' The flag uses the strings "tak" and "nie" instead of a Boolean, and only "tak" blocks
        ' the save.
        Dim czy_duplikat As String
        czy_duplikat = "nie"

        '===[ADO sprawdzenie czy nie ma dupla KARTY===
        Dim string_sql7 As String
        Dim database_3 As ADODB.Connection
        Dim Rekord_25 As ADODB.Recordset

        ' Looks up rows whose NumKarty matches the uppercased typed number. For a number made only
        ' of hex characters, LIKE has no wildcards to expand and matches that exact number.
        string_sql7 = "SELECT * FROM hotel WHERE [NumKarty] LIKE '" & UCase(txtNumKarty.Text) & "' ORDER BY Lp"
        database_3 = New ADODB.Connection
        database_3.Open(string_bazy)
        Rekord_25 = New ADODB.Recordset
        Rekord_25.ActiveConnection = database_3
        ' The arguments 3, 3 are adOpenStatic and adLockOptimistic. A static cursor lets
        ' RecordCount below return the real number of rows.
        Rekord_25.Open(string_sql7, database_3, 3, 3)

        ' Compares the record code in txtKod with the Lp of the first matching row. If they are
        ' equal, the number belongs to the record being edited, so it is not a duplicate.
        ' Otherwise a new card is always flagged, and an edited card is flagged only when some row
        ' matched.
        If txtKod.Text = CStr(Rekord_25.Fields("Lp").Value) Then
        Else
            If Jaka_czynnosc = "nowa" Then
                czy_duplikat = "tak"
            Else
                If Rekord_25.RecordCount > 0 Then
                    czy_duplikat = "tak"
                End If
            End If
        End If

        Rekord_25.Close()
        database_3.Close()
        Rekord_25 = Nothing
        database_3 = Nothing

        If czy_duplikat = "tak" Then
            MsgBox("W wykazie jest już karta o takim numerze", MsgBoxStyle.Critical, "Zalvanix")
        Else
            If Jaka_czynnosc = "nowa" Then
                '===[ADO ]===
                Dim string_sql2 As String
                Dim database3 As ADODB.Connection
                Dim Rekord As ADODB.Recordset

                ' For a new card the whole table is opened only so that a row can be appended.
                string_sql2 = "SELECT * FROM hotel ORDER BY Lp"
                database3 = New ADODB.Connection
                database3.Open(string_bazy)
                Rekord = New ADODB.Recordset
                Rekord.ActiveConnection = database3
                Rekord.Open(string_sql2, database3, 3, 3)

                ' AddNew followed at once by Update stores an empty row, so the record exists with
                ' its Lp before any field is filled in.
                Rekord.AddNew()
                Rekord.Update()

                Rekord.Close()
                database3.Close()
            End If

            '===[wylistowanie wykazu]===
            Dim name_sql As String
            Dim database As ADODB.Connection
            Dim Rekord1 As ADODB.Recordset

            ' In edit mode the row is found by Autonumer, the Lp of the selected record. For a new
            ' card the whole table is opened, and MoveLast goes to the highest Lp, which this code
            ' treats as the row just inserted.
            name_sql = "SELECT * FROM hotel WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"
            If Jaka_czynnosc = "nowa" Then
                name_sql = "SELECT * FROM hotel ORDER BY Lp"
            End If
            database = New ADODB.Connection
            database.Open(string_bazy)
            Rekord1 = New ADODB.Recordset
            Rekord1.ActiveConnection = database
            Rekord1.Open(name_sql, database, 3, 3)
            If Jaka_czynnosc = "nowa" Then
                Rekord1.MoveLast()
            End If

            'wpisanie danych---------------------------
            Rekord1.Fields("Nazwisko").Value = edycjaNazwisko.Text
            ' The number is always stored uppercased, however it was typed.
            Rekord1.Fields("NumKarty").Value = UCase(txtNumKarty.Text)
            ' Typ becomes "G" when Karta_goscia is checked and "P" when Karta_personelu is; the
            ' check at the top guarantees one of them is set.
            If Karta_goscia.Checked = True Then
                Rekord1.Fields("Typ").Value = "G"
            Else
                If Karta_personelu.Checked = True Then
                    Rekord1.Fields("Typ").Value = "P"
                End If
            End If
            ' Every save clears Wazna, so the refreshed row below shows an empty Wazna cell.
            Rekord1.Fields("Wazna").Value = ""

            '===[ADO]===
            Rekord1.Update()

            ' Reading Lp back after Update gives the saved record's key. Autonumer and txtKod then
            ' point at that row, which the refresh below relies on.
            txtKod.Text = Rekord1.Fields("Lp").Value
            Autonumer = Rekord1.Fields("Lp").Value
            Karta = Rekord1.Fields("NumKarty").Value

            Rekord1.Close()
            database.Close()

            Klawisz_Edycja.Enabled = True
            Klawisz_Usun_karte.Enabled = True
            txtKod.Visible = True
        End If
        ' Whether the save happened or a duplicate was reported, the form returns to browse mode.
        ' The editing controls are locked and the table, search and button frames are enabled
        ' again.
        Klawisz_Czytaj_i_Szukaj.Enabled = True

        Ramka_edycja.BackColor = System.Drawing.SystemColors.Control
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
        '===[zakończenie edycja karty]===
        Jaka_czynnosc = ""
        ' Jaka_czynnosc is reset before the frame is cleared, which ends the new or edit mode that
        ' chose the branches above.
        Czyszczenie_ramki_edycja()

        'odswiezanie
        Tabela_Karty.Rows.Clear()
        ' The table is emptied and then refilled with only the row that Autonumer points to.
        Tabela_Karty.Refresh()
        '---odswiezenie karty-------
        Dim name_sql2 As String
        Dim database2 As ADODB.Connection
        Dim Rekord2 As ADODB.Recordset
        Dim P As String

        name_sql2 = "SELECT * FROM hotel WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"
        database2 = New ADODB.Connection
        database2.Open(string_bazy)
        Rekord2 = New ADODB.Recordset
        Rekord2.ActiveConnection = database2
        Rekord2.Open(name_sql2, database2, 3, 3)

        ' A Wazna of "33333333", an empty string or Null shows as a blank cell. "A" & value equals
        ' "A" both for "" and for Null, because & treats DBNull as empty.
        If Rekord2.Fields("Wazna").Value = "33333333" Then
            P = ""
        Else
            If "A" & Rekord2.Fields("Wazna").Value = "A" Then
                P = ""
            Else
                ' Any other value has its first eight characters split 4-2-2 with dashes, so
                ' "12345678" becomes "1234-56-78".
                P = Mid(Rekord2.Fields("Wazna").Value, 1, 4) & "-" & Mid(Rekord2.Fields("Wazna").Value, 5, 2) & "-" & Mid(Rekord2.Fields("Wazna").Value, 7, 2)
            End If
        End If
        Tabela_Karty.Rows.Add(Rekord2.Fields("Lp").Value, Rekord2.Fields("Nazwisko").Value, Rekord2.Fields("Typ").Value, P, Rekord2.Fields("NumKarty").Value)

        Rekord2.Close()
        database2.Close()

        ' Selected rows keep a white background, so no selection highlight appears.
        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White

        'zapisanie w regesrtow Windows doby hotelowej
        SaveSetting(My.Application.Info.Title, "Properties", "DobaHotelowa", cboDoba.Text)
        ' The cboDoba text has just been written to the registry under the application title,
        ' section "Properties", key "DobaHotelowa", and the box is then locked.
        cboDoba.Enabled = False

        ' Wpisz_wszystkie_karty runs last, after every connection opened here has been closed.
        Wpisz_wszystkie_karty()
    End Sub

    ''' <summary>
    ''' Reads a card through the USB reader routine and retries while it returns an all-zero number.
    ''' It then fills the form for that card and shows its row alone in Tabela_Karty.
    ''' </summary>
    Private Sub Klawisz_Czytaj_i_Szukaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Czytaj_i_Szukaj.Click
        On Error Resume Next
        ' Starting KartaX at 0 means that if the read leaves it unchanged, the length checks below
        ' reject it and the handler exits.
        KartaX = 0

        ' The progress bar range is 0 to 3, but each pass resets it to 0 and a retry adds 1, so it
        ' only ever shows 0 or 1.
        Tasma.Minimum = 0
        Tasma.Maximum = 3
        Tasma.Value = 1

        Dim licznik As Integer
        ' Allows at most five reads: each all-zero result decrements the counter, and the counter
        ' goes 5, 4, 3, 2, 1, 0, so the handler exits after the fifth all-zero read.
        licznik = 5

        '==powtórzenie odczyt===
tutaj:
        Call Czytnik_kart_USB_odczyt_karty()

        Tasma.Value = 0

        ' Eight or fourteen zeros count as no card, and the read is repeated after a short Sleep.
        If KartaX = "00000000" Or KartaX = "00000000000000" Then

            KartaX = ""
            licznik = licznik - 1
            Tasma.Value = Tasma.Value + 1
            If licznik = 0 Then
                Tasma.Value = 0
                Exit Sub
            End If
            Call Sleep(10)
            GoTo tutaj
        End If

        ' Values shorter than 8 characters are discarded.
        If Len(KartaX) < 8 Or KartaX = "00000000" Then
            KartaX = ""
        End If

        Tasma.Value = 0

        ' Only an 8- or 14-character value is copied into Karta; any other length ends the handler
        ' without touching the form.
        If Len(KartaX) = 8 Or Len(KartaX) = 14 Then
            Karta = KartaX
        Else
            Exit Sub
        End If

        ' Autonumer is read after this call, so the row shown is whatever Lp Autonumer holds once
        ' the call returns.
        Call Wypelnianie_rubryk_szukanie_numer_karty()

        'odswiezanie------------------
        Tabela_Karty.Rows.Clear()
        Tabela_Karty.Refresh()
        '---przegladanie karty-------
        Dim name_sql3 As String
        Dim database3 As ADODB.Connection
        Dim Rekord3 As ADODB.Recordset
        Dim P As String

        name_sql3 = "SELECT * FROM hotel WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"
        database3 = New ADODB.Connection
        database3.Open(string_bazy)
        Rekord3 = New ADODB.Recordset
        Rekord3.ActiveConnection = database3
        ' Uses the same static cursor and optimistic lock as the save handler.
        Rekord3.Open(name_sql3, database3, 3, 3)

        ' Wazna is blanked by the same rules as after saving, but any other value is shown as
        ' stored, without the dashes.
        If Rekord3.Fields("Wazna").Value = "33333333" Then
            P = ""
        Else
            If "A" & Rekord3.Fields("Wazna").Value = "A" Then
                P = ""
            Else
                P = Rekord3.Fields("Wazna").Value
            End If
        End If
        Tabela_Karty.Rows.Add(Rekord3.Fields("Lp").Value, Rekord3.Fields("Nazwisko").Value, Rekord3.Fields("Typ").Value, P, Rekord3.Fields("NumKarty").Value)

        Rekord3.Close()
        database3.Close()
        database3 = Nothing
        Rekord3 = Nothing

        ' As after saving, selected rows stay white.
        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White

    End Sub
End Class
End Namespace
