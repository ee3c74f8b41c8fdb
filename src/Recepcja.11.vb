' Asks a network device over UDP whether the selected room has a free-room date set, and shows the
' answer in a message box. The click handler builds a 25-byte frame from Ktora and KtoryGS and
' stamps it with the CCITT checksum that LICZENIE_CCITT_ZALVANIX leaves in CRC_H and CRC_L. It
' sends the frame to AdresBR:PortBR and polls the shared string Przyszlo_LAN for a reply starting
' with byte EB. Reply bytes land in the shared Od fields. A reply whose last two bytes match a
' recomputed checksum ends the retries; otherwise the frame is resent while the Tasma progress bar
' advances.
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form


    Private Sub Klawisz_sprawdz_wolny_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_sprawdz_wolny.Click
        ' Any runtime error skips to the next statement, so a failed Close, Send or parse does not
        ' stop the handler; such a failure shows up only as a missing or mismatched reply.
        On Error Resume Next

        ' The value 999 stands for no room chosen, so nothing is sent.
        If Ktora = "999" Then
            MsgBox("proszę wskazać pokój", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' The shared Client is replaced by a fresh socket bound locally to PortBR, the same port
        ' the request is sent to below.
        Client.Close()
        Client = New System.Net.Sockets.UdpClient(CInt(PortBR))
        ' It is set to tak only when the last retry fails, and the result branch checks it before
        ' anything else.
        Blad_Odczytu_Danych = "nie"


        'ilosc prob dostania odpowiedzi
        Dim licznik As Integer
        ' The string literal converts to 4. By the checks below, a request is sent up to five
        ' times: four failures count it down to 0, and the fifth failure sets the error flag.
        licznik = "4"

        Dim ServerEP As System.Net.IPEndPoint
        Dim ClientThread As System.Threading.Thread
        Dim sendMsg As Byte()

        ' The maximum matches the starting count, so Value = Maximum - licznik runs 1, 2, 3, 4 as
        ' retries are used.
        Tasma.Maximum = 4
        Tasma.Value = "0"

        Do

            ' All 25 reply values, numeric and hex text, are wiped before each attempt so that a
            ' reply from an earlier attempt cannot pass the checksum test below.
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

            'zadzwon pytanie 5 - zwraca numer wolnego pokoju z czasem
            Dim Z1 As String = "EB"   'start ramki danych
            Dim Z2 As String = "BB"   'numer reproduktora
            Dim Z3 As String = "67" 'zadzowne P9
            Dim Z4 As String = Dec_Hex(Ktora)      'numer pokoju lub inny parametr ramki
            Dim Z5 As String = Dec_Hex(KtoryGS)       'gniazdo slaboprądowe
            Dim Z6 As String = "00"     'nie uzywane
            Dim Z7 As String = "00"     'nie uzywane
            Dim Z8 As String = "00"     'nie uzywane
            Dim Z9 As String = "00"     'nie uzywane

            Dim Z1ZM As String = "00"    'nie zmieniane
            Dim Z2ZM As String = "00"    'nie zmieniane
            Dim Z3ZM As String = "00"    'nie zmieniane
            Dim Z4ZM As String = "00"    'nie zmieniane
            Dim Z5ZM As String = "00"    'nie zmieniane
            Dim Z6ZM As String = "00"    'nie zmieniane
            Dim Z7ZM As String = "00"    'nie zmieniane
            Dim Z8ZM As String = "00"    'nie zmieniane
            Dim Z9ZM As String = "00"    'nie zmieniane
            Dim Z10ZM As String = "00"    'nie zmieniane
            Dim Z11ZM As String = "00"    'nie zmieniane
            Dim Z12ZM As String = "00"    'nie zmieniane
            Dim Z13ZM As String = "00"    'nie zmieniane
            Dim Z14ZM As String = "00"    'nie zmieniane
            'koniec dzwonienia

            Dim Z7CRC As String = "00"    'nie uzywane
            Dim Z8CRC As String = "00"    'nie uzywane

            ' The checksum is taken over the frame as hex text with both checksum bytes still 00,
            ' the same form the reply check rebuilds with 0000 below. The result is read back from
            ' the shared CRC_H and CRC_L.
            LiczbaCCITTdoPoliczenia = Z1 & Z2 & Z3 & Z4 & Z5 & Z6 & Z7 & Z8 & Z9 & Z1ZM & Z2ZM & Z3ZM & Z4ZM & Z5ZM & Z6ZM & Z7ZM & Z8ZM & Z9ZM & Z10ZM & Z11ZM & Z12ZM & Z13ZM & Z14ZM & Z7CRC & Z8CRC
            LICZENIE_CCITT_ZALVANIX()

            Z7CRC = Dec_Hex(CRC_H)
            Z8CRC = Dec_Hex(CRC_L)

            Me.Refresh()


            ' Each hex pair becomes one character by Chr, giving 25 characters that
            ' Encoding.Default turns into the bytes sent.
            Dim Ramka As String = Chr(Hex_Dec(Z1)) & Chr(Hex_Dec(Z2)) & Chr(Hex_Dec(Z3)) & Chr(Hex_Dec(Z4)) & Chr(Hex_Dec(Z5)) & Chr(Hex_Dec(Z6)) & Chr(Hex_Dec(Z7)) & Chr(Hex_Dec(Z8)) & Chr(Hex_Dec(Z9)) & Chr(Hex_Dec(Z1ZM)) & Chr(Hex_Dec(Z2ZM)) & Chr(Hex_Dec(Z3ZM)) & Chr(Hex_Dec(Z4ZM)) & Chr(Hex_Dec(Z5ZM)) & Chr(Hex_Dec(Z6ZM)) & Chr(Hex_Dec(Z7ZM)) & Chr(Hex_Dec(Z8ZM)) & Chr(Hex_Dec(Z9ZM)) & Chr(Hex_Dec(Z10ZM)) & Chr(Hex_Dec(Z11ZM)) & Chr(Hex_Dec(Z12ZM)) & Chr(Hex_Dec(Z13ZM)) & Chr(Hex_Dec(Z14ZM)) & Chr(Hex_Dec(Z7CRC)) & Chr(Hex_Dec(Z8CRC))

            ' It is emptied before sending so that polling sees only data arriving after this
            ' request; this method writes it only here.
            Przyszlo_LAN = ""

            ServerEP = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)


            ' A new background receiver thread starts on every attempt, before the send. Being a
            ' background thread, it does not keep the process alive.
            ClientThread = New System.Threading.Thread(AddressOf Receivedata)
            ClientThread.IsBackground = True
            ClientThread.Start()

            sendMsg = System.Text.Encoding.Default.GetBytes(Ramka)
            Client.Send(sendMsg, sendMsg.Length, ServerEP)

            'czas start
            CzasStart = Microsoft.VisualBasic.DateAndTime.Timer

            ' Timer counts seconds since midnight, and the modulo handles the wrap. With elapsed
            ' time t the expression equals t + 1, so the wait ends after about 2 seconds: a start
            ' of 86399.5 and a now of 1.5 give 1.5 - 86399.5 + 86401 = 3, which ends the loop.
            Do Until (Microsoft.VisualBasic.DateAndTime.Timer - CzasStart + 86401) Mod 86400 >= 3
                ' This keeps the form responsive while polling.
                Application.DoEvents()


                ' The reply must have at least the full 25 characters and begin with EB, the same
                ' start byte the request uses.
                If Len(Przyszlo_LAN) > 24 Then

                    If (Hex(Asc(Mid(Przyszlo_LAN, 1, 1)))) = "EB" Then

                        ' Each character is turned back into its code and stored as hex text and
                        ' then as a number; Od7A to Od10A are what the result messages read.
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

                        ' Bytes 1 to 23 plus 0000 in place of the checksum mirror how the request
                        ' checksum was computed, so CRC_H and CRC_L now hold what the reply's last
                        ' two bytes should be.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ZALVANIX()

                        Exit Do

                    End If

                End If
            Loop

            ' A match leaves the retry loop. With no reply, Od24A and Od25A stay empty and CRC_H
            ' and CRC_L still hold the request's checksum, so the attempt counts as failed.
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then Exit Do

            If licznik = 0 Then
                Blad_Odczytu_Danych = "tak"
                Exit Do
            End If

            licznik = licznik - 1

            Tasma.Value = Tasma.Maximum - licznik

            ' This pauses before the next attempt is sent.
            Sleep(500)

        Loop

        'wyniki


        Tasma.Value = 0


        ' A 55 in byte 7 means the function is on. Bytes 8–10 are printed as hex text after "20",
        ' so byte 0x15 shows as "15". A failed read, with no valid reply, is reported on its own.
        If Blad_Odczytu_Danych = "tak" Then
            MsgBox("błąd odczytu danych", MsgBoxStyle.Critical, "Zalvanix")
        ElseIf (Od7A) = "55" Then
            MsgBox("pokój wolny do:  20" & Od8A & "-" & Od9A & "-" & Od10A, MsgBoxStyle.Information, "Zalvanix")
        Else
            MsgBox("funkcja  >>> pokój wolny <<< jest wyłączona", MsgBoxStyle.Information, "Zalvanix")
        End If


    End Sub


End Class
End Namespace
