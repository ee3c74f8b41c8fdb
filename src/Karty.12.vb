' Sends an 18-byte command frame over UDP to AdresBR on port 1007 and scans Przyszlo_LAN for the
' reply while a Receivedata thread runs. The frame carries Ktora, the hex in Karta and
' Uprawnienia, and AdrHI/AdrLO. The reply's last two values must equal CRC_H and CRC_L as left by
' LICZENIE_CCITT_HEX. On a mismatch or timeout the socket is rebound and the whole exchange
' repeats, with Tasma showing the retry count. Final failure sets Blad_Odczytu_Danych to "tak"
' rather than raising an error.
Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Retries jump back to the ile label, so each attempt resets the reply fields, rebuilds the
    ''' frame and starts a new receive thread; ile counts failures, allowing at most 11 sends.
    ''' </summary>
    Private Sub Wpisz_na_adresie_LAN()
        ' Runtime errors below are skipped, so a bad AdresBR or failed send shows up only as a
        ' missing reply and a retry.
        On Error Resume Next
        ' Port 1007 is released before rebinding, since a second UdpClient cannot bind it while
        ' the first is open.
        Client.Close()
        Client = New Net.Sockets.UdpClient(1007)
        Blad_Odczytu_Danych = "nie"
        Dim sendbuf As [Byte]()
        Dim ile As Integer
        ile = "0"
        Tasma.Maximum = 11
        Tasma.Value = "0"
ile:
        ' Clearing the last attempt's values keeps a stale reply from passing the CRC comparison.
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
        Przyszlo_LAN = ""
        S1 = 235
        S2 = 187
        S3 = 191
        S4 = Ktora
        ' Karta and Uprawnienia are read as four two-character hex pairs each, e.g. "0A1B2C3D"
        ' gives "0A", "1B", "2C", "3D" for Hex_Dec.
        S5 = Hex_Dec(Mid(Karta, 1, 2))
        S6 = Hex_Dec(Mid(Karta, 3, 2))
        S7 = Hex_Dec(Mid(Karta, 5, 2))
        S8 = Hex_Dec(Mid(Karta, 7, 2))
        S9 = Hex_Dec(Mid(Uprawnienia, 1, 2))
        S10 = Hex_Dec(Mid(Uprawnienia, 3, 2))
        S11 = Hex_Dec(Mid(Uprawnienia, 5, 2))
        S12 = Hex_Dec(Mid(Uprawnienia, 7, 2))
        S13 = 0
        S14 = AdrHI
        S15 = AdrLO
        ' S16 is the sum of S1 to S15 mod 256, folded in two steps; with S4 to S8 zero the first
        ' step gives (235+187+191) Mod 256 = 101.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8) Mod 256
        S16 = (S9 + S10 + S11 + S12 + S13 + S14 + S15 + S16) Mod 256
        LICZENIE_CCITT()

        Dim Dane As String
        Dim pozycja As Integer
        Dane = Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & _
        Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & _
        Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & _
        Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & _
        Chr(CRC_H) & Chr(CRC_L)

        Dim RemoteIpEndPoint As New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), 1007)
        Dim receivethread As New System.Threading.Thread(AddressOf Receivedata)
        receivethread.IsBackground = True
        receivethread.Start()

        ' Values above 127 rely on Chr and the system ANSI code page agreeing when the text
        ' becomes bytes.
        sendbuf = System.Text.Encoding.Default.GetBytes(Dane)
        Client.Send(sendbuf, sendbuf.Length, RemoteIpEndPoint)
        pozycja = "0"
        CzasStart = DateAndTime.Timer

        ' Timer is seconds since midnight, so +86401 then Mod 86400 survives rollover: CzasStart
        ' 86399.5 and Timer 0.5 give 2, ending the wait. Normally the value is elapsed plus one,
        ' so the window is about two seconds.
        While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3

            Application.DoEvents()

            ' pozycja advances only while 36 characters remain from it, so a partial reply waits
            ' for more data.
            If Len(Przyszlo_LAN) > 35 + pozycja Then

                If Hex(Asc(Mid(Przyszlo_LAN, pozycja + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 3, 1))) = "EBC" Then ' rozpoczecie 3 bajty

                    ' Each value joins the hex text of two consecutive received characters.
                    Od1A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 2, 1)))
                    Od2A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 4, 1)))
                    Od3A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 6, 1)))
                    Od4A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 8, 1)))
                    Od5A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 10, 1)))
                    Od6A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 12, 1)))
                    Od7A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 14, 1)))
                    Od8A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 16, 1)))
                    Od9A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 18, 1)))


                    Od10A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 20, 1)))
                    Od11A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 22, 1)))
                    Od12A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 24, 1)))
                    Od13A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 26, 1)))
                    Od14A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 28, 1)))
                    Od15A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 30, 1)))
                    Od16A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 32, 1)))
                    Od17A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 34, 1)))
                    Od18A = Hex(Asc(Mid(Przyszlo_LAN, pozycja + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, pozycja + 36, 1)))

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

                    LICZENIE_CCITT_HEX()
                    Exit While
                End If
                pozycja = pozycja + 1
            End If
        End While
        ' Stops this attempt's receiver before any retry starts another.
        receivethread.Abort()

        If Od17 = CRC_H And Od18 = CRC_L Then
            ile = "0"
            GoTo Koniec
        End If

        ' When the attempt made with ile at 10 fails, the method gives up, leaving a fresh socket
        ' bound.
        If ile >= 10 Then
            Blad_Odczytu_Danych = "tak"
            Client.Close()
            Client = New Net.Sockets.UdpClient(1007)
            Exit Sub
        Else
            Client.Close()
            Sleep(1000)
            Client = New Net.Sockets.UdpClient(1007)
            ile = ile + 1
            Tasma.Value = ile
            GoTo ile
        End If
Koniec:
        ' Success resets the progress bar.
        Tasma.Value = 0
    End Sub

End Class
End Namespace
