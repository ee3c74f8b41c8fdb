' Sends one parameter frame to a device over UDP and accepts it only when the reply's checksum
' matches. Wpisz_parametry_uzytkownika_X packs start, address and command bytes, the values in
' Par1 to Par20 and a two-byte CRC into a 25-byte frame. It sends the frame to AdresBR on the port
' in KodPort and polls Przyszlo_LAN while a background thread runs Receivedata.
' LICZENIE_CCITT_ELARM computes the checksum in both directions: callers set
' LiczbaCCITTdoPoliczenia just before the call and read CRC_H and CRC_L just after it.
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets

Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes up to five attempts. ProbaSpojnosci counts 4, 3, 2, 1, 0 across failed replies, and
    ''' only a mismatch seen while it is already 0 sets Blad_Odczytu_Danych to "tak". Tasma reaches
    ''' 1, 2, 3, 4 after the first four failures, so it is full before the last try.
    ''' </summary>
    Private Sub Wpisz_parametry_uzytkownika_X()
        ' With On Error Resume Next, a failing step such as a bad address, bad port text or socket
        ' error is skipped and execution continues with the next statement.
        On Error Resume Next
        Blad_Odczytu_Danych = "nie"
        Dim SendBuffer() As Byte
        Dim ProbaSpojnosci As Integer
        ProbaSpojnosci = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"

        Do
            ' The reply fields are cleared on each attempt, and Od24A and Od25A with them, so a
            ' CRC from an earlier reply is not reused.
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

            Dim Par_Start As String
            Par_Start = "EB"
            Dim Par_Start_Adres_Temperatura As String
            Par_Start_Adres_Temperatura = "BB"

            Dim Par_kod_cmd As String
            Dim Par_nr_par_L As String
            Dim Par_nr_par_H As String
            Dim Par_param1 As String
            Dim Par_param2 As String
            Dim Par_param3 As String
            Dim Par_param4 As String
            Dim Par_param5 As String
            Dim Par_param6 As String
            Dim Par_param7 As String
            Dim Par_param8 As String
            Dim Par_param9 As String
            Dim Par_param10 As String
            Dim Par_param11 As String
            Dim Par_param12 As String
            Dim Par_param13 As String
            Dim Par_param14 As String
            Dim Par_param15 As String
            Dim Par_param16 As String
            Dim Par_param17 As String
            Dim Par_param18 As String

            ' The frame is EB, BB, command 52, the bytes from Par1 and Par2, eighteen bytes from
            ' Par3 to Par20, then CRC high and low. Each field must be two hex characters, because
            ' the CRC routine reads the string two characters at a time.
            Par_kod_cmd = "52"
            Par_nr_par_L = Par1
            Par_nr_par_H = Par2
            Par_param1 = Par3
            Par_param2 = Par4
            Par_param3 = Par5
            Par_param4 = Par6
            Par_param5 = Par7
            Par_param6 = Par8
            Par_param7 = Par9
            Par_param8 = Par10
            Par_param9 = Par11
            Par_param10 = Par12
            Par_param11 = Par13
            Par_param12 = Par14
            Par_param13 = Par15
            Par_param14 = Par16
            Par_param15 = Par17
            Par_param16 = Par18
            Par_param17 = Par19
            Par_param18 = Par20
            Dim CRC_Hx As String
            Dim CRC_Lx As String
            ' The CRC slots stay "00" while the checksum is computed: these two zero bytes push
            ' the last real data bits through the shift register, and the result then replaces
            ' them.
            CRC_Hx = "00"
            CRC_Lx = "00"
            LiczbaCCITTdoPoliczenia = Par_Start & Par_Start_Adres_Temperatura & Par_kod_cmd & Par_nr_par_L & Par_nr_par_H & Par_param1 & Par_param2 & Par_param3 & Par_param4 & Par_param5 & Par_param6 & Par_param7 & Par_param8 & Par_param9 & Par_param10 & Par_param11 & Par_param12 & Par_param13 & Par_param14 & Par_param15 & Par_param16 & Par_param17 & Par_param18 & CRC_Hx & CRC_Lx
            LICZENIE_CCITT_ELARM()
            CRC_Hx = Dec_Hex(CRC_H)
            CRC_Lx = Dec_Hex(CRC_L)
            Refresh()
            Dim Cap As String
            ' Each hex field becomes one character through Hex_Dec and Chr, and Encoding.Default
            ' turns the string into the send buffer, so the bytes sent depend on the system code
            ' page.
            Cap = Chr(Hex_Dec(Par_Start)) & Chr(Hex_Dec(Par_Start_Adres_Temperatura)) & Chr(Hex_Dec(Par_kod_cmd)) & Chr(Hex_Dec(Par_nr_par_L)) & Chr(Hex_Dec(Par_nr_par_H)) & Chr(Hex_Dec(Par_param1)) & Chr(Hex_Dec(Par_param2)) & Chr(Hex_Dec(Par_param3)) & Chr(Hex_Dec(Par_param4)) & Chr(Hex_Dec(Par_param5)) & Chr(Hex_Dec(Par_param6)) & Chr(Hex_Dec(Par_param7)) & Chr(Hex_Dec(Par_param8)) & Chr(Hex_Dec(Par_param9)) & Chr(Hex_Dec(Par_param10)) & Chr(Hex_Dec(Par_param11)) & Chr(Hex_Dec(Par_param12)) & Chr(Hex_Dec(Par_param13)) & Chr(Hex_Dec(Par_param14)) & Chr(Hex_Dec(Par_param15)) & Chr(Hex_Dec(Par_param16)) & Chr(Hex_Dec(Par_param17)) & Chr(Hex_Dec(Par_param18)) & Chr(Hex_Dec(CRC_Hx)) & Chr(Hex_Dec(CRC_Lx))
            Dim IP_Net As New IPEndPoint(IPAddress.Parse(AdresBR), KodPort.Text)
            ' Przyszlo_LAN is emptied before the receiving thread starts, so the wait loop only
            ' sees text set after this point.
            Przyszlo_LAN = ""
            Dim ReceiveThread As New System.Threading.Thread(New ThreadStart(AddressOf Receivedata))
            ReceiveThread.IsBackground = True
            ReceiveThread.Start()
            SendBuffer = System.Text.Encoding.Default.GetBytes(Cap)
            Client.Send(SendBuffer, SendBuffer.Length, IP_Net)
            CzasStart = DateAndTime.Timer
            ' Timer counts seconds since midnight. Adding 86401 before Mod 86400 keeps the elapsed
            ' time positive across midnight but also adds one second. So an elapsed 1.9 gives 2.9
            ' < 3, while an elapsed 2 gives 3, which ends the wait after about 2 seconds.
            Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
                Application.DoEvents()
                ' A reply counts only when at least 25 characters are present and the first has
                ' code EB. Asc of the two-character Mid reads only its first character.
                If Len(Przyszlo_LAN) > 24 Then
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then
                        Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) 'EB
                        Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1))) 'BB
                        Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1))) 'KOD
                        Od4A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1))) 'Par1
                        Od5A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1))) 'Par2
                        Od6A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1))) 'Par3 
                        Od7A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1))) 'Par4
                        Od8A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1))) 'Par5
                        Od9A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1))) 'Par6                         
                        Od10A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1))) 'Par7
                        Od11A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1))) 'Par8 
                        Od12A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1))) 'Par9 
                        Od13A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1))) 'Par10                          
                        Od14A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1))) 'Par11 
                        Od15A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1))) 'Par12 
                        Od16A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1))) 'Par13 
                        Od17A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1))) 'Par14 
                        Od18A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1))) 'Par15 
                        Od19A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1))) 'Par16 
                        Od20A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1))) 'Par17
                        Od21A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1))) 'Par18  
                        Od22A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1))) 'Par19  
                        Od23A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1))) 'Par20 
                        Od24A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1))) 'CRC H
                        Od25A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1))) 'CRC L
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
                        ' The reply is checked by the same rule used for sending: the first 23
                        ' bytes plus two zero bytes, with the result left in CRC_H and CRC_L.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ELARM()
                        Exit Do
                    End If
                End If
            Loop

            ' After each attempt, whether or not a reply came, the socket is closed and a new
            ' UdpClient is bound to the port number in KodPort.
            Client.Close()
            Client = New UdpClient(CInt(KodPort.Text))

            ' If no reply arrived, CRC_H and CRC_L still hold the checksum of the sent frame,
            ' while Od24A and Od25A are empty.
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                Exit Do
            Else
                If ProbaSpojnosci = 0 Then
                    Blad_Odczytu_Danych = "tak"
                    Exit Do
                End If
                ProbaSpojnosci = ProbaSpojnosci - 1
                Tasma.Value = Tasma.Maximum - ProbaSpojnosci
                Sleep(500)
            End If
        Loop

        ' Tasma returns to 0 after both success and failure.
        Tasma.Value = 0

    End Sub

    ''' <summary>
    ''' Runs a 16-bit register over the hex string, with CRC_H as the high byte and CRC_L as the low
    ''' byte, starting at FF FF. Each byte enters most significant bit first: the register shifts
    ''' left, the data bit enters at the bottom, and when the old top bit was set the result is
    ''' XORed with 1021 hex.
    ''' </summary>
    Private Sub LICZENIE_CCITT_ELARM()
        On Error Resume Next
        CRC_H = 255
        CRC_L = 255
        Dim Czytani As Short
        Dim Licznik As Short
        Dim Czytanie As String
        Dim Dl_Licz As Integer
        Dl_Licz = Len(LiczbaCCITTdoPoliczenia)
        ' Czytani steps 1, 3, 5 and so on, so a 50-character string gives 25 bytes. The body runs
        ' once before the length test, so an empty string still makes one pass.
        Czytani = 1

Poczatek:

        Czytanie = Mid(LiczbaCCITTdoPoliczenia, Czytani, 2)
        ' Czytanie is a String holding the byte's decimal value, and the comparisons and doubling
        ' below convert it back to a number.
        Czytanie = Hex_Dec(Czytanie)
        Licznik = 8

        While Licznik > 0

            ' XORing 136 (88 hex) and 16 (10 hex) before the shift equals XORing 1021 hex after
            ' it, with the low 1 coming from the inverted data bit below. For example, byte EB
            ' from FF FF: CRC_H becomes 255 xor 136 = 119 and CRC_L becomes 239; CRC_L > 127, so
            ' CRC_H = 238 + 1 = 239; 235 > 127, so CRC_L = 478 mod 256 = 222.
            If CRC_H > 127 Then
                CRC_H = CRC_H Xor 8 * 17
                CRC_L = CRC_L Xor 1 * 16
                ' The two halves shift as one value: the top bit of CRC_L moves into the bottom of
                ' CRC_H.
                If CRC_L > 127 Then
                    CRC_H = CRC_H * 2 Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = CRC_H * 2 Mod 256
                End If
                ' While the top bit is set, the data bit is inverted as it enters CRC_L.
                If Czytanie > 127 Then
                    CRC_L = CRC_L * 2 Mod 256
                Else
                    CRC_L = CRC_L * 2 Mod 256
                    CRC_L = CRC_L + 1
                End If
            Else
                ' With the top bit clear there is no XOR, and the data bit enters CRC_L unchanged.
                CRC_H = CRC_H Xor 0
                CRC_L = CRC_L Xor 0
                If CRC_L > 127 Then
                    CRC_H = CRC_H * 2 Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = CRC_H * 2 Mod 256
                End If
                If Czytanie > 127 Then
                    CRC_L = CRC_L * 2 Mod 256
                    CRC_L = CRC_L + 1
                Else
                    CRC_L = CRC_L * 2 Mod 256
                End If
            End If
            ' Doubling mod 256 drops the bit just used and brings up the next one, so 235 becomes
            ' 214.
            Czytanie = Czytanie * 2 Mod 256
            Licznik = Licznik - 1

        End While

        Czytani = Czytani + 2
        If Czytani < Dl_Licz Then GoTo Poczatek

    End Sub

End Class
End Namespace
