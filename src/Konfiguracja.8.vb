' Sends a time-setting frame over UDP to the unit at AdresBR, port 1007, and waits for a
' checksummed reply, retrying if needed. Ustaw_Czas_LAN builds an 18-byte frame from the current
' clock and the Par_ settings, then starts the Receivedata thread before sending, so a quick reply
' is not missed. It then scans Przyszlo_LAN for a reply header and decodes 18 values into Od1 to
' Od18. Od17 and Od18 are compared with CRC_H and CRC_L, and the whole exchange is retried up to
' three times, with a new Client each time.
Option Explicit On
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text

Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    Private Sub Ustaw_Czas_LAN()
        ' Any failing statement is skipped and the routine carries on with the next one.
        On Error Resume Next
        Dim Powtorz As Integer
        Dim endPoint As IPEndPoint
        Dim t As Thread
        Dim Send_LAN As String
        Dim Byt As Byte()

        ' This value goes out as S10.
        Par_Prz = DS2400_czas_zwarcia.Text

        Przyszlo_LAN = ""
        Blad_Odczytu_Danych = "nie"
        '*********ustawianie strumienia wysylanego
        Powtorz = "0"
        ' One initial send plus up to three retries gives four steps on the bar.
        Tasma.Maximum = 4
        Tasma.Value = "0"
Ominpowtorz:

        ' Each attempt clears the decoded fields, so a timed-out attempt leaves Od17 and Od18 at 0
        ' rather than holding values from an earlier reply.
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

        'dodanie dnia tygodnia do aktualnego miesiaca
        Dim Milenium As String
        Dim Data As DateTime = DateTime.Now 'teraz czas na lan

        ' This packs the two month digits into nibbles: month 11 gives "111", so 1*16+1 = 17
        ' (&H11).
        Milenium = Mid$(Data.Month + 100, 2, 1) * 16 + Mid$(Data.Month + 100, 3, 1)

        ' The weekday goes into the top three bits in steps of 32, and Sunday adds nothing. For
        ' month 11 on a Friday the result is 17+160 = 177 (&HB1).
        If Data.DayOfWeek = DayOfWeek.Monday Then
            Mies_zegara = Milenium + 32
        ElseIf Data.DayOfWeek = DayOfWeek.Tuesday Then
            Mies_zegara = Milenium + 64
        ElseIf Data.DayOfWeek = DayOfWeek.Wednesday Then
            Mies_zegara = Milenium + 96
        ElseIf Data.DayOfWeek = DayOfWeek.Thursday Then
            Mies_zegara = Milenium + 128
        ElseIf Data.DayOfWeek = DayOfWeek.Friday Then
            Mies_zegara = Milenium + 160
        ElseIf Data.DayOfWeek = DayOfWeek.Saturday Then
            Mies_zegara = Milenium + 192
        ElseIf Data.DayOfWeek = DayOfWeek.Sunday Then
            Mies_zegara = Milenium
        End If
        ' Adding 100 keeps leading zeros. Hour 7 becomes "107", so "07" is passed on. For the
        ' year, characters 3-4 are its last two digits.
        Rok_zegara = Hex_Dec(Mid$(Data.Year + 100, 3, 2))
        Dzien_zegara = Hex_Dec(Mid$(Data.Day + 100, 2, 2))
        Godz_zegara = Hex_Dec(Mid$(Data.Hour + 100, 2, 2))
        Min_zegara = Hex_Dec(Mid$(Data.Minute + 100, 2, 2))
        S1 = &HEB
        S2 = &HBB
        S3 = &HAA
        S4 = Ktora
        S5 = Rok_zegara
        S6 = Mies_zegara
        S7 = Dzien_zegara
        S8 = Godz_zegara
        S9 = Min_zegara
        S10 = Par_Prz 'wymiana rozkazow
        S11 = Par_Max   'wymiana danych
        S12 = Par_Rez
        S13 = 0
        S14 = Par_Blo   'blokada rezerwacji na 8 dni
        S15 = Par_Baj
        ' This is a one-byte additive checksum over the first fifteen frame bytes.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256
        ' Sets CRC_H and CRC_L, which are appended as the last two frame bytes.
        LICZENIE_CCITT()

        Przyszlo_LAN = ""
        Send_LAN = Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L)

        endPoint = New IPEndPoint(IPAddress.Parse(AdresBR), 1007)
        ' The receiver is started before the send so the reply can arrive while this thread waits.
        t = New Thread(New ThreadStart(AddressOf Receivedata))
        t.IsBackground = True

        t.Start()
        Byt = Encoding.Default.GetBytes(Send_LAN)

        Client.Send(Byt, Byt.Length, endPoint)

        Dim m As Integer
        m = "0"

        CzasStart = DateAndTime.Timer
        ' Adding 86401 before Mod 86400 survives the Timer wrap at midnight. Elapsed 0 gives 1, so
        ' the loop runs for about 2 seconds.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            Application.DoEvents()
            ' At least 36 characters are needed from offset m before a header test. The offset m
            ' only advances when that much data is present.
            If Len(Przyszlo_LAN) > 35 + m Then
                ' Each Hex result has at least one digit, so "EBC" only matches three characters
                ' of value &HE, &HB and &HC in a row.
                If Hex(Asc(Mid$(Przyszlo_LAN, m + 1, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 2, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 3, 1))) = "EBC" Then GoTo Rozpoczecie
                m = m + 1
            End If
        Loop
        GoTo Zakonczenie

