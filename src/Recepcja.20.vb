' Reads records one at a time from a device over UDP, using the device address AdresBR and port
' PortBR, and writes each valid reply to two text files. Each pass builds a 25-byte request for
' the current three-byte memory address, protects it with the CCITT routine, sends it and waits
' about two seconds for a reply starting with 0xEC. A reply whose last two bytes match the
' recomputed CRC is shown on the form and appended to the files, and the address then advances.
' Failures are reported by setting the shared Blad_Odczytu_Danych field to "tak".
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

    Private Sub Czytanie_linii_LAN_X()
        'ODCZYTANIE PRZEZ LAN
        On Error Resume Next

        ' Prefixing "a" makes both Nothing and an empty string compare equal to "a", so either one
        ' aborts before any socket work.
        If "a" & AdresBR = "a" Then MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
        If "a" & PortBR = "a" Then MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
        ' Any earlier socket is closed first, because the new UdpClient binds the same local port
        ' PortBR that is also used as the remote port below; an error here, such as Client being
        ' Nothing, is skipped by On Error Resume Next.
        Client.Close()
        Client = New System.Net.Sockets.UdpClient(CInt(PortBR))
        Tasma.Maximum = 11
        Tasma.Value = 0

        Dim sendbytes() As Byte
        Dim Suma_Odczytanych As Short
        Dim Odczytano_punktow As Short
        Dim RETRY As Integer
        Dim T1 As System.Threading.Thread
        Suma_Odczytanych = 0
        Odczytano_punktow = 10
        Blad_Odczytu_Danych = "nie"
        RETRY = 10         'ILE RAZY PRÓBOWAĆ  ODCZYTAĆ
        '-------------------------------------------
        Tasma.Maximum = 10
        Tasma.Value = CStr("0")
        ' Every call starts reading from address 0.
        Adres_HHI = CStr("0")
        Adres_HI = CStr("0")
        Adres_LO = CStr("0")
