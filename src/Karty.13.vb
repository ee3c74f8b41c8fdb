' Sends one 25-byte UDP command frame, built from the controller address, card number and
' permission bytes, to AdresBR:PortBR, then waits for a 25-byte reply whose CRC it checks,
' resending on timeout or mismatch. The frame is assembled as two-digit hex strings,
' LICZENIE_CCITT_ZALVANIX turns LiczbaCCITTdoPoliczenia into CRC_H and CRC_L, and a background
' Receivedata thread fills Przyszlo_LAN, which the wait loop polls. Reply bytes are left in the
' shared Od1..Od25 (numbers) and Od1A..Od25A (hex) fields, and Blad_Odczytu_Danych ends as "nie"
' on success or "tak" once every attempt has failed.
Imports System.Net.Sockets
Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs on the UI thread for up to five attempts of about two seconds each, with 500 ms pauses
    ''' between them; callers read the outcome from Blad_Odczytu_Danych and the Od fields, not from
    ''' a return value.
    ''' </summary>
    Private Sub Wpisz_na_adresie_LAN_X()

        ' With On Error Resume Next a failing parse, conversion or send raises nothing, so such a
        ' failure only shows up as a missing reply and, after the retries, as Blad_Odczytu_Danych
        ' = "tak".
        On Error Resume Next
        ' Prefixing "a" makes Nothing and an empty string compare alike, so both count as a
        ' missing address; the port check below works the same way.
        If "a" & AdresBR = "a" Then
            MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        If "a" & PortBR = "a" Then
            MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' The client is recreated bound locally to the same port number that the frame is sent to.
        Client.Close()
        Client = New UdpClient(CInt(PortBR))
        Blad_Odczytu_Danych = "nie"
        Dim bytegram As Byte()
        Dim td As Threading.Thread
        Dim Ile_razy_czekac_ponownie As Integer
        Dim E1 As String
        Dim E2 As String
        Dim E3 As String
        Dim E4 As String
        Dim E5 As String
        Dim E6 As String
        Dim E7 As String
        Dim E8 As String
        Dim E9 As String
        Dim E10 As String
        Dim E11 As String
        Dim E12 As String
        Dim E13 As String
        Dim E14 As String
        Dim E15 As String
        Dim E16 As String
        Dim E17 As String
        Dim E18 As String
        Dim E19 As String
        Dim E20 As String
        Dim E21 As String
        Dim E22 As String
        Dim E23 As String
        Dim E24 As String
        Dim E25 As String
        Dim Wiadomosc As String
        Dim Wiadomosc_F As String
        Dim AAA As Object
        Dim AA1 As String
        Dim AA2 As String
        Dim AA3 As String
        Dim AA4 As String
        Dim K1 As String
        Dim K2 As String
        Dim K3 As String
        Dim K4 As String
        Dim K5 As String
        Dim K6 As String
        Dim K7 As String
        Dim K8 As String
        Dim CRC_D As String
        Dim CRC_R As String
        ' Four retries after the first attempt give up to five sends, and Tasma.Maximum matches so
        ' the bar fills as retries are used up.
        Ile_razy_czekac_ponownie = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
        Do
            ' Clearing every reply field on each pass keeps a reply from an earlier attempt from
            ' passing this attempt's CRC check.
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
            ' Frame layout, 25 bytes: EB BB 56 header, Ktora, address high and low byte, eight
            ' card bytes, four permission bytes, then five 00 bytes, the last two of which later
            ' carry the CRC.
            E1 = "EB"
            E2 = "BB"
            E3 = "56"
            E4 = Dec_Hex(Ktora)
            E5 = Dec_Hex(AdrHI)
            E6 = Dec_Hex(AdrLO)
            ' Karta is read as hex digits: 8 digits give four card bytes padded with 00, so
            ' "0A1B2C3D" becomes 0A 1B 2C 3D 00 00 00 00; 14 digits give seven bytes plus 00; any
            ' other length sends eight FF bytes.
            If Len(Karta) = 8 Then
                K1 = Mid(Karta, 1, 2)
                K2 = Mid(Karta, 3, 2)
                K3 = Mid(Karta, 5, 2)
                K4 = Mid(Karta, 7, 2)
                K5 = "00"
                K6 = "00"
                K7 = "00"
                K8 = "00"
            Else
                If Len(Karta) = 14 Then
                    K1 = Mid(Karta, 1, 2)
                    K2 = Mid(Karta, 3, 2)
                    K3 = Mid(Karta, 5, 2)
                    K4 = Mid(Karta, 7, 2)
                    K5 = Mid(Karta, 9, 2)
                    K6 = Mid(Karta, 11, 2)
                    K7 = Mid(Karta, 13, 2)
                    K8 = "00"
                Else
                    K1 = "FF"
                    K2 = "FF"
                    K3 = "FF"
                    K4 = "FF"
                    K5 = "FF"
                    K6 = "FF"
                    K7 = "FF"
                    K8 = "FF"
                End If
            End If
            ' Only the first eight characters of Uprawnienia are used, as four hex bytes.
            AA1 = Mid(Uprawnienia, 1, 2)
            AA2 = Mid(Uprawnienia, 3, 2)
            AA3 = Mid(Uprawnienia, 5, 2)
            AA4 = Mid(Uprawnienia, 7, 2)
            E9 = "00"
            E10 = "00"
            E11 = "00"
            E12 = "00"
            E13 = "00"
            E14 = "00"
            E15 = "00"
            ' The CRC is computed over the whole frame while its two CRC bytes are still 00, and
            ' the result then replaces E14 and E15.
            LiczbaCCITTdoPoliczenia = E1 & E2 & E3 & E4 & E5 & E6 & K1 & K2 & K3 & K4 & K5 & K6 & K7 & K8 & AA1 & AA2 & AA3 & AA4 & E9 & E10 & E11 & E12 & E13 & E14 & E15
            LICZENIE_CCITT_ZALVANIX()
            E14 = Dec_Hex(CRC_H)
            E15 = Dec_Hex(CRC_L)
            Refresh()
            Tasma.Value = 2
            ' Each hex pair becomes one character, and Encoding.Default then turns the string into
            ' the datagram bytes.
            Wiadomosc = Chr(Hex_Dec(E1)) & Chr(Hex_Dec(E2)) & Chr(Hex_Dec(E3)) & Chr(Hex_Dec(E4)) & Chr(Hex_Dec(E5)) & Chr(Hex_Dec(E6)) & Chr(Hex_Dec(K1)) & Chr(Hex_Dec(K2)) & Chr(Hex_Dec(K3)) & Chr(Hex_Dec(K4)) & Chr(Hex_Dec(K5)) & Chr(Hex_Dec(K6)) & Chr(Hex_Dec(K7)) & Chr(Hex_Dec(K8)) & Chr(Hex_Dec(AA1)) & Chr(Hex_Dec(AA2)) & Chr(Hex_Dec(AA3)) & Chr(Hex_Dec(AA4)) & Chr(Hex_Dec(E9)) & Chr(Hex_Dec(E10)) & Chr(Hex_Dec(E11)) & Chr(Hex_Dec(E12)) & Chr(Hex_Dec(E13)) & Chr(Hex_Dec(E14)) & Chr(Hex_Dec(E15))
            Przyszlo_LAN = ""
            Dim remoteep As System.Net.IPEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
            ' The receiver thread is started before the send so that a fast reply can be picked
            ' up, and as a background thread it does not keep the process alive.
            td = New Threading.Thread(AddressOf Receivedata)
            td.IsBackground = True
            td.Start()
            bytegram = System.Text.Encoding.Default.GetBytes(Wiadomosc)
            Client.Send(bytegram, bytegram.Length, remoteep)
            CzasStart = DateAndTime.Timer
            ' Timer counts seconds since midnight, and adding 86401 before Mod 86400 survives the
            ' midnight wrap but adds one second, so the wait lasts about two seconds: with a start
            ' of 86399.5, a time of 0.5 gives 2 and waiting goes on, while 1.5 gives 3 and it
            ' stops.
            Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
                ' DoEvents keeps the form painting and responsive while Przyszlo_LAN is polled.
                System.Windows.Forms.Application.DoEvents()
                ' Only data of at least 25 characters whose first byte is EB is taken as a reply;
                ' anything else keeps the loop waiting.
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

                        ' The reply CRC is recomputed over its first 23 bytes followed by 0000,
                        ' the same way the request CRC was built, and is compared below with reply
                        ' bytes 24 and 25.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ZALVANIX()
                        Exit Do
                    End If
                End If
            Loop

            ' The socket is recreated after each wait so that the next attempt starts fresh on the
            ' same port.
            Client.Close()
            Client = New UdpClient(CInt(PortBR))
            ' An attempt succeeds only when the received CRC bytes equal the recomputed ones; any
            ' other case falls through to the retry logic.
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                Exit Do
            End If
            ' The zero test comes before the decrement, so the failure flag is set only after the
            ' fifth unsuccessful send.
            If Ile_razy_czekac_ponownie = 0 Then
                Blad_Odczytu_Danych = "tak"
                Exit Do
            End If
            Ile_razy_czekac_ponownie = Ile_razy_czekac_ponownie - 1
            ' The bar shows retries used: a counter of 3 shows 1 of 4, and a counter of 0 shows 4
            ' of 4.
            Tasma.Value = Tasma.Maximum - Ile_razy_czekac_ponownie
            Sleep(500)
        Loop
        ' The bar is cleared whether the exchange succeeded or failed.
        Tasma.Value = 0
    End Sub
End Class
End Namespace
