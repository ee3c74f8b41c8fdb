' Sends the current date and time to the card chosen by Ktora through a LAN gateway over UDP, then
' waits for a reply it can check. Each attempt builds a 25-byte frame as two-character hex
' strings. LICZENIE_CCITT_ZALVANIX turns LiczbaCCITTdoPoliczenia into CRC_H and CRC_L, which fill
' the last two bytes. The frame is sent while a background Receivedata thread is expected to fill
' Przyszlo_LAN. A reply is split into the Od fields and its CRC is recomputed the same way; a
' match ends the job, otherwise the frame is retried and Blad_Odczytu_Danych becomes "tak" after
' the last failure.
Option Explicit On

Imports System.Runtime.InteropServices
Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    '---------------------------------------------------------------------
    'zmienne do LAN_X
    Dim Od1A, Od2A, Od3A, Od4A, Od5A, Od6A, Od7A, Od8A, Od9A, Od10A, Od11A, Od12A, Od13A, _
        Od14A, Od15A, Od16A, Od17A, Od18A, Od19A, Od20A, Od21A, Od22A, Od23A, Od24A, Od25A As String
    ''' <summary>
    ''' Od1A–Od25A hold each byte of the latest reply as a hex string, and Od1–Od25 hold the same
    ''' bytes as numbers; both sets are cleared at the start of every attempt.
    ''' </summary>
    Dim Od1, Od2, Od3, Od4, Od5, Od6, Od7, Od8, Od9, Od10, Od11, Od12, Od13, _
        Od14, Od15, Od16, Od17, Od18, Od19, Od20, Od21, Od22, Od23, Od24, Od25 As Integer
   


    '---------------------------------------------------------------------------------------
    'USTAWIENIA CZASU NA KARTACH PRZEZ MODBUS INTERNET (bramka LAN)
    '----------------------------------------------------------------------------------------
    Private Sub Ustaw_Czas_LAN_X()
        ' Any runtime error, such as a failed parse of the address or port, moves on to the next
        ' statement instead of leaving the sub.
        On Error Resume Next

        ' Prefixing "a" makes the test true both when AdresBR is Nothing and when it is empty,
        ' since "a" & Nothing is "a".
        If "a" & AdresBR = "a" Then
            MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        If "a" & PortBR = "a" Then
            MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' The previous socket is closed first so that the local port can be bound again; replies
        ' are received on the same port number the gateway listens on.
        Client.Close()
        Client = New Net.Sockets.UdpClient(CInt(PortBR))

        Blad_Odczytu_Danych = "nie"
        ' b counts the retries left. Starting at 4 it allows five attempts in all, and the
        ' progress bar's maximum of 4 matches the four retries.
        Dim b As Integer = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
        Do
            ' Clearing these values each attempt keeps a reply from an earlier attempt from
            ' passing the CRC check below.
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

            Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = ""
            Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = ""
            Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = ""
            Od18A = "" : Od19A = "" : Od20A = "" : Od21A = "" : Od22A = ""
            Od23A = "" : Od24A = "" : Od25A = ""

            ' The time is read again on every attempt, so each retry sends a fresh time.
            Dim tteraz As Date = Date.Now
            '_______ustawienie czasu na kartach przez LAN_X___________
            Dim S0 As String = "EB"
            Dim S1 As String = "BB"
            Dim S2 As String = "51"
            Dim S3 As String = Dec_Hex(Ktora)
            ' Adding 100 and taking two characters pads the value to two digits, e.g. 7 seconds
            ' gives "107" and then "07"; the year keeps its last two digits, so 2024 gives "24".
            Dim S4 As String = Mid(CStr(tteraz.Second + 100), 2, 2)
            Dim S5 As String = Mid(CStr(tteraz.Minute + 100), 2, 2)
            Dim S6 As String = Mid(CStr(tteraz.Hour + 100), 2, 2)
            ' DayOfWeek is 0 for Sunday through 6 for Saturday, so this byte is "00" to "06".
            Dim S7 As String = Mid(CStr(tteraz.DayOfWeek + 100), 2, 2)
            Dim S8 As String = Mid(CStr(tteraz.Day + 100), 2, 2)
            Dim S9 As String = Mid(CStr(tteraz.Month + 100), 2, 2)
            Dim S10 As String = Mid(CStr(tteraz.Year), 3, 2)
            Dim S11 As String = "00"
            Dim S12 As String = "00"
            Dim S13 As String = "00"
            Dim S14 As String = "00"
            Dim S15 As String = "00"
            Dim S16 As String = "00"
            Dim S17 As String = "00"
            Dim S18 As String = "00"
            Dim S19 As String = "00"
            Dim S20 As String = "00"
            Dim S21 As String = "00"
            Dim S22 As String = "00"
            Dim S23 As String = "00"
            Dim S24 As String = "00"

         
            ' S23 and S24 are still "00" here, so the CRC covers the frame with its last two bytes
            ' zeroed; the reply is checked the same way.
            LiczbaCCITTdoPoliczenia = S0 & S1 & S2 & S3 & S4 & S5 & S6 & S7 & S8 & S9 & S10 & _
                                      S11 & S12 & S13 & S14 & S15 & S16 & S17 & S18 & S19 & S20 & S21 & S22 & S23 & S24


            LICZENIE_CCITT_ZALVANIX()

            ' CRC_H and CRC_L are read right after the call, so that routine must leave them set
            ' from LiczbaCCITTdoPoliczenia.
            S23 = Dec_Hex(CRC_H)
            S24 = Dec_Hex(CRC_L)

            ' The form repaints here so the progress bar shows the current attempt before the wait
            ' loop starts.
            Me.Refresh()

            Dim Znaki As String
            Znaki = Chr(Hex_Dec(S0)) & Chr(Hex_Dec(S1)) & Chr(Hex_Dec(S2)) & Chr(Hex_Dec(S3)) & _
                    Chr(Hex_Dec(S4)) & Chr(Hex_Dec(S5)) & Chr(Hex_Dec(S6)) & Chr(Hex_Dec(S7)) & _
                    Chr(Hex_Dec(S8)) & Chr(Hex_Dec(S9)) & Chr(Hex_Dec(S10)) & Chr(Hex_Dec(S11)) & _
                    Chr(Hex_Dec(S12)) & Chr(Hex_Dec(S13)) & Chr(Hex_Dec(S14)) & Chr(Hex_Dec(S15)) & _
                    Chr(Hex_Dec(S16)) & Chr(Hex_Dec(S17)) & Chr(Hex_Dec(S18)) & Chr(Hex_Dec(S19)) & _
                    Chr(Hex_Dec(S20)) & Chr(Hex_Dec(S21)) & Chr(Hex_Dec(S22)) & Chr(Hex_Dec(S23)) & _
                    Chr(Hex_Dec(S24))

            Przyszlo_LAN = ""
            Dim IPPort As New Net.IPEndPoint(Net.IPAddress.Parse(AdresBR), PortBR)
            Dim Odbior As New System.Threading.Thread(AddressOf Receivedata)
            Odbior.IsBackground = True
            Odbior.Start()
            ' On a single-byte system code page, Chr and Encoding.Default map each value back to
            ' the same byte, giving a 25-byte datagram.
            Dim SendBytes() As [Byte] = System.Text.Encoding.Default.GetBytes(Znaki)
            Client.Send(SendBytes, SendBytes.Length, IPPort)
            CzasStart = DateAndTime.Timer
            ' DateAndTime.Timer counts seconds since midnight; adding 86401 and taking Mod 86400
            ' survives the midnight reset. At start the value is 1, so the loop waits about 2
            ' seconds. Starting at 86399 and reading 0.5 gives 2.5, which is 1.5 seconds elapsed.
            Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
                Application.DoEvents()
                ' The reply is only read once at least 25 characters have arrived; any characters
                ' beyond the 25th are ignored.
                If Len(Przyszlo_LAN) > 24 Then
                    ' The first byte must be 0xEB, the same start byte the request uses; any other
                    ' reply is left alone until the wait runs out.
                    If Hex$(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then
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

                        'konwersja na integer (żeby można było liczyc checksume)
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

                        ' The reply's CRC is recomputed over bytes 1–23 with "0000" standing in
                        ' for its last two bytes, as on the sending side.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & _
                        Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & _
                        Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & _
                        Od23A & "0000"


                        LICZENIE_CCITT_ZALVANIX()
                        ' This leaves only the wait loop; the outer loop still checks the CRC
                        ' below.
                        Exit Do
                    End If
                End If
            Loop
            ' A reply whose last two bytes equal the recomputed CRC ends the job with
            ' Blad_Odczytu_Danych still "nie".
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then Exit Do

            ' Reaching 0 means the fifth attempt has also failed.
            If b = 0 Then
                Blad_Odczytu_Danych = "tak"
                Exit Do
            End If

            b = b - 1
            ' The bar reads 1, 2, 3, 4 as b falls from 3 to 0.
            Tasma.Value = Tasma.Maximum - b

            Sleep(500)

        Loop

        ' The bar is reset whether the time was set or every attempt failed.
        Tasma.Value = 0

        '-----------------------------------------------------------------

    End Sub
End Class
End Namespace
