' Sends an 18-byte query frame over UDP to AdresBR on port 1007 and waits for a reply in
' Przyszlo_LAN. The reply is scanned for a three-byte marker followed by 36 bytes, which become
' the values Od1 to Od18. The frame's last two bytes come from LICZENIE_CCITT through the shared
' CRC_H and CRC_L fields, and LICZENIE_CCITT_HEX sets them again before the reply is checked.
' Blad_Odczytu_Danych ends as "nie" on success or "tak" after repeated failures.
Imports System.Net
Imports System.Net.Sockets

Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    Private Sub Co_na_adresie_LAN()
        ' A runtime error, such as an unparsable AdresBR or a failed Send, moves on to the next
        ' statement, so a broken attempt just times out and counts as a failure.
        On Error Resume Next

        Client.Close()
        ' The old client is closed first because binding local port 1007 fails while another open
        ' socket still holds it.
        Client = New UdpClient(1007)
        Dim SendBytes As [Byte]()
        Blad_Odczytu_Danych = "nie"
        ' licz counts failed attempts and is checked before it is increased. Failures at licz 0, 1
        ' and 2 retry, and the fourth failure, at licz 3, gives up, so at most four frames are
        ' sent.
        Dim licz As Integer = "0"
        Do
            ' Each attempt clears all parsed values and the receive buffer, so data from an
            ' earlier attempt cannot pass the check.
            Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0
            Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0
            Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = ""
            Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = ""
            Przyszlo_LAN = ""

            S1 = 235 : S2 = 187 : S3 = 182 : S4 = Ktora : S5 = 0 : S6 = 0 : S7 = 0 : S8 = 0 : S9 = 0 : S10 = 0 : S11 = 0 : S12 = 0 : S13 = 0
            S14 = AdrHI : S15 = AdrLO
            ' S16 is the low byte of the sum of S1 to S15. For example, with Ktora, AdrHI and
            ' AdrLO all 0, the sum is 235+187+182 = 604, and 604 Mod 256 = 92.
            S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256
            ' Called after every S byte is set and before the frame string is built, because the
            ' frame reads CRC_H and CRC_L.
            LICZENIE_CCITT()
            Dim Zapytanie_do_sterownikow As String = Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L)
            Dim RemoteEP As New IPEndPoint(IPAddress.Parse(AdresBR), 1007)
            ' A new background Receivedata thread is started before each send, on every attempt;
            ' as a background thread it does not keep the process alive.
            Dim T5 As New System.Threading.Thread(AddressOf Receivedata)
            T5.IsBackground = True
            T5.Start()

            SendBytes = System.Text.Encoding.Default.GetBytes(Zapytanie_do_sterownikow)
            Client.Send(SendBytes, SendBytes.Length, RemoteEP)

            Dim licz_bajtow As Integer = "0"
            CzasStart = DateAndTime.Timer
            ' Timer restarts at midnight, so 86401 is added before Mod 86400. This gives the
            ' elapsed time plus 1 and also survives the wrap: a start of 86399.5 and a current
            ' time of 0.5 give (-86399+86401) Mod 86400 = 2. The wait therefore ends after about
            ' one second, and DoEvents keeps the form responsive meanwhile.
            Do Until (DateAndTime.Timer - CzasStart + 86401) Mod 86400 >= 2
                Windows.Forms.Application.DoEvents()
                ' A full candidate needs 36 bytes from offset licz_bajtow. The offset moves by one
                ' only after that many bytes have arrived and the marker did not match, so the
                ' reply is searched byte by byte for its start.
                If Len(Przyszlo_LAN) > (35 + licz_bajtow) Then
                    If (Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 3, 1)))) = "EBC" Then
                        ' Each pair of bytes is joined as their Hex digits and converted by
                        ' Hex_Dec. The 36 bytes give 18 values, and the marker bytes themselves
                        ' land in Od1 and Od2.
                        Od1A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 2, 1)))
                        Od2A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 4, 1)))
                        Od3A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 6, 1)))
                        Od4A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 8, 1)))
                        Od5A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 10, 1)))
                        Od6A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 12, 1)))
                        Od7A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 14, 1)))
                        Od8A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 16, 1)))
                        Od9A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 18, 1)))
                        Od10A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 20, 1)))
                        Od11A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 22, 1)))
                        Od12A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 24, 1)))
                        Od13A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 26, 1)))
                        Od14A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 28, 1)))
                        Od15A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 30, 1)))
                        Od16A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 32, 1)))
                        Od17A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 34, 1)))
                        Od18A = Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licz_bajtow + 36, 1)))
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
                        Exit Do
                    End If
                    licz_bajtow = licz_bajtow + 1
                End If
            Loop

            LICZENIE_CCITT_HEX()
            ' Od17 and Od18, the last two pairs of the reply, must equal CRC_H and CRC_L. A
            ' timeout leaves both at 0, which counts as a failure unless both CRC bytes are also
            ' 0.
            If Od17 = CRC_H And Od18 = CRC_L Then licz = "0" : Exit Do
            If licz >= 3 Then Blad_Odczytu_Danych = "tak" : Exit Sub
            licz = licz + 1

            ' The next attempt waits half a second.
            Sleep(500)
        Loop

    End Sub

End Class
End Namespace
