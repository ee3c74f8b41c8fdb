' Sends a 25-byte command frame over UDP to the controller at AdresBR:PortBR and waits for a
' 25-byte reply, retrying until a reply's checksum matches. The frame is built from the form's
' card number, permission and address fields, with a CCITT checksum in its last two bytes.
' LICZENIE_CCITT_ZALVANIX reads LiczbaCCITTdoPoliczenia and leaves its result in CRC_H and CRC_L,
' so the string must be set before each call. Przyszlo_LAN is cleared, Receivedata is started on a
' background thread, and the UI thread then polls Przyszlo_LAN. Results go back through shared
' fields: Od1–Od25 and Od1A–Od25A hold the reply, and Blad_Odczytu_Danych ends as "tak" only when
' every attempt failed.
Imports System.Net.Sockets ' biblioteka do obsługi UDP
Imports System.Net ' biblioteka do obsługi UDP

Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

#Region " dane do programowania "
#End Region

    Private Sub Wpisz_na_adresie_LAN_X()
        ' Any runtime error, such as IPAddress.Parse on malformed text, is skipped and execution
        ' continues with the next statement.
        On Error Resume Next
        ' Prefixing "a" makes the test true for both an empty string and Nothing.
        If "a" & AdresBR = "a" Then
            MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        If "a" & PortBR = "a" Then
            MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' The client is replaced on each call and bound to local port PortBR, the same number used
        ' later as the remote port.
        Client.Close()
        Client = New UdpClient(CInt(PortBR))

        ' Stays "nie" unless the retry counter runs out.
        Blad_Odczytu_Danych = "nie"

        ' The string "4" converts implicitly to 4. Attempts run with the counter at 4, 3, 2, 1 and
        ' 0, so five sends at most.
        Dim ile_razy_prob_odczytu As Integer = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
        Do
            ' Cleared each attempt so the checksum test after the wait sees only this attempt's
            ' reply.
            Od1 = 0   ' zerowanie tablicy od kontrolera    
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
            Od1A = ""   ' zerowanie tablicy od kontrolera    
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

            Dim IanEndPoint As IPEndPoint

            Dim Trd As Threading.Thread

            Dim b() As Byte
            Dim packetString As String

            ' Frame order is EB, BB, 56, then the three Dec_Hex values, the eight card bytes, the
            ' four permission bytes, five zero bytes and two CRC bytes.
            Dim C1B As String = "EB"
            Dim C2B As String : Dim C3B As String : Dim C4B As String : Dim C5B As String : Dim C6B As String : Dim C7B As String : Dim C8B As String : Dim C9B As String : Dim C10B As String : Dim C11B As String
            Dim C12B As String = "BB"
            Dim C13B As String : Dim C14B As String : Dim C15B As String : Dim C16B As String : Dim C17B As String : Dim C18B As String : Dim C19B As String
            Dim C20B As String = "56"
            Dim C21B As String = Dec_Hex(Ktora) ' dodatkowy kod / numer dla LCD
            Dim C21BB As String = Dec_Hex(AdrHI) ' adres przekaźnika hi
            Dim C21BBB As String = Dec_Hex(AdrLO) ' adres przekaźnika lo

            Dim C22B, C23B, C24B, C25B As String
            ' Karta is split into hex byte pairs. For example, "0A1B2C3D" gives 0A 1B 2C 3D 00 00
            ' 00 00, and a 14-character card fills seven bytes. Any other length sends eight FF
            ' bytes.
            If Len(Karta) = 8 Then
                C22B = Mid(Karta, 1, 2)   ' numer karty wchodzący do zamka
                C23B = Mid(Karta, 3, 2)
                C24B = Mid(Karta, 5, 2)
                C9B = Mid(Karta, 7, 2)
                C8B = "00"
                C7B = "00"
                C6B = "00"
                C5B = "00"
            Else
                If Len(Karta) = 14 Then
                    C22B = Mid(Karta, 1, 2)   ' numer karty wchodzący do zamka
                    C23B = Mid(Karta, 3, 2)
                    C24B = Mid(Karta, 5, 2)
                    C9B = Mid(Karta, 7, 2)
                    C8B = Mid(Karta, 9, 2)
                    C7B = Mid(Karta, 11, 2)
                    C6B = Mid(Karta, 13, 2)
                    C5B = "00"
                Else
                    C22B = "FF"   ' numer karty wchodzący do zamka
                    C23B = "FF"
                    C24B = "FF"
                    C9B = "FF"
                    C8B = "FF"
                    C7B = "FF"
                    C6B = "FF"
                    C5B = "FF"
                End If
            End If

            ' Uprawnienia is read as four hex byte pairs, which fill frame bytes 15 to 18 in the
            ' order C4B, C3B, C2B, C11B.
            C4B = Mid(Uprawnienia, 1, 2)  ' uprawnienia dla karty
            C3B = Mid(Uprawnienia, 3, 2)
            C2B = Mid(Uprawnienia, 5, 2)
            C11B = Mid(Uprawnienia, 7, 2)

            C10B = "00"

            C14B = "00"
            C15B = "00"
            C16B = "00"
            C17B = "00"
            C18B = "00"
            C19B = "00"

            ' The checksum is computed over the whole frame while its last two bytes are still
            ' "00". Those slots are then overwritten with CRC_H and CRC_L.
            LiczbaCCITTdoPoliczenia = C1B & C12B & C20B & C21B & C21BB & C21BBB & C22B & C23B & C24B & C9B & C8B & C7B & C6B & C5B & C4B & C3B & C2B & C11B & C10B & C14B & C15B & C16B & C17B & C18B & C19B
            LICZENIE_CCITT_ZALVANIX()
            C18B = Dec_Hex(CRC_H)
            C19B = Dec_Hex(CRC_L)

            Me.Refresh()
            Tasma.Value = 2

            ' Each hex pair becomes one character through Chr. Encoding.Default then turns the
            ' characters back into bytes, so the frame stays 25 bytes only while both use the same
            ' ANSI code page.
            packetString = Chr(Hex_Dec(C1B)) & Chr(Hex_Dec(C12B)) & Chr(Hex_Dec(C20B)) & Chr(Hex_Dec(C21B)) & Chr(Hex_Dec(C21BB)) & Chr(Hex_Dec(C21BBB)) & Chr(Hex_Dec(C22B)) & Chr(Hex_Dec(C23B)) & Chr(Hex_Dec(C24B)) & Chr(Hex_Dec(C9B)) & Chr(Hex_Dec(C8B)) & Chr(Hex_Dec(C7B)) & Chr(Hex_Dec(C6B)) & Chr(Hex_Dec(C5B)) & Chr(Hex_Dec(C4B)) & Chr(Hex_Dec(C3B)) & Chr(Hex_Dec(C2B)) & Chr(Hex_Dec(C11B)) & Chr(Hex_Dec(C10B)) & Chr(Hex_Dec(C14B)) & Chr(Hex_Dec(C15B)) & Chr(Hex_Dec(C16B)) & Chr(Hex_Dec(C17B)) & Chr(Hex_Dec(C18B)) & Chr(Hex_Dec(C19B))
            Przyszlo_LAN = ""

            IanEndPoint = New IPEndPoint(IPAddress.Parse(AdresBR), CInt(PortBR))
            ' A new background receiving thread is started on every attempt. Being a background
            ' thread, it does not keep the process alive at exit.
            Trd = New Threading.Thread(AddressOf Receivedata)
            Trd.IsBackground = True
            Trd.Start()
            b = System.Text.Encoding.Default.GetBytes(packetString)
            Client.Send(b, b.Length, IanEndPoint)            ' wysyłanie
            ' Timer counts seconds since midnight, and CInt rounds the start to a whole second.
            CzasStart = CInt(Microsoft.VisualBasic.DateAndTime.Timer)
            ' Adding 86401 and taking Mod 86400 survives midnight. For example, with CzasStart
            ' 86399 and Timer 1, (1 - 86399 + 86401) Mod 86400 = 3, which ends the wait. With
            ' CzasStart 100 and Timer 102, the result is also 3.
            Do Until (DateAndTime.Timer - CzasStart + 86401) Mod 86400 >= 3
                ' The wait runs on the UI thread, so DoEvents keeps the form and progress bar
                ' responsive.
                Application.DoEvents()
                ' A reply is taken only once at least 25 characters are present and the first one
                ' is EB, the same leading byte as the request.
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

                        ' The reply's CRC is checked the same way the request's was built: the
                        ' first 23 bytes plus "0000". CRC_H and CRC_L are then compared with
                        ' received bytes 24 and 25.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ZALVANIX()
                        Exit Do
                    End If
                End If
            Loop
            ' On a match the reply stays in the Od fields for the caller. With no reply, Od24A and
            ' Od25A are empty and are compared with the CRC left from the request.
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then Exit Do
            If ile_razy_prob_odczytu = 0 Then Blad_Odczytu_Danych = "tak" : Exit Do
            ile_razy_prob_odczytu = ile_razy_prob_odczytu - 1
            ' Each failure advances the bar. For example, a counter of 3 shows 1 of 4, and a
            ' counter of 0 fills it.
            Tasma.Value = Tasma.Maximum - ile_razy_prob_odczytu
            Sleep(500)
        Loop
        ' The bar is reset whether the exchange succeeded or not.
        Tasma.Value = 0
    End Sub


End Class
End Namespace
