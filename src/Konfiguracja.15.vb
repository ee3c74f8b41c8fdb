' Queries a device over UDP for its stored parameters and loads them into the form's Par1 to Par20
' fields. A fixed 25-byte request, addressed with the system number from Ktora and closed by a
' CCITT checksum from LICZENIE_CCITT_ELARM, is sent to AdresBR on the port typed in KodPort. While
' a background Receivedata thread runs, a loop polls Przyszlo_LAN for the reply. A reply is kept
' only when its last two bytes equal the checksum recomputed over its first 23; otherwise the
' query is repeated, and after the last failed attempt Blad_Odczytu_Danych is set to "tak".
Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form


    Private Sub Sprawdz_parametry_uzytkownika_X()
        ' Any runtime error, such as a bad address or a non-numeric port, skips to the next
        ' statement, so failures surface only as a missing or rejected reply.
        On Error Resume Next
        Blad_Odczytu_Danych = "nie"

        Dim Retry As Integer
        Dim sendbytes() As Byte
        ' The string converts to 2, giving one first attempt plus two retries, three sends in all.
        Retry = "2"

        ' With Maximum 4 and Retry starting at 2, failed attempts move the bar to 3 and then 4
        ' (Maximum - Retry).
        Tasma.Maximum = 4
        Tasma.Value = "0"
' Each attempt restarts here, so the reply fields are cleared before every send.
Ponow:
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
        Od24A = ""
        Od25A = ""

        Przyszlo_LAN = ""

        Dim t As System.Threading.Thread

        Dim Remote As System.Net.IPEndPoint

        Dim CH As String = "EB"
        Dim CL As String = "BB"
        Dim NumerStolu As String = "53"
        Dim NumerSystemu As String = Dec_Hex(Ktora)
        Dim CM1 As String = "00"
        Dim CM2 As String = "00"
        Dim C1 As String = "00"
        Dim CS1 As String = "00"
        Dim CS2 As String = "00"
        Dim Od1B As String = "00"
        Dim Od2B As String = "00"
        Dim Od3B As String = "00"
        Dim Od4B As String = "00"
        Dim Od5B As String = "00"
        Dim Od6B As String = "00"
        Dim Od7B As String = "00"
        Dim Od8B As String = "00"
        Dim Od9B As String = "00"
        Dim Od10B As String = "00"
        Dim Od11B As String = "00"
        Dim Od12B As String = "00"
        Dim Od13B As String = "00"
        Dim Od14B As String = "00"
        Dim CRC_HB As String = "00"
        Dim CRC_LB As String = "00"

        ' The checksum is computed over the whole frame written as hex text with both CRC bytes
        ' still 00; the reply check later follows the same convention by appending 0000.
        LiczbaCCITTdoPoliczenia = CH & CL & NumerStolu & NumerSystemu & CM1 & CM2 & C1 & CS1 & CS2 & Od1B & Od2B & Od3B & Od4B & Od5B & Od6B & Od7B & Od8B & Od9B & Od10B & Od11B & Od12B & Od13B & Od14B & CRC_HB & CRC_LB

        LICZENIE_CCITT_ELARM()

        CRC_HB = Dec_Hex(CRC_H)
        CRC_LB = Dec_Hex(CRC_L)

        Me.Refresh()

        ' Each hex pair becomes one character, giving 25 bytes: 9 header and command bytes, 14
        ' zero data bytes and the two CRC bytes.
        Dim SendString = Chr(Hex_Dec(CH)) & Chr(Hex_Dec(CL)) & Chr(Hex_Dec(NumerStolu)) & Chr(Hex_Dec(NumerSystemu)) & Chr(Hex_Dec(CM1)) & Chr(Hex_Dec(CM2)) & Chr(Hex_Dec(C1)) & Chr(Hex_Dec(CS1)) & Chr(Hex_Dec(CS2)) & Chr(Hex_Dec(Od1B)) & Chr(Hex_Dec(Od2B)) & Chr(Hex_Dec(Od3B)) & Chr(Hex_Dec(Od4B)) & Chr(Hex_Dec(Od5B)) & Chr(Hex_Dec(Od6B)) & Chr(Hex_Dec(Od7B)) & Chr(Hex_Dec(Od8B)) & Chr(Hex_Dec(Od9B)) & Chr(Hex_Dec(Od10B)) & Chr(Hex_Dec(Od11B)) & Chr(Hex_Dec(Od12B)) & Chr(Hex_Dec(Od13B)) & Chr(Hex_Dec(Od14B)) & Chr(Hex_Dec(CRC_HB)) & Chr(Hex_Dec(CRC_LB)) 'dodajemy CHR do wysylanych znakow

        Remote = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), KodPort.Text)

        Przyszlo_LAN = ""
        ' Przyszlo_LAN is emptied and the receiving thread started before the send, so the polling
        ' below starts from an empty buffer for this request.
        t = New System.Threading.Thread(AddressOf Receivedata) ' ta funkcja dziala teraz niezaleznie
        t.IsBackground = True
        t.Start()

        ' Encoding.Default maps each character back to one byte through the system code page, the
        ' same page Chr used to build them.
        sendbytes = System.Text.Encoding.Default.GetBytes(SendString)
        Client.Send(sendbytes, sendbytes.Length, Remote)

        CzasStart = DateAndTime.Timer
