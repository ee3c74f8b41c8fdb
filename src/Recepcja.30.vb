' Queries a room device over UDP and reads a card from a serial reader, for the reception form.
' Kasowanie_Zdarzen_LAN_X builds a 25-byte frame with function code 54 and the room number from
' Ktora, and adds a checksum from LICZENIE_CCITT_ZALVANIX, which reads LiczbaCCITTdoPoliczenia and
' returns CRC_H and CRC_L. It sends the frame to AdresBR:PortBR and polls Przyszlo_LAN, which the
' background Receivedata thread fills from the shared Zmienne_publiczne.Client socket, retrying
' until a reply's checksum matches. Czytnik_kart_USB_odczyt_karty sends an 8-byte request on
' SerialPort1 and turns the reply into KartaX.
Option Explicit On
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

    Private Sub Kasowanie_Zdarzen_LAN_X()
        On Error Resume Next
        ' Prefixing "a" makes the test true both for an empty string and for Nothing, since
        ' concatenating Nothing yields an empty string.
        If "a" & AdresBR = "a" Then
            MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        If "a" & PortBR = "a" Then
            MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' The shared client is closed and rebound to local port PortBR before each query. The same
        ' socket sends the frame and receives the reply in Receivedata. Closing it also makes any
        ' Receive still pending from an earlier call throw.
        Zmienne_publiczne.Client.Close()
        Zmienne_publiczne.Client = New UdpClient(CInt(PortBR))
        Blad_Odczytu_Danych = "nie"
        Dim sendBytes() As Byte, zm_zewnInt As Integer
        ' This is the retry counter, implicitly converted to 4, and it allows five sends in all.
        ' After each mismatch the counter drops 4→3→2→1→0 and Tasma shows 1 to 4. A mismatch at 0
        ' sets Blad_Odczytu_Danych to "tak".
        zm_zewnInt = "4"
        Tasma.Maximum = zm_zewnInt
        Tasma.Value = "0"
100:
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = ""
        Przyszlo_LAN = ""
        Dim Odebrane_Zdarzenie, RS485, K1, K2, K3, K4, K5, K6, K7, D1, D2, D3, D4, D5, D6, D7, D8, D9, D10, D11, D12, D13, D14, D15, D16 As String
        Dim ThreadReceive As Thread
        Dim Endpoint As System.Net.IPEndPoint
        Odebrane_Zdarzenie = "EB"
        RS485 = "BB"
        K1 = "54" 'Komenda Funkcyjna 
        K2 = Dec_Hex(Ktora) 'Numer pokoju
        K3 = "00"
        K4 = "00"
        K5 = "00"
        K6 = "00"
        K7 = "00"
        D1 = "00"
        D2 = "00"
        D3 = "00"
        D4 = "00"
        D5 = "00"
        D6 = "00"
        D7 = "00"
        D8 = "00"
        D9 = "00"
        D10 = "00"
        D11 = "00"
        D12 = "00"
        D13 = "00"
        D14 = "00"
        D15 = "00"
        D16 = "00"
        ' The checksum is computed over the hex text of the whole frame, with D15 and D16 still
        ' "00". The two results then replace them, so the device can repeat the same calculation.
        LiczbaCCITTdoPoliczenia = Odebrane_Zdarzenie & RS485 & K1 & K2 & K3 & K4 & K5 & K6 & K7 & D1 & D2 & D3 & D4 & D5 & D6 & D7 & D8 & D9 & D10 & D11 & D12 & D13 & D14 & D15 & D16
        LICZENIE_CCITT_ZALVANIX()
        D15 = Dec_Hex(CRC_H)
        D16 = Dec_Hex(CRC_L)
        Refresh()
        Dim ZdarzenieHEX As String

        ' Each two-digit hex field becomes one character, so the string holds 25 characters, one
        ' per frame byte, before Encoding.Default turns it into bytes.
        ZdarzenieHEX = Chr(Hex_Dec(Odebrane_Zdarzenie)) & Chr(Hex_Dec(RS485)) & Chr(Hex_Dec(K1)) & Chr(Hex_Dec(K2)) & Chr(Hex_Dec(K3)) & Chr(Hex_Dec(K4)) & Chr(Hex_Dec(K5)) & Chr(Hex_Dec(K6)) & Chr(Hex_Dec(K7)) _
        & Chr(Hex_Dec(D1)) & Chr(Hex_Dec(D2)) & Chr(Hex_Dec(D3)) & Chr(Hex_Dec(D4)) & Chr(Hex_Dec(D5)) & Chr(Hex_Dec(D6)) & Chr(Hex_Dec(D7)) & Chr(Hex_Dec(D8)) _
        & Chr(Hex_Dec(D9)) & Chr(Hex_Dec(D10)) & Chr(Hex_Dec(D11)) & Chr(Hex_Dec(D12)) & Chr(Hex_Dec(D13)) & Chr(Hex_Dec(D14)) & Chr(Hex_Dec(D15)) & Chr(Hex_Dec(D16))
        Endpoint = New System.Net.IPEndPoint(IPAddress.Parse(AdresBR), PortBR)
        Przyszlo_LAN = ""
        ' A new receive thread is started for every attempt, before the send. It takes exactly one
        ' datagram and ends.
        ThreadReceive = New Thread(New ThreadStart(AddressOf Receivedata))
        ThreadReceive.IsBackground = True
        ThreadReceive.Start()

        sendBytes = System.Text.Encoding.Default.GetBytes(ZdarzenieHEX)

        Client.Send(sendBytes, sendBytes.Length, Endpoint)
        CzasStart = CInt(DateAndTime.Timer)
        ' Timer counts seconds since midnight. Adding 86401 and taking Mod 86400 keeps the elapsed
        ' value positive across midnight. With CzasStart=100 the value is 1 at once and reaches 3
        ' at Timer=102, so the wait lasts about two seconds. Near midnight, CzasStart=86399 and
        ' Timer=1 also give 3. DoEvents keeps the form responsive while the loop polls.
        Do Until (DateAndTime.Timer - CzasStart + 86401) Mod 86400 >= 3
            Application.DoEvents()
            ' At least 25 characters are needed, one for each reply byte. Asc on the two-character
            ' Mid only reads the first character, so the test checks that the reply starts with
            ' byte EB.
            If Len(Przyszlo_LAN) > 24 Then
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
                    ' The reply is checked the same way the request was built. Bytes 1 to 23 go in
                    ' with "0000" in place of the two checksum bytes, and the result is compared
                    ' with bytes 24 and 25 below.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()
                    Exit Do
                End If
            End If
        Loop
        ' A matching checksum ends the routine. A mismatch or a timeout without a valid reply
        ' falls through to the retry count.
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then GoTo 101
        If zm_zewnInt = 0 Then Blad_Odczytu_Danych = "tak" : GoTo 101
        zm_zewnInt = zm_zewnInt - 1
        Tasma.Value = Tasma.Maximum - zm_zewnInt
        ' The routine pauses before jumping back to label 100, which clears the fields and sends
        ' the frame again.
        Sleep(500)
        GoTo 100
