' Runs a connection test over UDP. It builds a 25-byte request frame that carries Ktora, appends a
' two-byte checksum, sends the frame to AdresBR:PortBR and waits for a 25-byte reply that starts
' with EB and has a matching checksum. Each attempt clears the shared reply fields and starts a
' background Receivedata thread, then polls Przyszlo_LAN on the UI thread while pumping messages.
' The parsed reply bytes stay in the form's Od and OdA fields. Blad_Odczytu_Danych becomes "tak"
' only when the retries run out.
Imports ADODB
Imports System.Net.Sockets
Imports System.Threading
Imports System.Net
Imports System.Text

Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form


    Private Sub Test_linii_LAN_X()
        ' Any runtime error continues at the next statement, so a failing Close, address parse or
        ' Send does not leave the method early and the retry loop still runs.
        On Error Resume Next
        ' Prefixing "a" makes both Nothing and an empty string compare equal to "a", so one test
        ' covers both cases.
        If ("a" & AdresBR) = "a" Then
            MsgBox("nie został określony adres IP", vbCritical, "Zalvanix")
            Exit Sub
        End If
        If ("a" & PortBR) = "a" Then
            MsgBox("nie został określony port", vbCritical, "Zalvanix")
            Exit Sub
        End If
        ' The socket is recreated on each call and bound locally to the same port number that is
        ' used for the remote device.
        Client.Close()
        Client = New UdpClient(CInt(PortBR))
        ' The flag starts as success and is switched to "tak" only when every retry has failed.
        Blad_Odczytu_Danych = "nie"
        Dim ByteToSend As [Byte]()
        ' The counter goes down from 4, and the failure test runs before each decrement, so up to
        ' five requests are sent in all; the implicit string conversion gives the integer 4.
        Dim Licznik_prob As Integer = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
        Do
            ' The reply fields are reset and Przyszlo_LAN is emptied so that the wait below reacts
            ' only to data received during this attempt.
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

            ' Request bytes are kept as two-digit hex strings: header EB BB 50, then Ktora, then
            ' zeros, and bytes 24 and 25 stay 00 until the checksum is filled in.
            Dim Odebrane1 As String = "EB"
            Dim Odebrane2 As String = "BB"
            Dim Odebrane3 As String = "50"
            Dim Odebrane4 As String = Dec_Hex(Ktora)
            Dim Odebrane5 As String = "00"
            Dim Odebrane6 As String = "00"
            Dim Odebrane7 As String = "00"
            Dim Odebrane8 As String = "00"
            Dim Odebrane9 As String = "00"
            Dim Odebrane10 As String = "00"
            Dim Odebrane11 As String = "00"
            Dim Odebrane12 As String = "00"
            Dim Odebrane13 As String = "00"
            Dim Odebrane14 As String = "00"
            Dim Odebrane15 As String = "00"
            Dim Odebrane16 As String = "00"
            Dim Odebrane17 As String = "00"
            Dim Odebrane18 As String = "00"
            Dim Odebrane19 As String = "00"
            Dim Odebrane20 As String = "00"
            Dim Odebrane21 As String = "00"
            Dim Odebrane22 As String = "00"
            Dim Odebrane23 As String = "00"
            Dim Odebrane24 As String = "00"
            Dim Odebrane25 As String = "00"


            LiczbaCCITTdoPoliczenia = Odebrane1 & Odebrane2 & Odebrane3 & Odebrane4 & Odebrane5 & Odebrane6 & Odebrane7 & Odebrane8 & Odebrane9 & Odebrane10 & Odebrane11 & Odebrane12 & Odebrane13 & Odebrane14 & Odebrane15 & Odebrane16 & Odebrane17 & Odebrane18 & Odebrane19 & Odebrane20 & Odebrane21 & Odebrane22 & Odebrane23 & Odebrane24 & Odebrane25 ' stawiamy tak żeby nie było 24-go elementu

            ' The hex string is set before this call and CRC_H and CRC_L are read after it, so the
            ' checksum covers the frame with its last two bytes still 00.
            LICZENIE_CCITT_ZALVANIX()
            Odebrane24 = Dec_Hex(CRC_H)
            Odebrane25 = Dec_Hex(CRC_L)
            Refresh()
            ' Each hex pair becomes one character, and Encoding.Default then turns the 25
            ' characters into the bytes that are sent.
            Dim SayHello As String = Chr(Hex_Dec(Odebrane1)) & Chr(Hex_Dec(Odebrane2)) & Chr(Hex_Dec(Odebrane3)) & Chr(Hex_Dec(Odebrane4)) & Chr(Hex_Dec(Odebrane5)) & Chr(Hex_Dec(Odebrane6)) & Chr(Hex_Dec(Odebrane7)) & Chr(Hex_Dec(Odebrane8)) & Chr(Hex_Dec(Odebrane9)) & Chr(Hex_Dec(Odebrane10)) & Chr(Hex_Dec(Odebrane11)) & Chr(Hex_Dec(Odebrane12)) & Chr(Hex_Dec(Odebrane13)) & Chr(Hex_Dec(Odebrane14)) & Chr(Hex_Dec(Odebrane15)) & Chr(Hex_Dec(Odebrane16)) & Chr(Hex_Dec(Odebrane17)) & Chr(Hex_Dec(Odebrane18)) & Chr(Hex_Dec(Odebrane19)) & Chr(Hex_Dec(Odebrane20)) & Chr(Hex_Dec(Odebrane21)) & Chr(Hex_Dec(Odebrane22)) & Chr(Hex_Dec(Odebrane23)) & Chr(Hex_Dec(Odebrane24)) & Chr(Hex_Dec(Odebrane25)) ' stawiamy tak żeby nie było 24-go elementu
            Dim RemoteIpEndPoint As IPEndPoint = New IPEndPoint(IPAddress.Parse(AdresBR), CInt(PortBR))
            ' The receive thread is started before the send, so it is already running when the
            ' reply arrives; IsBackground keeps it from holding the process open.
            Dim receiveThread As Thread = New Thread(AddressOf Receivedata)
            receiveThread.IsBackground = True
            receiveThread.Start()
            ByteToSend = Encoding.[Default].GetBytes(SayHello)
            Client.Send(ByteToSend, ByteToSend.Length, RemoteIpEndPoint)
            CzasStart = DateAndTime.Timer
            ' DateAndTime.Timer counts seconds since midnight, and adding 86401 before Mod keeps
            ' the difference positive across midnight. Example: start 100.0 and now 101.0 give
            ' 86402 Mod 86400 = 2, so the wait ends after about 2 seconds; start 86399.5 and now
            ' 0.5 also give 2.
            Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
                ' DoEvents keeps the form responsive while this loop spins on the UI thread.
                Application.DoEvents()
                ' Parsing needs at least 25 characters and a leading EB byte; anything else keeps
                ' the loop waiting until the timeout.
                If Len(Przyszlo_LAN) > 24 Then
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then
                        ' Each received character is turned back into its hex pair in OdNA and
                        ' into its byte value in OdN.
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

                        ' The checksum is recomputed over the first 23 reply bytes, with 0000 in
                        ' place of the received checksum, the same way the request was built.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000" ' stawiamy tak żeby nie było 24-go elementu

                        LICZENIE_CCITT_ZALVANIX()

                        Exit Do
                    End If

                End If
            Loop
            ' The attempt succeeds when the reply's last two bytes equal the recomputed CRC_H and
            ' CRC_L, and Blad_Odczytu_Danych is left as "nie".
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                Exit Do
            End If
            If Licznik_prob = 0 Then
                Blad_Odczytu_Danych = "tak"
                Exit Do
            Else
                Licznik_prob = Licznik_prob - 1
                ' After the first failure the bar shows 1 (4 − 3), and after the fourth failure it
                ' reaches 4.
                Tasma.Value = Tasma.Maximum - Licznik_prob
                Sleep(500)
            End If
        Loop
        ' The bar is cleared whether the test succeeded or failed.
        Tasma.Value = 0
    End Sub

End Class
End Namespace
