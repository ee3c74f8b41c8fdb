' Helper routines on the Karty form convert between two-character hex strings, eight-character bit
' strings and numbers, strip non-digits from text, and run a 16-bit shift-register checksum. The
' two checksum routines share the form fields CRC_H and CRC_L. Each one resets both to 255 and
' reads its input two hex characters at a time through Hex_Dec. It then shifts every bit through
' the pair and leaves the result in those fields, so a caller reads them after the run and before
' the next one overwrites them. LICZENIE_CCITT formats the values S1 to S16 itself, while
' LICZENIE_CCITT_HEX takes the ready strings Od1A to Od16A. The clear button handler resets the
' edit frame, the room table, the grid selection look and three form-level fields.
Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    '-----------zmienne lokalne-------------
    '---------------------------------------

    '----View w Hex---
    '-----------------

    '--sumy kontrolne--

    '---------funkcje systemowe------------
    '---------------------------------------
    Function Przeksztalcenie_Hex_na_Bity(ByVal Bajt As Object) As Object
        ' Turns a hex byte string into eight 0/1 characters, high nibble first, by matching each
        ' of the first two characters against uppercase 0–F; "A5" gives "1010" then "0101", i.e.
        ' "10100101". Characters past the second are never read.
        On Error Resume Next 'oprogramowanie błędów
        ' Stasz starts as eight zeros; if the first character matches none of 0–F it stays that
        ' way and the second nibble is still appended, giving twelve characters.
        Dim Stasz As String = "00000000"
        ' Empty input becomes "00" (all zero bits) and a single character gets a leading zero, so
        ' "5" yields "00000101".
        If Len(Bajt) = 0 Then
            Bajt = "00"
        Else
            If Len(Bajt) = 1 Then
                Bajt = "0" & Bajt
            End If
        End If
        '-------Pierwsza liczba-------
        If Mid(Bajt, 1, 1) = "0" Then
            ' The first nibble replaces the default string instead of appending to it.
            Stasz = "0000"
        Else
            If Mid(Bajt, 1, 1) = "1" Then
                Stasz = "0001"
            Else
                If Mid(Bajt, 1, 1) = "2" Then
                    Stasz = "0010"
                Else
                    If Mid(Bajt, 1, 1) = "3" Then
                        Stasz = "0011"
                    Else
                        If Mid(Bajt, 1, 1) = "4" Then
                            Stasz = "0100"
                        Else
                            If Mid(Bajt, 1, 1) = "5" Then
                                Stasz = "0101"
                            Else
                                If Mid(Bajt, 1, 1) = "6" Then
                                    Stasz = "0110"
                                Else
                                    If Mid(Bajt, 1, 1) = "7" Then
                                        Stasz = "0111"
                                    Else
                                        If Mid(Bajt, 1, 1) = "8" Then
                                            Stasz = "1000"
                                        Else
                                            If Mid(Bajt, 1, 1) = "9" Then
                                                Stasz = "1001"
                                            Else
                                                If Mid(Bajt, 1, 1) = "A" Then
                                                    Stasz = "1010"
                                                Else
                                                    If Mid(Bajt, 1, 1) = "B" Then
                                                        Stasz = "1011"
                                                    Else
                                                        If Mid(Bajt, 1, 1) = "C" Then
                                                            Stasz = "1100"
                                                        Else
                                                            If Mid(Bajt, 1, 1) = "D" Then
                                                                Stasz = "1101"
                                                            Else
                                                                If Mid(Bajt, 1, 1) = "E" Then
                                                                    Stasz = "1110"
                                                                Else
                                                                    If Mid(Bajt, 1, 1) = "F" Then
                                                                        Stasz = "1111"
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

        '-------Druga liczba-------
        If Mid(Bajt, 2, 1) = "0" Then
            ' The second nibble is appended with +=; if the second character is not 0–F nothing is
            ' added.
            Stasz += "0000"
        Else
            If Mid(Bajt, 2, 1) = "1" Then
                Stasz += "0001"
            Else
                If Mid(Bajt, 2, 1) = "2" Then
                    Stasz += "0010"
                Else
                    If Mid(Bajt, 2, 1) = "3" Then
                        Stasz += "0011"
                    Else
                        If Mid(Bajt, 2, 1) = "4" Then
                            Stasz += "0100"
                        Else
                            If Mid(Bajt, 2, 1) = "5" Then
                                Stasz += "0101"
                            Else
                                If Mid(Bajt, 2, 1) = "6" Then
                                    Stasz += "0110"
                                Else
                                    If Mid(Bajt, 2, 1) = "7" Then
                                        Stasz += "0111"
                                    Else
                                        If Mid(Bajt, 2, 1) = "8" Then
                                            Stasz += "1000"
                                        Else
                                            If Mid(Bajt, 2, 1) = "9" Then
                                                Stasz += "1001"
                                            Else
                                                If Mid(Bajt, 2, 1) = "A" Then
                                                    Stasz += "1010"
                                                Else
                                                    If Mid(Bajt, 2, 1) = "B" Then
                                                        Stasz += "1011"
                                                    Else
                                                        If Mid(Bajt, 2, 1) = "C" Then
                                                            Stasz += "1100"
                                                        Else
                                                            If Mid(Bajt, 2, 1) = "D" Then
                                                                Stasz += "1101"
                                                            Else
                                                                If Mid(Bajt, 2, 1) = "E" Then
                                                                    Stasz += "1110"
                                                                Else
                                                                    If Mid(Bajt, 2, 1) = "F" Then
                                                                        Stasz += "1111"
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
        Return Stasz
    End Function
    ''' <summary>
    ''' Reverse of Przeksztalcenie_Hex_na_Bity: positions 1 to 8 weigh 128 down to 1 and only "1"
    ''' characters count, so "10100101" sums to 128+32+4+1 = 165 and returns "A5".
    ''' </summary>
    Function Przeksztalcenie_Bity_na_Hex(ByVal Bity As Object) As Object
        Dim SUM_A As String = "00"
        Dim SUM_I As Integer = "0"
        ' Any character other than "1", and any position past the end of a shorter string, counts
        ' as 0, so "101" gives 128+32 = 160, returned as "A0".
        If Mid(Bity, 8, 1) = "1" Then : SUM_I += 1 : End If
        If Mid(Bity, 7, 1) = "1" Then : SUM_I += 2 : End If
        If Mid(Bity, 6, 1) = "1" Then : SUM_I += 4 : End If
        If Mid(Bity, 5, 1) = "1" Then : SUM_I += 8 : End If
        If Mid(Bity, 4, 1) = "1" Then : SUM_I += 16 : End If
        If Mid(Bity, 3, 1) = "1" Then : SUM_I += 32 : End If
        If Mid(Bity, 2, 1) = "1" Then : SUM_I += 64 : End If
        If Mid(Bity, 1, 1) = "1" Then : SUM_I += 128 : End If
        SUM_A = Hex(SUM_I)
        ' Hex gives one digit below 16, so 5 becomes "05"; the sum never exceeds 255, so two
        ' digits always suffice.
        If Len(SUM_A) < 2 Then : SUM_A = "0" & SUM_A : End If
        Return SUM_A
    End Function
    ''' <summary>
    ''' Formats a number as hex with at least two digits, e.g. 10 gives "0A"; nothing truncates
    ''' larger values, so 256 comes back as "100".
    ''' </summary>
    Function Dec_Hex(ByVal Znak As Object) As Object
        On Error Resume Next 'oprogramowanie błędów
        Dim Sumeczka As String
        Sumeczka = Hex(Znak)
        If Len(Sumeczka) < 2 Then : Sumeczka = "0" & Sumeczka : End If
        Return Sumeczka
    End Function
    ''' <summary>
    ''' Converts up to two uppercase hex characters to their value: digits stay as text, A–F become
    ''' "10"–"15", and the result is first*16+second, so "A5" gives 10*16+5 = 165 and "1F" gives 31.
    ''' </summary>
    Function Hex_Dec(ByVal Znak As Object) As Object
        On Error Resume Next 'oprogramowanie błędów
        ' Sumeczka starts at 0 and is returned unchanged for empty input; with errors resumed, a
        ' character that is neither a digit nor uppercase A–F makes the conversion fail and the 0
        ' is kept.
        Dim Sumeczka As Int16 = 0
        Dim Przetwarzanie1, Przetwarzanie2 As String
        If Len(Znak) > 1 Then
            Przetwarzanie1 = Mid(Znak, 1, 1)
            '----------Mnożenie--------
            'Skrypt zamiany Hex na Dec
            If Przetwarzanie1 = "A" Then
                Przetwarzanie1 = 10
            Else
                If Przetwarzanie1 = "B" Then
                    Przetwarzanie1 = 11
                Else
                    If Przetwarzanie1 = "C" Then
                        Przetwarzanie1 = 12
                    Else
                        If Przetwarzanie1 = "D" Then
                            Przetwarzanie1 = 13
                        Else
                            If Przetwarzanie1 = "E" Then
                                Przetwarzanie1 = 14
                            Else
                                If Przetwarzanie1 = "F" Then
                                    Przetwarzanie1 = 15
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Przetwarzanie2 = Mid(Znak, 2, 1)
            If Przetwarzanie2 = "A" Then
                Przetwarzanie2 = 10
            Else
                If Przetwarzanie2 = "B" Then
                    Przetwarzanie2 = 11
                Else
                    If Przetwarzanie2 = "C" Then
                        Przetwarzanie2 = 12
                    Else
                        If Przetwarzanie2 = "D" Then
                            Przetwarzanie2 = 13
                        Else
                            If Przetwarzanie2 = "E" Then
                                Przetwarzanie2 = 14
                            Else
                                If Przetwarzanie2 = "F" Then
                                    Przetwarzanie2 = 15
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Both operands are strings here; Visual Basic converts them to numbers for * and +,
            ' and the sum is stored in the Int16.
            Sumeczka = Przetwarzanie1 * 16 + Przetwarzanie2
        Else
            ' A single character is read as the low nibble alone, so "B" gives 11 and "7" gives 7.
            If Len(Znak) = 1 Then
                Przetwarzanie2 = Znak
                If Przetwarzanie2 = "A" Then
                    Przetwarzanie2 = 10
                Else
                    If Przetwarzanie2 = "B" Then
                        Przetwarzanie2 = 11
                    Else
                        If Przetwarzanie2 = "C" Then
                            Przetwarzanie2 = 12
                        Else
                            If Przetwarzanie2 = "D" Then
                                Przetwarzanie2 = 13
                            Else
                                If Przetwarzanie2 = "E" Then
                                    Przetwarzanie2 = 14
                                Else
                                    If Przetwarzanie2 = "F" Then
                                        Przetwarzanie2 = 15
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                Sumeczka = Przetwarzanie2
            Else
                If Len(Znak) = 0 Then : Sumeczka = 0 : End If
            End If
        End If
        Return Sumeczka
    End Function
    ''' <summary>
    ''' Keeps only the characters 0–9 in their order and returns them as a string, not a number;
    ''' "12a-3" gives "123" and input without digits gives an empty string.
    ''' </summary>
    Function Przekszatalcanie_w_liczbe(ByVal Znak As Object) As Object
        On Error Resume Next 'oprogramowanie błędów
        Dim Skrypt As String = "" : Dim Licznik As Integer = 0
        Dim Numer As String
        Dim Liczba As Integer = 0
        Numer = ""
        Liczba = Len(Znak)
        For Licznik = 1 To Liczba
            Numer = Mid(Znak, Licznik, 1)
            If Numer = "0" Or Numer = "1" Or Numer = "2" Or Numer = "3" Or Numer = "4" Or Numer = "5" Or Numer = "6" Or Numer = "7" Or Numer = "8" Or Numer = "9" Then
                Skrypt = Skrypt + Numer
            End If
        Next
        Return Skrypt
    End Function
    '============Inne skrypty================
    Private Sub LICZENIE_CCITT()
        ' Runs the checksum over S1 to S16: each value is written as hex, the pairs are joined,
        ' two zero bytes are added, and every byte is shifted bit by bit through CRC_H and CRC_L,
        ' where the result stays.
        On Error Resume Next
        Dim Rozklad, Pozycja As Int16
        Dim ROZMIAR_NAPISU As Integer
        Dim Nic_Hex1, Nic_Hex2, Nic_Hex3, Nic_Hex4, Nic_Hex5, Nic_Hex6, Nic_Hex7, Nic_Hex8, Nic_Hex9, Nic_Hex10, Nic_Hex11 As String
        Dim Nic_Hex12, Nic_Hex13, Nic_Hex14, Nic_Hex15, Nic_Hex16 As String
        'Start skryptu--------------
        Nic_Hex1 = Hex(S1) : If Len(Nic_Hex1) < 2 Then : Nic_Hex1 = "0" & Nic_Hex1 : End If
        ' Padding keeps each value to exactly one two-character pair while it lies in 0 to 255,
        ' which the pair-by-pair reading below relies on.
        Nic_Hex2 = Hex(S2) : If Len(Nic_Hex2) < 2 Then : Nic_Hex2 = "0" & Nic_Hex2 : End If
        Nic_Hex3 = Hex(S3) : If Len(Nic_Hex3) < 2 Then : Nic_Hex3 = "0" & Nic_Hex3 : End If
        Nic_Hex4 = Hex(S4) : If Len(Nic_Hex4) < 2 Then : Nic_Hex4 = "0" & Nic_Hex4 : End If
        Nic_Hex5 = Hex(S5) : If Len(Nic_Hex5) < 2 Then : Nic_Hex5 = "0" & Nic_Hex5 : End If
        Nic_Hex6 = Hex(S6) : If Len(Nic_Hex6) < 2 Then : Nic_Hex6 = "0" & Nic_Hex6 : End If
        Nic_Hex7 = Hex(S7) : If Len(Nic_Hex7) < 2 Then : Nic_Hex7 = "0" & Nic_Hex7 : End If
        Nic_Hex8 = Hex(S8) : If Len(Nic_Hex8) < 2 Then : Nic_Hex8 = "0" & Nic_Hex8 : End If
        Nic_Hex9 = Hex(S9) : If Len(Nic_Hex9) < 2 Then : Nic_Hex9 = "0" & Nic_Hex9 : End If
        Nic_Hex10 = Hex(S10) : If Len(Nic_Hex10) < 2 Then : Nic_Hex10 = "0" & Nic_Hex10 : End If
        Nic_Hex11 = Hex(S11) : If Len(Nic_Hex11) < 2 Then : Nic_Hex11 = "0" & Nic_Hex11 : End If
        Nic_Hex12 = Hex(S12) : If Len(Nic_Hex12) < 2 Then : Nic_Hex12 = "0" & Nic_Hex12 : End If
        Nic_Hex13 = Hex(S13) : If Len(Nic_Hex13) < 2 Then : Nic_Hex13 = "0" & Nic_Hex13 : End If
        Nic_Hex14 = Hex(S14) : If Len(Nic_Hex14) < 2 Then : Nic_Hex14 = "0" & Nic_Hex14 : End If
        Nic_Hex15 = Hex(S15) : If Len(Nic_Hex15) < 2 Then : Nic_Hex15 = "0" & Nic_Hex15 : End If
        Nic_Hex16 = Hex(S16) : If Len(Nic_Hex16) < 2 Then : Nic_Hex16 = "0" & Nic_Hex16 : End If

        Dim JAKIS, JAKIS1 As String
        ' Sixteen two-digit values make JAKIS 32 characters long.
        JAKIS = Nic_Hex1 & Nic_Hex2 & Nic_Hex3 & Nic_Hex4 & Nic_Hex5 & Nic_Hex6 & Nic_Hex7 & Nic_Hex8 & Nic_Hex9 & Nic_Hex10 & Nic_Hex11 & Nic_Hex12 & Nic_Hex13 & Nic_Hex14 & Nic_Hex15 & Nic_Hex16

        '--zerowanie sumy kontrolnej
        CRC_H = 255 : CRC_L = 255 : JAKIS = JAKIS & "0000"
        'zamiana i dodanie bitow kontrolnych
        ROZMIAR_NAPISU = Len(JAKIS)
        ' With "0000" added the string has 36 characters, i.e. 18 pairs; Rozklad steps 1, 3, …, 35
        ' and the jump below stops at 37.
        Rozklad = 1