101:
        Tasma.Value = 0
        Exit Sub
    End Sub

    Private Sub Czytnik_kart_USB_odczyt_karty()
        On Error Resume Next
        Od1 = "0"
        Od2 = "0"
        Od3 = "0"
        Od4 = "0"
        Od5 = "0"
        Od6 = "0"
        Od7 = "0"
        Od8 = "0"
        Od9 = "0"
        Od10 = "0"
        Od11 = "0"
        Od12 = "0"
        Od13 = "0"
        Od14 = "0"
        SerialPort1.PortName = PortCz
        SerialPort1.Open()
        Dim Scan_USB As String
        Dim sendBytes() As Byte
        ' These are the eight request bytes; in hex the first two are EB BB, the same leading pair
        ' as the LAN frame.
        Scan_USB = Chr(235) & Chr(187) & Chr(155) & Chr(0) & Chr(0) & Chr(0) & Chr(0) & Chr(0)
        sendBytes = System.Text.Encoding.Default.GetBytes(Scan_USB)
        SerialPort1.Write(sendBytes, 0, sendBytes.Length)
        Sleep(20)
        ' If fewer than 8 bytes have arrived 20 ms after the write, nothing is read. The
        ' classification below then runs on the reset zeros.
        If SerialPort1.BytesToRead < 8 Then GoTo 100
        Od1 = SerialPort1.ReadByte()
        Od2 = SerialPort1.ReadByte()
        Od3 = SerialPort1.ReadByte()
        Od4 = SerialPort1.ReadByte()
        Od5 = SerialPort1.ReadByte()
        Od6 = SerialPort1.ReadByte()
        Od7 = SerialPort1.ReadByte()
        Od8 = SerialPort1.ReadByte()
100:
        ' A reply starting with E5 carries the card number in bytes 2 to 8, giving 14 hex digits.
        If Dec_Hex(CStr(Od1)) = "E5" Then
            KartaX = Dec_Hex(CStr(Od2)) & Dec_Hex(CStr(Od3)) & Dec_Hex(CStr(Od4)) & Dec_Hex(CStr(Od5)) & Dec_Hex(CStr(Od6)) & Dec_Hex(CStr(Od7)) & Dec_Hex(CStr(Od8))
        Else
            ' A reply starting with EA uses only bytes 3 to 6, and byte 2 is skipped. Any other
            ' first byte clears KartaX.
            If Dec_Hex(CStr(Od1)) = "EA" Then
                KartaX = Dec_Hex(CStr(Od3)) & Dec_Hex(CStr(Od4)) & Dec_Hex(CStr(Od5)) & Dec_Hex(CStr(Od6))
            Else
                KartaX = ""
            End If
        End If
        ' The port is closed on every call so that the next call can open it again.
        SerialPort1.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Receive blocks until one datagram arrives, and tjm is filled with the sender's endpoint. Any
    ''' exception, such as the socket being closed, is swallowed, and Przyszlo_LAN keeps its
    ''' previous value.
    ''' </summary>
    Private Sub Receivedata()
        Try

            Dim receiveBytes() As Byte

            Dim tjm As IPEndPoint
            tjm = Nothing
            receiveBytes = Zmienne_publiczne.Client.Receive(tjm)

            Przyszlo_LAN = System.Text.Encoding.Default.GetString(receiveBytes, 0, receiveBytes.Length)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' When the box is checked, the Do_dnia field is disabled; when it is cleared, the field is
    ''' enabled again.
    ''' </summary>
    Private Sub Bezterminowa_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bezterminowa.CheckedChanged
        On Error Resume Next
        If Bezterminowa.Checked = True Then
            Do_dnia.Enabled = False
        Else
            Do_dnia.Enabled = True
        End If
    End Sub
End Class
End Namespace
