' Runs one UDP request and response with a device from the configuration form, then decodes the
' reply into shared form fields. It rebinds the form's UdpClient and builds a fixed 25-byte
' request. The request's only variable parts are the Ktora byte, a byte sum and checksum bytes
' from the LICZENIE_CCITT routines. It is sent to the address and port typed in KodIP and KodPort.
' A background Receivedata thread starts before the send, and the method polls the shared
' Przyszlo_LAN string for about two seconds; when a reply with a known header appears, it fills
' the Od fields and computes a CRC over the reply.
Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    Private Sub Test_linii_LAN_NOWY()
        ' Any statement that fails below is skipped rather than raised, so bad IP or port text, or
        ' a failed send, leaves the affected fields at their earlier values and the method carries
        ' on.
        On Error Resume Next

        ' The old socket is closed first so the new UdpClient can bind the same local port; if
        ' Client was never created, that error is skipped by the handler above.
        Client.Close()
        Client = New System.Net.Sockets.UdpClient(CInt(KodPort.Text))
        Przyszlo_LAN = ""
        ' Tasma is 0 before the send and 1 after it, and it returns to 0 when the wait ends,
        ' whether or not a reply came.
        Tasma.Maximum = 3
        Tasma.Value = "0"

        ' Decoded reply fields are cleared so a test that parses no reply does not show values
        ' from an earlier one.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0
        Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = ""
        Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = ""
        Przyszlo_LAN = ""

        ' These are the decimal forms of the EB, BB and AF header bytes sent below; S4 carries
        ' Ktora and the rest are zero.
        S1 = 235
        S2 = 187
        S3 = 175
        S4 = Ktora
        S5 = 0 : S6 = 0 : S7 = 0 : S8 = 0 : S9 = 0 : S10 = 0 : S11 = 0 : S12 = 0 : S13 = 0 : S14 = 0 : S15 = 0
        ' With Ktora = 5 the sum is 235 + 187 + 175 + 5 = 602, and 602 Mod 256 = 90 (hex 5A),
        ' which is sent as byte 16 of the request.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256
        ' Bytes 17 and 18 below take whatever CRC_H and CRC_L hold after this call.
        LICZENIE_CCITT()
        Przyszlo_LAN = ""

        Dim c As System.Net.IPEndPoint
        Dim sendBytes As [Byte]()
        Dim ReceiveThread As System.Threading.Thread
        Dim PakietDoWyslania As String

        Dim S1A As String = "EB"
        Dim S2A As String = "BB"
        Dim S3A As String = "AF"
        Dim S4A As String = Dec_Hex(Ktora)
        Dim SAAB As String = "00"
        Dim SACD As String = "00"
        Dim SAE As String = "00"
        Dim SAF As String = "00"
        Dim SBADRES As String = "00"


        Dim SBGG1 As String = "00"
        Dim SBGM1 As String = "00"
        Dim SBGD1 As String = "00"
        Dim SBGG2 As String = "00"
        Dim SBGM2 As String = "00"
        Dim SBGD2 As String = "00"

        Dim S16H As String = Dec_Hex(S16)
        Dim CRCHH As String = Dec_Hex(CRC_H)
        Dim CRCLL As String = Dec_Hex(CRC_L)
        Dim SDAB As String = "00"
        Dim SDACD As String = "00"
        Dim SDAE As String = "00"
        Dim SDAF As String = "00"
        Dim SDBADRES As String = "00"
        Dim SDBGG1 As String = "00"
        Dim SDBGM1 As String = "00"

        ' The 25 fields, as hex text, go to LICZENIE_CCITT_ELARM while bytes 24 and 25 are still
        ' "00". The resulting CRC_H and CRC_L then replace those two bytes, so the checksum
        ' travels over a zeroed tail.
        LiczbaCCITTdoPoliczenia = S1A & S2A & S3A & S4A & SAAB & SACD & SAE & SAF & SBADRES & SBGG1 & SBGM1 & SBGD1 & SBGG2 & SBGM2 & SBGD2 & S16H & CRCHH & CRCLL & SDAB & SDACD & SDAE & SDAF & SDBADRES & SDBGG1 & SDBGM1
        LICZENIE_CCITT_ELARM()
        SDBGG1 = Dec_Hex(CRC_H)
        SDBGM1 = Dec_Hex(CRC_L)

        Me.Refresh()
        ' Each hex field becomes one character whose code is that byte; the 25 characters are
        ' turned into bytes with the system default encoding before sending.
        PakietDoWyslania = Chr(Hex_Dec(S1A)) & Chr(Hex_Dec(S2A)) & Chr(Hex_Dec(S3A)) & Chr(Hex_Dec(S4A)) & Chr(Hex_Dec(SAAB)) & Chr(Hex_Dec(SACD)) & Chr(Hex_Dec(SAE)) & Chr(Hex_Dec(SAF)) & Chr(Hex_Dec(SBADRES)) & Chr(Hex_Dec(SBGG1)) & Chr(Hex_Dec(SBGM1)) & Chr(Hex_Dec(SBGD1)) & Chr(Hex_Dec(SBGG2)) & Chr(Hex_Dec(SBGM2)) & Chr(Hex_Dec(SBGD2)) & Chr(Hex_Dec(S16H)) & Chr(Hex_Dec(CRCHH)) & Chr(Hex_Dec(CRCLL)) & Chr(Hex_Dec(SDAB)) & Chr(Hex_Dec(SDACD)) & Chr(Hex_Dec(SDAE)) & Chr(Hex_Dec(SDAF)) & Chr(Hex_Dec(SDBADRES)) & Chr(Hex_Dec(SDBGG1)) & Chr(Hex_Dec(SDBGM1))

        ' The same KodPort value serves as both the local bind port and the destination port.
        c = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(KodIP.Text), KodPort.Text)

        Przyszlo_LAN = ""
        ' Receivedata runs on its own thread, started after Przyszlo_LAN is cleared and before the
        ' send; IsBackground lets the process exit while that thread is still running.
        ReceiveThread = New System.Threading.Thread(AddressOf Receivedata)
        ReceiveThread.IsBackground = True
        ReceiveThread.Start()

        sendBytes = System.Text.Encoding.Default.GetBytes(PakietDoWyslania)
        Client.Send(sendBytes, sendBytes.Length, c)
        ' CzasStart is Timer, the number of seconds since midnight.
        CzasStart = DateAndTime.Timer
        Tasma.Value = 1
        Me.Refresh()

        ' Adding 86401 before Mod 86400 keeps elapsed time positive across midnight and adds one
        ' second, so the loop runs while elapsed + 1 < 3, about two seconds. For example, a start
        ' at 86399.5 checked at 0.5 gives 2, so the loop is still waiting one second after
        ' midnight.
        While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            ' DoEvents lets the form repaint and handle input while the UI thread polls.
            Application.DoEvents()
            ' Neither reply format is tried until at least 25 characters have arrived.
            If Len(Przyszlo_LAN) > 24 Then
                ' Asc reads only the first character of the two-character Mid, so this tests for a
                ' first byte of 0xEB, the request's own header byte, with one character per byte.
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then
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
                    ' As on the send side, the CRC covers bytes 1 to 23, with bytes 24 and 25
                    ' replaced by "0000"; the received bytes 24 and 25 stay in Od24 and Od25 and
                    ' are not compared here.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ELARM()
                    Exit While
                End If
                ' In this format each byte arrives as two characters holding one hex digit each:
                ' codes 14 and 11 give "E" & "B". Its 18 bytes take characters 1 to 36, and this
                ' branch is reached only when the first character is not 0xEB.
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 2, 1))) = "EB" Then
                    Od1A = Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 2, 1)))
                    Od2A = Hex(Asc(Mid(Przyszlo_LAN, 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 4, 1)))
                    Od3A = Hex(Asc(Mid(Przyszlo_LAN, 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 6, 1)))
                    Od4A = Hex(Asc(Mid(Przyszlo_LAN, 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 8, 1)))
                    Od5A = Hex(Asc(Mid(Przyszlo_LAN, 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 10, 1)))
                    Od6A = Hex(Asc(Mid(Przyszlo_LAN, 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 12, 1)))
                    Od7A = Hex(Asc(Mid(Przyszlo_LAN, 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 14, 1)))
                    Od8A = Hex(Asc(Mid(Przyszlo_LAN, 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 16, 1)))
                    Od9A = Hex(Asc(Mid(Przyszlo_LAN, 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 18, 1)))
                    Od10A = Hex(Asc(Mid(Przyszlo_LAN, 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 20, 1)))
                    Od11A = Hex(Asc(Mid(Przyszlo_LAN, 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 22, 1)))
                    Od12A = Hex(Asc(Mid(Przyszlo_LAN, 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 24, 1)))
                    Od13A = Hex(Asc(Mid(Przyszlo_LAN, 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 26, 1)))
                    Od14A = Hex(Asc(Mid(Przyszlo_LAN, 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 28, 1)))
                    Od15A = Hex(Asc(Mid(Przyszlo_LAN, 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 30, 1)))
                    Od16A = Hex(Asc(Mid(Przyszlo_LAN, 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 32, 1)))
                    Od17A = Hex(Asc(Mid(Przyszlo_LAN, 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 34, 1)))
                    Od18A = Hex(Asc(Mid(Przyszlo_LAN, 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 36, 1)))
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
                    ' This format is checked with LICZENIE_CCITT_HEX, and LiczbaCCITTdoPoliczenia
                    ' is not rebuilt first, so it still holds the request string built before
                    ' sending.
                    LICZENIE_CCITT_HEX()
                    Exit While
                End If
            End If
        End While
        ' This line is reached after a parsed reply or a timeout; in both cases the bar returns to
        ' 0, and the UdpClient and receive thread are left as they are.
        Tasma.Value = 0
    End Sub
End Class
End Namespace
