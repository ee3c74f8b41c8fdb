' Holds part of the Recepcja form: a method that copies event records from the tmp.txt file into
' the hotelraport table, and a method that sends a 25-byte frame over UDP and checks the reply
' with a CRC. The CRC method takes its input from the hex string LiczbaCCITTdoPoliczenia and
' leaves its result in CRC_H and CRC_L, so callers must set that string first and read both bytes
' right after the call. Blad_Odczytu_Danych is the shared outcome flag: the UDP method resets it
' to "nie" and sets "tak" when its retries run out, and the import sets "tak" when it fails. Both
' methods drive the Tasma progress bar and leave it at zero when they finish.
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Reads tmp.txt twice. The first pass only counts entries so the progress bar gets its
    ''' maximum, and the second pass parses each entry into a new hotelraport row. Both passes stop
    ''' at the first entry of 10 characters or fewer.
    ''' </summary>
    Private Sub Analiza_HOTEL()
        ' Errors while counting are skipped; once the import starts, an error closes the files
        ' and is reported, and Blad_Odczytu_Danych tells the caller to leave the events on a C0/CD
        ' controller.
        On Error Resume Next
        ' Counts entries longer than 10 characters up to the first short one, which also sets the
        ' range of the progress bar.
        Dim Ile_Lini As Integer
        Ile_Lini = 0
        FileOpen(1, Zmienne_publiczne.FolderPlikow & "\tmp.txt", OpenMode.Input)
        Do
            Dim Pobierz_Linie_Pliku As String = ""
            ' Under Resume Next, a read past the end of the file leaves the string empty, and the
            ' length test below then ends the loop.
            Input(1, Pobierz_Linie_Pliku)
            If Len(Pobierz_Linie_Pliku) > 10 Then
                Ile_Lini = Ile_Lini + 1
            Else
                Exit Do
            End If
        Loop
        FileClose(1)
        ' When there is nothing to import, the database connection is never opened.
        If Ile_Lini = 0 Then Exit Sub
        On Error GoTo BladImportu
        Tasma.Minimum = 0
        Tasma.Maximum = Ile_Lini
        Tasma.Value = 0
        Dim Baza_Hotel_Logow As New ADODB.Connection
        Baza_Hotel_Logow.Open(Zmienne_publiczne.string_bazy)
        Dim Instrukcja_SQL As String = "SELECT * FROM hotelraport"
        Dim Zbiot_rekordow As New ADODB.Recordset
        With Zbiot_rekordow
            .ActiveConnection = Baza_Hotel_Logow
            ' A static cursor with optimistic locking lets AddNew and Update append rows through
            ' this recordset.
            .Open(Instrukcja_SQL, Baza_Hotel_Logow, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        End With
        FileOpen(1, Zmienne_publiczne.FolderPlikow & "\tmp.txt", OpenMode.Input)
        Do
            Dim Pobierz_Linie_Pliku As String = ""
            ' The EOF check turns the end of the file into an empty string, so the length test
            ' exits the loop instead of raising an error into BladImportu.
            If Not EOF(1) Then Input(1, Pobierz_Linie_Pliku)
            If Len(Pobierz_Linie_Pliku) > 10 Then
                ' An "EB" entry uses fixed positions: chars 3-4 Typ, 5-6 Linia, 7-14 card number,
                ' 15-20 date, 21-24 time and 25-26 event code.
                If Mid(Pobierz_Linie_Pliku, 1, 2) = "EB" Then
                    Zbiot_rekordow.AddNew()
                    Zbiot_rekordow.Fields("Typ").Value = Mid(Pobierz_Linie_Pliku, 3, 2)
                    Zbiot_rekordow.Fields("Linia").Value = Mid(Pobierz_Linie_Pliku, 5, 2)
                    Zbiot_rekordow.Fields("NrKarty").Value = Mid(Pobierz_Linie_Pliku, 7, 8)
                    ' The stored date is the six file characters with "20" placed in front, giving
                    ' eight characters.
                    Zbiot_rekordow.Fields("Data").Value = "20" & Mid(Pobierz_Linie_Pliku, 15, 6)
                    Zbiot_rekordow.Fields("Godzina").Value = Mid(Pobierz_Linie_Pliku, 21, 4)
                    ' GS is char 26, the second character of the Zdarz code read on the next line,
                    ' so the two fields overlap.
                    Zbiot_rekordow.Fields("GS").Value = Mid(Pobierz_Linie_Pliku, 26, 1)
                    Zbiot_rekordow.Fields("Zdarz").Value = Mid(Pobierz_Linie_Pliku, 25, 2)
                    Zbiot_rekordow.Fields("Uwagi").Value = "0"
                    Zbiot_rekordow.Update()
                Else
                    ' An "EC" entry uses a longer layout: Linia at 9-10, GS at 12, card at 13,
                    ' date at 27-32, time at 33-36 and event code at 39-40.
                    If Mid(Pobierz_Linie_Pliku, 1, 2) = "EC" Then
                        Zbiot_rekordow.AddNew()
                        Zbiot_rekordow.Fields("Typ").Value = Mid(Pobierz_Linie_Pliku, 3, 2)
                        Zbiot_rekordow.Fields("Linia").Value = Mid(Pobierz_Linie_Pliku, 9, 2)
                        ' When chars 21-26 are "000000", only the 8-character card number at 13-20
                        ' is kept. Otherwise all 14 characters at 13-26 are stored.
                        If Mid(Pobierz_Linie_Pliku, 21, 6) = "000000" Then
                            Zbiot_rekordow.Fields("NrKarty").Value = Mid(Pobierz_Linie_Pliku, 13, 8)
                        Else
                            Zbiot_rekordow.Fields("NrKarty").Value = Mid(Pobierz_Linie_Pliku, 13, 14)
                        End If

                        Zbiot_rekordow.Fields("Data").Value = "20" & Mid(Pobierz_Linie_Pliku, 27, 6)
                        Zbiot_rekordow.Fields("Godzina").Value = Mid(Pobierz_Linie_Pliku, 33, 4)
                        Zbiot_rekordow.Fields("GS").Value = Mid(Pobierz_Linie_Pliku, 12, 1)
                        Zbiot_rekordow.Fields("Zdarz").Value = Mid(Pobierz_Linie_Pliku, 39, 2)
                        Zbiot_rekordow.Fields("Uwagi").Value = "0"
                        Zbiot_rekordow.Update()
                    End If
                End If
                ' The bar advances for every long entry, including entries with another prefix
                ' that add no row, so it stays in step with the count from the first pass.
                Tasma.Value = Tasma.Value + 1
            Else
                Exit Do
            End If

        Loop
        Zbiot_rekordow.Close()
        Baza_Hotel_Logow.Close()
        FileClose(1)
        Tasma.Value = 0
        Exit Sub
' The error handler reaches this point with the recordset, the connection or the file possibly not
' yet open.
BladImportu:
        Dim Blad As String = Err.Description
        ' Clears the active error state so the Resume Next below takes effect while inside the
        ' handler.
        On Error GoTo -1
        ' Closing an object that was never opened would raise an error again, so those errors are
        ' ignored here.
        On Error Resume Next
        Zbiot_rekordow.Close()
        Baza_Hotel_Logow.Close()
        FileClose(1)
        Tasma.Value = 0
        Blad_Odczytu_Danych = "tak"
        MsgBox("Błąd importu: " & Blad, MsgBoxStyle.Critical, "Zalvanix")
    End Sub

    ''' <summary>
    ''' Computes a 16-bit CRC over the hex string LiczbaCCITTdoPoliczenia, bit by bit, with the
    ''' register started at FFFF. Message bits are shifted in at the low end, which only gives the
    ''' final CRC when the message ends with two zero bytes. Both callers append those zero bytes.
    ''' </summary>
    Private Sub LICZENIE_CCITT_ZALVANIX()
        On Error Resume Next
        Dim Dl_CRC As Integer
        Dim Pojedyncza_Para_Znakow, JEZELI_PIERWSZY_ZNAK_STARSZY_OD_127 As Short
        Dim Zliczanie As String
        CRC_H = 255
        CRC_L = 255
        ' Pairs are read from position 1 in steps of two. A 50-character string gives 25 bytes,
        ' and the loop ends when the position reaches 51.
        Dl_CRC = Len(LiczbaCCITTdoPoliczenia)
        Pojedyncza_Para_Znakow = 1
        Do
            Zliczanie = Mid(LiczbaCCITTdoPoliczenia, Pojedyncza_Para_Znakow, 2)
            ' Zliczanie holds the current byte. Later comparisons and arithmetic convert the
            ' string to a number implicitly.
            Zliczanie = Hex_Dec(Zliczanie)
            ' Eight passes, one per bit, from the most significant bit of the byte down.
            For JEZELI_PIERWSZY_ZNAK_STARSZY_OD_127 = 8 To 1 Step -1
                ' When the top bit of the register is set, XOR with 8810 before the shift has the
                ' same effect as XOR with the polynomial 1021 after it. Example with register FFFF
                ' and first bit 1: the result is EF DE.
                If CRC_H > 127 Then
                    CRC_H = CRC_H Xor &H88
                    CRC_L = CRC_L Xor &H10
                    ' This shifts CRC_H left and moves the top bit of CRC_L into its low bit. The
                    ' XOR with 10 does not change bit 7 of CRC_L, so the test still sees the
                    ' original carry.
                    If CRC_L > 127 Then
                        CRC_H = (CRC_H * 2) Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = (CRC_H * 2) Mod 256
                    End If
                    ' In this branch the new low bit of CRC_L is the inverse of the data bit,
                    ' because the 1 from the polynomial is added in. In the branch below it equals
                    ' the data bit.
                    If Zliczanie > 127 Then
                        CRC_L = (CRC_L * 2) Mod 256
                    Else
                        CRC_L = (CRC_L * 2) Mod 256
                        CRC_L = CRC_L + 1
                    End If
                Else
                    CRC_H = CRC_H Xor &H0
                    CRC_L = CRC_L Xor &H0
                    If CRC_L > 127 Then
                        CRC_H = (CRC_H * 2) Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = (CRC_H * 2) Mod 256
                    End If
                    If Zliczanie > 127 Then
                        CRC_L = (CRC_L * 2) Mod 256
                        CRC_L = CRC_L + 1
                    Else
                        CRC_L = (CRC_L * 2) Mod 256
                    End If
                End If
                ' Shifts the byte so the next bit down becomes the one tested against 127.
                Zliczanie = (Zliczanie * 2) Mod 256
            Next
            ' The Do loop runs its body at least once, so an empty input still processes one pass
            ' with an empty pair.
            Pojedyncza_Para_Znakow = Pojedyncza_Para_Znakow + 2
        Loop Until Pojedyncza_Para_Znakow >= Dl_CRC
    End Sub

    ''' <summary>
    ''' Sends one request frame to AdresBR:PortBR and waits for a 25-byte reply whose CRC matches.
    ''' The whole exchange is repeated up to five times, and after that Blad_Odczytu_Danych is set
    ''' to "tak".
    ''' </summary>
    Private Sub Wpisz_na_adresie_HOTELE()
        On Error Resume Next
        Dim Pakiet_informacji_UDP As String
        Dim Komunikat_do_wysłania_UDP() As Byte
        Dim Poprzednie_cykle As Integer
        Dim WatekWindows As Threading.Thread
        Dim TrasaDocelowa As System.Net.IPEndPoint

        ' Prefixing "a" makes an empty value and Nothing both compare equal to "a", so either one
        ' stops the send.
        If "a" & AdresBR = "a" Then
            MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        If "a" & PortBR = "a" Then
            MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        Zmienne_publiczne.Client.Close()
        ' The new client is bound locally to the same port number that the frame is sent to.
        Zmienne_publiczne.Client = New Net.Sockets.UdpClient(CInt(PortBR))
        Blad_Odczytu_Danych = "nie"
        ' The counter starts at 4 and is checked before each decrement, so it reads 4, 3, 2, 1, 0
        ' across five failed attempts before the method gives up.
        Poprzednie_cykle = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
        Do
            ' The fields of the previous reply are cleared on each attempt, so an old reply cannot
            ' pass the CRC check below.
            Od1 = 0
            Od2 = 0
            Od3 = 0
            Od4 = 0
            Od5 = 0
            Od6 = 0
            Od7 = 0
            Od8 = 0
            Od9 = 0
            Od10 = 0
            Od11 = 0
            Od12 = 0
            Od13 = 0
            Od14 = 0
            Od15 = 0
            Od16 = 0
            Od17 = 0
            Od18 = 0
            Od19 = 0
            Od20 = 0
            Od21 = 0
            Od22 = 0
            Od23 = 0
            Od24 = 0
            Od25 = 0
            Od1A = ""
            Od2A = ""
            Od3A = ""
            Od4A = ""
            Od5A = ""
            Od6A = ""
            Od7A = ""
            Od8A = ""
            Od9A = ""
            Od10A = ""
            Od11A = ""
            Od12A = ""
            Od13A = ""
            Od14A = ""
            Od15A = ""
            Od16A = ""
            Od17A = ""
            Od18A = ""
            Od19A = ""
            Od20A = ""
            Od21A = ""
            Od22A = ""
            Od23A = ""
            Od24A = ""
            Od25A = ""
            Dim Poczatek_wiad, Adres_Dod, H1, H2, H3, H4 As String
            Dim prefik, dl, rozk, pol, part1, part2, part3, part4 As String
            Dim byte1, byte2, byte3, byte4, byte5, byte6, byte7, byte8, byte9 As String
            Dim CRCH, CRCL As String
            ' The frame has 25 bytes as hex pairs: EB, BB, 56, Ktora, AdrHI, AdrLO, four card
            ' bytes, nine zero bytes, four zero parts and a two-byte CRC.
            Poczatek_wiad = "EB"
            Adres_Dod = "BB"
            prefik = "56"
            dl = Dec_Hex(Ktora)
            rozk = Dec_Hex(AdrHI)
            pol = Dec_Hex(AdrLO)
            ' Karta is read as eight hex characters, which give four bytes.
            H1 = Mid(Karta, 1, 2)
            H2 = Mid(Karta, 3, 2)
            H3 = Mid(Karta, 5, 2)
            H4 = Mid(Karta, 7, 2)
            byte1 = "00"
            byte2 = "00"
            byte3 = "00"
            byte4 = "00"
            byte5 = "00"
            byte6 = "00"
            byte7 = "00"
            byte8 = "00"
            byte9 = "00"
            part1 = "00"
            part2 = "00"
            part3 = "00"
            part4 = "00"
            ' The CRC bytes are "00" while the CRC is computed, which supplies the two trailing
            ' zero bytes that LICZENIE_CCITT_ZALVANIX needs.
            CRCH = "00"
            CRCL = "00"

            LiczbaCCITTdoPoliczenia = Poczatek_wiad & Adres_Dod & prefik & dl & rozk & pol & H1 & H2 & H3 & H4 & byte1 & byte2 & byte3 & byte4 &
            byte5 & byte6 & byte7 & byte8 & byte9 & part1 & part2 & part3 & part4 & CRCH & CRCL
            LICZENIE_CCITT_ZALVANIX()
            ' The computed CRC then replaces the zero placeholders in the frame that is sent.
            CRCH = Dec_Hex(CRC_H)
            CRCL = Dec_Hex(CRC_L)
            Me.Refresh()
            Tasma.Value = 2
            ' Each hex pair becomes one character. GetBytes below turns the resulting string into
            ' the datagram bytes.
            Pakiet_informacji_UDP = Chr(Hex_Dec(Poczatek_wiad)) & Chr(Hex_Dec(Adres_Dod)) & Chr(Hex_Dec(prefik)) & Chr(Hex_Dec(dl)) & Chr(Hex_Dec(rozk)) & Chr(Hex_Dec(pol)) & Chr(Hex_Dec(H1)) & Chr(Hex_Dec(H2)) & Chr(Hex_Dec(H3)) _
                & Chr(Hex_Dec(H4)) & Chr(Hex_Dec(byte1)) & Chr(Hex_Dec(byte2)) & Chr(Hex_Dec(byte3)) & Chr(Hex_Dec(byte4)) & Chr(Hex_Dec(byte5)) _
                & Chr(Hex_Dec(byte6)) & Chr(Hex_Dec(byte7)) & Chr(Hex_Dec(byte8)) & Chr(Hex_Dec(byte9)) & Chr(Hex_Dec(part1)) & Chr(Hex_Dec(part2)) & Chr(Hex_Dec(part3)) & Chr(Hex_Dec(part4)) & Chr(Hex_Dec(CRCH)) & Chr(Hex_Dec(CRCL))
            ' Przyszlo_LAN is emptied and the receive thread is started before Send, so the loop
            ' below only reacts to text that arrives after this attempt.
            Przyszlo_LAN = ""
            TrasaDocelowa = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
            WatekWindows = New Threading.Thread(AddressOf Receivedata)
            WatekWindows.IsBackground = True
            WatekWindows.Start()
            Komunikat_do_wysłania_UDP = System.Text.Encoding.Default.GetBytes(Pakiet_informacji_UDP)
            Zmienne_publiczne.Client.Send(Komunikat_do_wysłania_UDP, Komunikat_do_wysłania_UDP.Length, TrasaDocelowa)


            'automatyczne liczenie cykli po czasie
            CzasStart = DateAndTime.Timer
            ' Timer counts seconds since midnight, and the +86401 Mod 86400 keeps the difference
            ' positive across midnight. Because of the extra 1, the wait ends after about 2
            ' seconds of elapsed time, not 3.
            Do Until (DateAndTime.Timer - CzasStart + 86401) Mod 86400 >= 3
                ' DoEvents keeps the form responsive while the loop polls.
                Application.DoEvents()
                ' A reply is accepted only if it has at least 25 characters and its first
                ' character has code EB.
                If Len(Przyszlo_LAN) > 24 Then
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then
                        Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1)))
                        Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1)))
                        Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1)))
                        Od4A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1)))
                        Od5A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1)))
                        Od6A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1)))
                        Od7A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1)))
                        Od8A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1)))
                        Od9A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1)))
                        Od10A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1)))
                        Od11A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1)))
                        Od12A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1)))
                        Od13A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1)))
                        Od14A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1)))
                        Od15A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1)))
                        Od16A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1)))
                        Od17A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1)))
                        Od18A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1)))
                        Od19A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1)))
                        Od20A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1)))
                        Od21A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1)))
                        Od22A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1)))
                        Od23A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1)))
                        Od24A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1)))
                        Od25A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1)))
                        Od1 = Hex_Dec(Od1A)
                        Od2 = Hex_Dec(Od2A)
                        Od3 = Hex_Dec(Od3A)
                        Od4 = Hex_Dec(Od4A)
                        Od5 = Hex_Dec(Od5A)
                        Od6 = Hex_Dec(Od6A)
                        Od7 = Hex_Dec(Od7A)
                        Od8 = Hex_Dec(Od8A)
                        Od9 = Hex_Dec(Od9A)
                        Od10 = Hex_Dec(Od10A)
                        Od11 = Hex_Dec(Od11A)
                        Od12 = Hex_Dec(Od12A)
                        Od13 = Hex_Dec(Od13A)
                        Od14 = Hex_Dec(Od14A)
                        Od15 = Hex_Dec(Od15A)
                        Od16 = Hex_Dec(Od16A)
                        Od17 = Hex_Dec(Od17A)
                        Od18 = Hex_Dec(Od18A)
                        Od19 = Hex_Dec(Od19A)
                        Od20 = Hex_Dec(Od20A)
                        Od21 = Hex_Dec(Od21A)
                        Od22 = Hex_Dec(Od22A)
                        Od23 = Hex_Dec(Od23A)
                        Od24 = Hex_Dec(Od24A)
                        Od25 = Hex_Dec(Od25A)
                        ' The CRC is computed over the first 23 reply bytes followed by two zero
                        ' bytes. For an intact reply, the result equals bytes 24 and 25.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A _
                        & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ZALVANIX()
                        ' This leaves only the wait loop. The CRC comparison that follows decides
                        ' whether the attempt succeeded.
                        Exit Do
                    End If
                End If
            Loop
            ' On a match the method leaves with Blad_Odczytu_Danych still "nie".
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then Exit Do
            If Poprzednie_cykle = 0 Then
                'ilość powtórzeń wyszła
                Blad_Odczytu_Danych = "tak"
                Exit Do
            Else
                Poprzednie_cykle = Poprzednie_cykle - 1
            End If
            ' The bar shows failed attempts: after the first failure the counter is 3 and the bar
            ' shows 1.
            Tasma.Value = Tasma.Maximum - Poprzednie_cykle
            Sleep(500)
        Loop
        Tasma.Value = 0
    End Sub

End Class
End Namespace