Odbieranie:
        ' DateAndTime.Timer counts seconds since midnight; adding a day and taking Mod 86400 keeps
        ' the elapsed time correct across midnight. The extra second in 86401 makes the wait about
        ' 2 seconds: started at 100.0, at 101.5 the value is 2.5 and the loop continues, at 102.0
        ' it is 3 and the loop ends.
        While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            ' Keeps the form responsive while polling.
            Application.DoEvents()

            ' A reply needs at least 25 characters and must start with EB AB CD; shorter or
            ' differently headed data is left waiting until the time runs out.
            If Len(Przyszlo_LAN) > 24 Then
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" And Hex(Asc(Mid(Przyszlo_LAN, 2, 1))) = "AB" And Hex(Asc(Mid(Przyszlo_LAN, 3, 1))) = "CD" Then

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



                    ' Bytes 1 to 23 as hex text plus 0000 in place of the CRC pair, matching how
                    ' the request checksum was formed, so CRC_H and CRC_L now hold the expected
                    ' reply checksum.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ELARM()

                    Exit While
                End If
            End If
        End While


        Client.Close()

        ' The socket is rebuilt on the KodPort port after every attempt, so the next send uses a
        ' fresh client.
        Client = New System.Net.Sockets.UdpClient(CInt(KodPort.Text)) 'zablokowany po odebraniu i wysylaniu mimo to port moim zdaniem jest jeszcze zajety dlatego po tym poleceniu zamykamy akcje ktore uzywaly portu teraz go otwieramy

        ' The reply is accepted only when its bytes 24 and 25 equal the recomputed checksum.
        If (Od24A & Od25A) = (Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then

            ' Reply bytes 4 to 23, twenty values, are kept as hex text; the three header bytes and
            ' the CRC pair are dropped.
            Par1 = Od4A
            Par2 = Od5A
            Par3 = Od6A
            Par4 = Od7A
            Par5 = Od8A
            Par6 = Od9A
            Par7 = Od10A
            Par8 = Od11A
            Par9 = Od12A
            Par10 = Od13A
            Par11 = Od14A
            Par12 = Od15A
            Par13 = Od16A
            Par14 = Od17A
            Par15 = Od18A
            Par16 = Od19A
            Par17 = Od20A
            Par18 = Od21A
            Par19 = Od22A
            Par20 = Od23A


        Else


            ' With Retry at 0 all three attempts have failed, so the error flag is raised and no
            ' further send is made.
            If Retry = 0 Then
                Blad_Odczytu_Danych = "tak"
                GoTo Koniec
            Else

            End If

            Retry = Retry - 1
            Tasma.Value = Tasma.Maximum - Retry
            ' Pauses half a second before resending from Ponow.
            Sleep(500)
            GoTo Ponow

        End If


Koniec:
        ' Reached after success or after the last failure; the bar is reset either way.
        Tasma.Value = 0


    End Sub

End Class
End Namespace