CzytajOd1:
        ' The decoded reply from the previous pass is cleared before each request, including
        ' retries of the same address.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0
        Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0
        Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = ""
        Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = ""
        Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = ""
        Przyszlo_LAN = ""
        'SPRAWDZANIE PAKIETU DANYCH
        Dim NaglowekA As String
        Dim NaglowekB As String
        Dim Dane1, Dane2, Dane3, Dane4, Dane5, Dane6, Dane7, Dane8, Dane9, Dane10 As String
        Dim Rozkaz As String
        Dim Centrala As String
        Dim Dane11, Dane12, Dane13, Dane14, CrcH, CrcL As String
        Dim AdrHHI As String
        Dim hHh, hHl As String
        ' dd12 and dd13 are the two zero bytes placed between the address and the fourteen data
        ' bytes of the request.
        Dim dd12 As String = "00"
        Dim dd13 As String = "00"
        NaglowekA = "EB"
        NaglowekB = "BB"
        Rozkaz = "58"
        Centrala = Dec_Hex(Ktora)
        AdrHHI = Dec_Hex(Adres_HHI)
        hHh = Dec_Hex(Adres_HI)
        hHl = Dec_Hex(Adres_LO)
        Dane1 = "00"
        Dane2 = "00"
        Dane3 = "00"
        Dane4 = "00"
        Dane5 = "00"
        Dane6 = "00"
        Dane7 = "00"
        Dane8 = "00"
        Dane9 = "00"
        Dane10 = "00"
        Dane11 = "00"
        Dane12 = "00"
        Dane13 = "00"
        Dane14 = "00"
        CrcH = "00"
        CrcL = "00"
        ' The request is 25 bytes: EB BB, command 58, central number, three address bytes, two
        ' zero bytes, fourteen zero data bytes and two CRC bytes, with the CRC bytes set to 00
        ' while the CRC is computed.
        LiczbaCCITTdoPoliczenia = NaglowekA & NaglowekB & Rozkaz & Centrala & AdrHHI & hHh & hHl & dd12 & dd13 & Dane1 & Dane2 & Dane3 & Dane4 & Dane5 & Dane6 & Dane7 & Dane8 & Dane9 & Dane10 & Dane11 & Dane12 & Dane13 & Dane14 & CrcH & CrcL
        ' The CRC routine takes its input from the shared LiczbaCCITTdoPoliczenia field and leaves
        ' its result in CRC_H and CRC_L.
        LICZENIE_CCITT_ZALVANIX()
        CrcH = Dec_Hex(CRC_H)
        CrcL = Dec_Hex(CRC_L)
        Me.Refresh()
        Dim dane As String
        ' Each hex pair becomes one character, and each character becomes one byte when encoded
        ' with Encoding.Default below.
        dane = Chr(Hex_Dec(NaglowekA)) & Chr(Hex_Dec(NaglowekB)) & Chr(Hex_Dec(Rozkaz)) & Chr(Hex_Dec(Centrala)) & Chr(Hex_Dec(AdrHHI)) & Chr(Hex_Dec(hHh)) & Chr(Hex_Dec(hHl)) & Chr(Hex_Dec(dd12)) & Chr(Hex_Dec(dd13)) & Chr(Hex_Dec(Dane1)) & Chr(Hex_Dec(Dane2)) & Chr(Hex_Dec(Dane3)) & Chr(Hex_Dec(Dane4)) & Chr(Hex_Dec(Dane5)) & Chr(Hex_Dec(Dane6)) & Chr(Hex_Dec(Dane7)) & Chr(Hex_Dec(Dane8)) & Chr(Hex_Dec(Dane9)) & Chr(Hex_Dec(Dane10)) & Chr(Hex_Dec(Dane11)) & Chr(Hex_Dec(Dane12)) & Chr(Hex_Dec(Dane13)) & Chr(Hex_Dec(Dane14)) & Chr(Hex_Dec(CrcH)) & Chr(Hex_Dec(CrcL))
        Dim EndPoint As New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
        Przyszlo_LAN = ""
        ' The receive thread starts before the send so an early reply is not missed; the wait loop
        ' below only watches Przyszlo_LAN.
        T1 = New System.Threading.Thread(AddressOf Receivedata)
        T1.IsBackground = True
        T1.Start()
        sendbytes = System.Text.Encoding.Default.GetBytes(dane)
        Client.Send(sendbytes, sendbytes.Length, EndPoint)
        CzasStart = Microsoft.VisualBasic.Timer
        ' Timer counts seconds since midnight; adding 86401 and taking mod 86400 keeps elapsed
        ' time positive across midnight, so the loop runs while elapsed plus one is below 3, about
        ' two seconds. Example: a start of 86399.5 and a current time of 0.5 give 2, so the loop
        ' continues.
        While (Microsoft.VisualBasic.Timer - CzasStart + 86401) Mod 86400 < 3
            ' DoEvents keeps the form responsive and lets other code update Przyszlo_LAN while
            ' this loop polls.
            System.Windows.Forms.Application.DoEvents()
            If Len(Przyszlo_LAN) > 24 Then
                ' Asc of a two-character string returns the code of its first character only, so
                ' this accepts any reply of at least 25 characters whose first byte is 0xEC.
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EC" Then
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

                    ' The reply CRC is checked the same way as the request CRC: over the first 23
                    ' bytes, with 0000 in place of the two received CRC bytes.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()
                    Exit While
                End If
            End If
        End While
        ' A match falls through to store the record. A mismatch, or a timeout with no accepted
        ' reply, resends the same address.
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
        Else
            If RETRY = 0 Then
                Blad_Odczytu_Danych = "tak"
                Exit Sub
            Else
                ' RETRY is never reset after a good reply, so the ten retries are shared by all
                ' records read in one call.
                RETRY = RETRY - 1
                Tasma.Value = Tasma.Maximum - RETRY
                Sleep(1000)
                GoTo CzytajOd1
            End If
        End If
        Tasma.Value = 0
        '--------------------------------------------------
        If Mid(Od2A, 1, 1) = "E" And Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A = "00000000000000" And Suma_Odczytanych >= CInt(DoOdczytania.Text) Then Exit Sub
        Suma_Odczytanych = Suma_Odczytanych + 1
        Odczytanych.Text = CStr(Suma_Odczytanych)
        Odczytanych.Refresh()
        txtRekord.Text = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & Od24A & Od25A
        txtRekord.Refresh()
        '---------TXT------------------------------------------
        Err.Clear()
        ' Each record is appended as one line of 50 hex characters to a daily file named after
        ' DataDzisiejsza and to tmp.txt.
        FileOpen(1, FolderPlikow & "\Rptxt\" & DataDzisiejsza & ".txt", OpenMode.Append)
        PrintLine(1, Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & Od24A & Od25A)
        FileClose(1)
        FileOpen(2, FolderPlikow & "\tmp.txt", OpenMode.Append)
        PrintLine(2, Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & Od24A & Od25A)
        FileClose(2)
        If Err.Number <> 0 Then Blad_Odczytu_Danych = "tak" : Exit Sub
        '---------TXT------------------------------------------
        If Mid(TypBR, 1, 1) = "E" Then      'esprit
            ' For devices whose TypBR starts with E, the address advances by 16 per record,
            ' carrying into Adres_HI and Adres_HHI at 256. Example: Adres_LO 240 becomes 256, so
            ' Adres_HI goes up by one and Adres_LO returns to 0.
            Adres_LO = Adres_LO + 16
            If Adres_LO = 256 Then
                Adres_HI = Adres_HI + 1
                Adres_LO = 0
                If Adres_HI = 256 Then
                    Adres_HHI = Adres_HHI + 1
                    Adres_HI = 0
                End If
            End If
            ' Address 02 00 00 is 131072, or 8192 steps of 16, and reading stops there.
            If Adres_HHI = 2 And Adres_HI = 0 And Adres_LO = 0 Then Exit Sub
        End If
        ' For other device types the address stays the same, so only the end-of-data test above
        ' ends the loop.
        GoTo CzytajOd1
    End Sub
End Class
End Namespace
