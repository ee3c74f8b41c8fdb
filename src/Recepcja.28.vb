' Tests the UDP link to the device at AdresBR and PortBR by sending a 25-byte query frame and
' waiting for a 25-byte reply whose CRC checks out, retrying several times. The frame holds a
' fixed header, the value of Ktora in its fourth byte, zero padding and a two-byte CRC from
' LICZENIE_CCITT_ZALVANIX. A background Receivedata thread fills the shared Przyszlo_LAN text,
' while this form polls it and keeps the window responsive with Application.DoEvents. Each reply
' byte is left in the form's Od fields, both as hex text and as a number. Blad_Odczytu_Danych ends
' as "tak" only when every attempt fails, and the Tasma progress bar follows the retries.
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form


    Private Sub Test_linii_LAN_X()

        Dim Dane_Wysylane() As Byte

        Dim LiczbaWyslan As Integer

        ' With this in force, a runtime error in any later statement does not stop the method, and
        ' execution carries on at the next statement.
        On Error Resume Next
        ' Prefixing "a" makes the test true both for an empty address and for one that is Nothing,
        ' so both cases stop here before any socket work.
        If "a" & AdresBR = "a" Then MsgBox("nie został określony adres IP", vbCritical + vbOKOnly, "Zalvanix") : Exit Sub
        If "a" & PortBR = "a" Then MsgBox("nie został określony port", vbCritical + vbOKOnly, "Zalvanix") : Exit Sub

        Client.Close()

        ' The new client is bound to the same local port number that is used as the remote port
        ' further down.
        Client = New System.Net.Sockets.UdpClient(CInt(PortBR))

        Blad_Odczytu_Danych = "nie"
        ' Retry counter: the attempts run with the values 4, 3, 2, 1 and 0, so up to five frames
        ' are sent before the link is reported as failed.
        LiczbaWyslan = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
        ' Each pass of this loop is one send-and-wait attempt.
        Do
            ' Resets the first eighteen parsed reply values and their hex texts before the new
            ' attempt.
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

            Dim Thread As System.Threading.Thread
            Dim hostServer As System.Net.IPEndPoint

            Dim Napis As String

            Dim Bajt1 As String
            Dim Bajt2 As String
            Dim Bajt3 As String
            Dim Bajt4 As String
            Dim Bajt5 As String
            Dim Bajt6 As String
            Dim Bajt7 As String
            Dim Bajt8 As String
            Dim Bajt9 As String
            Dim Bajt10 As String
            Dim Bajt11 As String
            Dim Bajt12 As String
            Dim Bajt13 As String
            Dim Bajt14 As String
            Dim Bajt15 As String
            Dim Bajt16 As String
            Dim Bajt17 As String
            Dim Bajt18 As String
            Dim Bajt19 As String
            Dim Bajt20 As String
            Dim Bajt21 As String
            Dim Bajt22 As String
            Dim Bajt23 As String
            Dim Bajt24 As String
            Dim Bajt25 As String

            Bajt1 = "EB"
            Bajt2 = "BB"
            Bajt3 = "50"
            Bajt4 = Dec_Hex(Ktora)
            Bajt5 = "00"
            Bajt6 = "00"
            Bajt7 = "00"
            Bajt8 = "00"
            Bajt9 = "00"
            Bajt10 = "00"
            Bajt11 = "00"
            Bajt12 = "00"
            Bajt13 = "00"
            Bajt14 = "00"
            Bajt15 = "00"
            Bajt16 = "00"
            Bajt17 = "00"
            Bajt18 = "00"
            Bajt19 = "00"
            Bajt20 = "00"
            Bajt21 = "00"
            Bajt22 = "00"
            Bajt23 = "00"
            Bajt24 = "00"
            Bajt25 = "00"

            ' The CRC is computed over the whole frame as hex text, with its last two bytes still
            ' "00". The receive side checks the reply the same way.
            LiczbaCCITTdoPoliczenia = Bajt1 & Bajt2 & Bajt3 & Bajt4 & Bajt5 & Bajt6 & Bajt7 & Bajt8 & Bajt9 & Bajt10 & Bajt11 & Bajt12 & Bajt13 & Bajt14 & Bajt15 & Bajt16 & Bajt17 & Bajt18 & Bajt19 & Bajt20 & Bajt21 & Bajt22 & Bajt23 & Bajt24 & Bajt25
            LICZENIE_CCITT_ZALVANIX()
            ' LICZENIE_CCITT_ZALVANIX leaves its result in CRC_H and CRC_L, which then replace the
            ' two zero bytes at the end of the frame.
            Bajt24 = Dec_Hex(CRC_H)
            Bajt25 = Dec_Hex(CRC_L)
            Refresh()
            ' Turns each hex pair back into one character, which gives a 25-character string with
            ' one character per frame byte.
            Napis = Chr(Hex_Dec(Bajt1)) & Chr(Hex_Dec(Bajt2)) & Chr(Hex_Dec(Bajt3)) & Chr(Hex_Dec(Bajt4)) & Chr(Hex_Dec(Bajt5)) & Chr(Hex_Dec(Bajt6)) & Chr(Hex_Dec(Bajt7)) & Chr(Hex_Dec(Bajt8)) & Chr(Hex_Dec(Bajt9)) & Chr(Hex_Dec(Bajt10)) & Chr(Hex_Dec(Bajt11)) & Chr(Hex_Dec(Bajt12)) & Chr(Hex_Dec(Bajt13)) & Chr(Hex_Dec(Bajt14)) & Chr(Hex_Dec(Bajt15)) & Chr(Hex_Dec(Bajt16)) & Chr(Hex_Dec(Bajt17)) & Chr(Hex_Dec(Bajt18)) & Chr(Hex_Dec(Bajt19)) & Chr(Hex_Dec(Bajt20)) & Chr(Hex_Dec(Bajt21)) & Chr(Hex_Dec(Bajt22)) & Chr(Hex_Dec(Bajt23)) & Chr(Hex_Dec(Bajt24)) & Chr(Hex_Dec(Bajt25))

            hostServer = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
            ' The receiving thread starts before the send so that an early reply is not lost. As a
            ' background thread, it does not keep the process alive on exit. The buffer is cleared
            ' first so that only data arriving for this attempt is parsed.
            Przyszlo_LAN = ""
            Thread = New System.Threading.Thread(AddressOf Receivedata)
            Thread.IsBackground = True
            Thread.Start()
            Dane_Wysylane = System.Text.Encoding.Default.GetBytes(Napis)
            Client.Send(Dane_Wysylane, Dane_Wysylane.Length, hostServer)
            CzasStart = DateAndTime.Timer
            ' Timer counts seconds since midnight, so adding a day and taking Mod 86400 keeps the
            ' elapsed time right across midnight. Example: a start at 10.0 and a current time of
            ' 11.5 give 2.5, so the loop keeps waiting; at 12.0 the value is 3.0 and the wait
            ' ends, which is about two seconds.
            Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
                Application.DoEvents()
                ' Waits until at least a full 25-character reply has arrived.
                If Len(Przyszlo_LAN) > 24 Then
                    ' A buffer that does not begin with the header byte is never parsed, and the
                    ' loop keeps waiting until the time runs out.
                    If Hex(Asc(Mid$(Przyszlo_LAN, 1, 1))) = "EB" Then
                        Od1A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 1, 1)))
                        Od2A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 2, 1)))
                        Od3A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 3, 1)))
                        Od4A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 4, 1)))
                        Od5A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 5, 1)))
                        Od6A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 6, 1)))
                        Od7A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 7, 1)))
                        Od8A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 8, 1)))
                        Od9A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 9, 1)))
                        Od10A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 10, 1)))
                        Od11A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 11, 1)))
                        Od12A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 12, 1)))
                        Od13A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 13, 1)))
                        Od14A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 14, 1)))
                        Od15A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 15, 1)))
                        Od16A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 16, 1)))
                        Od17A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 17, 1)))
                        Od18A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 18, 1)))
                        Od19A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 19, 1)))
                        Od20A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 20, 1)))
                        Od21A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 21, 1)))
                        Od22A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 22, 1)))
                        Od23A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 23, 1)))
                        Od24A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 24, 1)))
                        Od25A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 25, 1)))
                        ' The same reply bytes are also stored as numbers for use by other code.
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
                        ' The CRC is recomputed over the first 23 reply bytes, with "0000" put in
                        ' place of the CRC field, in the same way as the outgoing frame.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ZALVANIX()
                        ' This leaves only the wait loop; the CRC comparison below decides whether
                        ' the attempt succeeded.
                        Exit Do
                    End If
                End If
            Loop

            ' The attempt succeeds when the reply's last two bytes equal the CRC just computed.
            ' The outer loop then ends with Blad_Odczytu_Danych still "nie".
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                Exit Do
            End If
            ' This is reached only after a failed attempt made with the counter already at zero,
            ' which is the fifth failure.
            If LiczbaWyslan = 0 Then
                Blad_Odczytu_Danych = "tak"
                Exit Do
            End If
            LiczbaWyslan = LiczbaWyslan - 1
            ' The progress bar reaches 1, 2, 3 and 4 as the counter drops from 4 to 0, matching
            ' its maximum of 4.
            Tasma.Value = (((Tasma.Maximum - LiczbaWyslan)))
            ' Pause before the frame is resent.
            Sleep(500)
        Loop
        ' The progress bar is cleared whether the test succeeded or failed.
        Tasma.Value = 0
    End Sub
End Class
End Namespace
