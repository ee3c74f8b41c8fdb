' Sends the current local date and time to a controller over UDP and checks its reply.
' Ustaw_Czas_LAN builds an 18-byte frame from fixed header bytes, Ktora, the clock fields and the
' Par_ values. It starts Receivedata on a background thread, sends the frame to AdresBR on port
' 1007, then scans Przyszlo_LAN for a reply. The reply's last two decoded values must equal CRC_H
' and CRC_L; otherwise the socket is recreated and the frame resent. Results are left in the Od
' fields and in Blad_Odczytu_Danych, with Tasma showing the retry count.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.IO.StreamReader
Imports System.Data
Imports System.Data.OleDb
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

    'wyjście do Sterownika

    'wejście z Sterownika


	
	
	Private Sub Ustaw_Czas_LAN()
        
      ' Runtime errors are skipped, so a failed step continues at the next statement;
      ' Blad_Odczytu_Danych becomes "tak" only when the retries run out.
      On Error Resume Next

        Przyszlo_LAN = ""
        Dim Bufor As Byte()
        Blad_Odczytu_Danych = "nie"
        Dim Licznik_Odczytu As Integer = "0"
        ' The progress bar counts retries, and Licznik_Odczytu reaches at most 3 before the method
        ' gives up.
        Tasma.Maximum = 4
        Tasma.Value = "0"

        ' Each pass is one send-and-wait attempt. The Od fields are cleared first so that values
        ' decoded in an earlier attempt cannot pass the CRC test below.
        Do
            Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0
            Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0
            Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = ""
            Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = ""

            Przyszlo_LAN = ""

            Dim Mies3 As String
            Dim Teraz As Date = Date.Now

            ' The month is packed as decimal digits, tens digit times 16 plus units. For example,
            ' November gives "111", so 1*16+1 = 17 (0x11).
            Mies3 = CInt(Mid(CStr(Teraz.Month + 100), 2, 1) * 16) + CInt(Mid(CStr(Teraz.Month + 100), 3, 1))
      
            ' The weekday goes in the top three bits, from Monday=1 to Saturday=6 in steps of 32,
            ' with Sunday=0. A Friday in November gives 17+160 = 177.
            If Teraz.DayOfWeek = DayOfWeek.Monday Then
                Mies_zegara = (Mies3) + 32
            ElseIf Teraz.DayOfWeek = DayOfWeek.Tuesday Then
                Mies_zegara = (Mies3) + 64
            ElseIf Teraz.DayOfWeek = DayOfWeek.Wednesday Then
                Mies_zegara = (Mies3) + 96
            ElseIf Teraz.DayOfWeek = DayOfWeek.Thursday Then
                Mies_zegara = (Mies3) + 128
            ElseIf Teraz.DayOfWeek = DayOfWeek.Friday Then
                Mies_zegara = (Mies3) + 160
            ElseIf Teraz.DayOfWeek = DayOfWeek.Saturday Then
                Mies_zegara = (Mies3) + 192
            ElseIf Teraz.DayOfWeek = DayOfWeek.Sunday Then
                Mies_zegara = Mies3
            End If
            ' Adding 100 before taking digits yields two-digit strings with a leading zero. Day 5
            ' becomes "105", so Mid gives "05"; year 2024 becomes "2124", giving "24".
            Rok_zegara = Hex_Dec(Mid(Teraz.Year + 100, 3, 2))
            Dzien_zegara = Hex_Dec(Mid(Teraz.Day + 100, 2, 2))
            Godz_zegara = Hex_Dec(Mid(Teraz.Hour + 100, 2, 2))
            Min_zegara = Hex_Dec(Mid(Teraz.Minute + 100, 2, 2))

            S1 = 235
            S2 = 187
            S3 = 170
            S4 = Ktora
            S5 = Rok_zegara
            S6 = Mies_zegara
            S7 = Dzien_zegara
            S8 = Godz_zegara
            S9 = Min_zegara
            S10 = Par_Prz
            S11 = Par_Max
            S12 = Par_Rez
            S13 = 0
            S14 = Par_Blo
            S15 = Par_Baj
            ' S16 is the sum of S1 to S15 modulo 256. LICZENIE_CCITT runs after it, and CRC_H and
            ' CRC_L then close the frame.
            S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256
            LICZENIE_CCITT()

            Przyszlo_LAN = ""

            ' Each value becomes one character, and then one byte through the system default
            ' encoding, giving an 18-byte frame.
            Dim zzz As String = (Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L))

            Dim EP As New System.Net.IPEndPoint(Net.IPAddress.Parse(AdresBR), 1007)
            ' The receiver thread starts before Send so that a fast reply is not missed.
            Dim ApplicationThread As New System.Threading.Thread(AddressOf Me.Receivedata)

            ApplicationThread.IsBackground = True

            ApplicationThread.Start()
            Bufor = System.Text.Encoding.Default.GetBytes(zzz)
            Client.Send(Bufor, Bufor.Length, EP)

            Dim Licznik3 As Integer
            Licznik3 = "0"
            CzasStart = DateAndTime.Timer
            ' DateAndTime.Timer counts seconds since midnight, and adding 86401 then taking mod
            ' 86400 keeps the difference positive across midnight. For example, a start of 86399.5
            ' and a current value of 0.5 give 2. Without a wrap the value is elapsed time plus 1,
            ' so the wait lasts about 2 seconds.
            Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
                Application.DoEvents()
                ' Licznik3 is the candidate start offset, and a full reply needs 36 characters
                ' from it. The offset moves by one only while that many characters are available.
                If Len(Przyszlo_LAN) > 35 + Licznik3 Then
                    If (Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 3, 1)))) = "EBC" Then
                        ' Each pair of bytes is turned into hex text and passed to Hex_Dec, giving
                        ' 18 values from 36 bytes.
                        Od1A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 2, 1)))
                        Od2A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 4, 1)))
                        Od3A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 6, 1)))
                        Od4A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 8, 1)))
                        Od5A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 10, 1)))
                        Od6A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 12, 1)))
                        Od7A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 14, 1)))
                        Od8A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 16, 1)))
                        Od9A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 18, 1)))
                        Od10A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 20, 1)))
                        Od11A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 22, 1)))
                        Od12A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 24, 1)))
                        Od13A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 26, 1)))
                        Od14A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 28, 1)))
                        Od15A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 30, 1)))
                        Od16A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 32, 1)))
                        Od17A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 34, 1)))
                        Od18A = Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Licznik3 + 36, 1)))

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

                        LICZENIE_CCITT_HEX()
                        Exit Do
                        
                    End If
                    Licznik3 = Licznik3 + 1
                End If
            Loop

            ' The receiver stops after each attempt, whether or not a reply was parsed.
            ApplicationThread.Abort()

            ' The attempt succeeds when the last two decoded values equal CRC_H and CRC_L. If no
            ' reply was parsed, Od17 and Od18 stay at zero.
            If Od17 = CRC_H And Od18 = CRC_L Then
                Licznik_Odczytu = "0"
                Exit Do
            Else
                ' The counter starts at 0 and rises after each failure, so the fourth failed
                ' attempt ends the method with the error flag set.
                If Licznik_Odczytu >= 3 Then
                    Blad_Odczytu_Danych = "tak"
                    Client.Close()
                    Client = New UdpClient(1007)
                    Exit Sub
                End If
                ' Between attempts the socket is closed and, after a one-second pause, rebound to
                ' port 1007.
                Client.Close()
                Sleep(1000)
                Client = New UdpClient(1007)
                Licznik_Odczytu = Licznik_Odczytu + 1
                Tasma.Value = Licznik_Odczytu
            End If
        Loop

        ' The progress bar is reset and the socket rebound after a success as well.
        Tasma.Value = 0
        Client.Close()
        Client = New UdpClient(1007)

    End Sub
End Class
End Namespace