Rozpoczecie:
        ' Hex drops leading zeros, so bytes &H01,&H2F give "12F". Each field joins two received
        ' characters this way.
        Od1A = Hex(Asc(Mid$(Przyszlo_LAN, m + 1, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 2, 1)))
        Od2A = Hex(Asc(Mid$(Przyszlo_LAN, m + 3, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 4, 1)))
        Od3A = Hex(Asc(Mid$(Przyszlo_LAN, m + 5, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 6, 1)))
        Od4A = Hex(Asc(Mid$(Przyszlo_LAN, m + 7, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 8, 1)))
        Od5A = Hex(Asc(Mid$(Przyszlo_LAN, m + 9, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 10, 1)))
        Od6A = Hex(Asc(Mid$(Przyszlo_LAN, m + 11, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 12, 1)))
        Od7A = Hex(Asc(Mid$(Przyszlo_LAN, m + 13, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 14, 1)))
        Od8A = Hex(Asc(Mid$(Przyszlo_LAN, m + 15, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 16, 1)))
        Od9A = Hex(Asc(Mid$(Przyszlo_LAN, m + 17, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 18, 1)))
        Od10A = Hex(Asc(Mid$(Przyszlo_LAN, m + 19, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 20, 1)))
        Od11A = Hex(Asc(Mid$(Przyszlo_LAN, m + 21, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 22, 1)))
        Od12A = Hex(Asc(Mid$(Przyszlo_LAN, m + 23, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 24, 1)))
        Od13A = Hex(Asc(Mid$(Przyszlo_LAN, m + 25, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 26, 1)))
        Od14A = Hex(Asc(Mid$(Przyszlo_LAN, m + 27, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 28, 1)))
        Od15A = Hex(Asc(Mid$(Przyszlo_LAN, m + 29, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 30, 1)))
        Od16A = Hex(Asc(Mid$(Przyszlo_LAN, m + 31, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 32, 1)))
        Od17A = Hex(Asc(Mid$(Przyszlo_LAN, m + 33, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 34, 1)))
        Od18A = Hex(Asc(Mid$(Przyszlo_LAN, m + 35, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, m + 36, 1)))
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

Zakonczenie:
        ' The receiver thread is stopped before any retry starts a new one.
        t.Abort()
        ' A match ends the retries. A timeout with no header leaves Od17 and Od18 at 0.
        If Od17 = CRC_H And Od18 = CRC_L Then
            Powtorz = "0"
        ElseIf Powtorz < 3 Then
            Client.Close()
            Sleep(1000)
            Client = New UdpClient(1007)
            Powtorz = Powtorz + 1
            Tasma.Value = Powtorz
            GoTo Ominpowtorz
        Else
            ' After the last failed retry, the failure is reported through this flag, and the
            ' progress bar keeps its last value.
            Blad_Odczytu_Danych = "tak"
            Client.Close()
            Client = New UdpClient(1007)
            Exit Sub
        End If
        ' On success the progress bar is reset and the socket is recreated for the next exchange.
        Tasma.Value = 0
        Client.Close()
        Client = New UdpClient(1007)
    End Sub
End Class
End Namespace