Petla1:
        ' JAKIS1 is a String, so the value from Hex_Dec is held as decimal text and converted back
        ' for each comparison and product below.
        JAKIS1 = Mid(JAKIS, Rozklad, 2)
        JAKIS1 = Hex_Dec(JAKIS1)
        ' Eight rounds take the byte's bits from the top down, one per round.
        Pozycja = 8
        While Pozycja > 0
            '-------Kompresja bajtu---------
            If CRC_H > 127 Then
                CRC_H = CRC_H Xor 136
                CRC_L = CRC_L Xor 16
                ' Shifting is done as *2 Mod 256, and CRC_L's top bit, tested before CRC_L shifts,
                ' is carried into CRC_H's low bit, so the two bytes act as one 16-bit register;
                ' the XOR with 16 never touches that top bit.
                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If
                ' In this branch CRC_L takes a low bit of 1 when the data bit is 0 and 0 when it
                ' is 1, the reverse of the branch below.
                If JAKIS1 > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                    CRC_L = CRC_L + 1
                End If
            Else
                ' Xor 0 leaves both bytes unchanged; this branch only shifts, carrying CRC_L's top
                ' bit into CRC_H and the data's top bit into CRC_L.
                CRC_H = CRC_H Xor 0
                CRC_L = CRC_L Xor 0
                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If
                If JAKIS1 > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                    CRC_L = CRC_L + 1
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                End If
            End If

            ' Shifting the data byte left brings its next bit into the top position tested in the
            ' next round.
            JAKIS1 = (JAKIS1 * 2) Mod 256
            Pozycja = Pozycja - 1
        End While
        '----przedluz zakres-----
        Rozklad = Rozklad + 2
        ' The byte loop is closed with GoTo; Rozklad only grows, so it ends after the last pair.
        If Rozklad < ROZMIAR_NAPISU Then : GoTo Petla1 : End If

        Exit Sub
    End Sub
    ''' <summary>
    ''' Same register steps as LICZENIE_CCITT, but the input is Od1A to Od16A joined as they are,
    ''' with no padding, so each must already be two uppercase hex characters for the pairs to line
    ''' up and for Hex_Dec to read them.
    ''' </summary>
    Private Sub LICZENIE_CCITT_HEX()
        On Error Resume Next
        Dim Rozklad, Pozycja As Int16
        Dim ROZMIAR_NAPISU As Integer
        Dim JAKIS, JAKIS1 As String

        ' Sixteen two-character strings give 32 characters; with "0000" added, 18 pairs are read.
        JAKIS = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A
        '--zerowanie sumy kontrolnej
        CRC_H = 255 : CRC_L = 255 : JAKIS = JAKIS & "0000"
        'zamiana i dodanie bitow kontrolnych
        ROZMIAR_NAPISU = Len(JAKIS)
        Rozklad = 1
Petla12:
        JAKIS1 = Mid(JAKIS, Rozklad, 2)
        JAKIS1 = Hex_Dec(JAKIS1)
        Pozycja = 8
        While Pozycja > 0
            '-------Kompresja bajtu---------
            If CRC_H > 127 Then
                CRC_H = CRC_H Xor 136
                CRC_L = CRC_L Xor 16
                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If
                If JAKIS1 > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                    CRC_L = CRC_L + 1
                End If
            Else
                CRC_H = CRC_H Xor 0
                CRC_L = CRC_L Xor 0
                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If
                If JAKIS1 > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                    CRC_L = CRC_L + 1
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                End If
            End If
            JAKIS1 = (JAKIS1 * 2) Mod 256
            Pozycja = Pozycja - 1
        End While
        '----przedluz zakres-----
        Rozklad = Rozklad + 2
        ' Repeats until every pair, the two zero bytes included, has gone through its eight
        ' rounds.
        If Rozklad < ROZMIAR_NAPISU Then : GoTo Petla12 : End If

        Exit Sub
    End Sub
    ''' <summary>
    ''' Puts the form back to its starting editing state: the check and new-entry buttons are
    ''' enabled again, the edit frame is cleared and the room-name table is reloaded.
    ''' </summary>
    Private Sub Klawisz_Wyczysc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Wyczysc.Click
        'usunięcie znacznika koloru zaznaczenia
        Klawisz_Sprawdz_karte.Enabled = True
        Klawisz_Nowa_pozycja.Enabled = True
        Call Czyszczenie_ramki_edycja() 'wywołanie czyszczenia edycji
        Call Wpisz_nazwy_pokoi() 'wywołanie tabeli z nazwami pokoi
        ' A white selection background makes any row still selected in either grid look
        ' unselected.
        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White : Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White
        ' Refresh repaints the form at once so the cleared state shows before the handler
        ' finishes.
        Me.Refresh()
        ' Ktora, KtoryGS and Autonumer are set to fixed all-nines values of three, two and five
        ' digits, which any later reader of these fields sees after a clear.
        Ktora = "999"
        KtoryGS = "99"
        Autonumer = "99999"
        ' Both grids go back to single-row selection.
        Tabela_Karty.MultiSelect = False : Tabela_Pokoje.MultiSelect = False
    End Sub

End Class
End Namespace
