' Sends a 25-byte command frame over UDP to the device at AdresBR/PortBR for the room in Ktora,
' carrying the date from Wolny_Do. It waits briefly for a 25-byte reply that starts with EB and
' has a valid CRC, retrying up to four times. Shared form fields carry the state between steps:
' Client, Przyszlo_LAN (filled by the Receivedata thread), CRC_H/CRC_L (set by
' LICZENIE_CCITT_ZALVANIX) and the progress bar Tasma.
Imports System.Net.Sockets
Imports System.Net

Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form


    Private Sub Klawisz_wpisz_wolny_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_wpisz_wolny.Click
        ' Any runtime error, such as a bad address or a failed conversion, skips to the next
        ' statement instead of stopping the handler.
        On Error Resume Next
        ' Ktora is "999" when no room is selected, so nothing is sent in that case.
        If Ktora = "999" Then
                MsgBox("proszę wskazać pokój", vbCritical, "Zalvanix")
                Exit Sub
        End If

        Client.Close()

        ' A new client is bound to the local PortBR so the reply can be received on that port.
        Client = New UdpClient(CInt(PortBR))


        Blad_Odczytu_Danych = "nie"
        Dim ByteSent() As Byte
        Dim licznik As Integer
        ' licznik counts the retries left. A failure at 4, 3, 2 and 1 each triggers another
        ' attempt, and a failure at 0 reports an error, so there are at most five sends.
        licznik = "4"
        Tasma.Maximum = 4

        Tasma.Value = "0"

Od_Nowa:
        ' Each attempt starts from cleared reply fields. A timeout therefore leaves Od24A and
        ' Od25A empty, which fails the CRC comparison below and causes a retry.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0
        Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0 : Od19 = 0 : Od20 = 0
        Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0

        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = ""
        Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Od19A = "" : Od20A = ""
        Od21A = "" : Od22A = "" : Od23A = "" : Od24A = "" : Od25A = ""
        Dim Zmienna4 As Date
        Dim DaneDoWyslania As String
        Dim ThrdReceiveDataFromSocket As System.Threading.Thread
        Dim DestinationIPEndPoint As IPEndPoint

        Zmienna4 = Wolny_Do.Value

        Dim M1, M2, M3, M4, M5, M6, M7, M8, M9, M10, M11, M12, M13, M14, M15, M16, M17, M18, M19 As String

        Dim B1, B2, B3, B4, B5, B6 As String
        M1 = "EB" : M2 = "BB" : M3 = "66" : M4 = Dec_Hex(Ktora) : M5 = Dec_Hex(KtoryGS) : M6 = "00" : M7 = "00" : M8 = "55"

        ' Year, month and day become two-digit decimal text that is later read as hex, so each
        ' digit pair lands in one byte. For example, 2025-03-07 gives the bytes 25, 03 and 07.
        M9 = Mid((Zmienna4.Year), 3, 2)
        M10 = Mid(Zmienna4.Month + 100, 2, 2)
        M11 = Mid(Zmienna4.Day + 100, 2, 2)
        ' The checksum byte is the decimal sum of the three pairs. For 2025-03-07 that is
        ' 25+3+7=35, which is passed to Dec_Hex.
        M12 = Dec_Hex(CDec(Mid((Zmienna4.Year), 3, 2)) + CDec(Mid(Zmienna4.Month + 100, 2, 2)) + CDec(Mid(Zmienna4.Day + 100, 2, 2)))
        M13 = "00" : M14 = "00" : M15 = "00" : M16 = "00" : M17 = "00" : M18 = "00" : M19 = "00"
        B1 = "00" : B2 = "00" : B3 = "00" : B4 = "00" : B5 = "00" : B6 = "00"

        ' The CRC is computed over all 25 bytes with B5 and B6 still "00". Their results then
        ' replace those two bytes.
        LiczbaCCITTdoPoliczenia = M1 & M2 & M3 & M4 & M5 & M6 & M7 & M8 & M9 & M10 & M11 & M12 & M13 & M14 & M15 & M16 & M17 & M18 & M19 & B1 & B2 & B3 & B4 & B5 & B6
        LICZENIE_CCITT_ZALVANIX()

        B5 = Dec_Hex(CRC_H)
        B6 = Dec_Hex(CRC_L)

        Me.Refresh()
        DaneDoWyslania = Chr(Hex_Dec(M1)) & Chr(Hex_Dec(M2)) & Chr(Hex_Dec(M3)) & Chr(Hex_Dec(M4)) & Chr(Hex_Dec(M5)) & Chr(Hex_Dec(M6)) & Chr(Hex_Dec(M7)) & Chr(Hex_Dec(M8)) & Chr(Hex_Dec(M9)) & Chr(Hex_Dec(M10)) & Chr(Hex_Dec(M11)) & Chr(Hex_Dec(M12)) & Chr(Hex_Dec(M13)) & Chr(Hex_Dec(M14)) & Chr(Hex_Dec(M15)) & Chr(Hex_Dec(M16)) & Chr(Hex_Dec(M17)) & Chr(Hex_Dec(M18)) & Chr(Hex_Dec(M19)) & Chr(Hex_Dec(B1)) & Chr(Hex_Dec(B2)) & Chr(Hex_Dec(B3)) & Chr(Hex_Dec(B4)) & Chr(Hex_Dec(B5)) & Chr(Hex_Dec(B6))

        ' Przyszlo_LAN is cleared before the receiver starts, so only a reply to this frame is
        ' examined.
        Przyszlo_LAN = ""
        DestinationIPEndPoint = New IPEndPoint(IPAddress.Parse(AdresBR), PortBR)

        ' The receive thread is started before Send so a fast reply is not missed. It is a
        ' background thread, so it does not keep the application alive.
        ThrdReceiveDataFromSocket = New System.Threading.Thread(AddressOf Receivedata)
        ThrdReceiveDataFromSocket.IsBackground = True
        ThrdReceiveDataFromSocket.Start()

        ByteSent = System.Text.Encoding.Default.GetBytes(DaneDoWyslania)
        Client.Send(ByteSent, ByteSent.Length, DestinationIPEndPoint)

        CzasStart = DateAndTime.Timer
