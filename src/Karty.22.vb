' Loads card event records from tmp.txt in FolderPlikow into the hotelraport table, and computes a
' 16-bit checksum over a string of character pairs. Analiza_HOTEL reads the file twice. The first
' pass counts the leading items longer than ten characters to size the Tasma progress bar. The
' second pass turns each such item starting with EB or EC into a new row, taking fields from fixed
' character positions. LICZENIE_CCITT_ZALVANIX reads LiczbaCCITTdoPoliczenia and leaves its result
' in CRC_H and CRC_L.
Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    Private Sub Analiza_HOTEL()
        ' Errors are ignored here, so a missing or unreadable file leaves the count at zero and
        ' the method returns without opening the database.
        On Error Resume Next

        Dim Connection As ADODB.Connection
        Dim RS As ADODB.Recordset
        Dim StringSQL As String
        Dim s As String
        Dim LiczbaLiniiTekstu As Integer
        LiczbaLiniiTekstu = 0
        FileOpen(1, FolderPlikow & "\tmp.txt", OpenMode.Input)
        ' Counting stops at the first item of ten characters or fewer, the same rule the import
        ' loop uses, so the bar maximum equals the number of items the import reads.
        Do
            s = ""
            Input(1, s)
            If Len(s) > 10 Then
                LiczbaLiniiTekstu = LiczbaLiniiTekstu + 1
            Else
                Exit Do
            End If
        Loop
        FileClose(1)
        If LiczbaLiniiTekstu = 0 Then Exit Sub
        On Error GoTo BladImportu
        Tasma.Minimum = 0
        Tasma.Maximum = LiczbaLiniiTekstu
        Tasma.Value = 0
        Connection = New ADODB.Connection
        Connection.Open(string_bazy)
        StringSQL = "SELECT * FROM hotelraport"
        RS = New ADODB.Recordset
        RS.ActiveConnection = Connection
        RS.Open(StringSQL, Connection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The file is reopened so that reading starts again from the beginning after the counting
        ' pass.
        FileOpen(1, FolderPlikow & "\tmp.txt", OpenMode.Input)
        Dim wiersz As String
        Do
            wiersz = ""
            ' At end of file wiersz stays empty, which ends the loop.
            If Not EOF(1) Then Input(1, wiersz)
            If Len(wiersz) > 10 Then
                ' EB items use fixed positions: Typ is characters 3–4, NrKarty is characters 7–14,
                ' and Data is "20" followed by characters 15–20, giving eight characters.
                If Mid(wiersz, 1, 2) = "EB" Then
                    RS.AddNew()
                    'Wypelnianie pol
                    RS("Typ").Value = Mid(wiersz, 3, 2)
                    RS("Linia").Value = Mid(wiersz, 5, 2)
                    RS("NrKarty").Value = Mid(wiersz, 7, 8)
                    RS("Data").Value = "20" & Mid(wiersz, 15, 6)
                    RS("Godzina").Value = Mid(wiersz, 21, 4)
                    RS("GS").Value = Mid(wiersz, 26, 1)
                    RS("Zdarz").Value = Mid(wiersz, 25, 2)
                    RS("Uwagi").Value = "0"
                    RS.Update()
                ElseIf Mid(wiersz, 1, 2) = "EC" Then
                    RS.AddNew()
                    'Wypelnianie pol
                    RS("Typ").Value = Mid(wiersz, 3, 2)
                    RS("Linia").Value = Mid(wiersz, 9, 2)
                    ' EC card numbers are 14 characters long unless characters 21–26 are "000000";
                    ' in that case only the eight characters 13–20 are stored.
                    If Mid(wiersz, 21, 6) = "000000" Then
                        RS("NrKarty").Value = Mid(wiersz, 13, 8)
                    Else
                        RS("NrKarty").Value = Mid(wiersz, 13, 14)
                    End If
                    RS("Data").Value = "20" & Mid(wiersz, 27, 6)
                    RS("Godzina").Value = Mid(wiersz, 33, 4)
                    RS("GS").Value = Mid(wiersz, 12, 1)
                    RS("Zdarz").Value = Mid(wiersz, 39, 2)
                    RS("Uwagi").Value = "0"
                    RS.Update()
                End If
                ' The bar advances for every item read, including items with other prefixes that
                ' add no row.
                Tasma.Value = Tasma.Value + 1
            Else
                Exit Do
            End If
        Loop
        RS.Close()
        Connection.Close()
        FileClose(1)
        Tasma.Value = 0
        Exit Sub
BladImportu:
        Dim Blad As String = Err.Description
        ' The description is captured first and shown later. GoTo -1 clears the active error so
        ' that Resume Next covers the cleanup calls, which may fail if the error occurred before
        ' the connection, recordset or file was opened.
        On Error GoTo -1
        On Error Resume Next
        RS.Close()
        Connection.Close()
        FileClose(1)
        Tasma.Value = 0
        Blad_Odczytu_Danych = "tak"
        MsgBox("Błąd importu: " & Blad, MsgBoxStyle.Critical, "Zalvanix")
    End Sub

    Private Sub LICZENIE_CCITT_ZALVANIX()
        On Error Resume Next
        ' The 16-bit register starts as FFFF, split into a high byte CRC_H and a low byte CRC_L.
        CRC_H = 255
        CRC_L = 255
        Dim Poz_liceznia As Short
        Dim Liczba_operacji As Short
        Dim Liczba_do_przesuniecia As String
        Dim Dlugosc As Integer
        Dlugosc = Len(LiczbaCCITTdoPoliczenia)
        Poz_liceznia = 1
        ' Each pass takes two characters. The body runs at least once and stops when the position
        ' reaches the length, so for a length of 5 the pairs at 1 and 3 are used and the last
        ' character is ignored.
        Do
            Liczba_do_przesuniecia = Mid(LiczbaCCITTdoPoliczenia, Poz_liceznia, 2)
            Liczba_do_przesuniecia = Hex_Dec(Liczba_do_przesuniecia)
            Liczba_operacji = 8
            ' Each of the eight steps shifts the register left by one. The top bit of CRC_L
            ' carries into CRC_H, and Mod 256 keeps each byte in 0–255. The new low bit of CRC_L
            ' is bit 7 of the current byte, inverted when CRC_H had its top bit set and 88 10 was
            ' XORed in first.
            Do While (Liczba_operacji > 0)
                If CRC_H > 127 Then 'CRC_H
                    CRC_H = CRC_H Xor &H88
                    CRC_L = CRC_L Xor &H10
                    If CRC_L > 127 Then ' CRC_L
                        CRC_H = CRC_H * 2 Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = CRC_H * 2 Mod 256
                    End If
                    If Liczba_do_przesuniecia > 127 Then
                        CRC_L = CRC_L * 2 Mod 256
                    Else
                        CRC_L = CRC_L * 2 Mod 256
                        CRC_L = CRC_L + 1
                    End If
                Else
                    CRC_H = CRC_H Xor &H0
                    CRC_L = CRC_L Xor &H0
                    If CRC_L > 127 Then ' CRC_L
                        CRC_H = CRC_H * 2 Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = CRC_H * 2 Mod 256
                    End If
                    If Liczba_do_przesuniecia > 127 Then
                        CRC_L = CRC_L * 2 Mod 256
                        CRC_L = CRC_L + 1
                    Else
                        CRC_L = CRC_L * 2 Mod 256
                    End If
                End If
                ' Shifting brings the byte's next lower bit into bit 7 for the next step's > 127
                ' test.
                Liczba_do_przesuniecia = Liczba_do_przesuniecia * 2 Mod 256
                Liczba_operacji = Liczba_operacji - 1
            Loop
            Poz_liceznia = Poz_liceznia + 2
        Loop Until Poz_liceznia >= Dlugosc
    End Sub

    ''' <summary>
    ''' Empty handler; entering Ramka_czytanie does nothing.
    ''' </summary>
    Private Sub Ramka_czytanie_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ramka_czytanie.Enter

    End Sub
End Class
End Namespace