Trwa_Odczyt_BR:
        ' Timer counts seconds since midnight, and the modulo keeps the difference valid across
        ' midnight. The +1 shifts the count, so waiting stops after about 2 seconds. For example,
        ' with start 86399.5 and now 0.5, (0.5-86399.5+86401) Mod 86400 = 2, so waiting continues.
        If (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3 Then
            ' DoEvents keeps the form responsive while this loop polls for the reply.
            Application.DoEvents()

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

                    ' The received CRC is recomputed over the first 23 bytes with zeros in place
                    ' of the last two, mirroring how the outgoing frame was built.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()

                    GoTo Stanowiska_odebrane_pozytywnie

                End If
            End If
            GoTo Trwa_odczyt_BR
        End If

Stanowiska_odebrane_pozytywnie:

        ' A match with the received last two bytes accepts the reply. Otherwise the whole frame is
        ' rebuilt and sent again.
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
            Blad_Odczytu_Danych = "nie"
        Else
            If licznik = 0 Then
                Blad_Odczytu_Danych = "tak"
                GoTo Blad_Odczytu
            End If
            licznik = licznik - 1
            ' The progress bar shows how many retries have been used, from 1 to 4.
            Tasma.Value = Tasma.Maximum - (licznik)
            Sleep(500)
            GoTo Od_nowa
        End If
Blad_Odczytu:

        ' The progress bar is reset whether the command succeeded or failed.
        Tasma.Value = "0"

        If Blad_Odczytu_Danych = "nie" Then
            MsgBox("polecenie wykonane", vbInformation, "Zalvanix")
        Else
            MsgBox("błąd - proszę powtórzyć", vbCritical, "Zalvanix")
        End If

    End Sub
End Class
End Namespace
